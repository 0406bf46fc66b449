' Fills the register grid for one document kind and variant, reading one file per two-digit year
' between the two form dates. Each record that passes the filters becomes one row; for the kind
' keyed 54278 it becomes one row per linked detail record. The steps run in a fixed order: read
' the layout values from one record, build the columns, then scan each year's files, looking up
' linked details and the codCliente record, filtering and writing rows. Finally the rows are
' sorted by a hidden key and a totals row is appended. Fields set here, such as HideDetailColumns,
' SearchColumn, ColumnProfile, ValueColumnIndex and ActionMode, stay on the form for other members
' of the class.
Imports System.IO
Imports Apollo
Imports AmountTools
Imports CodeValues
Imports Data
Imports Resources2
Imports SessionState

Namespace App.VatRegister
    Partial Friend Class InvoiceExportForm
        Inherits Form

        ''' <summary>
        ''' tipo is compared with the string-table keys 54278, 54286, 50548 and 50566. A match sets
        ''' the title, the record offset and the file prefix, so a value matching none leaves
        ''' prefissoFile unset. ActionMode2 is read but not set here. It picks one of four variants,
        ''' 1 to 4, within each kind, and is also written into the detail queries and file paths.
        ''' </summary>
        Public Sub LoadRegistroIva(tipo As String)

            Dim emailCliente, campoCliente, emailCliente2, prefissoFile As String
            Dim importoTotale As Decimal
            Dim testoFormattato As String
            Dim numeroRighe As Long
            Dim totaleNetto As Decimal
            Dim colonna As Integer
            Dim indiceColonna As Long
            Dim rigaGriglia, esitoSdi, descrizioneEsito As String
            Dim indiceDettaglio As Integer
            Dim trovaCodCliente, trovaDest2, trovaDest1, trovaAnnota3, trovaAnnota2, trovaAnnota1, trovaEmail, trovaPiva, trovaDescrizione As Boolean
            Dim totaleQtaTesto, quantitaTesto, testoCol9, testoCol10, testoCol7, testoCol11, testoCol8, testoCol13, testoCol12, testoCol6, testoCol5 As String
            Dim segno, statoCliente As Integer
            Dim campoCliente2, campoCliente1, codiceEsito, codiceCollegato, setCollegato As String
            Dim numDettagli As Long
            Dim chiaveSeek As String
            Dim nRecQuery As Long
            Dim indice, flagB3, flagB2, flagB1, flagA2, flagA1 As Integer
            Dim codCliente2, flagsB, flagsA, campoExtra1, campoExtra2 As String
            Dim valoreCol10 As Double
            Dim campoExtra3, campoExtra4, campoExtra5, campoExtra6, campoExtra7, campoExtra8 As String
            Dim importoCol13, importoCol8, importoCol9, importoCol11, importoCol12, importoCol5, importoCol7, importoCol6 As Decimal
            Dim partitaIva, codiceFiscale, annotazione3, annotazione2, annotazione1, modPagamento, dataDocumento, destinatario2, destinatario1, campoSdi2, statoSdi As String
            Dim isNotaCredito, isFattura As Boolean
            Dim tipoDocumento, campoTestata4, campoTestata3, campoTestata2, campoTestata1, descrizione, codCliente As String
            Dim inPeriodo, quantita As Integer
            Dim tipoRecord, codiceRecord, dataRecord, statoEvasione As String
            Dim ultimoInPeriodo As Integer
            Dim percentuale, percentualePrec, contatore, totaleRecord As Long
            Dim codiceAtteso, dataPrec, codicePrec, fileArchivio3, fileArchivio2, fileDocumenti, annoTesto As String
            Dim anno As Integer
            Dim dataFine, dataInizio, codTR_P As String
            Dim trovatoDoc As Boolean
            Dim NumX As Integer
            Dim datoTestata8, datoTestata7, datoTestata6, datoTestata5, datoTestata4, datoTestata3, datoTestata2, datoTestata1 As String
            Dim ImportoMinReg As Decimal = 0
            Dim ImportoMaxReg As Decimal = 0
            Dim myClassFormatNum As New QuickMastro.DateFormatter

            ' The paid and unpaid boxes only matter for kind 54286, whose records carry the
            ' payment state read in the scan. For every other kind they are hidden and the payment
            ' filter is skipped.
            chkSoloPagati.Visible = False
            chkNonPagati.Visible = False
            If tipo = StringTable.GetString2(54286) Then
                chkSoloPagati.Visible = True
                chkNonPagati.Visible = True
            End If

            ' Val reads the leading number and stops at the first character it cannot use, taking
            ' a dot as the decimal point: "250.5" gives 250.5, "250,5" gives 250 and "abc" gives
            ' 0. A bound left at 0 is not applied on its own by the amount filter further down.
            If Trim(txtImportoMin.Text) <> "" Then ImportoMinReg = CDec(Val(txtImportoMin.Text))
            If Trim(txtImportoMax.Text) <> "" Then ImportoMaxReg = CDec(Val(txtImportoMax.Text))

            ' The two export buttons are offered only for kind 54278. That is also the only kind
            ' that gathers linked details and keeps the outcome columns 21, 22 and 24 visible.
            If tipo <> StringTable.GetString2(54278) Then
                cmdXML.Visible = False
                cmdFileCONAD.Visible = False
            Else
                cmdXML.Visible = True
                cmdFileCONAD.Visible = True
            End If
            ' Each record date is compared against these two strings through AppHelpers.ParseDate,
            ' with both ends included, to decide whether the record falls in the period.
            _dataValue1 = mskData1.Text
            _dataValue2 = mskData2.Text

            ' These two flags only act on records of kind 118928. _optionFlag drops those whose
            ' state differs from key 94598; _showDetails drops those whose state equals it.
            ' Ticking both boxes therefore leaves no record in the period.
            If chkInevasi.CheckState = CheckState.Checked Then _optionFlag = True Else _optionFlag = False
            If chkSoloDocEvasi.Checked Then _showDetails = True Else _showDetails = False

            ' A checked box forces the wide layout whatever ColumnProfile says. The same test is
            ' repeated for every row written, so both places must keep the same condition.
            Dim ShowRitMode As Boolean = False
            If chkShowRitenute.Checked Then ShowRitMode = True

            ' The visibility checks above read tipo directly. The column
            ' hiding and the payment-status reads in the scan use the new value.
            ActionMode = tipo

            Dim TestoRicerca As String
            ' An empty search text lets every record pass the text filter. A non-empty one is
            ' matched case-insensitively against the fields whose boxes are ticked.
            TestoRicerca = Trim(txtTestoRicerca.Text)

            Dim rigaValida As Boolean
            ' SearchAREE holds the outcome of the last article search. It is cleared whenever the
            ' code or date changes between records. While it is true, a later record with the same
            ' code and date is processed again instead of being passed over, and the article
            ' search is not repeated.
            Dim SearchAREE As Boolean
            SearchAREE = False

            ' The grid stays hidden while rows are added and coloured; it is shown again only
            ' after sorting and totals.
            gridRegIVA.Visible = False

            ' The title is the kind's caption followed by the variant number. A tipo matching none
            ' of the four keys keeps the previous title.
            If tipo = StringTable.GetString2(54278) Then Me.Text = StringTable.GetString2(921154) & ActionMode2
            If tipo = StringTable.GetString2(54286) Then Me.Text = StringTable.GetString2(226776) & ActionMode2
            If tipo = StringTable.GetString2(50548) Then Me.Text = StringTable.GetString2(921210) & ActionMode2
            If tipo = StringTable.GetString2(50566) Then Me.Text = StringTable.GetString2(226886) & ActionMode2

            Dim DescrDS As String
            DescrDS = ""
            ' _isSorted takes one of four AppState switches by variant. A variant outside 1 to 4
            ' leaves the value from the previous call. It decides whether quantity columns are
            ' shown, whether the quantity total is multiplied out, whether the email columns are
            ' hidden and whether DescrDS is added to the amount headers.
            Select Case ActionMode2
                Case 1
                    _isSorted = AppState.ShowTotals
                Case 2
                    _isSorted = AppState.ShowPrices
                Case 3
                    _isSorted = AppState.IsCompact
                Case 4
                    _isSorted = AppState.ShowFooter
            End Select

            ' The table opened here is read by record position. Positions 1 to 4 serve kind 54278,
            ' 5 to 8 kind 54286, and 9 to 12 kinds 50548 and 50566, one per variant. When
            ' _isSorted is set, field 77854 of record ActionMode2 becomes DescrDS. DescrDS is
            ' appended to the headers of columns 5, 7, 12 and 13 in the wide layout, or 5, 7 and 8
            ' in the compact one.
            BatchRunner.OpenReportExtraColumnAGTable("", True)
            If _isSorted Then
                ApolloAPI.sx_Go(ActionMode2)
                DescrDS = ApolloAPI.sx_GetString(StringTable.GetString2(77854)).Trim()
            End If

            ' Example: kind 54286 with variant 3 moves to record 7. Kinds 50548 and 50566 with
            ' variant 3 move to record 11.
            If tipo = StringTable.GetString2(54278) Then ApolloAPI.sx_Go(ActionMode2)
            If tipo = StringTable.GetString2(54286) Then ApolloAPI.sx_Go(ActionMode2 + 4)
            If tipo = StringTable.GetString2(50548) Or tipo = StringTable.GetString2(50566) Then ApolloAPI.sx_Go(ActionMode2 + 8)

            datoTestata1 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117822)).TrimEnd())
            datoTestata2 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117842)).TrimEnd())
            datoTestata3 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117862)).TrimEnd())
            datoTestata4 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117882)).TrimEnd())
            datoTestata5 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117902)).TrimEnd())
            datoTestata6 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117922)).TrimEnd())
            datoTestata7 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117942)).TrimEnd())
            datoTestata8 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117960)).TrimEnd())
            ' ColumnProfile from this record chooses the layout: 0, 3, 4 and 7 give the wide
            ' layout, and any other value the compact one. The table is closed before any year
            ' file is opened.
            ColumnProfile = ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
            ApolloAPI.sx_Close()

            Dim annoInizio, annoFine As Short
            Dim fuoriPeriodo As Boolean
            Dim areaDocumenti As Short
            Dim nuovoDocumento As Boolean
            Dim codiceDettaglio As String
            Dim listaDettagli(), listaEsiti(), listaDescrEsiti() As String
            Dim listaRecNo() As Integer
            Dim numDettagliTrovati As Short
            Dim escludiRiga, evidenziaEsito As Boolean
            Dim rigaCorrente As Integer
            Dim dataScadenza, numeroDoc As String
            Dim totaliTesto() As String

            With gridRegIVA

                .AllowUserToOrderColumns = True

                .DecimalSeparator = StringTable.GetString2(17202)
                .ColumnHeadersHeight = 30
                .RowTemplate.Height = 30
                ' Wide layout: nine amount columns, 5 to 13, with the detail code in 18 and the
                ' year in 19. Compact layout: the same columns 21 to 38, but only four amounts, 5
                ' to 8. The wide columns 14 to 20 move down to 9 to 15, and 16 to 20 become hidden
                ' placeholders. HideDetailColumns records which layout was built; SearchColumn and
                ' the totals depend on it.
                If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Or ShowRitMode Then

                    HideDetailColumns = False
                    .MultiSelect = False
                    .SetGridStyle = 6

                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    ' RowCount is zeroed first, so no rows from an earlier load survive while the
                    ' column set is rebuilt.
                    .RowCount = 0
                    .ColumnCount = 39
                    .Clear()
                    .ClearSelection()

                    .Font = New Font(StringTable.GetString2(14926), 7, FontStyle.Regular)
                    .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)

                    .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
                    .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .ColumnHeadersVisible = True
                    ' Headers follow the order of the fields in each row string. Column 0 holds
                    ' key 1580, 1 the date, 2 codCliente, 3 descrizione, 4 the record code and 5
                    ' to 13 the nine amounts. Then come 14 email, 15 a blank field, 16 quantity,
                    ' 17 quantity total, 18 detail code, 19 year and 20 codiceFiscale. Columns
                    ' from 21 on are written cell by cell.
                    .HeaderTextValue(0, StringTable.GetString2(48626))
                    .HeaderTextValue(1, StringTable.GetString2(122626))
                    .HeaderTextValue(2, StringTable.GetString2(116448))
                    .HeaderTextValue(3, StringTable.GetString2(130724))
                    .HeaderTextValue(4, StringTable.GetString2(116144))
                    .HeaderTextValue(5, StringTable.GetString2(227050) & DescrDS)
                    .HeaderTextValue(6, StringTable.GetString2(201274))
                    .HeaderTextValue(7, StringTable.GetString2(227076) & DescrDS)
                    .HeaderTextValue(8, StringTable.GetString2(91556))
                    .HeaderTextValue(9, StringTable.GetString2(91532))
                    .HeaderTextValue(10, StringTable.GetString2(204198))
                    .HeaderTextValue(11, StringTable.GetString2(91512))
                    .HeaderTextValue(12, StringTable.GetString2(227096) & DescrDS)
                    .HeaderTextValue(13, StringTable.GetString2(227114) & DescrDS)
                    .HeaderTextValue(14, StringTable.GetString2(132118))
                    .HeaderTextValue(15, "PEC ")
                    .HeaderTextValue(16, StringTable.GetString2(792890))
                    .HeaderTextValue(17, StringTable.GetString2(792924))
                    .HeaderTextValue(18, StringTable.GetString2(792960))
                    .HeaderTextValue(19, StringTable.GetString2(201366))
                    .HeaderTextValue(20, StringTable.GetString2(227160))
                    .HeaderTextValue(21, StringTable.GetString2(113442))
                    .HeaderTextValue(22, StringTable.GetString2(793000))
                    .HeaderTextValue(23, StringTable.GetString2(227198))
                    .HeaderTextValue(24, StringTable.GetString2(793022))
                    .HeaderTextValue(25, StringTable.GetString2(792830))
                    .HeaderTextValue(26, StringTable.GetString2(792860))
                    .HeaderTextValue(27, StringTable.GetString2(921252))
                    .HeaderTextValue(28, StringTable.GetString2(132142))
                    .HeaderTextValue(29, StringTable.GetString2(830528))
                    .HeaderTextValue(30, StringTable.GetString2(218852))
                    .HeaderTextValue(31, StringTable.GetString2(44858))
                    .HeaderTextValue(32, StringTable.GetString2(227220))
                    .HeaderTextValue(33, StringTable.GetString2(9258))
                    .HeaderTextValue(34, StringTable.GetString2(201408))
                    .HeaderTextValue(35, StringTable.GetString2(921282))
                    .HeaderTextValue(36, StringTable.GetString2(921298))
                    .HeaderTextValue(37, StringTable.GetString2(921314))
                    .HeaderTextValue(38, StringTable.GetString2(921336))

                    ' These alignments cover columns outside the amount block; the loop further
                    ' down right-aligns amounts 5 to 13.
                    .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(22) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(24) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(33) = DataGridViewContentAlignment.MiddleLeft
                    .ColAlignment(35) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(38) = DataGridViewContentAlignment.MiddleCenter

                    ' Helper columns start hidden: 32 holds the sort key, 33 an entry of
                    ' _apolloValues, 34 tipoDocumento, 38 the code read from a detail file, 19 the
                    ' year and 28 campoCliente. Some are shown again below, depending on boxes and
                    ' kind.
                    .ColHidden(33) = True
                    .ColHidden(32) = True
                    .ColHidden(10) = True
                    .ColHidden(19) = True
                    .ColHidden(16) = True
                    .ColHidden(17) = True
                    .ColHidden(20) = True
                    .ColHidden(28) = True
                    .ColHidden(34) = True
                    .ColHidden(38) = True
                    For NumX = 5 To 13
                        .ColAlignment(NumX) = DataGridViewContentAlignment.MiddleRight
                    Next

                    ' For kinds other than 54278, the outcome columns 21, 22 and 24 stay hidden.
                    ' Column 24's state is read only for document kinds 54278 and 110500.
                    If ActionMode <> StringTable.GetString2(54278) Then
                        .ColHidden(18) = True
                        .ColHidden(21) = True
                        .ColHidden(22) = True
                        .ColHidden(24) = True
                    End If

                    If chkCodFisc.CheckState = CheckState.Checked Then
                        .ColHidden(20) = False
                    Else
                        .ColHidden(20) = True
                    End If
                    ' Column 18, the detail code, ends up visible for every kind because this line
                    ' follows the kind rule above.
                    .ColHidden(18) = False
                    ' Quantity (16) and quantity total (17) appear only with _isSorted. The same
                    ' switch makes the scan multiply column 12's amount by the quantity.
                    If _isSorted Then
                        .ColHidden(16) = False
                        .ColHidden(17) = False
                    End If
                    ' The email columns 14 and 23 are hidden whenever _isSorted is set, even with
                    ' the email box ticked.
                    If chkShowColEmail.CheckState = CheckState.Unchecked Or _isSorted Then
                        .ColHidden(14) = True
                        .ColHidden(23) = True
                    Else
                        .ColHidden(14) = False
                        .ColHidden(23) = False
                    End If
                    ' Column 15 is always hidden. Each row leaves its field empty, with two
                    ' separators in a row.
                    .ColHidden(15) = True

                    .DecimalSeparator = StringTable.GetString2(17202)
                    ' Annotation columns 25 to 27 follow CheckShowAnnota in both layouts.
                    If CheckShowAnnota.CheckState = CheckState.Unchecked Then
                        .ColHidden(25) = True
                        .ColHidden(26) = True
                        .ColHidden(27) = True
                    Else
                        .ColHidden(25) = False
                        .ColHidden(26) = False
                        .ColHidden(27) = False
                    End If

                    ' The typed columns are the same ones that get number format 1490: amounts 5
                    ' to 13 and the quantity total in 17. Column 16 gets no type because it
                    ' receives Str of the quantity or a placeholder text.
                    .ColDataType(0) = GetType(Boolean)
                    .ColDataType(1) = GetType(Date)
                    .ColDataType(5) = GetType(Double)
                    .ColDataType(6) = GetType(Double)
                    .ColDataType(7) = GetType(Double)
                    .ColDataType(8) = GetType(Double)
                    .ColDataType(9) = GetType(Double)
                    .ColDataType(10) = GetType(Double)
                    .ColDataType(11) = GetType(Double)
                    .ColDataType(12) = GetType(Double)
                    .ColDataType(13) = GetType(Double)
                    .ColDataType(17) = GetType(Double)

                    .ColNumFormat(5) = StringTable.GetString2(1490)
                    .ColNumFormat(6) = StringTable.GetString2(1490)
                    .ColNumFormat(7) = StringTable.GetString2(1490)
                    .ColNumFormat(8) = StringTable.GetString2(1490)
                    .ColNumFormat(9) = StringTable.GetString2(1490)
                    .ColNumFormat(10) = StringTable.GetString2(1490)
                    .ColNumFormat(11) = StringTable.GetString2(1490)
                    .ColNumFormat(12) = StringTable.GetString2(1490)
                    .ColNumFormat(13) = StringTable.GetString2(1490)
                    .ColNumFormat(17) = StringTable.GetString2(1490)

                    .ColWidth(0) = 30
                    .ColWidth(1) = 68
                    .ColWidth(2) = 60
                    .ColWidth(3) = 300
                    .ColWidth(4) = 60
                    .ColWidth(5) = 100
                    .ColWidth(6) = 100
                    .ColWidth(7) = 100
                    .ColWidth(8) = 100
                    .ColWidth(9) = 100
                    .ColWidth(10) = 100
                    .ColWidth(11) = 100
                    .ColWidth(12) = 100
                    .ColWidth(13) = 100
                    .ColWidth(14) = 300
                    .ColWidth(15) = 300
                    .ColWidth(16) = 50
                    .ColWidth(17) = 100
                    .ColWidth(18) = 100
                    .ColWidth(20) = 170
                    .ColWidth(21) = 72
                    .ColWidth(22) = 45
                    .ColWidth(23) = 300
                    .ColWidth(24) = 35
                    .ColWidth(25) = 300
                    .ColWidth(26) = 300
                    .ColWidth(27) = 300
                    .ColWidth(28) = 75
                    .ColWidth(29) = 65
                    .ColWidth(30) = 65
                    .ColWidth(31) = 200
                    .ColHidden(32) = True
                    .ColWidth(33) = 165
                    .ColWidth(35) = 45
                    .ColWidth(36) = 45
                    .ColWidth(38) = 60
                Else
                    ' The compact layout keeps 39 columns, so columns 21 to 38 and the hidden key
                    ' column 32 keep their indices in both layouts. The cell-by-cell writes and
                    ' the sort depend on this.
                    HideDetailColumns = True
                    .MultiSelect = False
                    .SetGridStyle = 6

                    .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .Font = New Font(StringTable.GetString2(14926), 7, FontStyle.Regular)
                    .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
                    .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
                    .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                    .ColumnHeadersVisible = True

                    .RowCount = 0

                    .Cols = 39

                    .Clear()

                    ' Headers 8 to 15 repeat the wide headers of 12 and of 14 to 20 in their moved
                    ' places. Columns 16 to 20 carry the placeholder key 480. Column 32 has no
                    ' header because it only holds the sort key.
                    .HeaderTextValue(0, StringTable.GetString2(48626))
                    .HeaderTextValue(1, StringTable.GetString2(122626))
                    .HeaderTextValue(2, StringTable.GetString2(116448))
                    .HeaderTextValue(3, StringTable.GetString2(130724))
                    .HeaderTextValue(4, StringTable.GetString2(116144))
                    .HeaderTextValue(5, StringTable.GetString2(227050) & DescrDS)
                    .HeaderTextValue(6, StringTable.GetString2(201274))
                    .HeaderTextValue(7, StringTable.GetString2(227076) & DescrDS)
                    .HeaderTextValue(8, StringTable.GetString2(227096) & DescrDS)
                    .HeaderTextValue(9, StringTable.GetString2(132118))
                    .HeaderTextValue(10, "PEC ")
                    .HeaderTextValue(11, StringTable.GetString2(792890))
                    .HeaderTextValue(12, StringTable.GetString2(792924))
                    .HeaderTextValue(13, StringTable.GetString2(792960))
                    .HeaderTextValue(14, StringTable.GetString2(201366))
                    .HeaderTextValue(15, StringTable.GetString2(227160))
                    .HeaderTextValue(16, StringTable.GetString2(480))
                    .HeaderTextValue(17, StringTable.GetString2(480))
                    .HeaderTextValue(18, StringTable.GetString2(480))
                    .HeaderTextValue(19, StringTable.GetString2(480))
                    .HeaderTextValue(20, StringTable.GetString2(480))
                    .HeaderTextValue(21, StringTable.GetString2(113442))
                    .HeaderTextValue(22, StringTable.GetString2(793000))
                    .HeaderTextValue(23, StringTable.GetString2(227198))
                    .HeaderTextValue(24, StringTable.GetString2(793022))
                    .HeaderTextValue(25, StringTable.GetString2(792830))
                    .HeaderTextValue(26, StringTable.GetString2(792860))
                    .HeaderTextValue(27, StringTable.GetString2(921252))
                    .HeaderTextValue(28, StringTable.GetString2(132142))
                    .HeaderTextValue(29, StringTable.GetString2(830528))
                    .HeaderTextValue(30, StringTable.GetString2(218852))
                    .HeaderTextValue(31, StringTable.GetString2(44858))
                    .HeaderTextValue(32, "")
                    .HeaderTextValue(33, StringTable.GetString2(9258))
                    .HeaderTextValue(34, StringTable.GetString2(201408))
                    .HeaderTextValue(35, StringTable.GetString2(921282))
                    .HeaderTextValue(36, StringTable.GetString2(921298))
                    .HeaderTextValue(37, StringTable.GetString2(921314))
                    .HeaderTextValue(38, StringTable.GetString2(921336))

                    ' No compact row writes columns 16 to 20, so they stay hidden.
                    For NumX = 16 To 20
                        .ColHidden(NumX) = True
                    Next

                    .ColHidden(33) = True
                    .ColHidden(15) = True
                    .ColHidden(14) = True
                    .ColHidden(11) = True
                    .ColHidden(12) = True
                    .ColHidden(34) = True
                    .ColHidden(38) = True
                    .ColWidth(21) = 90
                    .ColWidth(22) = 80

                    .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                    For NumX = 5 To 8
                        .ColAlignment(NumX) = DataGridViewContentAlignment.MiddleRight
                    Next
                    .ColAlignment(33) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                    .ColAlignment(24) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(22) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(35) = DataGridViewContentAlignment.MiddleCenter
                    .ColAlignment(38) = DataGridViewContentAlignment.MiddleCenter

                    ' In this layout codiceFiscale sits in column 15, so the tax-code box drives
                    ' 15 instead of 20.
                    If chkCodFisc.Checked Then
                        .ColHidden(15) = False
                    Else
                        .ColHidden(15) = True
                    End If
                    ' Column 13 holds the detail code in this layout. With 21 and 22, it is shown
                    ' only for kind 54278. In this layout, column 35 (numeroDoc) is also hidden
                    ' for the other kinds.
                    .ColHidden(13) = False
                    .ColHidden(21) = False
                    .ColHidden(22) = False
                    If ActionMode <> StringTable.GetString2(54278) Then
                        .ColHidden(13) = True
                        .ColHidden(21) = True
                        .ColHidden(22) = True
                        .ColHidden(24) = True
                        .ColHidden(35) = True
                    End If
                    .ColHidden(28) = True
                    ' Here columns 11 and 12 are quantity and quantity total.
                    If _isSorted Then
                        .ColHidden(11) = False
                        .ColHidden(12) = False
                    End If

                    .ColHidden(9) = True
                    ' Column 9 holds the email here. As in the wide layout, it is hidden with
                    ' column 23 whenever _isSorted is set.
                    If Not chkShowColEmail.Checked Or _isSorted Then
                        .ColHidden(9) = True
                        .ColHidden(23) = True
                    Else
                        .ColHidden(9) = False
                        .ColHidden(23) = False
                    End If

                    .ColHidden(10) = True
                    If Not CheckShowAnnota.Checked Then
                        .ColHidden(25) = True
                        .ColHidden(26) = True
                        .ColHidden(27) = True
                    Else
                        .ColHidden(25) = False
                        .ColHidden(26) = False
                        .ColHidden(27) = False
                    End If
                    ' The typed, formatted columns here are the four amounts 5 to 8 and the
                    ' quantity total in 12.
                    .ColDataType(0) = GetType(Boolean)
                    .ColDataType(1) = GetType(Date)
                    .ColDataType(5) = GetType(Double)
                    .ColDataType(6) = GetType(Double)
                    .ColDataType(7) = GetType(Double)
                    .ColDataType(8) = GetType(Double)
                    .ColDataType(12) = GetType(Double)

                    .ColNumFormat(5) = StringTable.GetString2(1490)
                    .ColNumFormat(6) = StringTable.GetString2(1490)
                    .ColNumFormat(7) = StringTable.GetString2(1490)
                    .ColNumFormat(8) = StringTable.GetString2(1490)
                    .ColNumFormat(12) = StringTable.GetString2(1490)
                    .DecimalSeparator = StringTable.GetString2(17202)
                    .ColWidth(0) = 30
                    .ColWidth(1) = 68
                    .ColWidth(2) = 60
                    .ColWidth(3) = 300
                    .ColWidth(4) = 50
                    .ColWidth(5) = 100
                    .ColWidth(6) = 100
                    .ColWidth(7) = 100
                    .ColWidth(8) = 100
                    .ColWidth(9) = 300
                    .ColWidth(10) = 300
                    .ColWidth(11) = 50
                    .ColWidth(12) = 100
                    .ColWidth(13) = 70
                    .ColWidth(15) = 170
                    .ColWidth(21) = 72
                    .ColWidth(22) = 45
                    .ColWidth(23) = 300
                    .ColWidth(24) = 35
                    .ColWidth(25) = 300
                    .ColWidth(26) = 300
                    .ColWidth(27) = 300
                    .ColWidth(28) = 75
                    .ColWidth(29) = 65
                    .ColWidth(30) = 65
                    .ColWidth(31) = 200
                    .ColWidth(32) = 50
                    .ColWidth(33) = 165
                    .ColWidth(35) = 45
                    .ColWidth(36) = 45
                    .ColWidth(37) = 95
                    .ColWidth(38) = 60

                    .ExtendLastCol = False
                End If

                ' Column 37 holds the payment mode in both layouts. The same box also adds the
                ' payment mode to the text search in the scan.
                If Not chkModPag.Checked Then
                    .ColHidden(37) = True
                Else
                    .ColHidden(37) = False
                End If

                .EditMode = DataGridViewEditMode.EditProgrammatically
                ' Column 29 receives the due date as text and is typed as Date here, for both
                ' layouts.
                .ColDataType(29) = GetType(Date)
                If chkShowDataScad.Checked Then
                    .ColHidden(29) = False
                Else
                    .ColHidden(29) = True
                End If

                ' Columns 30 and 31 are filled only when an article search ran. They are shown
                ' only when an article box is ticked and the search text is not blank.
                If (chkCodArticoli.Checked Or chkDeskArticolo.Checked) And txtTestoRicerca.Text.Trim() <> "" Then
                    .ColHidden(30) = False
                    .ColHidden(31) = False
                    .RowTemplate.Height = 28
                Else
                    .ColHidden(30) = True
                    .ColHidden(31) = True
                End If

                ' The sort key in column 32 stays hidden whatever the layout code above did.
                .ColHidden(32) = True

                ' The file read that fills column 38 is also done only when this box is ticked.
                If chkShowCodDestinatario.Checked Then
                    .ColHidden(38) = False
                Else
                    .ColHidden(38) = True
                End If

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .IsNewTable = False
                .RowsDefaultCellStyle.BackColor = .DefaultCellStyle.BackColor

                ' The tick column is added after the 39 text columns, and its index goes to
                ' ValueColumnIndex. The scan writes statoPagato there for kind 54286. TrueValue
                ' and FalseValue use keys 8578 and 1580, the values statoPagato takes, so a record
                ' whose statoPagato is 8578 shows a ticked box.
                Dim chk1 As New DataGridViewCheckBoxColumn
                chk1.Width = 45
                ValueColumnIndex = CShort(.Columns.Add(chk1))
                chk1.HeaderText = StringTable.GetString2(841504)
                chk1.FalseValue = StringTable.GetString2(1580)
                chk1.TrueValue = StringTable.GetString2(8578)
                chk1.FlatStyle = FlatStyle.Standard
                chk1.Name = StringTable.GetString2(921364)
                ' For any other kind this column stays hidden and the scan never writes it.
                If ActionMode <> StringTable.GetString2(54286) Then .ColHidden(ValueColumnIndex) = True

                ' A button column follows, and its index is kept in HiddenColumnIndex. With
                ' UseColumnTextForButtonValue every cell shows the same caption, and the scan
                ' writes nothing to it.
                Dim Btn1A As New DataGridViewButtonColumn
                Btn1A.Width = 45
                HiddenColumnIndex = CShort(.Columns.Add(Btn1A))
                Btn1A.HeaderText = StringTable.GetString2(921382)
                Btn1A.Text = StringTable.GetString2(118616)
                Btn1A.UseColumnTextForButtonValue = True
                Btn1A.FlatStyle = FlatStyle.Standard
                Btn1A.Name = StringTable.GetString2(800198)

            End With

            ' The first tab shows the variant number and both dates as typed on the form.
            ssTabRegIVA.TabPages.Item(0).Text = StringTable.GetString2(921398) & ActionMode2.ToString() & StringTable.GetString2(151964) & mskData1.Text & StringTable.GetString2(59918) & mskData2.Text & StringTable.GetString2(42834)

            ' SearchColumn is the column that receives the detail code: 13 in the compact layout,
            ' 18 in the wide one.
            SearchColumn = 13
            If Not HideDetailColumns Then SearchColumn = 18

            trovatoDoc = False
            codTR_P = StringTable.GetString2(1580)
            dataInizio = mskData1.Text
            dataFine = mskData2.Text
            ' The year is the two characters at positions 9 and 10, so dates are expected as
            ' dd/mm/yyyy: "15/03/2024" gives 24. A period from "01/11/2023" to "31/01/2024" makes
            ' the year loop run for 23 and 24.
            annoInizio = CShort(Val(Mid(dataInizio, 9, 2)))
            annoFine = CShort(Val(Mid(dataFine, 9, 2)))
            ApriSchedaRicerca()
            ApplyColumnVisibility()

            fuoriPeriodo = False
            ' AppState.CurrencyCode and AppState.CurrencySymbol serve here as the first and last
            ' allowed dates. A period that starts before the first, ends after the last or starts
            ' after the last is flagged.
            If AppHelpers.ParseDate(dataInizio, False) < AppHelpers.ParseDate(AppState.CurrencyCode, False) Then fuoriPeriodo = True
            If AppHelpers.ParseDate(dataFine, False) > AppHelpers.ParseDate(AppState.CurrencySymbol, False) Then fuoriPeriodo = True
            If AppHelpers.ParseDate(dataInizio, False) > AppHelpers.ParseDate(AppState.CurrencySymbol, False) Then fuoriPeriodo = True
            ' The command buttons are disabled and a message is shown, but the load still runs for
            ' the requested period.
            If fuoriPeriodo Then
                DisableCommandButtons()
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(921420), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If

            ' With "01/12/1999" to "31/01/2000" the end year 00 is below the start 99. The loop
            ' would then run zero times; this line makes it scan year 99 only.
            If annoFine < annoInizio Then annoFine = annoInizio

            ' The file prefix is one of sixteen AppState values, chosen by kind and variant. For
            ' example, kind 50548 with variant 2 uses ButtonSplitText.
            If tipo = StringTable.GetString2(54278) Then
                Select Case ActionMode2
                    Case 1
                        prefissoFile = AppState.ButtonIgnoreText
                    Case 2
                        prefissoFile = AppState.ButtonGridText
                    Case 3
                        prefissoFile = AppState.ButtonTodayText
                    Case 4
                        prefissoFile = AppState.ButtonWeekText
                End Select
            End If
            If tipo = StringTable.GetString2(54286) Then
                Select Case ActionMode2
                    Case 1
                        prefissoFile = AppState.ButtonAllText
                    Case 2
                        prefissoFile = AppState.ButtonChartText
                    Case 3
                        prefissoFile = AppState.ButtonYesterdayText
                    Case 4
                        prefissoFile = AppState.ButtonMonthText
                End Select
            End If
            If tipo = StringTable.GetString2(50548) Then
                Select Case ActionMode2
                    Case 1
                        prefissoFile = AppState.ButtonLinkText
                    Case 2
                        prefissoFile = AppState.ButtonSplitText
                    Case 3
                        prefissoFile = AppState.ButtonUnlinkText
                    Case 4
                        prefissoFile = AppState.ButtonMergeText
                End Select
            End If
            If tipo = StringTable.GetString2(50566) Then
                Select Case ActionMode2
                    Case 1
                        prefissoFile = AppState.ButtonReturnText
                    Case 2
                        prefissoFile = AppState.ButtonBookText
                    Case 3
                        prefissoFile = AppState.ButtonShipText
                    Case 4
                        prefissoFile = AppState.ButtonRestoreText
                End Select
            End If

            ' Per-document detail buffers, filled from index 1; index 0 is never used, so each
            ' holds up to 100 linked details.
            ReDim listaDettagli(100)
            ReDim listaEsiti(100)
            ReDim listaDescrEsiti(100)
            ReDim listaRecNo(100)
            dataScadenza = ""
            numeroDoc = ""

            Dim fileArchivio1, chiaveOrdinamento As String
            Dim randomObj As System.Random
            Dim statoPagato, fileAllegato, indiceValore, codiceDestDoc, codArticolo, desArticolo, annoDoc As String
            Dim esitoQuery As Integer
            Dim codiceDestinatario As String
            Dim dettagliTrovati As Boolean
            Dim queryDettagli, queryDettagli2, campoQuery As String
            Dim codDestDettaglio As Object
            Dim nomeFileDettaglio, idDettaglio As String
            Dim corrispondeDest As Boolean
            Dim posSeparatore As Integer
            Dim prefissoNome, queryEsiti, percorsoFile, contenutoFile, tagInizio As String
            Dim posInizio, posFine, haPec As Integer

            ' One pass per two-digit year. sx_CloseAll at the start releases every area left by
            ' the previous pass, including the AltUseStatus area, which the end of the pass does
            ' not close.
            For anno = annoInizio To annoFine
                ApolloAPI.sx_CloseAll()
                BatchRunner.RunOrderedPageBatch("", True)
                annoTesto = anno.ToString(StringTable.GetString2(498))
                ' The document file name joins the client code, region, a fixed spacer, the kind
                ' and variant prefix, the formatted year and an extension. The three archive names
                ' start from WarehouseCode and differ only in their fixed stems.
                fileDocumenti = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & prefissoFile & annoTesto & StringTable.GetString2(177556)
                fileArchivio1 = AppState.WarehouseCode & StringTable.GetString2(227248) & annoTesto & StringTable.GetString2(177556)
                fileArchivio2 = AppState.WarehouseCode & StringTable.GetString2(227262) & annoTesto & StringTable.GetString2(177556)
                fileArchivio3 = AppState.WarehouseCode & StringTable.GetString2(227276) & annoTesto & StringTable.GetString2(177556)
                chiaveOrdinamento = ""
                ' A year whose document file does not exist is skipped without a message.
                If File.Exists(fileDocumenti) Then
                    randomObj = New System.Random()
                    ' Each open passes a third argument ending in Random.Next(50), a number from 0
                    ' to 49. The returned handles go to AltUseStatus, SecondaryResult and
                    ' TertiaryResult, which the scan selects by number. Each sx_SetOrder after an
                    ' open sets the order by the tag it names.
                    BatchRunner.AltUseStatus = BatchRunner.TryOpenUniqueFile(fileArchivio1, "", StringTable.GetString2(921532) & randomObj.Next(50).ToString())
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    BatchRunner.SecondaryResult = BatchRunner.TryOpenUniqueFile(fileArchivio2, "", StringTable.GetString2(793040) & randomObj.Next(50).ToString())
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    BatchRunner.TertiaryResult = BatchRunner.TryOpenUniqueFile(fileArchivio3, "", StringTable.GetString2(793052) & randomObj.Next(50).ToString())
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    ' areaDocumenti keeps the document file's handle. It is reselected before
                    ' reads below because the detail and codCliente lookups switch areas.
                    areaDocumenti = CShort(BatchRunner.TryOpenUniqueFile(fileDocumenti, "", StringTable.GetString2(793064) & randomObj.Next(50).ToString()))
                    ApolloAPI.sx_GoTop()
                    ' An empty document file skips the scan, but its areas are still closed below.
                    If ApolloAPI.sx_Eof() = 0 Then
                        codicePrec = ""
                        dataPrec = ""
                        ApolloAPI.sx_Select(areaDocumenti)
                        ' codiceAtteso starts as the first record's code, and only records with
                        ' that code are processed. When a different code appears, codiceAtteso
                        ' moves to it without skipping, so the same record is read again on the
                        ' next pass.
                        codiceAtteso = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                        ' totaleRecord is the document file's record count and the base for the
                        ' progress percentage.
                        totaleRecord = ApolloAPI.sx_RecCount()
                        gridRegIVA.Visible = False
                        ssTabRegIVA.Visible = False
                        labeltop.Visible = True
                        labelfondo.Visible = True
                        ProgressBar.Visible = True
                        labeltop.Text = StringTable.GetString2(130072)
                        ProgressBar.Value = 1
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        Me.Refresh()
                        contatore = 0
                        percentualePrec = 0
                        percentuale = 0
                        ultimoInPeriodo = 0
                        ' Each pass reads the current record and ends in one of three ways. The
                        ' record is processed and the cursor moves on; or codiceAtteso is updated
                        ' and the same record is read again; or the record is passed over. The
                        ' loop ends at end of file.
                        Do
                            contatore = contatore + 1
                            ' The percentage is Int(contatore / totaleRecord * 100), clamped to 1
                            ' to 100 because records re-read after a code change count twice. The
                            ' bar moves only when the new value exceeds the last shown by more
                            ' than one. With 400 records: 4 gives 1 (not shown), 8 gives 2
                            ' (shown), 12 gives 3 (not shown) and 16 gives 4 (shown).
                            If contatore > 1 Or percentualePrec <> percentuale Then
                                percentuale = CLng(Int(contatore / totaleRecord * 100))
                                If percentuale = 0 Then percentuale = 1
                                If percentuale > 100 Then percentuale = 100
                                If percentualePrec + 1 < percentuale Then
                                    ProgressBar.Maximum = 100
                                    ProgressBar.Value = CInt(percentuale)
                                    labeltop.Text = StringTable.GetString2(130072)
                                    labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                    percentualePrec = percentuale
                                    ProgressBar.Refresh()
                                    labelfondo.Refresh()
                                End If
                            End If
                            ' The document area is reselected every pass because the previous
                            ' pass's lookups leave other areas current.
                            ApolloAPI.sx_Select(areaDocumenti)
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            statoEvasione = ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
                            dataRecord = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                            codiceRecord = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                            tipoRecord = ApolloAPI.sx_GetString(StringTable.GetString2(29632))
                            ' CInt rounds the stored quantity to a whole number, halves to even. A
                            ' zero becomes 1, so with _isSorted a record without a quantity shows
                            ' its amount once.
                            quantita = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(56436)))
                            If quantita = 0 Then quantita = 1
                            ' statoPagato defaults to key 1580, and only kind 54286 reads it from
                            ' the record. A stored 106 is mapped to 8578, so both count as the
                            ' same state for the payment filter and the tick column.
                            statoPagato = StringTable.GetString2(1580)
                            If ActionMode = StringTable.GetString2(54286) Then
                                statoPagato = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(227302)))
                                If statoPagato = StringTable.GetString2(106) Then statoPagato = StringTable.GetString2(8578)
                            End If
                            ' A record is in the period only when its date lies between the form
                            ' dates, inclusive, and its kind is 118928. Records of any other kind
                            ' never produce rows, whatever their date.
                            inPeriodo = 0
                            If AppHelpers.ParseDate(dataRecord, False) >= AppHelpers.ParseDate(_dataValue1, False) And AppHelpers.ParseDate(dataRecord, False) <= AppHelpers.ParseDate(_dataValue2, False) Then inPeriodo = 1
                            If tipoRecord = StringTable.GetString2(118928) Then
                                If _optionFlag And statoEvasione <> StringTable.GetString2(94598) Then inPeriodo = 0
                                If _showDetails And statoEvasione = StringTable.GetString2(94598) Then inPeriodo = 0
                                ultimoInPeriodo = inPeriodo
                            Else
                                inPeriodo = 0
                            End If
                            ' If only the paid box is ticked, records whose statoPagato is 8578
                            ' are kept. If only the unpaid box is ticked, those records are
                            ' dropped. With both or neither ticked, no payment filter applies.
                            If tipo = StringTable.GetString2(54286) Then
                                If chkSoloPagati.Checked And Not chkNonPagati.Checked Then
                                    If statoPagato <> StringTable.GetString2(8578) Then inPeriodo = 0
                                End If
                                If chkNonPagati.Checked And Not chkSoloPagati.Checked Then
                                    If statoPagato = StringTable.GetString2(8578) Then inPeriodo = 0
                                End If
                            End If
                            ' codicePrec and dataPrec hold the last processed record and change
                            ' only when a record is processed. A record counts as new when its
                            ' code changes, or when the code stays and the date changes. Example:
                            ' in-period records A 01/03, A 01/03, A 05/03 give rows for the first
                            ' and third only.
                            If codicePrec <> codiceRecord Or dataPrec <> dataRecord Then SearchAREE = False
                            nuovoDocumento = False
                            If codicePrec <> codiceRecord Then nuovoDocumento = True
                            If codicePrec = codiceRecord And dataPrec <> dataRecord Then nuovoDocumento = True
                            ' All the conditions must hold. On this branch the cursor always
                            ' advances at the end, so a processed record is not read twice.
                            If codiceRecord = codiceAtteso And inPeriodo = 1 And (nuovoDocumento Or SearchAREE) Then
                                codicePrec = codiceRecord
                                dataPrec = dataRecord
                                codCliente = ApolloAPI.sx_GetString(StringTable.GetString2(29648))
                                numeroDoc = ApolloAPI.sx_GetString(StringTable.GetString2(55384)).Trim()
                                descrizione = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
                                campoTestata1 = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim()
                                campoTestata2 = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim()
                                campoTestata3 = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim()
                                campoTestata4 = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim()
                                dataScadenza = ApolloAPI.sx_GetString(StringTable.GetString2(94670)).Trim()
                                ' tipoDocumento 54278, 50548, 54286 and 50566 count as positive.
                                ' Any other value makes segno -1, so that document's amounts are
                                ' shown negated.
                                tipoDocumento = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                                If tipoDocumento = StringTable.GetString2(54278) Or tipoDocumento = StringTable.GetString2(50548) Or tipoDocumento = StringTable.GetString2(54286) Or tipoDocumento = StringTable.GetString2(50566) Then
                                    isFattura = True
                                    isNotaCredito = False
                                Else
                                    isFattura = False
                                    isNotaCredito = True
                                End If
                                ' The state for column 24 and campoSdi2 are read only for
                                ' tipoDocumento 54278 and 110500. Key 1580 becomes blank and key
                                ' 16796 becomes key 64; other values are kept.
                                statoSdi = ""
                                campoSdi2 = ""
                                If tipoDocumento = StringTable.GetString2(54278) Or tipoDocumento = StringTable.GetString2(110500) Then
                                    statoSdi = ApolloAPI.sx_GetString(StringTable.GetString2(77356)).Trim()
                                    If statoSdi = StringTable.GetString2(1580) Then statoSdi = ""
                                    If statoSdi = StringTable.GetString2(16796) Then statoSdi = StringTable.GetString2(64)
                                    campoSdi2 = ApolloAPI.sx_GetString(StringTable.GetString2(94630)).Trim()
                                End If
                                fileAllegato = ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim()
                                destinatario1 = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim()
                                destinatario2 = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim()
                                dataDocumento = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                                modPagamento = ApolloAPI.sx_GetString(StringTable.GetString2(90406))
                                annotazione1 = ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim()
                                annotazione2 = ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim()
                                annotazione3 = ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim()
                                codiceFiscale = ApolloAPI.sx_GetString(StringTable.GetString2(29946))
                                partitaIva = ApolloAPI.sx_GetString(StringTable.GetString2(29970))
                                importoCol6 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)))
                                importoCol7 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)))
                                importoCol5 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)))
                                importoCol12 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)))
                                importoCol11 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91512)))
                                importoCol9 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91532)))
                                importoCol8 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91556)))
                                importoCol13 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)))
                                campoExtra8 = ApolloAPI.sx_GetString(StringTable.GetString2(91588)).Trim()
                                campoExtra7 = ApolloAPI.sx_GetString(StringTable.GetString2(91606)).Trim()
                                campoExtra6 = ApolloAPI.sx_GetString(StringTable.GetString2(91624)).Trim()
                                campoExtra5 = ApolloAPI.sx_GetString(StringTable.GetString2(91646)).Trim()
                                campoExtra4 = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(91488)))
                                campoExtra3 = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(91664)))
                                valoreCol10 = ApolloAPI.sx_GetDouble(StringTable.GetString2(91688))
                                campoExtra2 = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(95004)))
                                campoExtra1 = ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                                flagsA = ApolloAPI.sx_GetString(StringTable.GetString2(91712))
                                flagsB = ApolloAPI.sx_GetString(StringTable.GetString2(91736))
                                codCliente2 = ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
                                indiceValore = ApolloAPI.sx_GetString(StringTable.GetString2(91334)).Trim()
                                codiceDestDoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
                                ' Each flag is the digit at one position of flagsA or flagsB. Val
                                ' gives 0 for a missing character or a non-digit.
                                flagA1 = CInt(Val(Mid(flagsA, 1, 1)))
                                flagA2 = CInt(Val(Mid(flagsA, 2, 1)))
                                flagB1 = CInt(Val(Mid(flagsB, 1, 1)))
                                flagB2 = CInt(Val(Mid(flagsB, 2, 1)))
                                flagB3 = CInt(Val(Mid(flagsB, 3, 1)))
                                ' The sort key is yyyymmdd built from the dd/mm/yyyy date,
                                ' followed by the record code and kind. For example, "05/03/2024"
                                ' with code "123" starts "20240305123". Written to hidden column
                                ' 32, it orders rows by date across all scanned years when
                                ' compared as text.
                                chiaveOrdinamento = Mid(dataDocumento, 7, 4) & Mid(dataDocumento, 4, 2) & Mid(dataDocumento, 1, 2) & codiceRecord & tipoRecord
                                rigaValida = False
                                codArticolo = ""
                                desArticolo = ""
                                ' A hit from the article search, the attachment text or the
                                ' payment mode sets rigaValida. The field matches below can only
                                ' add to it, so such a hit keeps the record even when no text
                                ' field matches. Only the amount range can still reject it.
                                If (chkCodArticoli.Checked Or chkDeskArticolo.Checked) And Trim(TestoRicerca) <> "" And Not SearchAREE Then
                                    SearchAREE = FindArticle(TestoRicerca, codArticolo, desArticolo)
                                    If SearchAREE Then rigaValida = True
                                End If
                                ' The attachment's contents are searched only when there was no
                                ' article hit, the box is ticked and the record names a file.
                                If Not rigaValida AndAlso TestoRicerca <> "" AndAlso chkAllegatiTXT.Checked Then
                                    If fileAllegato <> "" Then
                                        If AppHelpers.FileContainsText(fileAllegato, TestoRicerca) Then rigaValida = True
                                    End If
                                End If
                                If Not rigaValida AndAlso chkModPag.Checked Then
                                    If modPagamento.ToUpper().Contains(TestoRicerca.ToUpper().Trim()) Then rigaValida = True
                                End If
                                ' The buffers are cleared from index 1 for every processed record.
                                ' A document without details therefore reads blanks, not the
                                ' previous document's values.
                                codiceDettaglio = ""
                                For indice = 1 To UBound(listaDettagli)
                                    listaDettagli(indice) = ""
                                    listaEsiti(indice) = ""
                                    listaDescrEsiti(indice) = ""
                                Next
                                numDettagliTrovati = 0
                                ' annoDoc is the four-digit year at positions 7 to 10 of the
                                ' record date; it is used in the detail queries.
                                annoDoc = Mid(dataRecord, 7, 4)
                                esitoQuery = 0
                                codiceDestinatario = ""
                                ' Linked details are gathered for kind 54278 only. When
                                ' AppState.UnitOfMeasure is not 106, they are found by a query on
                                ' variant, document code and annoDoc; otherwise by a seek. In both
                                ' cases, if nothing is found and codiceDestDoc is not blank, a
                                ' second query searches on codiceDestDoc instead.
                                If tipo = StringTable.GetString2(54278) Then
                                    ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                                    ApolloAPI.sx_Query("")
                                    nRecQuery = ApolloAPI.sx_RecCount()
                                    dettagliTrovati = False
                                    If AppState.UnitOfMeasure <> StringTable.GetString2(106) Then
                                        queryDettagli = StringTable.GetString2(113278) & Format(ActionMode2, StringTable.GetString2(1580)) & StringTable.GetString2(113300) & Format(codiceAtteso, StringTable.GetString2(894)) & StringTable.GetString2(1978)
                                        queryDettagli = queryDettagli & StringTable.GetString2(113364) & annoDoc & StringTable.GetString2(100984)
                                        esitoQuery = ApolloAPI.sx_Query(queryDettagli)
                                        nRecQuery = ApolloAPI.sx_QueryRecCount()
                                        If nRecQuery <> 0 Then
                                            dettagliTrovati = True
                                        Else
                                            If codiceDestDoc <> "" Then
                                                queryDettagli = StringTable.GetString2(113278) & Format(ActionMode2, StringTable.GetString2(1580)) & StringTable.GetString2(921544) & codiceDestDoc & StringTable.GetString2(1978)
                                                queryDettagli = queryDettagli & StringTable.GetString2(113364) & annoDoc & StringTable.GetString2(100984)
                                                esitoQuery = ApolloAPI.sx_Query(queryDettagli)
                                                nRecQuery = ApolloAPI.sx_QueryRecCount()
                                                If nRecQuery <> 0 Then dettagliTrovati = True
                                            End If
                                        End If
                                    Else
                                        ' The seek key is the variant formatted with key 1580,
                                        ' followed by the document code.
                                        chiaveSeek = ActionMode2.ToString(StringTable.GetString2(1580)) & codiceAtteso
                                        If ApolloAPI.sx_Seek(chiaveSeek) <> 0 Then
                                            dettagliTrovati = True
                                        Else
                                            If codiceDestDoc <> "" Then
                                                queryDettagli2 = StringTable.GetString2(113278) & Format(ActionMode2, StringTable.GetString2(1580)) & StringTable.GetString2(921544) & codiceDestDoc & StringTable.GetString2(1978)
                                                queryDettagli2 = queryDettagli2 & StringTable.GetString2(113364) & annoDoc & StringTable.GetString2(100984)
                                                esitoQuery = ApolloAPI.sx_Query(queryDettagli2)
                                                nRecQuery = ApolloAPI.sx_QueryRecCount()
                                                campoQuery = ApolloAPI.sx_GetString(StringTable.GetString2(902670))
                                                If nRecQuery <> 0 Then dettagliTrovati = True
                                            End If
                                        End If
                                    End If
                                    ' The walk starts wherever the query or seek left the cursor
                                    ' and stops at the first record that does not belong to the
                                    ' document. It relies on matching details lying next to each
                                    ' other in the current order.
                                    If dettagliTrovati Then
                                        numDettagli = 0
                                        Do
                                            ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                                            setCollegato = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(490636)))
                                            codiceCollegato = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(902670)))
                                            codDestDettaglio = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
                                            nomeFileDettaglio = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(113260)))
                                            idDettaglio = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(113424)))
                                            corrispondeDest = False
                                            ' A detail also belongs to the document when its
                                            ' linked code is key 908902 and its code field equals
                                            ' codiceDestDoc. In every case its set field must
                                            ' equal the variant formatted with key 1580.
                                            If codiceCollegato = StringTable.GetString2(908902) AndAlso codDestDettaglio = codiceDestDoc Then corrispondeDest = True
                                            If (codiceCollegato = codiceAtteso Or corrispondeDest) And setCollegato = ActionMode2.ToString(StringTable.GetString2(1580)) Then
                                                numDettagli = numDettagli + 1
                                                listaDettagli(CInt(numDettagli)) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
                                                codiceEsito = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(921680)))
                                                listaEsiti(CInt(numDettagli)) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(921698)))
                                                listaRecNo(CInt(numDettagli)) = ApolloAPI.sx_RecNo()
                                                ' The outcome code is looked up by seek in the
                                                ' SecondaryResult area to get its description. The
                                                ' TertiaryResult area is reselected before the skip,
                                                ' so the walk continues from the detail it was on.
                                                ApolloAPI.sx_Select(CShort(BatchRunner.SecondaryResult))
                                                If codiceEsito <> "" Then
                                                    If ApolloAPI.sx_Seek(codiceEsito) <> 0 Then listaDescrEsiti(CInt(numDettagli)) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(113442)))
                                                Else
                                                    listaEsiti(CInt(numDettagli)) = ""
                                                    ApolloAPI.sx_Select(CShort(BatchRunner.AltUseStatus))
                                                    posSeparatore = InStr(nomeFileDettaglio, StringTable.GetString2(584))
                                                    If posSeparatore > 0 And idDettaglio <> "" Then
                                                        prefissoNome = nomeFileDettaglio.Substring(0, posSeparatore - 1)
                                                        queryEsiti = StringTable.GetString2(113278) & Format(ActionMode2, StringTable.GetString2(1580)) & StringTable.GetString2(921712) & idDettaglio & StringTable.GetString2(921812)
                                                        esitoQuery = ApolloAPI.sx_Query(queryEsiti)
                                                        nRecQuery = ApolloAPI.sx_QueryRecCount()
                                                        If nRecQuery <> 0 Then
                                                            listaDescrEsiti(CInt(numDettagli)) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(113442)))
                                                            listaEsiti(CInt(numDettagli)) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(921698)))
                                                        End If
                                                    End If
                                                End If
                                                ' codiceDestinatario is cut from the detail's file
                                                ' under the variant's archive path. It is reset per
                                                ' document and overwritten per detail, so the last
                                                ' detail with a readable tag wins and its value is
                                                ' written on every row of the document.
                                                If chkShowCodDestinatario.Checked Then
                                                    percorsoFile = AppState.WarehouseCode & AppState.ArchiveKey & StringTable.GetString2(921862) & Format(ActionMode2, StringTable.GetString2(1580)) & StringTable.GetString2(37208) & nomeFileDettaglio
                                                    If File.Exists(percorsoFile) Then
                                                        contenutoFile = File.ReadAllText(percorsoFile)
                                                        tagInizio = StringTable.GetString2(921874)
                                                        posInizio = InStr(contenutoFile, tagInizio)
                                                        If posInizio > 0 Then
                                                            posFine = InStr(contenutoFile, StringTable.GetString2(921918))
                                                            ' InStr returns 1-based positions while Substring
                                                            ' takes a 0-based start. The start index therefore
                                                            ' skips one character after the start tag, and the
                                                            ' length stops just before the end tag. Example: a
                                                            ' start tag at 1 with length 6 and an end tag at 15
                                                            ' yield characters 8 to 14. The end tag is searched
                                                            ' from the top of the file and must come after the
                                                            ' start tag.
                                                            If posFine > posInizio Then codiceDestinatario = contenutoFile.Substring(posInizio + tagInizio.Length, posFine - (posInizio + 1 + tagInizio.Length))
                                                        End If
                                                    End If
                                                End If
                                                ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                                                ' numDettagliTrovati, not numDettagli, sets how many
                                                ' grid rows the document gets; both count the same
                                                ' matches.
                                                numDettagliTrovati = CShort(numDettagliTrovati + 1)
                                                ApolloAPI.sx_Skip(1)
                                            Else
                                                Exit Do
                                            End If
                                        Loop Until ApolloAPI.sx_Eof() <> 0
                                    End If
                                End If
                                ' codCliente is trimmed and looked up by seek in the ThirdCursor2
                                ' area.
                                ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                ' When the customer code is not found, a message is shown but
                                ' loading continues, with the customer fields left blank.
                                If ApolloAPI.sx_Seek(Trim(codCliente)) <> 0 Then
                                    campoCliente1 = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                    campoCliente2 = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                                    emailCliente2 = ApolloAPI.sx_GetString(StringTable.GetString2(132338)).Trim()
                                    emailCliente = ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim()
                                    campoCliente = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(132162)))
                                    ' When field 132162 is blank, field 132142 fills column 28
                                    ' instead.
                                    If campoCliente = "" Then campoCliente = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(132142)))
                                    statoCliente = 0
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(202428) & codCliente, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                    emailCliente2 = ""
                                    emailCliente = ""
                                    campoCliente = ""
                                End If
                                ' Positive documents keep the stored sign; the others are negated,
                                ' so a stored 100.00 shows as -100.00. The amount range below
                                ' compares importoCol12 as stored, before the sign is applied.
                                segno = 1
                                If isNotaCredito Then segno = -1
                                testoCol5 = myClassFormatNum.Format(importoCol5 * segno, StringTable.GetString2(60400))
                                testoCol6 = myClassFormatNum.Format(importoCol6 * segno, StringTable.GetString2(60400))
                                testoCol12 = myClassFormatNum.Format(importoCol12 * segno, StringTable.GetString2(60400))
                                testoCol13 = myClassFormatNum.Format(importoCol13 * segno, StringTable.GetString2(60400))
                                testoCol8 = myClassFormatNum.Format(importoCol8 * segno, StringTable.GetString2(60400))
                                testoCol11 = myClassFormatNum.Format(importoCol11 * segno, StringTable.GetString2(60400))
                                testoCol7 = myClassFormatNum.Format(importoCol7 * segno, StringTable.GetString2(60400))
                                testoCol10 = myClassFormatNum.Format(valoreCol10 * segno, StringTable.GetString2(60400))
                                testoCol9 = myClassFormatNum.Format(importoCol9 * segno, StringTable.GetString2(60400))
                                ' With _isSorted, the quantity total is column 12's amount times
                                ' segno times quantity: 10.00 with quantity 3 on a negative
                                ' document gives -30.00. Otherwise the quantity shows key 16796
                                ' and the total repeats column 12's text, so totaleNetto becomes
                                ' that amount's sum.
                                If _isSorted Then
                                    quantitaTesto = Str(quantita)
                                    totaleQtaTesto = myClassFormatNum.Format(importoCol12 * segno * quantita, StringTable.GetString2(60400))
                                Else
                                    quantitaTesto = StringTable.GetString2(16796)
                                    totaleQtaTesto = testoCol12
                                End If
                                ' With no search text the record is valid outright; otherwise the
                                ' ticked fields are compared case-insensitively and any one match
                                ' is enough.
                                If TestoRicerca = "" Then
                                    rigaValida = True
                                Else
                                    trovaDescrizione = False
                                    trovaPiva = False
                                    trovaEmail = False
                                    trovaAnnota1 = False
                                    trovaAnnota2 = False
                                    trovaAnnota3 = False
                                    trovaDest1 = False
                                    trovaDest2 = False
                                    trovaCodCliente = False
                                    ' With CheckPIVA ticked, codiceFiscale is tried when
                                    ' partitaIva has no match. With chkEmail ticked, the second
                                    ' email is tried when the first has none.
                                    If chkCodCliente.Checked Then trovaCodCliente = codCliente.ToUpper().Contains(TestoRicerca.ToUpper())
                                    If CheckDesk.Checked Then trovaDescrizione = descrizione.ToUpper().Contains(TestoRicerca.ToUpper())
                                    If CheckPIVA.Checked Then
                                        trovaPiva = partitaIva.ToUpper().Contains(TestoRicerca.ToUpper())
                                        If Not trovaPiva Then trovaPiva = codiceFiscale.ToUpper().Contains(TestoRicerca.ToUpper())
                                    End If
                                    If chkEmail.Checked Then
                                        If emailCliente.ToUpper().Contains(StringTable.GetString2(921964)) Or emailCliente2.ToUpper().Contains(StringTable.GetString2(921964)) Then haPec = 1
                                        trovaEmail = emailCliente.ToUpper().Contains(TestoRicerca.ToUpper())
                                        If Not trovaEmail Then trovaEmail = emailCliente2.ToUpper().Contains(TestoRicerca.ToUpper())
                                    End If
                                    If chkAnnotazioni.Checked Then
                                        trovaAnnota1 = annotazione1.ToUpper().Contains(TestoRicerca.ToUpper())
                                        trovaAnnota2 = annotazione2.ToUpper().Contains(TestoRicerca.ToUpper())
                                        trovaAnnota3 = annotazione3.ToUpper().Contains(TestoRicerca.ToUpper())
                                    End If
                                    If chkDestinatario.Checked Then
                                        trovaDest1 = destinatario1.ToUpper().Contains(TestoRicerca.ToUpper())
                                        trovaDest2 = destinatario2.ToUpper().Contains(TestoRicerca.ToUpper())
                                    End If
                                    If trovaDescrizione Or trovaPiva Or trovaEmail Or trovaAnnota1 Or trovaAnnota2 Or trovaAnnota3 Or trovaDest1 Or trovaDest2 Or trovaCodCliente Then rigaValida = True
                                End If
                                ' Example with minimum 100 and maximum 500: 50 and 600 are dropped
                                ' and 300 is kept. With only a minimum set, amounts below it are
                                ' dropped.
                                If ImportoMinReg <> 0 Then
                                    If ImportoMinReg > importoCol12 Then rigaValida = False
                                End If
                                If ImportoMaxReg <> 0 Then
                                    If ImportoMinReg > importoCol12 Or ImportoMaxReg < importoCol12 Then rigaValida = False
                                End If
                                ' The document gets one grid row per linked detail, or a single
                                ' row when it has none, because the loop exits after the first row
                                ' when numDettagliTrovati is 0.
                                If rigaValida Then
                                    indiceDettaglio = 1
                                    Do
                                        codiceDettaglio = StringTable.GetString2(480)
                                        descrizioneEsito = ""
                                        esitoSdi = ""
                                        escludiRiga = False
                                        evidenziaEsito = False
                                        ' For kind 54278 each row takes its detail code, outcome
                                        ' and description from the buffers; the other kinds use
                                        ' the placeholder key 480 as the detail code.
                                        If tipo = StringTable.GetString2(54278) Then
                                            codiceDettaglio = listaDettagli(indiceDettaglio)
                                            descrizioneEsito = listaDescrEsiti(indiceDettaglio)
                                            esitoSdi = listaEsiti(indiceDettaglio)
                                            ' Amounts appear only on a document's first row; later
                                            ' detail rows are blanked. The column totals then
                                            ' count each document once, and the quantity-total
                                            ' test at the end skips those rows.
                                            If indiceDettaglio > 1 Then
                                                testoCol5 = ""
                                                testoCol7 = ""
                                                testoCol6 = ""
                                                testoCol10 = ""
                                                testoCol8 = ""
                                                testoCol9 = ""
                                                testoCol11 = ""
                                                testoCol12 = ""
                                                testoCol13 = ""
                                                totaleQtaTesto = ""
                                            End If
                                            ' With chkEsitiRCNMC ticked, only rows whose outcome
                                            ' is one of keys 793080, 793088 and 793098 are kept.
                                            ' Without it, a non-blank outcome outside those three
                                            ' has its cell highlighted. In both cases, chkEsitiNS
                                            ' drops rows whose outcome is key 921974.
                                            If chkEsitiRCNMC.Checked Then
                                                If esitoSdi <> StringTable.GetString2(793080) And esitoSdi <> StringTable.GetString2(793088) And esitoSdi <> StringTable.GetString2(793098) Then escludiRiga = True
                                            Else
                                                If esitoSdi <> StringTable.GetString2(793080) And esitoSdi <> StringTable.GetString2(793088) And esitoSdi <> StringTable.GetString2(793098) And esitoSdi <> "" Then evidenziaEsito = True
                                            End If
                                            If chkEsitiNS.Checked And esitoSdi = StringTable.GetString2(921974) Then escludiRiga = True
                                        End If
                                        If Not escludiRiga Then
                                            ' This must stay the same test as the layout choice.
                                            ' Otherwise fields would land under the wrong headers.
                                            If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Or ShowRitMode Then
                                                ' The fields, joined with the separator key 11550,
                                                ' follow the wide headers 0 to 20 in order, with an
                                                ' empty field for column 15.
                                                rigaGriglia = StringTable.GetString2(1580) & StringTable.GetString2(11550) & dataDocumento & StringTable.GetString2(11550) & codCliente & StringTable.GetString2(11550) & descrizione & StringTable.GetString2(11550) & codiceRecord & StringTable.GetString2(11550) & testoCol5 & StringTable.GetString2(11550) & testoCol6 & StringTable.GetString2(11550) & testoCol7 & StringTable.GetString2(11550) & testoCol8 & StringTable.GetString2(11550) & testoCol9 & StringTable.GetString2(11550) & testoCol10 & StringTable.GetString2(11550) & testoCol11 & StringTable.GetString2(11550) & testoCol12 & StringTable.GetString2(11550) & testoCol13 & StringTable.GetString2(11550) & emailCliente & StringTable.GetString2(11550) & StringTable.GetString2(11550) & quantitaTesto & StringTable.GetString2(11550) & totaleQtaTesto & StringTable.GetString2(11550) & codiceDettaglio & StringTable.GetString2(11550) & annoTesto & StringTable.GetString2(11550) & codiceFiscale
                                                gridRegIVA.AddItem(rigaGriglia, -1)
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 18) = codiceDettaglio
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 19) = annoTesto
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 24) = statoSdi
                                            Else
                                                ' The same fields without the five wide-only
                                                ' amounts, following the compact headers 0 to 15.
                                                ' The detail code and year land in 13 and 14.
                                                rigaGriglia = StringTable.GetString2(1580) & StringTable.GetString2(11550) & dataDocumento & StringTable.GetString2(11550) & codCliente & StringTable.GetString2(11550) & descrizione & StringTable.GetString2(11550) & codiceRecord & StringTable.GetString2(11550) & testoCol5 & StringTable.GetString2(11550) & testoCol6 & StringTable.GetString2(11550) & testoCol7 & StringTable.GetString2(11550) & testoCol12 & StringTable.GetString2(11550) & emailCliente & StringTable.GetString2(11550) & StringTable.GetString2(11550) & quantitaTesto & StringTable.GetString2(11550) & totaleQtaTesto & StringTable.GetString2(11550) & codiceDettaglio & StringTable.GetString2(11550) & annoTesto & StringTable.GetString2(11550) & codiceFiscale
                                                gridRegIVA.AddItem(rigaGriglia, -1)
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 13) = codiceDettaglio
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 14) = annoTesto
                                                gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 24) = statoSdi
                                            End If
                                            ' Columns 21 to 38 mean the same in both layouts, so
                                            ' they are written by index after the row is added.
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 25) = annotazione1
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 26) = annotazione2
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 27) = annotazione3
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 28) = campoCliente
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 29) = dataScadenza
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 30) = codArticolo
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 31) = desArticolo
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 32) = chiaveOrdinamento
                                            ' indiceValore is read with Val, so a blank value
                                            ' picks entry 0 of _apolloValues.
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 33) = _apolloValues(CInt(Val(indiceValore)))
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 34) = tipoDocumento
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 35) = numeroDoc
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 36) = fileAllegato
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 37) = modPagamento
                                            gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 38) = codiceDestinatario
                                            rigaCorrente = gridRegIVA.RowCount - 1
                                            gridRegIVA.TextMatrix(rigaCorrente, 23) = emailCliente2
                                            If tipo = StringTable.GetString2(54278) Then
                                                gridRegIVA.TextMatrix(rigaCorrente, 21) = descrizioneEsito
                                                gridRegIVA.TextMatrix(rigaCorrente, 22) = esitoSdi
                                            End If
                                            ' Only kind 54286 writes statoPagato into the tick
                                            ' column added after the text columns.
                                            If tipo = StringTable.GetString2(54286) Then gridRegIVA.TextMatrix(rigaCorrente, ValueColumnIndex) = statoPagato
                                            ' Rows whose date year, at positions 9 and 10, differs
                                            ' from AppState.ClientNote get a dark red text colour
                                            ' on every cell. Rows of tipoDocumento 110500 or 94856
                                            ' are recoloured next, so that colour wins when both
                                            ' rules apply.
                                            If Mid(dataDocumento, 9, 2) <> AppState.ClientNote Then
                                                With gridRegIVA
                                                    .Row = .RowCount - 1
                                                    For indiceColonna = 0 To .Cols - 1
                                                        .Col = CInt(indiceColonna)
                                                        .CellForeColor = Color.FromArgb(102, 0, 0)
                                                    Next
                                                End With
                                            End If
                                            If tipoDocumento = StringTable.GetString2(110500) Or tipoDocumento = StringTable.GetString2(94856) Then
                                                With gridRegIVA
                                                    .Row = .RowCount - 1
                                                    For indiceColonna = 0 To .Cols - 1
                                                        .Col = CInt(indiceColonna)
                                                        .CellForeColor = ColorTranslator.FromOle(RGB(128, 0, 0))
                                                    Next
                                                End With
                                            End If
                                            ' Pink marks an outcome outside the three listed keys.
                                            ' Light yellow for outcome key 903598 is applied last
                                            ' and replaces the pink.
                                            If evidenziaEsito Then gridRegIVA.CellBack(rigaCorrente, 22, rigaCorrente, 22) = Color.FromArgb(250, 150, 150)
                                            If esitoSdi = StringTable.GetString2(903598) Then gridRegIVA.CellBack(rigaCorrente, 22, rigaCorrente, 22) = Color.LightYellow
                                        End If
                                        ' With three details, the loop visits indices 1, 2 and 3,
                                        ' writing a row for each one the outcome filters keep.
                                        If numDettagliTrovati = 0 Then Exit Do
                                        indiceDettaglio = indiceDettaglio + 1
                                    Loop While indiceDettaglio <= numDettagliTrovati
                                End If
                                ApolloAPI.sx_Select(areaDocumenti)
                                ApolloAPI.sx_Select(areaDocumenti)
                                ' The cursor advances only after a processed record. Leaving the
                                ' loop here at end of file saves one more pass.
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            ElseIf codiceRecord <> codiceAtteso Then
                                codiceAtteso = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                            Else
                                ApolloAPI.sx_Select(areaDocumenti)
                                ApolloAPI.sx_Skip(1)
                            End If
                        Loop
                    End If
                    ' The document, SecondaryResult and TertiaryResult areas are closed here; the
                    ' AltUseStatus area is left for sx_CloseAll.
                    ApolloAPI.sx_Select(areaDocumenti)
                    ApolloAPI.sx_Close()
                    ApolloAPI.sx_Select(CShort(BatchRunner.SecondaryResult))
                    ApolloAPI.sx_Close()
                    ApolloAPI.sx_Select(CShort(BatchRunner.TertiaryResult))
                    ApolloAPI.sx_Close()
                End If
            Next

            ' After the last year every area is closed before the grid is sorted and totalled.
            ApolloAPI.sx_CloseAll()
            With gridRegIVA
                ' The sort on the text key in column 32 comes before the totals row is added, so
                ' that row stays last.
                gridRegIVA.Sort(gridRegIVA.Columns(32), System.ComponentModel.ListSortDirection.Ascending)
            End With

            ' _amountBuffer is a form field; its slots are zeroed first so sums from an earlier
            ' load do not carry over.
            ReDim totaliTesto(30)
            With gridRegIVA
                For colonna = 3 To 8
                    _amountBuffer(colonna) = 0
                Next
                _amountBuffer(12) = 0
                _amountBuffer(13) = 0
                totaleNetto = 0
                ' Cell text is converted with CDbl, which follows the current culture's number
                ' format. Blank cells, such as the amounts on later detail rows, add nothing.
                For indice = 0 To .RowCount - 1
                    For colonna = 5 To 8
                        If .TextMatrix(indice, colonna) = "" Then
                            _amountBuffer(colonna) = _amountBuffer(colonna) + 0
                        Else
                            _amountBuffer(colonna) = _amountBuffer(colonna) + CDbl(.TextMatrix(indice, colonna))
                        End If
                    Next
                    ' Columns 12 and 13 are amounts only in the wide layout. In the compact one
                    ' they hold the quantity total and the detail code, so they are not summed
                    ' there.
                    If Not HideDetailColumns Then
                        For colonna = 12 To 13
                            If .TextMatrix(indice, colonna) = "" Then
                                _amountBuffer(colonna) = _amountBuffer(colonna) + 0
                            Else
                                _amountBuffer(colonna) = _amountBuffer(colonna) + CDbl(.TextMatrix(indice, colonna))
                            End If
                        Next
                    End If
                    ' Only rows with text in the quantity-total column feed totaleNetto. Further
                    ' rows of the same document leave that column blank.
                    If Trim(.TextMatrix(indice, If(HideDetailColumns, 12, 17))) <> "" Then
                        If HideDetailColumns Then
                            totaleNetto = CDec(totaleNetto + CDbl(.TextMatrix(indice, 12)))
                        Else
                            totaleNetto = CDec(totaleNetto + CDbl(.TextMatrix(indice, 17)))
                        End If
                    End If
                Next
                ' The count is taken before the totals row exists, so it is the number of rows
                ' written, one per document or per kept detail.
                numeroRighe = .RowCount
                testoFormattato = myClassFormatNum.Format(numeroRighe, StringTable.GetString2(54004))
                ' The totals row starts with label key 921982 and the count in a single field. The
                ' formatted totals of columns 5 to 8 follow, in that order, as the next fields.
                rigaGriglia = StringTable.GetString2(921982) & testoFormattato & StringTable.GetString2(11550)
                For colonna = 5 To 8
                    importoTotale = CDec(_amountBuffer(colonna))
                    testoFormattato = myClassFormatNum.Format(importoTotale, StringTable.GetString2(60400))
                    totaliTesto(colonna) = testoFormattato
                    rigaGriglia = rigaGriglia & totaliTesto(colonna) & StringTable.GetString2(11550)
                Next
                rigaCorrente = .AddItem(rigaGriglia, -1)
                ' The quantity total goes to column 12 in the compact layout. In the wide layout
                ' it goes to column 17, and the sums of amount columns 12 and 13 are written as
                ' well.
                If HideDetailColumns Then
                    .TextMatrix(rigaCorrente, 12) = myClassFormatNum.Format(totaleNetto, StringTable.GetString2(60400))
                Else
                    .TextMatrix(rigaCorrente, 12) = myClassFormatNum.Format(_amountBuffer(12), StringTable.GetString2(60400))
                    .TextMatrix(rigaCorrente, 13) = myClassFormatNum.Format(_amountBuffer(13), StringTable.GetString2(60400))
                    .TextMatrix(rigaCorrente, 17) = myClassFormatNum.Format(totaleNetto, StringTable.GetString2(60400))
                End If
                .Row = 0
            End With

            ' The view scrolls to the last row, the totals row, before the progress controls are
            ' hidden and the grid is shown.
            If gridRegIVA.Rows.Count > 0 Then gridRegIVA.FirstDisplayedScrollingRowIndex = gridRegIVA.Rows.Count - 1
            labeltop.Visible = False
            labelfondo.Visible = False
            ProgressBar.Visible = False
            gridRegIVA.Visible = True
            ssTabRegIVA.Visible = True

        End Sub

    End Class
End Namespace
