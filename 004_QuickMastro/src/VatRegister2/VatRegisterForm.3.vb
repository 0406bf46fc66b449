' Fills the VAT register grid from one data file per year, for the years spanned by the two masked
' date fields. LoadRegisterData resets and lays out a 35-column grid, then walks each year file
' record by record. It keeps records whose date is in range, whose type field equals a fixed code
' and whose transmission state fits the two sent/not-sent checkboxes, and looks each kept record
' up in BatchRunner.DocumentArea. The optional article search and amount bounds then decide
' whether a kept record becomes a grid row. The grid is sorted on a hidden text key in column 32
' and a totals row is appended after the sort, while a progress bar and two labels stand in for
' the grid during the scan.
Imports System.IO
Imports MigraDoc
Imports Microsoft.VisualBasic.FileIO
Imports PdfSharp.Drawing
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Net.Mail
Imports diCrSysPKINet.CSIGN_NET
Imports UC_FLEXGRID.UC_DataGridView
Imports Microsoft.Web.WebView2.Core
Imports RestSharp
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports AmountTools
Imports SessionState
Imports CodeValues
Imports Resources2

Namespace VatRegister2
Partial Friend Class VatRegisterForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds the grid from the year files between the two masked dates. It applies the status,
    ''' search and amount filters, sorts by the registration key and appends one totals row.
    ''' </summary>
    Public Sub LoadRegisterData(ByVal pModello As String)
        Dim DESCDOMANDA As String, CCC As String, CODICEDOM As String, Temp7 As String
        Dim hm_1 As String, hm_2 As String
        Dim workArea As Short
        Dim sRiga As String
        Dim nRiga As Integer
        Dim sExtra As String
        Dim rowIndex As Integer

        ' Zero in either bound turns that bound off. Val reads the leading number of the text and
        ' stops at the first character it cannot use, so "1.250,00" gives 1.25 and "abc" gives 0,
        ' which also turns the bound off.
        Dim vImportoMin As Decimal = 0, vImportoMax As Decimal = 0
        Dim [myClass] As New DateFormatter

        chkSoloPagati.Visible = False
        chkNonPagati.Visible = False

        If Trim(txtImportoMin.Text) <> "" Then vImportoMin = Val(txtImportoMin.Text)
        If Trim(txtImportoMax.Text) <> "" Then vImportoMax = Val(txtImportoMax.Text)

        ' These two form fields are what the per-record date test compares against, inclusive at
        ' both ends.
        FilterDateFrom = mskData1.Text
        FilterDateTo = mskData2.Text

        CurrentFilter = pModello

        Dim vTestoRicerca As String = Trim(txtTestoRicerca.Text)
        Dim isClienteContainsText As Boolean
        Dim vFattOK As Boolean = False

        gridRegIVA.Visible = False

        BatchRunner.OpenReportExtraColumnAGTable("__Table1", True)

        Dim FileToImportEsiste As Integer = 0
        ' These values are read before the sx_Close call that follows, so they come from the area
        ' that is current at that point.
        Dim varPosizionePerimetroTelematico As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117822)))
        Dim varCodiceFiscalePerimetroTelematico As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117842)))
        Dim varCodiceFiscaleIntermediarioTelematico As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117862)))
        Dim varCodiceFiscaleTrasmittente As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117882)))
        Dim varStaccoAutomaticoFattura As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117902)))
        Dim varTrasmettiFatturaFirmata As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117922)))
        Dim varAbilitaOriginalid As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117942)))
        Dim AbilitaFrasiEsenzioneIva As String = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117960)))

        ViewMode = sx_GetInteger(StringTable.GetString2(60746))

        sx_Close()


        With gridRegIVA
            ' _showSummary picks the column the totals step adds up: 12 when True, 17 when False.
            ' It is set False here, before the grid is rebuilt.
            _showSummary = False

            .MultiSelect = False
            .SetGridStyle = 6
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            ' ColumnCount 35 gives indexes 0 to 34. Every index used below with ColHidden,
            ' ColWidth or TextMatrix must stay in that range, and the totals step treats index 34
            ' (ColumnCount - 1) as the last column.
            .ColumnCount = 35
            .Clear()
            .ClearSelection()
            .Font = New Font(StringTable.GetString2(14926), 7, FontStyle.Regular)
            .ColumnHeadersHeight = 30
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(14926), 8, FontStyle.Regular)
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersVisible = True

            .HeaderTextValue(0, StringTable.GetString2(48626))
            .HeaderTextValue(1, StringTable.GetString2(122626))
            .HeaderTextValue(2, "")
            .HeaderTextValue(3, "")
            .HeaderTextValue(4, StringTable.GetString2(116144))
            .HeaderTextValue(5, StringTable.GetString2(227050))
            .HeaderTextValue(6, StringTable.GetString2(201274))
            .HeaderTextValue(7, StringTable.GetString2(227076))
            .HeaderTextValue(8, StringTable.GetString2(480))
            .HeaderTextValue(9, StringTable.GetString2(480))
            .HeaderTextValue(10, StringTable.GetString2(480))
            .HeaderTextValue(11, StringTable.GetString2(480))
            .HeaderTextValue(12, StringTable.GetString2(227096))
            .HeaderTextValue(13, StringTable.GetString2(227114))
            .HeaderTextValue(14, StringTable.GetString2(132118))
            .HeaderTextValue(15, StringTable.GetString2(227130))
            .HeaderTextValue(16, StringTable.GetString2(227144))
            .HeaderTextValue(17, StringTable.GetString2(122798))
            .HeaderTextValue(18, "")
            .HeaderTextValue(19, StringTable.GetString2(201366))
            .HeaderTextValue(20, StringTable.GetString2(227160))
            .HeaderTextValue(21, StringTable.GetString2(480))
            .HeaderTextValue(22, StringTable.GetString2(480))
            .HeaderTextValue(23, StringTable.GetString2(227198))
            .HeaderTextValue(24, StringTable.GetString2(480))
            .HeaderTextValue(25, "")
            .HeaderTextValue(26, "")
            .HeaderTextValue(27, "")
            .HeaderTextValue(28, "")
            .HeaderTextValue(29, StringTable.GetString2(480))
            .HeaderTextValue(30, StringTable.GetString2(218852))
            .HeaderTextValue(31, StringTable.GetString2(44858))
            .HeaderTextValue(32, StringTable.GetString2(227220))
            .HeaderTextValue(33, StringTable.GetString2(480))
            .HeaderTextValue(34, StringTable.GetString2(201408))

            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(22) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(24) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(33) = DataGridViewContentAlignment.MiddleLeft
            ' Hidden columns still carry data: 19 holds the year suffix, 23 and 28 the codes from
            ' the document lookup, 32 the sort key and 34 the value the totals step checks.
            .ColHidden(2) = True
            .ColHidden(3) = True
            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColHidden(10) = True
            .ColHidden(11) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(18) = True
            .ColHidden(19) = True
            .ColHidden(20) = True
            .ColHidden(21) = True
            .ColHidden(22) = True
            .ColHidden(23) = True
            .ColHidden(24) = True
            .ColHidden(25) = True
            .ColHidden(26) = True
            .ColHidden(27) = True
            .ColHidden(28) = True
            .ColHidden(29) = True
            .ColHidden(30) = True

            .ColHidden(32) = True
            .ColHidden(33) = True
            .ColHidden(34) = True

            For RiC As Integer = 5 To 13
                .ColAlignment(RiC) = DataGridViewContentAlignment.MiddleRight
            Next RiC

            ' Column 0 is typed Boolean. With EditMode set to EditProgrammatically below, its
            ' cells change only through code.
            .ColDataType(0) = GetType(Boolean)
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
            .ColWidth(15) = 100
            .ColWidth(16) = 100

            .ColWidth(17) = 180
            .ColWidth(18) = 100
            .ColWidth(20) = 130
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
            .ColWidth(33) = 165

            .EditMode = DataGridViewEditMode.EditProgrammatically
            .ColDataType(29) = GetType(DateTime)

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            ' Columns 30 and 31 receive the Temp2 and Temp6 values used with FindArticle. They are
            ' shown only when that search can run, which needs an article checkbox ticked and
            ' non-blank search text, and rows are made taller in that case.
            If (chkCodArticoli.Checked Or chkDeskArticolo.Checked) And txtTestoRicerca.Text.Trim <> "" Then
                .ColHidden(30) = False
                .ColHidden(31) = False
                .RowTemplate.Height = 28
            Else
                .ColHidden(30) = True
                .ColHidden(31) = True
            End If

            ' Column 32 is hidden again after the search branch, since it holds only the sort key.
            .ColHidden(32) = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .IsNewTable = False
            .RowsDefaultCellStyle.BackColor = .DefaultCellStyle.BackColor
        End With

        Dim ChiaveNumeratore As String
        Dim CausaleRT As String
        Dim nDaMese As Short, nAMese As Short
        Dim rowK As Integer
        Dim sStringa As String
        Dim UsaNumeratoreAutomatico As Boolean = False
        ChiaveNumeratore = StringTable.GetString2(1580)

        ' hm_1 and hm_2 hold the same masked text as FilterDateFrom and FilterDateTo. These copies
        ' feed only the year range and the checks just below.
        hm_1 = mskData1.Text
        hm_2 = mskData2.Text

        ' The files are kept per year: characters 9–10 of the masked text give the two-digit
        ' year ("15/03/2024" gives 24). Val gives 0 if these are not digits.
        nDaMese = Val(Mid(hm_1, 9, 2))
        nAMese = Val(Mid(hm_2, 9, 2))

        Dim FoundErrorDates As Boolean = False
        If AppHelpers.ToDate(hm_1, False) < AppHelpers.ToDate(AppState.CurrencyCode, False) Then FoundErrorDates = True
        If AppHelpers.ToDate(hm_2, False) > AppHelpers.ToDate(AppState.CurrencySymbol, False) Then FoundErrorDates = True
        If AppHelpers.ToDate(hm_1, False) > AppHelpers.ToDate(AppState.CurrencySymbol, False) Then FoundErrorDates = True

        ' If the end year is before the start year, only the start year is loaded.
        If nAMese < nDaMese Then nAMese = nDaMese

        CausaleRT = AppState.FormCaptionText
        sStringa = ""
        ' Each year has its own files. All work areas are closed first, so areas left open from
        ' the previous year cannot be selected by mistake.
        For rowK = nDaMese To nAMese
            sx_CloseAll()

            BatchRunner.RunOrderedPageBatch("__table1", True)

            ' verMese is the year number, formatted for use in the file name, the row string and
            ' column 19.
            Dim verMese As String = rowK.ToString(StringTable.GetString2(498))

            ' Only this path is opened in the loop. It joins the client code, the region, a
            ' spacer, the form caption text and the formatted year.
            Dim pathmsk3 As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & CausaleRT & verMese & StringTable.GetString2(177556)

            Dim pathmdb3_tes As String = AppState.WarehouseCode & StringTable.GetString2(227248) & verMese & StringTable.GetString2(177556)
            Dim pathmdb3_rig As String = AppState.WarehouseCode & StringTable.GetString2(227262) & verMese & StringTable.GetString2(177556)
            Dim pathmdb3_tot As String = AppState.WarehouseCode & StringTable.GetString2(227276) & verMese & StringTable.GetString2(177556)

            Dim DataRegistrazione As String = ""

            ' A year without a file is skipped with no message.
            If File.Exists(pathmsk3) Then
                ' The alias passed to TryOpenUniqueFile ends in a random number from 0 to 49. The
                ' returned work area is what the later sx_Select calls use to come back to this
                ' file.
                workArea = BatchRunner.TryOpenUniqueFile(pathmsk3, "", StringTable.GetString2(227290) & New Random().Next(50).ToString())

                sx_GoTop()

                ' sx_Eof returning 0 right after sx_GoTop means the file has at least one record.
                ' An empty year file is just selected and closed.
                If sx_Eof() = 0 Then
                    Dim OldCliente As String = "", OldData As String = ""

                    sx_Select(workArea)
                    ' LastValore starts at the first record's number field, the same field later
                    ' read into tmpNumero, so the first record passes the number check on its
                    ' first pass.
                    Dim LastValore As String = Trim(sx_GetString(StringTable.GetString2(29616)))
                    ' Record count of the year file, used only as the denominator for the
                    ' progress percentage.
                    Dim nRecDurata As Long = sx_RecCount()

                    ' While a year is scanned, the grid and tab are hidden and the progress bar
                    ' and labels show instead. They are swapped back only after every year is
                    ' done.
                    gridRegIVA.Visible = False
                    ssTabRegIVA.Visible = False

                    labeltop.Visible = True
                    labelfondo.Visible = True
                    ProgressBar.Visible = True
                    labeltop.Text = StringTable.GetString2(130072)
                    ProgressBar.Value = 1
                    labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                    Refresh()
                    Dim nRTempo As Long = 0, nRecNow As Long = 0, nRecDurata1 As Long = 0
                    Dim nMaxNum As Integer = 0
                    Do
                        ' Each pass looks at the current record. A rejected record is skipped at
                        ' once or, when its number differs from LastValore, read again on the next
                        ' pass with LastValore updated. An accepted record leaves this loop and
                        ' the skip after it moves on, so each record is passed over once.
                        While True
                            nRTempo = nRTempo + 1
                            ' nRTempo counts passes, not records, because a record can be read
                            ' twice, so the ratio can exceed 1 and is clamped to 1..100. The bar
                            ' moves only when the new percent is at least two above the last one
                            ' shown. With 200 records, pass 7 gives Int(3.5) = 3, and since 1 + 1
                            ' < 3 the bar shows 3. Pass 8 gives 4, but 3 + 1 < 4 fails, so nothing
                            ' changes. On the first pass both counters are 0 and the block is
                            ' skipped.
                            If nRTempo > 1 Or nRecNow <> nRecDurata1 Then
                                nRecDurata1 = Int((nRTempo / nRecDurata) * 100)
                                If nRecDurata1 = 0 Then nRecDurata1 = 1
                                If nRecDurata1 > 100 Then nRecDurata1 = 100
                                If nRecNow + 1 < nRecDurata1 Then
                                    ProgressBar.Maximum = 100
                                    ProgressBar.Value = nRecDurata1

                                    labeltop.Text = StringTable.GetString2(130072)
                                    labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                    nRecNow = nRecDurata1
                                    ProgressBar.Refresh()
                                    labelfondo.Refresh()
                                End If
                            End If

                            ' The year area is selected on every pass because the document lookup
                            ' switches to BatchRunner.DocumentArea.
                            sx_Select(workArea)
                            If sx_Eof() <> 0 Then Exit Do

                            Dim Temp1 As String = sx_GetString(StringTable.GetString2(29676))
                            Dim tmpNumero As String = Trim(sx_GetString(StringTable.GetString2(29616)))
                            Dim Temp3 As String = sx_GetString(StringTable.GetString2(29632))

                            If FileToImportEsiste = 0 Then
                                FileToImportEsiste = 1
                            End If

                            Dim DaStampare As Integer = 0
                            Dim CodArticolo As String = StringTable.GetString2(1580)

                            CodArticolo = Trim(sx_GetString(StringTable.GetString2(227302)))
                            Dim DataTrasmissione As String = sx_GetString(StringTable.GetString2(227130)).Trim
                            Dim OraTrasmissione As String = sx_GetString(StringTable.GetString2(227144)).Trim

                            ' DaStampare becomes 1 only when the record date lies within
                            ' FilterDateFrom..FilterDateTo, both ends inclusive, and Temp3 equals
                            ' the fixed code. Any other Temp3 value clears it.
                            DaStampare = 0
                            If AppHelpers.ToDate(Temp1, False) >= AppHelpers.ToDate(FilterDateFrom, False) And AppHelpers.ToDate(Temp1, False) <= AppHelpers.ToDate(FilterDateTo, False) Then DaStampare = 1
                            If Temp3 = StringTable.GetString2(118928) Then
                                nMaxNum = DaStampare
                            Else
                                DaStampare = 0
                            End If
                            ' The checkboxes select by transmission state. Unticking chkInviati
                            ' drops records with a transmission date or time, and unticking
                            ' chkNonInviati drops records with neither. With both unticked no
                            ' record passes; with both ticked, both kinds pass.
                            If Not chkInviati.Checked Then
                                If DataTrasmissione <> "" Or OraTrasmissione <> "" Then DaStampare = 0
                            End If
                            If Not chkNonInviati.Checked Then
                                If DataTrasmissione = "" And OraTrasmissione = "" Then DaStampare = 0
                            End If
                            ' vFattOK is an article match carried over from the last accepted
                            ' record. It is cleared as soon as the number or the date differs from
                            ' that record.
                            If OldCliente <> tmpNumero Or OldData <> Temp1 Then vFattOK = False

                            Dim ValidateRecord As Boolean = False

                            ' ValidateRecord is True whenever the number or the date differs from
                            ' the last accepted record. A record repeating both passes only while
                            ' vFattOK is still True. It then skips FindArticle and keeps
                            ' isClienteContainsText False, so it adds no row, yet it still becomes
                            ' the last accepted record.
                            If OldCliente <> tmpNumero Then ValidateRecord = True
                            If OldCliente = tmpNumero And OldData <> Temp1 Then ValidateRecord = True

                            If tmpNumero = LastValore _
                               And DaStampare = 1 _
                               And (ValidateRecord Or vFattOK) Then

                                ' OldCliente and OldData change only here, so they describe the
                                ' last accepted record, not the last record read.
                                OldCliente = tmpNumero
                                OldData = Temp1

                                Dim CurA_Data As String = sx_GetString(StringTable.GetString2(29648))
                                Dim CodiceArticoloTrimmed As String = sx_GetString(StringTable.GetString2(29926)).Trim()
                                Dim DesCliente As String = sx_GetString(StringTable.GetString2(91106)).Trim()
                                Dim NumeroDocumento As String = sx_GetString(StringTable.GetString2(91130)).Trim()
                                Dim TipoDocumento As String = sx_GetString(StringTable.GetString2(91154)).Trim()
                                Dim Temp As Boolean = True

                                Dim Val13 As String = sx_GetString(StringTable.GetString2(29676))
                                Dim Val14 As String = sx_GetString(StringTable.GetString2(90406))
                                Dim Val2 As String = sx_GetString(StringTable.GetString2(29946))
                                Dim Val3 As String = sx_GetString(StringTable.GetString2(29970))
                                Dim Val4 As Decimal = sx_GetDouble(StringTable.GetString2(30010))
                                Dim ValAliquotaIva As Decimal = sx_GetDouble(StringTable.GetString2(28908))
                                Dim Val5 As Decimal = sx_GetDouble(StringTable.GetString2(30032))
                                Dim Val6 As Decimal = sx_GetDouble(StringTable.GetString2(30056))

                                Dim Val7 As String = sx_GetString(StringTable.GetString2(122798)).TrimEnd()
                                Dim strOraTrasmissione As String = sx_GetString(StringTable.GetString2(59848))

                                ' The key is the record date turned from dd/mm/yyyy into yyyymmdd,
                                ' followed by the number and the type code. For Val13 "15/03/2024"
                                ' and number "12", the key starts "2024031512". The grid sorts
                                ' this as text, so dates order correctly, while numbers of
                                ' different length compare character by character.
                                DataRegistrazione = Mid(Val13, 7, 4) _
                                    & Mid(Val13, 4, 2) _
                                    & Mid(Val13, 1, 2) _
                                    & tmpNumero _
                                    & Temp3

                                isClienteContainsText = False
                                Dim Temp2 As String = "", Temp6 As String = ""

                                ' FindArticle runs only when an article checkbox is ticked, the
                                ' search text is not blank and no match is carried over. A match
                                ' sets both vFattOK and isClienteContainsText.
                                If (chkCodArticoli.Checked Or chkDeskArticolo.Checked) And Trim(vTestoRicerca) <> "" And Not vFattOK Then
                                    vFattOK = FindArticle(vTestoRicerca, Temp2, Temp6)
                                    If vFattOK Then isClienteContainsText = True
                                End If

                                Dim MeseDocumento As String = Mid(Temp1, 7, 4)

                                Dim ContaRighe As Integer = 0

                                ' The CurA_Data field is the key sought in
                                ' BatchRunner.DocumentArea. When it is found, the codes come from
                                ' that record, and CCC falls back to a second field when the first
                                ' is blank. When it is not found, a critical message box appears,
                                ' once for each such record, and the record goes on with blank
                                ' codes.
                                sx_Select(BatchRunner.DocumentArea)

                                If sx_Seek(Trim(CurA_Data)) <> 0 Then
                                    Dim causa As String = sx_GetString(StringTable.GetString2(31592))
                                    Dim promemoria As String = sx_GetString(StringTable.GetString2(31600))
                                    CODICEDOM = sx_GetString(StringTable.GetString2(132338)).Trim()
                                    DESCDOMANDA = sx_GetString(StringTable.GetString2(127638)).Trim()
                                    CCC = Trim(sx_GetString(StringTable.GetString2(132162)))
                                    If CCC = "" Then CCC = Trim(sx_GetString(StringTable.GetString2(132142)))
                                    Dim n_Sezionale As Integer = 0
                                Else
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(202428) & CurA_Data, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                    CODICEDOM = ""
                                    DESCDOMANDA = ""
                                    CCC = ""
                                End If

                                Dim ns_Totale As String, ns_TotaleIvaa As String, ns_TotaleImponibile As String, ns_AliquotaIva As String

                                ' All four amounts share one format string: Val5 becomes the
                                ' total, Val4 the VAT, and Val6 the taxable amount.
                                ns_Totale = [myClass].Format(Val5, StringTable.GetString2(60400))
                                ns_TotaleIvaa = [myClass].Format(Val4, StringTable.GetString2(60400))

                                ns_TotaleImponibile = [myClass].Format(Val6, StringTable.GetString2(60400))
                                ns_AliquotaIva = [myClass].Format(ValAliquotaIva, StringTable.GetString2(60400))

                                ' With no search text, every record passes the text test. The
                                ' amount bounds test only Val6, both inclusive: with a minimum of
                                ' 100 and a maximum of 500, 99.99 is dropped while 100 and 500 are
                                ' kept.
                                If vTestoRicerca = "" Then isClienteContainsText = True
                                If vImportoMin <> 0 Then
                                    If vImportoMin > Val6 Then isClienteContainsText = False
                                End If
                                If vImportoMax <> 0 Then
                                    If vImportoMax < Val6 Then isClienteContainsText = False
                                End If

                                If isClienteContainsText Then
                                    nRiga = 1
                                    If nRiga > 1 Then
                                        ns_Totale = ""
                                        ns_AliquotaIva = ""
                                        ns_TotaleIvaa = ""
                                        ns_TotaleImponibile = ""
                                        sExtra = ""
                                    End If

                                    ' Counting fields from zero, the row string holds the date at
                                    ' 1, the document key at 2, the number at 4, the total, VAT
                                    ' and rate at 5 to 7, and the taxable amount at 12. It then
                                    ' holds DESCDOMANDA at 14, the transmission date and time at
                                    ' 15 and 16, Val7 at 17, the year at 19 and Val2 at 20. Fields
                                    ' 8 to 11, 13 and 18 are empty.
                                    sRiga = StringTable.GetString2(1580) _
                       & StringTable.GetString2(11550) _
                       & Val13 _
                       & StringTable.GetString2(11550) _
                       & CurA_Data _
                       & StringTable.GetString2(11550) _
                       & CodiceArticoloTrimmed _
                       & StringTable.GetString2(11550) _
                       & tmpNumero _
                       & StringTable.GetString2(11550) _
                       & ns_Totale _
                       & StringTable.GetString2(11550) _
                       & ns_TotaleIvaa _
                       & StringTable.GetString2(11550) _
                       & ns_AliquotaIva _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & ns_TotaleImponibile _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & DESCDOMANDA _
                       & StringTable.GetString2(11550) _
                       & DataTrasmissione _
                       & StringTable.GetString2(11550) _
                       & OraTrasmissione _
                       & StringTable.GetString2(11550) _
                       & Val7 _
                       & StringTable.GetString2(11550) _
                       & StringTable.GetString2(11550) _
                       & verMese _
                       & StringTable.GetString2(11550) _
                       & Val2

                                    gridRegIVA.AddItem(sRiga, -1)

                                    ' These cell writes address RowCount - 1, so the row just
                                    ' added must be the last one after AddItem. Column 32 gets the
                                    ' sort key and column 23 gets CODICEDOM.
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 19) = verMese
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 28) = CCC
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 30) = Temp2
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 31) = Temp6
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 32) = DataRegistrazione
                                    gridRegIVA.TextMatrix(gridRegIVA.RowCount - 1, 34) = Temp7
                                    rowIndex = gridRegIVA.RowCount - 1
                                    gridRegIVA.TextMatrix(rowIndex, 23) = CODICEDOM

                                    ' Characters 9 and 10 of the record date are its two-digit
                                    ' year, so "15/03/2024" gives "24". When they differ from
                                    ' AppState.ClientNote, every cell of the row is coloured dark
                                    ' red (102, 0, 0).
                                    If Mid(Val13, 9, 2) <> AppState.ClientNote Then

                                        With gridRegIVA
                                            .Row = .RowCount - 1
                                            For c As Long = 0 To .Cols - 1
                                                .Col = c
                                                .CellForeColor = Color.FromArgb(102, 0, 0)
                                            Next
                                        End With
                                    End If
                                    nRiga = nRiga + 1
                                End If
                                ' The year file is selected again so that the skip after Exit
                                ' While moves through it and not through the document area.
                                sx_Select(workArea)

                                Exit While

                            End If

                            ' When the number has changed, LastValore takes the new number and the
                            ' same record is read again on the next pass instead of being skipped.
                            ' With an unchanged number, the record is rejected and the file moves
                            ' on.
                            If tmpNumero <> LastValore Then
                                LastValore = Trim(sx_GetString(StringTable.GetString2(29616)))
                            Else
                                sx_Select(workArea)
                                sx_Skip(1)
                            End If

                        End While

                        ' This skip follows an accepted record. End of file here ends the year.
                        sx_Select(workArea)
                        sx_Skip(1)
                        If sx_Eof() <> 0 Then Exit Do

                    Loop

                End If

                ' The year file is closed before the next year opens its own area.
                sx_Select(workArea)
                sx_Close()

            End If

        Next

        sx_CloseAll()

        With gridRegIVA
            ' The sort runs before the totals row is added, so that row stays last. It compares
            ' the text key in column 32.
            .Sort(.Columns(32), System.ComponentModel.ListSortDirection.Ascending)
        End With

        Dim REC(30) As String
        Dim TOTIMP As Decimal = 0
        Dim TotImporto As Long
        Dim row As Integer, col As Integer

        With gridRegIVA

            ' azzero i totali
            For col = 3 To 8
                ' The reset covers columns 3 to 8, but only 5 to 8 are summed and shown.
                _amounts(col) = 0
            Next col

            TOTIMP = 0
            ' calcolo i totali
            For row = 0 To .RowCount - 1
                ' Empty cells count as zero. Any other text must convert through CType to Double,
                ' so text that cannot be read as a number in the current culture throws.
                For col = 5 To 8
                    If .TextMatrix(row, col) = "" Then
                        _amounts(col) = _amounts(col) + 0
                    Else
                        _amounts(col) = _amounts(col) + CType(.TextMatrix(row, col), Double)
                    End If
                Next col

                ' Only rows with text in the last column, index 34, add to TOTIMP. With
                ' _showSummary False, the value is taken from column 17.
                If Trim(.TextMatrix(row, .ColumnCount - 1)) <> "" Then
                    If _showSummary Then
                        TOTIMP = TOTIMP + CType(.TextMatrix(row, 12), Double)
                    Else
                        TOTIMP = TOTIMP + CType(.TextMatrix(row, 17), Double)
                    End If
                End If

            Next row

            ' TotImporto is the number of data rows, counted before the totals row is appended.
            TotImporto = .RowCount

            sStringa = [myClass].Format(TotImporto, StringTable.GetString2(54004))
            ' The totals row starts with a label and the formatted row count, followed by the four
            ' sums of columns 5 to 8 in the shared amount format.
            sRiga = StringTable.GetString2(202552) & sStringa & StringTable.GetString2(11550)

            For c As Integer = 5 To 8
                Dim o1 As Decimal = _amounts(c)
                sStringa = [myClass].Format(o1, StringTable.GetString2(60400))
                REC(c) = sStringa
                sRiga = sRiga & REC(c) & StringTable.GetString2(11550)
            Next c

            .AddItem(sRiga, -1)
            ' TOTIMP is written back into the same column it was summed from, chosen by the same
            ' flag.
            If _showSummary Then
                .TextMatrix(.RowCount - 1, 12) = [myClass].Format(TOTIMP, StringTable.GetString2(60400))
            Else
                .TextMatrix(.RowCount - 1, 17) = [myClass].Format(TOTIMP, StringTable.GetString2(60400))
            End If

            .Row = 0

        End With

        ' The view scrolls to the last row, which is the totals row just added.
        If gridRegIVA.Rows.Count > 0 Then
            gridRegIVA.FirstDisplayedScrollingRowIndex = gridRegIVA.Rows.Count - 1
        End If

        ' Only after all years and totals are done are the progress controls hidden and the grid
        ' and tab shown again.
        labeltop.Visible = False
        labelfondo.Visible = False
        ProgressBar.Visible = False

        gridRegIVA.Visible = True
        ssTabRegIVA.Visible = True

    End Sub

End Class
End Namespace
