' Fills the FlexConti grid with the records of one query, filtered by date range, mode, name,
' account and protocol. LoadSelections first sets up the grid's 27 columns, then builds the query
' text from table strings chosen by OperationMode and the StartDate–EndDate range, and runs it
' through ApolloAPI. Each row that passes the exclusion rules is enriched from the account table
' and from a client record, which is read from an archive area for earlier years or from the
' current files. The enriched row is then joined into one delimited string. ApolloAPI keeps one
' current work area that each sx_Select changes, so the loop must reselect the query cursor before
' advancing. Every early exit closes all areas and shows the grid again. At the end the strings
' are added to the grid, rows are highlighted, the total is shown and the grid is sorted.
#Region "Imports"

Imports System.ComponentModel
Imports Apollo
Imports Resources2

#End Region

Namespace Accounting3
    Partial Friend Class AccountingForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Rebuilds the grid from scratch on every call. When the query returns no rows, or the
        ''' user cancels a prompt, it leaves with the grid showing headers and no data. Otherwise it
        ''' sets lblTrovate, lblTotale and SelectedTotal from the rows it kept.
        ''' </summary>
        Public Sub LoadSelections()

            ' caricamento elenco documenti

            Dim Data_Cliente As String, Segno As String
            Dim Indice_Cliente As Integer
            Dim Ragione_Sociale As String, Descrizione_Conto2 As String
            Dim Conferma As Integer
            Dim mySQL As String

            ' Clearing _isFiltering lets the archive lookup below be tried again on this load. A
            ' previous load may have set it after the archive could not be opened.
            chkSelTutti.Checked = False
            _isFiltering = False
            RegistrationNumber = StringTable.GetString2(30560)
            ExitCode = 0

            Dim Trovate As Integer
            Dim Importo_Copia, Iniziale_Protocollo, Testo_Raw As String
            Dim Numero_Riga As Integer
            Dim Direzione, Codice_Cerca As String
            Dim Estratti As Integer
            Dim Riga_Codice, Nome_Campo, Dati_Riga, Data_Grezza, Tipo_Cliente, Codice_Riga, Importo_Decodificato As String
            Dim Aliquota, Selezione, Importo_Formattato, Data_Riga, Prefisso, Descrizione_Conto As String
            Dim Indirizzo, Codice_Export, Escludi As String
            Dim dx, Numero_Record As Integer
            Dim Numero_Documento, Protocollo, Tipo_Documento, Causale, Note, Data_Documento, Stato As String
            Dim Campo_Extra, Data_Valuta, Riferimento, Importo, Data_Registrazione, Esercizio, Codice_Cliente As String
            Dim Descrizione, Codice_Conto, NumePad As String
            Dim Prg1, Prg2, Esaminato, Prg0, NumeroRecDoc, QueryResult As Integer
            Dim ComeOrddet, ComeOrdini As String
            Dim anAv, meAv, giaAv, anDav, meDav, giaDav As Integer
            Dim aRicord, daRicord, Descrizione_Extra As String
            Dim Progr_Estratti As Integer
            Dim Totale As Decimal
            Dim Formatter As New QuickMastro.DateFormatter()
            ' A value of -1 means no archive area is open. The year branch in the loop tests this,
            ' and the end of each kept row tests it again.
            Data.BatchRunner.ArchiveArea = -1
            Dim MyFilNC, DaData, AData As String
            Dim EsitoApertura As Integer
            Dim Righe, Quants As String()
            Dim RecnoRigheOrddet As Integer()
            Dim s As List(Of String)

            ' The grid is hidden while its layout and rows are rebuilt and is shown again on every
            ' exit path. The Refresh repaints the form without it.
            FlexConti.Visible = False
            Me.Refresh()
            With FlexConti
                .ColumnHeadersHeight = 34  ' 29.10.2025
                .RowTemplate.Height = 28   ' 3.11.2025
                Dim InMiniFont As Integer = 9 ' 3.11.2025
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(167270), InMiniFont, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(167270), InMiniFont)  '3.11.2025
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(167270), InMiniFont)
                .GridColor = Color.DarkGray
                .SetGridStyle = 3
                .ColumnHeadersVisible = True
                .AllowUserToOrderColumns = True
                .DecimalSeparator = StringTable.GetString2(17202)          ' 27.02.2024 Vedi 'Ricerca delle colonne calcolate
                .DateFormat = StringTable.GetString2(1114)
                .ReadOnly = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True   ' 18.01.2024
                .ExtendLastCol = False
                .RowHeadersVisible = False
                .ClearMergeCells(-1)
                .BorderStyle = BorderStyle.FixedSingle     ' 8.01.2024
                .AllowUserToAddRows = False                ' 18.01.2024
                .AllowUserToDeleteRows = False

                ' Setting RowCount to 0 clears the rows of the previous load. The 27 columns then
                ' match the 27 fields joined for each row further down, indexes 0 to 26.
                .RowCount = 0                                      '  Azzerare le righe e
                .ColumnCount = 27

                .FixedRows = 1
                .FixedCols = 0

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Column types and numeric formats are set by index. They must stay aligned with
                ' the field order of the joined row string.
                .ColDataType(0) = GetType(Boolean)
                .ColDataType(1) = GetType(Date)
                .ColDataType(14) = GetType(Date)
                .ColDataType(23) = GetType(Date)

                .DecimalSeparator = StringTable.GetString2(17202)          ' 27.02.2024 Vedi 'Ricerca delle colonne calcolate
                .ColDataType(7) = GetType(Double)
                .ColDataType(8) = GetType(Double)
                .ColDataType(11) = GetType(Double)
                .ColDataType(12) = GetType(Double)
                .ColDataType(21) = GetType(Double)
                .ColDataType(22) = GetType(Double)

                .ColNumFormat(7) = StringTable.GetString2(1490)
                .ColNumFormat(8) = StringTable.GetString2(1490)
                .ColNumFormat(11) = StringTable.GetString2(1490)
                .ColNumFormat(12) = StringTable.GetString2(1490)
                .ColNumFormat(21) = StringTable.GetString2(1490)
                .ColNumFormat(22) = StringTable.GetString2(1490)


                ' Column 19 gets no width here and is hidden below.
                .ColWidth(0) = 40
                .ColWidth(1) = 65
                .ColWidth(2) = 120
                .ColWidth(3) = 270
                .ColWidth(4) = 130
                .ColWidth(5) = 250
                .ColWidth(24) = 150    ' 22/02/2024 Riferimento E-out, il flg esportazione 
                .ColWidth(6) = 60
                .ColWidth(7) = 60
                .ColWidth(8) = 90
                .ColWidth(9) = 80
                .ColWidth(10) = 100
                .ColWidth(11) = 290
                .ColWidth(12) = 50
                .ColWidth(13) = 30
                .ColWidth(14) = 80
                .ColWidth(15) = 50
                .ColWidth(16) = 50
                .ColWidth(17) = 40
                .ColWidth(18) = 40
                .ColWidth(20) = 40
                .ColWidth(21) = 80
                .ColWidth(22) = 80
                .ColWidth(23) = 80
                .ColWidth(25) = 110 '9.08.2021 Numero Distinta Base
                .ColWidth(26) = 200 ' 31-01-2022 Approvazione Riferimento 


                .HeaderTextValue(0, StringTable.GetString2(47096))
                .HeaderTextValue(1, StringTable.GetString2(678576))
                .HeaderTextValue(2, StringTable.GetString2(685380))
                .HeaderTextValue(3, StringTable.GetString2(28800))
                .HeaderTextValue(4, StringTable.GetString2(460652))

                ' The header of column 5 depends on the first character of AccountText. If
                ' AccountText is empty, Mid returns "" and the third case applies. A first
                ' character matching none of the three cases leaves the header unset by this code.
                If Mid(AccountText, 1, 1) = StringTable.GetString2(16796) Then
                    .HeaderTextValue(5, StringTable.GetString2(685400))
                End If
                If Mid(AccountText, 1, 1) = StringTable.GetString2(16802) Or Mid(AccountText, 1, 1) = StringTable.GetString2(46092) Then
                    .HeaderTextValue(5, StringTable.GetString2(685436))
                End If
                If Trim(Mid(AccountText, 1, 1)) = "" Then
                    .HeaderTextValue(5, StringTable.GetString2(685476))
                End If
                .HeaderTextValue(6, StringTable.GetString2(98964))
                .HeaderTextValue(7, StringTable.GetString2(678628))
                .HeaderTextValue(8, StringTable.GetString2(28878))
                .HeaderTextValue(9, StringTable.GetString2(537998))
                .HeaderTextValue(10, StringTable.GetString2(685532))
                .HeaderTextValue(11, StringTable.GetString2(685568))
                .HeaderTextValue(12, StringTable.GetString2(685596))
                .HeaderTextValue(13, StringTable.GetString2(201408))
                .HeaderTextValue(14, StringTable.GetString2(122626))
                .HeaderTextValue(15, StringTable.GetString2(615168))
                .HeaderTextValue(16, StringTable.GetString2(685632))
                .HeaderTextValue(17, StringTable.GetString2(685656))
                .HeaderTextValue(18, StringTable.GetString2(595556))
                .HeaderTextValue(19, StringTable.GetString2(481592))
                .HeaderTextValue(20, StringTable.GetString2(685676))
                .HeaderTextValue(21, StringTable.GetString2(685704))
                .HeaderTextValue(22, StringTable.GetString2(685730))
                .HeaderTextValue(23, StringTable.GetString2(259062))
                .HeaderTextValue(24, StringTable.GetString2(9258))
                .HeaderTextValue(25, StringTable.GetString2(116178))
                .HeaderTextValue(26, StringTable.GetString2(132118))

                ' Columns 9, 10, 11, 13, 15, 16, 19 and 21 are hidden. Their values are still
                ' loaded: column 9 carries the record number and column 15 the fiscal year, which
                ' the highlight pass reads.
                .ColHidden(0) = False
                .ColHidden(19) = True
                .ColHidden(21) = True
                .ColHidden(9) = True
                .ColHidden(10) = True
                .ColHidden(11) = True
                .ColHidden(13) = True
                .ColHidden(15) = True
                .ColHidden(16) = True

                '  - Uso questa soluzione alternativa a Merged Col [2:3]
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(17) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(18) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(19) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(20) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(21) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(22) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(23) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(24) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(25) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(26) = DataGridViewContentAlignment.MiddleLeft
                .ScrollBars = ScrollBars.Both
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .IsNewTable = False

                ' Every column is made user-sortable. The final Sort_Manuale call sets the initial
                ' order.
                For Each column As DataGridViewColumn In FlexConti.Columns
                    column.SortMode = DataGridViewColumnSortMode.Automatic
                Next
            End With
            ' The simplified-view checkbox is forced on for each load. ApplySimplifiedColumns is
            ' called after the full column setup, so it works on the columns configured above.
            chkTabSemplificata.Checked = True
            Call ApplySimplifiedColumns()
            lblSelezioni.Text = StringTable.GetString2(1580)
            lblTrovate.Text = StringTable.GetString2(1580)
            lblTotaleSel.Text = StringTable.GetString2(31134)

            ' Totale adds up Val(Importo) of kept rows only; excluded rows never reach the
            ' addition.
            Totale = 0
            Descrizione_Extra = ""

            ' These tables are opened before the query. The account-description fallback and the
            ' record-batch lookup select the area named by ReportTertiaryTableArea.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Data.BatchRunner.RunOrderedPageBatch("", True)
            ' StartDate and EndDate are expected as dd?mm?yyyy text, because day, month and year
            ' are cut at positions 1, 4 and 7.
            daRicord = StartDate
            aRicord = EndDate
            giaDav = CInt(Val(Mid(daRicord, 1, 2)))
            meDav = CInt(Val(Mid(daRicord, 4, 2)))
            anDav = CInt(Val(Mid(daRicord, 7, 4)))
            giaAv = CInt(Val(Mid(aRicord, 1, 2)))
            meAv = CInt(Val(Mid(aRicord, 4, 2)))
            anAv = CInt(Val(Mid(aRicord, 7, 4)))
            Data.BatchRunner.OpenRegistryFiles("", True)
            MyFilNC = ""
            ' The base query depends on OperationMode. The first two modes add a detail part, plus
            ' an extra filter when chkMostraNC is unchecked. If OperationMode matches none of the
            ' three values, mySQL stays Nothing and the date clause below becomes the whole query
            ' text.
            If OperationMode = StringTable.GetString2(58) Then
                ComeOrdini = StringTable.GetString2(685762)
                ComeOrddet = StringTable.GetString2(685880)
                If Not chkMostraNC.Checked Then MyFilNC = StringTable.GetString2(686026)
                mySQL = StringTable.GetString2(99642) & ComeOrdini & ComeOrddet & MyFilNC & StringTable.GetString2(270582)
            End If
            If OperationMode = StringTable.GetString2(330) Then
                ComeOrdini = StringTable.GetString2(686104)
                ComeOrddet = StringTable.GetString2(686224)
                If Not chkMostraNC.Checked Then MyFilNC = StringTable.GetString2(686360)
                mySQL = StringTable.GetString2(99642) & ComeOrdini & ComeOrddet & MyFilNC & StringTable.GetString2(270582)
            End If
            If OperationMode = StringTable.GetString2(88) Then
                ComeOrdini = StringTable.GetString2(686440)
                ComeOrddet = ""
                mySQL = ComeOrdini & ComeOrddet
            End If
            ' The range bounds are rebuilt from their day, month and year pieces with a table
            ' separator. For example, "05/03/2024" becomes "05", separator, "03", separator,
            ' "2024".
            DaData = Mid(daRicord, 1, 2) & StringTable.GetString2(684) & Mid(daRicord, 4, 2) & StringTable.GetString2(684) & Mid(daRicord, 7, 4)
            AData = Mid(aRicord, 1, 2) & StringTable.GetString2(684) & Mid(aRicord, 4, 2) & StringTable.GetString2(684) & Mid(aRicord, 7, 4)
            mySQL = mySQL & StringTable.GetString2(678860) & DaData & StringTable.GetString2(679036)
            mySQL = mySQL & StringTable.GetString2(679214) & AData & StringTable.GetString2(679036)
            ' NumeroRecDoc is the size of the result set. It is checked for zero and then used as
            ' the denominator of the progress percentage.
            QueryResult = ApolloAPI.sx_Query(mySQL)
            NumeroRecDoc = ApolloAPI.sx_QueryRecCount()
            ' With no matching records, every area is closed and the form is restored before the
            ' message. The grid keeps its freshly built empty layout.
            If NumeroRecDoc = 0 Then
                ApolloAPI.sx_CloseAll()
                Me.Enabled = True
                FlexConti.Visible = True
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(202576), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            Prg0 = NumeroRecDoc
            Esaminato = 0
            Prg2 = 0
            Prg1 = 0
            ' The whole trimmed text of txtNumReg is compared with the single first character of
            ' Protocollo. Any entry longer than one character therefore excludes every row.
            NumePad = Trim(txtNumReg.Text)
            ' Both arrays hold 11 slots, 0 to 10. The client loop fills and reads only slots 0 to
            ' 8.
            Righe = New String(10) {}
            Quants = New String(10) {}

            Data.BatchRunner.ArchiveArea = -1
            Data.BatchRunner.LastIndexThird = -1
            ' This is a cache of opened work areas, indexed by Val(Esercizio) + Indice_Cliente.
            ' The value -1 marks a slot not opened yet, so each combination is opened once per
            ' load and reselected afterwards.
            RecnoRigheOrddet = New Integer(900) {}
            Dim Ix As Integer
            For Ix = 0 To UBound(RecnoRigheOrddet)
                RecnoRigheOrddet(Ix) = -1
            Next Ix

            ' Row strings are collected here and handed to the grid in one AddItems call after the
            ' loop.
            s = New List(Of String)()

            Dim Approvazione, Approvazione_Alt As String
            Dim Responso As MsgBoxResult
            Dim Chiave_Ricerca, Codice_Cifrato, Jolly1, Jolly2, Jolly3, Jolly4, Jolly5, Jolly6 As String

            Do While True
                '--------------------------------------------------------------------------------------------------------
                Esaminato = Esaminato + 1
                ' This is the progress bookkeeping. On the first pass Prg1 and Prg2 are both 0, so
                ' it is skipped. After that, the percentage Int(Esaminato / Prg0 * 100) is clamped
                ' to the range 1–100, and the form repaints only when the percentage passes the
                ' last repaint by more than 4. For example, with Prg0 = 200 the first repaint
                ' comes at Esaminato 10 (5%) and the next at Esaminato 20 (10%).
                If Esaminato > 1 Or Not (Prg1 = Prg2) Then
                    Prg2 = CInt(Int(Esaminato / Prg0 * 100))
                    If Prg2 = 0 Then
                        Prg2 = 1
                    End If
                    If Prg2 > 100 Then
                        Prg2 = 100
                    End If
                    If Prg2 > Prg1 + 4 Then
                        Prg1 = Prg2
                        Me.Refresh()
                    End If
                End If
                '--------------------------------------------------------------------------------------------------------
                Data_Registrazione = Space(10)
                Importo = StringTable.GetString2(1580)
                Descrizione = Space(5)
                Note = Space(25)
                ' The loop ends only here or after the skip at the end of a kept row. An excluded
                ' row is skipped without a test, and its end is caught on the next pass.
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                ' All fields are read from the current query row by column names held in the
                ' string table. Descrizione is trimmed on both sides and Note only on the right.
                Codice_Conto = ApolloAPI.sx_GetString(StringTable.GetString2(135376))
                Descrizione = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(135410))).TrimEnd()
                Codice_Cliente = ApolloAPI.sx_GetString(StringTable.GetString2(135394))
                Esercizio = ApolloAPI.sx_GetString(StringTable.GetString2(678292))
                Data_Registrazione = ApolloAPI.sx_GetString(StringTable.GetString2(135310))
                Importo = ApolloAPI.sx_GetString(StringTable.GetString2(135322)).Trim()
                Riferimento = ApolloAPI.sx_GetString(StringTable.GetString2(135334))
                Data_Valuta = ApolloAPI.sx_GetString(StringTable.GetString2(135346))
                Campo_Extra = ApolloAPI.sx_GetString(StringTable.GetString2(678330))
                Stato = ApolloAPI.sx_GetString(StringTable.GetString2(327312))
                Data_Documento = ApolloAPI.sx_GetString(StringTable.GetString2(135450))
                Note = ApolloAPI.sx_GetString(StringTable.GetString2(135358)).TrimEnd()
                Causale = ApolloAPI.sx_GetString(StringTable.GetString2(135428))
                Tipo_Documento = ApolloAPI.sx_GetString(StringTable.GetString2(135468))
                Protocollo = ApolloAPI.sx_GetString(StringTable.GetString2(678310))
                Numero_Documento = ApolloAPI.sx_GetString(StringTable.GetString2(135524))

                ' The physical record number is stored as text in hidden column 9 of the row.
                Numero_Record = ApolloAPI.sx_RecNo()

                ' Conferma stays at its default 0 in this method, so the first record in this
                ' state ends the load after the prompt. Cancel also runs ProcessRecords
                ' before leaving.
                If Stato = StringTable.GetString2(45954) And Conferma = 0 Then
                    ApolloAPI.sx_CloseAll()
                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(679450), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "") = MsgBoxResult.Cancel Then
                        ControlTheming.AppUtilities.ProcessRecords()
                    End If
                    Me.Enabled = True
                    FlexConti.Visible = True
                    Exit Sub
                End If

                ' dx is 1 only when the registration date falls within the range, bounds included.
                ' Both sides are parsed with the same ParseDate call.
                dx = 0
                If AmountTools.AppHelpers.ParseDate(Data_Registrazione, False) >= AmountTools.AppHelpers.ParseDate(daRicord, False) And AmountTools.AppHelpers.ParseDate(Data_Registrazione, False) <= AmountTools.AppHelpers.ParseDate(aRicord, False) Then
                    dx = 1
                End If
                ' Escludi starts at one table value, and every rule below can only overwrite it
                ' with the exclusion value. A row is dropped as soon as any rule matches, and
                ' later rules never bring it back.
                Escludi = StringTable.GetString2(480)
                ' This rule applies to an in-range document whose type initial differs from
                ' OperationMode. A document of the third mode's type is kept only in the first
                ' mode with a specific causal initial, or in other modes with a specific account
                ' initial. Documents of any other type are dropped.
                If dx = 1 And Mid(Tipo_Documento, 1, 1) <> OperationMode Then
                    If Mid(Tipo_Documento, 1, 1) = StringTable.GetString2(88) Then
                        If OperationMode = StringTable.GetString2(58) Then
                            If Mid(Causale, 1, 1) <> StringTable.GetString2(44972) Then Escludi = StringTable.GetString2(16796)
                        Else
                            If Mid(Codice_Conto, 1, 1) <> StringTable.GetString2(46092) Then Escludi = StringTable.GetString2(16796)
                        End If
                    Else
                        Escludi = StringTable.GetString2(16796)
                    End If
                End If
                ' The name filter is a case-insensitive substring test on Descrizione.
                If NameFilter.Trim().Length > 0 Then
                    If Not Descrizione.ToUpper().Contains(NameFilter.Trim().ToUpper()) Then Escludi = StringTable.GetString2(16796)
                End If
                ' A non-blank DateFrom must equal Data_Valuta exactly, as text.
                If Len(Trim(DateFrom)) > 0 And DateFrom <> Data_Valuta Then
                    Escludi = StringTable.GetString2(16796)
                End If
                ' A row whose Stato equals the same table value used as the exclusion mark is
                ' always dropped.
                If Stato = StringTable.GetString2(16796) Then
                    Escludi = StringTable.GetString2(16796)
                End If
                If dx = 0 Then
                    Escludi = StringTable.GetString2(16796)
                End If
                If NumePad <> "" And NumePad <> Mid(Protocollo, 1, 1) Then
                    Escludi = StringTable.GetString2(16796)
                End If
                ' An AccountText of one character matches on the first character of Codice_Conto.
                ' A longer AccountText must equal Codice_Conto exactly.
                If Len(Trim(AccountText)) > 0 And AccountText <> Codice_Conto Then
                    If Len(AccountText) = 1 Then
                        If AccountText <> Mid(Codice_Conto, 1, 1) Then Escludi = StringTable.GetString2(16796)
                    Else
                        Escludi = StringTable.GetString2(16796)
                    End If
                End If

                If Escludi = StringTable.GetString2(16796) Then
                    ' The skip acts on the work area that is current at this point. The kept-row
                    ' path reselects QuaternaryPageCursor before its own skip.
                    ApolloAPI.sx_Skip(1)
                Else
                    ' These four values are cleared so that an account missing from ThirdCursor2
                    ' does not inherit them from the previous row.
                    Codice_Export = ""
                    Indirizzo = ""
                    Approvazione = ""
                    Approvazione_Alt = ""
                    ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                    ' When the account is found, the address is prefixed only if it is non-empty,
                    ' so a prefix is never shown on its own. The export code goes through
                    ' DecodeField before display.
                    If ApolloAPI.sx_Seek(Codice_Conto) <> 0 Then
                        Descrizione_Conto = ApolloAPI.sx_GetString(StringTable.GetString2(31548)).TrimEnd()
                        Descrizione_Conto2 = ApolloAPI.sx_GetString(StringTable.GetString2(31600)).TrimEnd()
                        Prefisso = ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim()
                        Indirizzo = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(31592)))
                        Approvazione = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(132118)))
                        Approvazione_Alt = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(132338)))
                        If Indirizzo <> "" Then Indirizzo = Trim(Prefisso & Indirizzo)
                        Codice_Export = CodeValues.DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(9258)))
                    Else
                        ' When the account is missing, documents of the third mode's type take
                        ' their description from ReportTertiaryTableArea. Any other document shows
                        ' a message naming account, client, year and document number, and the row
                        ' is still kept with a 25-space description.
                        If Mid(Tipo_Documento, 1, 1) = StringTable.GetString2(88) Then
                            Descrizione_Conto = ""
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                            If ApolloAPI.sx_Seek(Codice_Conto) <> 0 Then Descrizione_Conto = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                            Descrizione_Conto2 = ""
                            Codice_Export = ""
                        Else
                            Descrizione_Conto = Space(25)
                            Descrizione_Conto2 = ""
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(686492) & Codice_Conto & StringTable.GetString2(686660) & Codice_Cliente &
                                                               StringTable.GetString2(686684) & Esercizio & StringTable.GetString2(686716) & Numero_Documento,
                                                               MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        End If
                    End If

                    Data_Riga = Data_Registrazione
                    ' Val reads only a period as a decimal point and returns 0 for non-numeric
                    ' text. A zero amount is shown as an empty cell but still adds 0 to Totale.
                    If Not (Val(Importo) = 0) Then
                        Importo_Formattato = Formatter.Format(Val(Importo), StringTable.GetString2(60400))
                    Else
                        Importo_Formattato = ""
                    End If
                    Totale = Totale + Val(Importo)
                    If Stato = StringTable.GetString2(45954) Then
                        Selezione = StringTable.GetString2(16796)
                    Else
                        Selezione = StringTable.GetString2(1580)
                    End If

                    EsitoApertura = 0
                    ' Esercizio is compared numerically with characters 9–10 of
                    ' CurrentDateTimeText. An earlier year reads client data from an archive area,
                    ' and the current or a later year uses the alternate files.
                    If Val(Esercizio) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) Then
                        If Not _isFiltering Then
                            ' ResolveSourceFile reports its outcome in EsitoApertura. A result of
                            ' 3 sets _isFiltering, so every later earlier-year row skips the
                            ' attempt and is treated as unavailable. A result of 99 aborts the
                            ' whole load.
                            If Data.BatchRunner.ArchiveArea < 0 Then
                                Data.BatchRunner.ResolveSourceFile(EsitoApertura, Esercizio)
                                If EsitoApertura = 3 Then _isFiltering = True
                                If EsitoApertura = 99 Then
                                    ApolloAPI.sx_CloseAll()
                                    Me.Enabled = True
                                    FlexConti.Visible = True
                                    Exit Sub
                                End If
                            Else
                                ApolloAPI.sx_Select(Data.BatchRunner.ArchiveArea)
                            End If
                        Else
                            EsitoApertura = 3
                        End If
                    Else
                        ' The alternate files are opened while LastIndexThird is negative. Once it
                        ' holds an area, that area is reselected instead.
                        If Data.BatchRunner.LastIndexThird < 0 Then
                            Data.BatchRunner.OpenAlternateFiles("", True)
                        Else
                            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                        End If
                    End If

                    ' These row fields are cleared for each row. The client branches below set
                    ' only some of them, and the row string reads all of them.
                    Descrizione_Extra = ""
                    Aliquota = ""
                    Importo_Decodificato = ""
                    Codice_Riga = ""
                    Data_Cliente = ""
                    If EsitoApertura = 0 Then
                        ' The client area is ordered by a tag before the seek. Because VB's Or
                        ' evaluates both sides, sx_Seek runs even for the special client code.
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                        ' The row is treated as having no client record when the seek fails or the
                        ' code equals the special table value. For any other missing code, the
                        ' user picks one of two client types with Yes or No, and Cancel closes
                        ' everything and ends the load.
                        If ApolloAPI.sx_Seek(Codice_Cliente) = 0 Or Codice_Cliente = StringTable.GetString2(894) Then
                            Tipo_Cliente = StringTable.GetString2(45662)
                            Indice_Cliente = 0
                            Segno = ""
                            If Codice_Cliente <> StringTable.GetString2(894) Then
                                Responso = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(679678) & Formatting.AmountFormatter.NormalizeTextSafe(Codice_Cliente) &
                                                                              StringTable.GetString2(679742) & Mid(Data_Documento, 9, 2) &
                                                                              StringTable.GetString2(679776) & Codice_Conto & StringTable.GetString2(480) & Descrizione_Conto &
                                                                              StringTable.GetString2(679858) & Descrizione &
                                                                              StringTable.GetString2(679902) & Data_Documento & StringTable.GetString2(679940),
                                                                              MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, StringTable.GetString2(1720))
                                If Responso = MsgBoxResult.Yes Then                        ' 23-01-2024
                                    Tipo_Cliente = StringTable.GetString2(59224)
                                    Segno = StringTable.GetString2(46)
                                End If                                                     ' 23-01-2024
                                If Responso = MsgBoxResult.No Then                         ' 23-01-2024
                                    Tipo_Cliente = StringTable.GetString2(132828)
                                    Segno = StringTable.GetString2(64)
                                End If
                                If Responso = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    Me.Enabled = True
                                    FlexConti.Visible = True
                                    Exit Sub
                                End If

                                ' 29.01.2022
                                Ragione_Sociale = Space(3)
                            Else
                                ' For the special client code, the type and sign come from the
                                ' document instead: one case for the third mode's document type,
                                ' one for two specific document types, and one for all other
                                ' documents.
                                Indice_Cliente = 0
                                If Mid(Tipo_Documento, 1, 1) = StringTable.GetString2(88) Then
                                    Tipo_Cliente = StringTable.GetString2(88)
                                    Segno = StringTable.GetString2(64)
                                Else
                                    If Tipo_Documento = StringTable.GetString2(680036) Or Tipo_Documento = StringTable.GetString2(686750) Then
                                        Tipo_Cliente = StringTable.GetString2(59224)
                                        Segno = StringTable.GetString2(46)
                                    Else
                                        Tipo_Cliente = StringTable.GetString2(132828)
                                        Segno = StringTable.GetString2(64)
                                    End If
                                End If
                            End If
                        Else ' Trovato clifor
                            ' With a client found, Descrizione is replaced by the first 13
                            ' characters of its name. The raw date is rearranged from positions
                            ' 1–2, 3–4 and 5–8; for example, "05032024" becomes "05", separator,
                            ' "03", separator, "2024".
                            Tipo_Cliente = ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim()
                            Ragione_Sociale = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).TrimEnd()
                            Descrizione = Microsoft.VisualBasic.Left(Ragione_Sociale, 13)
                            Indice_Cliente = ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
                            Chiave_Ricerca = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            Data_Grezza = ApolloAPI.sx_GetString(StringTable.GetString2(546658))
                            Data_Cliente = Mid(Data_Grezza, 1, 2) & StringTable.GetString2(666) & Mid(Data_Grezza, 3, 2) & StringTable.GetString2(666) & Mid(Data_Grezza, 5, 4)
                            ' A non-zero Indice_Cliente means the row field carries a 7-character
                            ' code followed by 9 encoded characters, decoded into the amount shown
                            ' in column 21.
                            If Indice_Cliente <> 0 Then
                                Dati_Riga = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                                Codice_Riga = Mid(Dati_Riga, 1, 7)
                                Codice_Cifrato = Mid(Dati_Riga, 8, 9)
                                Importo_Decodificato = Formatting.AmountFormatter.DecodeAmountText(Codice_Cifrato)
                            End If
                            ' Nine numbered fields are read. Str puts a leading space before
                            ' non-negative numbers, so Trim turns Str(3) into "3" for the field
                            ' name. A slot keeps its code only when the first 7 characters are not
                            ' all blank.
                            For Progr_Estratti = 0 To 8
                                Righe(Progr_Estratti) = ""
                                Quants(Progr_Estratti) = ""
                                Nome_Campo = StringTable.GetString2(134930) & Trim(Str(Progr_Estratti))
                                Dati_Riga = ApolloAPI.sx_GetString(Nome_Campo)
                                Riga_Codice = Mid(Dati_Riga, 1, 7)
                                If Riga_Codice <> Space(Len(Riga_Codice)) Then
                                    Righe(Progr_Estratti) = Mid(Dati_Riga, 1, 7)
                                    Quants(Progr_Estratti) = Mid(Dati_Riga, 17, 1)
                                End If
                            Next Progr_Estratti

                            ' Each slot, blank ones included, is passed to LoadRecordBatch, and
                            ' Direzione is read back after the call. The first slot whose
                            ' Direzione equals one of the two mode values sets Segno and ends the
                            ' search.
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                            For Progr_Estratti = 0 To 8
                                Estratti = 0
                                Riga_Codice = Righe(Progr_Estratti)
                                Codice_Cerca = Riga_Codice
                                Direzione = ""
                                Codice_Cifrato = StringTable.GetString2(36966)
                                Jolly1 = StringTable.GetString2(36966)
                                Jolly2 = StringTable.GetString2(36966)
                                Jolly3 = StringTable.GetString2(36966)
                                Jolly4 = StringTable.GetString2(36966)
                                Jolly5 = StringTable.GetString2(36966)
                                Jolly6 = StringTable.GetString2(36966)
                                CodeUtils.RecordLookup.LoadRecordBatch(Riga_Codice, Codice_Cerca, Codice_Cifrato, Jolly1, Jolly2, Jolly3, Jolly4, Jolly5, Jolly6,
                                                                       Estratti, Direzione, True)
                                If Direzione = StringTable.GetString2(330) Then
                                    Segno = StringTable.GetString2(46)
                                    Exit For
                                End If
                                If Direzione = StringTable.GetString2(58) Then
                                    Segno = StringTable.GetString2(64)
                                    Exit For
                                End If
                            Next Progr_Estratti

                            ' Estratti is reset so that, when the area is already cached and
                            ' nothing is opened, it stays 0 and the seek below runs.
                            Estratti = 0
                            If Indice_Cliente <> 0 Then
                                Descrizione_Extra = StringTable.GetString2(680046)
                                ' The cache slot is Val(Esercizio) + Indice_Cliente; for example,
                                ' year "23" with index 4 uses slot 27. On first use the area is
                                ' opened with row number HeaderRowHeight + Indice_Cliente, through
                                ' ApplyMode for the current year or ResolveRoute for earlier ones,
                                ' and the resulting Setting144 is stored.
                                If RecnoRigheOrddet(CInt(Val(Esercizio) + Indice_Cliente)) < 0 Then
                                    Numero_Riga = SessionState.AppState.HeaderRowHeight + Indice_Cliente
                                    If Val(Esercizio) >= Val(Mid(SessionState.AppState.CurrentDateTimeText, 9, 2)) Then
                                        ModeRouting.ModeRouter.ApplyMode(Numero_Riga, Estratti, StringTable.GetString2(480))
                                    Else
                                        ModeRouting.ModeRouter.ResolveRoute(Numero_Riga, Estratti, StringTable.GetString2(480), Esercizio)
                                    End If
                                    RecnoRigheOrddet(CInt(Val(Esercizio) + Indice_Cliente)) = Data.BatchRunner.Setting144
                                End If
                                ' When Estratti comes back as 3, no lookup is made and
                                ' Descrizione_Extra keeps its table default. Otherwise the cached
                                ' area is searched by the client's key for the extra description
                                ' and the rate.
                                If Not (Estratti = 3) Then
                                    ApolloAPI.sx_Select(CShort(RecnoRigheOrddet(CInt(Val(Esercizio) + Indice_Cliente))))
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                    If ApolloAPI.sx_Seek(Chiave_Ricerca) <> 0 Then
                                        Testo_Raw = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                                        Descrizione_Extra = Formatting.AmountFormatter.NormalizeText(Testo_Raw)
                                        Aliquota = ApolloAPI.sx_GetString(StringTable.GetString2(135128))
                                    Else
                                        Aliquota = ""
                                        Descrizione_Extra = StringTable.GetString2(480)
                                    End If
                                End If
                            End If
                        End If
                        ' When Indice_Cliente is non-zero, Segno is recomputed here and replaces
                        ' any value set by the record batch loop. Four client types take one sign
                        ' and all others the opposite, and both are flipped when the name starts
                        ' with either of two three-character prefixes.
                        If Indice_Cliente <> 0 Then
                            If Tipo_Cliente = StringTable.GetString2(59224) Or Tipo_Cliente = StringTable.GetString2(59232) Or
                                    Tipo_Cliente = StringTable.GetString2(59242) Or Tipo_Cliente = StringTable.GetString2(59252) Then
                                If Mid(Ragione_Sociale, 1, 3) = StringTable.GetString2(251614) Or Mid(Ragione_Sociale, 1, 3) = StringTable.GetString2(686760) Then
                                    Segno = StringTable.GetString2(64)
                                Else
                                    Segno = StringTable.GetString2(46)
                                End If
                            Else
                                If Mid(Ragione_Sociale, 1, 3) = StringTable.GetString2(251614) Or Mid(Ragione_Sociale, 1, 3) = StringTable.GetString2(686760) Then
                                    Segno = StringTable.GetString2(46)
                                Else
                                    Segno = StringTable.GetString2(64)
                                End If
                            End If
                        Else
                            ' With Indice_Cliente 0, found or not, Descrizione becomes a fixed
                            ' table text, replacing the 13-character client name.
                            Descrizione = StringTable.GetString2(680504)
                        End If
                    Else
                        ' This branch covers an archive that could not be used (EsitoApertura not
                        ' 0). It gives the row a fixed type, name and sign without reading any
                        ' client data.
                        Tipo_Cliente = StringTable.GetString2(680060)
                        Ragione_Sociale = StringTable.GetString2(175884)
                        Segno = StringTable.GetString2(396)
                    End If

                    Iniziale_Protocollo = Mid(Protocollo, 1, 1)
                    Importo_Copia = Importo_Formattato
                    ' The primary approval value from the account table is used when present, and
                    ' the alternate one otherwise.
                    If Approvazione.Trim() = "" Then Approvazione = Approvazione_Alt
                    ' Str always writes a period as the decimal point and a leading space for
                    ' non-negative values. The Replace swaps one table value for the grid's
                    ' decimal separator, and an empty decoded amount becomes Str(0).
                    Importo_Decodificato = Replace(Str(Val(Importo_Decodificato)), StringTable.GetString2(584), StringTable.GetString2(17202))

                    ' The 27 fields are joined in grid column order, 0 to 26, with one table
                    ' separator. Field 5 joins the account code and its description. Inserting or
                    ' removing a field shifts every later column and its type, width and
                    ' visibility.
                    s.Add(Selezione & StringTable.GetString2(11550) &
                          Data_Riga & StringTable.GetString2(11550) &
                          Descrizione & StringTable.GetString2(11550) &
                          Note & StringTable.GetString2(11550) &
                          Descrizione_Conto2 & StringTable.GetString2(11550) &
                          Codice_Conto & StringTable.GetString2(480) & Descrizione_Conto.TrimEnd() & StringTable.GetString2(11550) &
                          Riferimento & StringTable.GetString2(11550) &
                          Data_Valuta & StringTable.GetString2(11550) &
                          Importo_Formattato & StringTable.GetString2(11550) &
                          Str(Numero_Record) & StringTable.GetString2(11550) &
                          Causale & StringTable.GetString2(11550) &
                          Segno & StringTable.GetString2(11550) &
                          Formatting.AmountFormatter.NormalizeTextSafe(Codice_Cliente) & StringTable.GetString2(11550) &
                          Tipo_Documento & StringTable.GetString2(11550) &
                          Data_Documento & StringTable.GetString2(11550) &
                          Esercizio & StringTable.GetString2(11550) &
                          Protocollo & StringTable.GetString2(11550) &
                          Iniziale_Protocollo & StringTable.GetString2(11550) &
                          Descrizione_Extra & StringTable.GetString2(11550) &
                          Codice_Riga & StringTable.GetString2(11550) &
                          Aliquota & StringTable.GetString2(11550) &
                          Importo_Decodificato & StringTable.GetString2(11550) &
                          Importo_Copia & StringTable.GetString2(11550) &
                          Data_Cliente & StringTable.GetString2(11550) &
                          Codice_Export & StringTable.GetString2(11550) &
                          Indirizzo & StringTable.GetString2(11550) &
                          Approvazione)

                    Data_Registrazione = Mid(Data_Registrazione, 1, 2) & Mid(Data_Registrazione, 4, 2) & Mid(Data_Registrazione, 7, 4)

                    Data_Documento = Mid(Data_Documento, 1, 2) & Mid(Data_Documento, 4, 2) & Mid(Data_Documento, 7, 4)

                    ' The running count is kept only in the label text. Each kept row reads it
                    ' back with Val and adds one, starting from the value set before the loop.
                    Trovate = CInt(Val(lblTrovate.Text) + 1)
                    lblTrovate.Text = Formatter.Format(Trovate, StringTable.GetString2(54004))

                    ' An archive area opened for this row is closed and marked -1, so the next
                    ' earlier-year row goes through ResolveSourceFile again.
                    If Not (Data.BatchRunner.ArchiveArea < 0) Then
                        ApolloAPI.sx_Select(Data.BatchRunner.ArchiveArea)
                        ApolloAPI.sx_Close()
                        Data.BatchRunner.ArchiveArea = -1
                    End If

                    ' The query cursor is reselected before the skip, because the lookups above
                    ' left another area current.
                    ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryPageCursor)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then
                        Exit Do
                    End If
                End If

            Loop

            ' All areas are closed before the grid is filled. The whole list is then added in one
            ' call.
            ApolloAPI.sx_CloseAll()
            ' 15.01.2021
            FlexConti.AddItems(s, -1)


            ' 2023/08/23
            Dim DG As UC_FLEXGRID.UC_DataGridView


            DG = FlexConti

            ' A row is highlighted when characters 9–10 of column 14's text, or the year in column
            ' 15, are numerically below ClientNote. For dd?mm?yyyy text, those characters are the
            ' two-digit year. Either condition colours every cell of the row.
            For Each rw As DataGridViewRow In DG.Rows
                Dim dvr As String = rw.Cells(14).Value.ToString.Trim
                Dim imp As String = rw.Cells(15).Value.ToString.Trim

                If Val(Mid(dvr, 9, 2)) < Val(SessionState.AppState.ClientNote) Or
                        Val(imp) < Val(SessionState.AppState.ClientNote) Then

                    For Each cell As DataGridViewCell In rw.Cells
                        cell.Style.BackColor = _highlightColor
                    Next

                End If

            Next

            FlexConti.Visible = True

            ' The total is formatted for the label and also kept in SelectedTotal for other code
            ' on the form.
            lblTotale.Text = Formatter.Format(Totale, StringTable.GetString2(60400))
            SelectedTotal = Totale

            Me.Refresh()

            ' The initial order is ascending on registration date, document date and protocol
            ' initial.
            FlexConti.Sort_Manuale(New Integer() {1, 14, 17}, ListSortDirection.Ascending, 0)

            Me.Refresh()

        End Sub

    End Class
End Namespace
