' Fills the FlexConti grid with one row per record returned by a date-bounded Apollo query, after
' rebuilding the grid's 28 columns, types, widths and headers. Each record passes a chain of
' filters driven by the form's text fields and check boxes. Records that pass are enriched by
' seeks into other work areas reached through BatchRunner handles, and some also get a second row
' with the amount negated, shaded green. A progress bar tracks the loop, the count and total
' labels are updated, and a final pass writes running totals into column 20 before sorting by
' column 1.
Imports System.ComponentModel
Imports Data
Imports AmountTools
Imports ControlTheming
Imports Formatting
Imports ModeRouting
Imports SessionState
Imports Resources2
Imports QuickMastro

Namespace AllDueDatesForms
    Partial Friend Class InvoiceSearchForm
        Inherits Form

        ''' <summary>
        ''' Rebuilds the grid from scratch on each call: the grid is cleared and its columns
        ''' redefined before the query runs. The method reads DateFromText, DateToText, AccountText,
        ''' InvoiceNumberText and FilterRegister plus several check boxes, so those must already
        ''' hold the criteria to apply when it is called.
        ''' </summary>
        Public Sub PopulateGrid()
            Dim li_Risultato As Integer
            Dim ls_Solleciti As String
            Dim ls_IndexSaldo As String
            Dim ls_PagamentoRif As String
            Dim ls_FilTipo As String
            Dim ls_Iva As String
            Dim ls_Causale As String
            Dim li_Messaggi As Integer
            Dim ln_PercStampaOld As Integer
            Dim ln_PercStampa As Integer
            Dim ld_ImportoSaldo As Decimal
            ' The form stays disabled for the whole fill. Each Exit Sub below sets Enabled back to
            ' True before leaving, as does the normal path after the loop.
            Me.Enabled = False
            Dim ln_Contfor As Integer
            Dim ln_Conteggio As Integer
            Dim ls_ImportoNeg As String
            Dim ls_DataAvereFmt As String
            Dim ls_DataDareFmt As String
            Dim ls_DescrMastro As String
            Dim ls_DataAvere As String
            Dim ls_DataDare As String
            Dim ln_Trovate As Integer
            Dim ls_NumeroRegistrazione As String
            Dim ls_Commessa As String
            Dim li_Anni As Integer
            Dim ls_Formula As String
            Dim ls_DateScad As String
            Dim ls_DataDecorr As String
            Dim ln_Listino As Integer
            Dim ls_SegnoValuta As String
            Dim li_exitCode As Integer
            Dim ls_NumeroCausale As String
            Dim ls_DescConto As String
            Dim ls_DateOk As String
            Dim ls_importo As String
            Dim ls_Data As String
            Dim ls_descriz As String
            Dim ls_Tipo As String
            Dim li_TestoScad As Integer
            Dim li_RecNo As Integer
            Dim ls_MastroAttuale As String
            Dim ls_NumReg As String
            Dim ls_Anno As String
            Dim ls_Theader As String
            Dim ls_Libero2 As String
            Dim ls_DataScadenza As String
            Dim ls_TipScad As String
            Dim ls_Libero As String
            Dim ls_Registro As String
            Dim ls_DescReg As String
            Dim ls_CodCliFor As String
            Dim ls_DescrConto As String
            Dim ls_NumDoc As String
            Dim ls_ImportoReg As String
            Dim ls_DateReg As String
            Dim li_SaldoProgrCasuale As String
            Dim ln_HoursCnt As Integer
            Dim ln_RecCount As Integer
            Dim ls_DataFine As String
            Dim ls_DataInizio As String
            Dim ln_ImportoTot As Decimal
            Dim myc_class As DateFormatter

            myc_class = New DateFormatter
            ' The restore frame follows the same check box that decides, inside the loop, whether
            ' records whose due type equals entry 16796 are kept.
            If chkShowSaldate.CheckState = CheckState.Checked Then
                frameRipristina.Visible = True
            Else
                frameRipristina.Visible = False        'Nasconde il frame per il ripristino dei saldi
            End If

            ' Resets the payment-type filter and the exit code so values from an earlier run do
            ' not carry into this one.
            FilterPaymentType = StringTable.GetString2(30560)
            ExitCode = 0

            Dim ld_DateCausExecuteQuery1 As String
            Dim ld_DateCausExecuteQuery2 As String
            Dim ls_NumeroConto As String
            Dim ls_EseguiQuery As String
            Dim li_Query As Integer
            Dim li_Contatore As Integer
            Dim num_Dita As Boolean
            Dim ld_ImportoBolAlDoc As Decimal
            Dim ld_ScadenzeApertoAlDoc As Decimal
            Dim ld_ImportoScad As Decimal
            Dim TotaleLire As Double

            'Inizializza grid
            With FlexConti
                .Visible = False
                ' IsNewTable stays True while the layout is rebuilt and is set back to False at
                ' the end of this With block, bracketing all column configuration.
                .IsNewTable = True
                .ColumnHeadersHeight = 36
                Dim fixedDimensioneFont As Integer = 9
                ' All three fonts use entry 167270 at a fixed 9 point size, so headers and cells
                ' render alike.
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(167270), fixedDimensioneFont, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(167270), fixedDimensioneFont)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(167270), fixedDimensioneFont)
                .GridColor = Color.DarkGray
                .SetGridStyle = 3                             'Griglia orizzontale e verticale
                .AllowUserToOrderColumns = True
                .DecimalSeparator = StringTable.GetString2(17202)
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ExtendLastCol = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                ' The column count is fixed at 28 before Clear, so every index used in AddItem and
                ' TextMatrix must stay within 0–27.
                .ColumnCount = 28
                .Clear()
                .ClearMergeCells(-1)
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False
                .RowCount = 0
                .FixedRows = 1
                .FixedCols = 0
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Column types drive sorting and display. Columns 1, 2 and 5 are dates, 16 is
                ' Boolean, and 8, 9 and 20–24 are Double, all sharing the numeric format from
                ' entry 1490.
                .ColDataType(16) = GetType(Boolean)
                .ColDataType(1) = GetType(Date)
                .ColDataType(2) = GetType(Date)
                .ColDataType(5) = GetType(Date)
                .DateFormat = StringTable.GetString2(1114)
                .DecimalSeparator = StringTable.GetString2(17202)
                .ColDataType(8) = GetType(Double)
                .ColDataType(9) = GetType(Double)
                .ColDataType(20) = GetType(Double)
                .ColDataType(21) = GetType(Double)
                .ColDataType(22) = GetType(Double)
                .ColDataType(23) = GetType(Double)
                .ColDataType(24) = GetType(Double)
                .ColNumFormat(8) = StringTable.GetString2(1490)
                .ColNumFormat(9) = StringTable.GetString2(1490)
                .ColNumFormat(20) = StringTable.GetString2(1490)
                .ColNumFormat(21) = StringTable.GetString2(1490)
                .ColNumFormat(22) = StringTable.GetString2(1490)
                .ColNumFormat(23) = StringTable.GetString2(1490)
                .ColNumFormat(24) = StringTable.GetString2(1490)
                .ColWidth(0) = 10
                .ColWidth(1) = 60
                .ColWidth(2) = 60
                .ColWidth(3) = 80
                .ColWidth(4) = 300
                .ColWidth(5) = 115
                .ColWidth(6) = 300
                .ColWidth(7) = 45
                .ColWidth(8) = 55
                .ColWidth(9) = 100
                .ColWidth(10) = 80
                .ColWidth(11) = 55
                .ColWidth(12) = 30
                .ColWidth(13) = 60
                .ColWidth(14) = 45
                .ColWidth(15) = 45
                .ColWidth(16) = 40
                .ColWidth(17) = 40
                .ColWidth(18) = 60
                .ColWidth(19) = 45
                .ColWidth(20) = 90
                .ColWidth(21) = 100
                .ColWidth(22) = 90
                .ColWidth(23) = 100
                .ColWidth(24) = 90
                .ColWidth(25) = 65
                .ColWidth(26) = 65
                .ColWidth(27) = 80

                ' All columns are centred first, and the explicit list further down then sets each
                ' column's final alignment, so that list wins.
                For Cont As Integer = 0 To .ColumnCount - 1
                    .ColAlignment(Cont) = DataGridViewContentAlignment.MiddleCenter
                Next
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft

                .HeaderTextValue(0, StringTable.GetString2(480))                     'colonna selezione dei movimenti per la giroconto e stampe
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .HeaderTextValue(1, StringTable.GetString2(678576))
                .HeaderTextValue(2, StringTable.GetString2(122626))
                .HeaderTextValue(3, StringTable.GetString2(593158))
                .HeaderTextValue(4, StringTable.GetString2(28800))
                .HeaderTextValue(5, StringTable.GetString2(460652))
                ' The caption of column 6 depends on the first character of AccountText: one of
                ' two string-table characters, or a blank, each picks a different caption. Any
                ' other first character leaves column 6 without a caption from this code.
                If Mid(AccountText, 1, 1) = StringTable.GetString2(16796) Then
                    .HeaderTextValue(6, StringTable.GetString2(130724))
                End If
                If Mid(AccountText, 1, 1) = StringTable.GetString2(16802) Then
                    .HeaderTextValue(6, StringTable.GetString2(122776))
                End If
                If Trim(Mid(AccountText, 1, 1)) = "" Then
                    .HeaderTextValue(6, StringTable.GetString2(678590))
                End If
                .HeaderTextValue(7, StringTable.GetString2(319112))
                .HeaderTextValue(8, StringTable.GetString2(678628))
                .HeaderTextValue(9, StringTable.GetString2(28878))
                .HeaderTextValue(10, StringTable.GetString2(537998))
                .HeaderTextValue(11, StringTable.GetString2(247838))
                .HeaderTextValue(12, StringTable.GetString2(522452))
                .HeaderTextValue(13, StringTable.GetString2(678644))
                .HeaderTextValue(14, StringTable.GetString2(678678))
                .HeaderTextValue(15, StringTable.GetString2(678702))
                .HeaderTextValue(16, StringTable.GetString2(48626))
                .HeaderTextValue(17, StringTable.GetString2(678730))
                .HeaderTextValue(18, StringTable.GetString2(678748))
                .HeaderTextValue(19, StringTable.GetString2(201408))
                .HeaderTextValue(20, StringTable.GetString2(678770))
                .HeaderTextValue(21, StringTable.GetString2(110704))
                .HeaderTextValue(22, StringTable.GetString2(28908))
                .HeaderTextValue(23, StringTable.GetString2(30032))
                .HeaderTextValue(24, StringTable.GetString2(514992))
                .HeaderTextValue(25, StringTable.GetString2(678786))
                .HeaderTextValue(26, StringTable.GetString2(678808))
                .HeaderTextValue(27, StringTable.GetString2(116178))

                ' Detail mode hides column 3 and columns 21–26. Columns 10 and 12 are hidden in
                ' every mode; AddItem fills them with the record number and the sign code.
                If CheckDettaglioFT.Checked Then
                    .ColHidden(3) = True
                    .ColHidden(21) = True
                    .ColHidden(22) = True
                    .ColHidden(23) = True
                    .ColHidden(24) = True
                    .ColHidden(25) = True
                    .ColHidden(26) = True
                End If
                .ColHidden(10) = True
                .ColHidden(12) = True

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(17) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(19) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(20) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(21) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(22) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(23) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(24) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(25) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(26) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(27) = DataGridViewContentAlignment.MiddleLeft

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .IsNewTable = False

                ' Every column gets automatic sorting, so after the fill the user can reorder rows
                ' by clicking any header.
                For Each cl_Column As DataGridViewColumn In .Columns
                    cl_Column.SortMode = DataGridViewColumnSortMode.Automatic
                Next
            End With

            ' lblTrovate doubles as the row counter: it is reset here and read back with Val each
            ' time a row is added.
            lblTrovate.Text = StringTable.GetString2(1580)
            ln_ImportoTot = 0
            ' These BatchRunner calls come before the query and before any sx_Select of a
            ' BatchRunner handle in the loop, so keep them ahead of both.
            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.RunOrderedPageBatch("", True)

            ls_DataInizio = DateFromText
            ls_DataFine = DateToText
            ' Each bound is rebuilt from characters 1–2, 4–5 and 7–10 of the input, joined with
            ' the separator from entry 684. Whatever sat at positions 3 and 6 is replaced, so the
            ' input is expected to be fixed-width, ten characters long.
            ld_DateCausExecuteQuery1 = Mid(ls_DataInizio, 1, 2) & StringTable.GetString2(684) & Mid(ls_DataInizio, 4, 2) & StringTable.GetString2(684) & Mid(ls_DataInizio, 7, 4)
            ld_DateCausExecuteQuery2 = Mid(ls_DataFine, 1, 2) & StringTable.GetString2(684) & Mid(ls_DataFine, 4, 2) & StringTable.GetString2(684) & Mid(ls_DataFine, 7, 4)

            BatchRunner.RunPrimaryCapture("", True)
            ls_NumeroConto = mskConto.Text.Trim()
            ' Quote characters are removed because the account number is concatenated directly
            ' into the query text.
            ls_NumeroConto = ls_NumeroConto.Replace("'", "").Replace("""", "")

            BatchRunner.OpenReportOutputTextTable("", True)
            ls_EseguiQuery = StringTable.GetString2(678830) & ls_NumeroConto & StringTable.GetString2(490070)
            ' Only an account number of exactly 7 characters adds the account clause to the
            ' start-date clause. Any other length, including an empty one, queries by start date
            ' alone. Both branches then receive the same end-date clause.
            If ls_NumeroConto.Length = 7 Then
                ls_EseguiQuery = StringTable.GetString2(678830) & ls_NumeroConto & StringTable.GetString2(490070)
                ls_EseguiQuery = ls_EseguiQuery & StringTable.GetString2(678860) & ld_DateCausExecuteQuery1 & StringTable.GetString2(679036)
            Else
                ls_EseguiQuery = StringTable.GetString2(679048) & ld_DateCausExecuteQuery1 & StringTable.GetString2(679036)
            End If
            ls_EseguiQuery = ls_EseguiQuery & StringTable.GetString2(679214) & ld_DateCausExecuteQuery2 & StringTable.GetString2(679036)

            ' sx_Query positions the current area on the matching records. sx_QueryRecCount
            ' supplies the total used as the denominator of the progress percentage.
            li_Query = Apollo.ApolloAPI.sx_Query(ls_EseguiQuery)
            ln_RecCount = Apollo.ApolloAPI.sx_QueryRecCount()

            'Visualizza stato avanzamento stampa
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            labeltop.Text = StringTable.GetString2(679390)
            ProgressBar.Value = 1
            ' Progress starts at 1, with the label showing the matching percentage. Refresh
            ' repaints the form while it is disabled and busy.
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            Me.Refresh()
            ' ln_HoursCnt starts at 1 and advances only at the bottom of the loop, so rejected
            ' records do not move the bar.
            ln_HoursCnt = 1

            ' The text of txtNumReg filters records against the first character of each
            ' registration number further down; leaving it empty turns that filter off.
            li_SaldoProgrCasuale = Trim(txtNumReg.Text)

            Dim ls_Appoggio As String
            Dim ldt_DateDecorrenza As String

            Do
                'Visualizza stato avanzamento stampa
                If ln_HoursCnt > 1 Or ln_PercStampaOld <> ln_PercStampa Then
                    ln_PercStampa = CInt(Int(ln_HoursCnt / ln_RecCount * 100))
                    If ln_PercStampa = 0 Then ln_PercStampa = 1
                    If ln_PercStampa > 100 Then ln_PercStampa = 100
                    If ln_PercStampaOld <> ln_PercStampa Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = ln_PercStampa
                        labeltop.Text = StringTable.GetString2(679390)
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        labelfondo.Refresh()
                        ln_PercStampaOld = ln_PercStampa
                        ProgressBar.Refresh()
                    End If
                End If

                ' Fields are reset to blank defaults before the end-of-file check, so no value
                ' from the previous record is reused.
                ls_DateReg = Space(10)
                ls_ImportoReg = StringTable.GetString2(1580)
                ls_NumDoc = Space(5)
                ls_DescrConto = Space(25)

                ' The end-of-file test comes before any read, so an empty result adds no rows and
                ' goes straight to the totals.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
                ' Every field of the current query record is read up front, and the filters below
                ' decide from these values alone whether the record is shown.
                ls_Causale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135376))
                ls_NumDoc = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135410))).Trim()
                ls_CodCliFor = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135394))
                ls_DateReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135310))
                ls_ImportoReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135322)).Trim()
                ls_DescReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135334))
                ls_Registro = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135346))
                ls_Libero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(678330))
                ls_TipScad = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(327312))
                ls_DataScadenza = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135450))
                ls_DescrConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135358))
                ls_Libero2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135428))
                ls_Theader = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135468)).Trim()
                ls_Anno = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135506)).Trim()
                ls_NumReg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135486)).Trim()
                ls_MastroAttuale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim()
                li_RecNo = Apollo.ApolloAPI.sx_RecNo()

                ' A record whose due type equals entry 45954 stops the whole fill. All areas are
                ' closed and the message from entry 679450 is shown, and Cancel additionally calls
                ' AppUtilities.ProcessRecords. Either answer leaves the method with only the rows
                ' added so far.
                If ls_TipScad = StringTable.GetString2(45954) And li_Messaggi = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(679450), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "") = MsgBoxResult.Cancel Then
                        AppUtilities.ProcessRecords()
                    End If
                    Me.Enabled = True
                    FlexConti.Visible = True
                    Exit Sub
                End If

                li_TestoScad = 0
                ' li_TestoScad becomes 1 only when the registration date lies within the From–To
                ' range, both ends inclusive. Any record outside it is rejected by the check
                ' further down.
                If AppHelpers.ParseDate(ls_DateReg, False) >= AppHelpers.ParseDate(DateFromText, False) And AppHelpers.ParseDate(ls_DateReg, False) <= AppHelpers.ParseDate(DateToText, False) Then li_TestoScad = 1

                ' ls_Tipo starts as entry 480 and any failing filter sets it to 16796. No filter
                ' ever sets it back, so a single failure is enough to reject the record.
                ls_Tipo = StringTable.GetString2(480)
                ' The invoice filter is a case-insensitive substring match on the document number;
                ' a blank filter keeps every record.
                If InvoiceNumberText.Trim().Length > 0 Then
                    If Not ls_NumDoc.ToUpper().Contains(InvoiceNumberText.Trim().ToUpper()) Then
                        ls_Tipo = StringTable.GetString2(16796)
                    End If
                End If

                ' The first character of ls_Theader picks which of three check boxes governs the
                ' record, and the record is rejected when that box is unchecked.
                If Mid(ls_Theader, 1, 1) = StringTable.GetString2(88) And Not chkMovGen.Checked Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                If Mid(ls_Theader, 1, 1) = StringTable.GetString2(58) And Not chkClienti.Checked Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                If Mid(ls_Theader, 1, 1) = StringTable.GetString2(330) And Not chkFornitori.Checked Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                ' The register filter applies only when a register was entered, and compares
                ' ignoring case and surrounding spaces.
                If Len(Trim(FilterRegister)) > 0 And Trim(UCase(FilterRegister)) <> Trim(UCase(ls_Registro)) Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                ' These two boxes combine. With neither checked, only due types other than 16796
                ' remain; with chkShowSaldate alone, all types remain; with both checked, only
                ' type 16796 remains; with chkNoScadenzePending alone, nothing remains.
                If ls_TipScad = StringTable.GetString2(16796) And Not chkShowSaldate.Checked Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                If ls_TipScad <> StringTable.GetString2(16796) And chkNoScadenzePending.Checked Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                If li_TestoScad = 0 Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                ' The filter text is compared with only the first character of the registration
                ' number, so it is expected to be a single character.
                If li_SaldoProgrCasuale <> "" And li_SaldoProgrCasuale <> Mid(ls_NumReg, 1, 1) Then
                    ls_Tipo = StringTable.GetString2(16796)
                End If

                ' A one-character account filter keeps any causal code that starts with it, while
                ' a longer filter must equal the code exactly. For example, "A" keeps "A05", but
                ' "A0" rejects it.
                If Len(Trim(AccountText)) > 0 And AccountText <> ls_Causale Then
                    If Len(AccountText) = 1 Then
                        If AccountText <> Mid(ls_Causale, 1, 1) Then
                            ls_Tipo = StringTable.GetString2(16796)
                        End If
                    Else
                        ls_Tipo = StringTable.GetString2(16796)
                    End If
                End If

                ' A rejected record advances the query cursor and restarts the loop, where the
                ' end-of-file test can end it. The progress counter is not incremented.
                If ls_Tipo = StringTable.GetString2(16796) Then
                    Apollo.ApolloAPI.sx_Skip(1)
                    Continue Do
                End If

                ls_descriz = Space(25)
                ' The causal code is looked up first in ThirdCursor2, which supplies the
                ' description and the values kept in ls_Iva and ls_FilTipo. If it is not found and
                ' the header starts with entry 88, ReportTertiaryTableArea is searched for the
                ' description only. Any other header shows an error, but the row is still added
                ' with a blank description.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                If Apollo.ApolloAPI.sx_Seek(ls_Causale) <> 0 Then
                    ls_descriz = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                    ls_Iva = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592)))
                    ls_FilTipo = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600)))
                Else
                    If Mid(ls_Theader, 1, 1) = StringTable.GetString2(88) Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        If Apollo.ApolloAPI.sx_Seek(ls_Causale) <> 0 Then
                            ls_descriz = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                            ls_Iva = ""
                            ls_FilTipo = ""
                        End If
                    Else
                        ls_descriz = Space(25)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(679566) & ls_Causale & StringTable.GetString2(679616), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    End If
                End If

                ' The lookups above changed the current area, so the query cursor is selected
                ' again here. The year branch below may switch areas again.
                Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)

                ' Characters 1–6 and 9–10 of the registration date are kept and 7–8 are dropped,
                ' so a four-digit year at positions 7–10 appears with two digits in the grid.
                ls_Data = Mid(ls_DateReg, 1, 6) & Mid(ls_DateReg, 9, 2)
                ' A zero or non-numeric amount becomes an empty cell rather than a formatted zero,
                ' and the closing total loop skips blank cells.
                If Val(ls_ImportoReg) <> 0 Then
                    ls_importo = myc_class.Format(Val(ls_ImportoReg), StringTable.GetString2(60400))
                Else
                    ls_importo = ""
                End If

                ' Column 0 receives entry 16796 for due types 45954 and 16796, and entry 1580 for
                ' any other type.
                If ls_TipScad = StringTable.GetString2(45954) Or ls_TipScad = StringTable.GetString2(16796) Then
                    ls_DateOk = StringTable.GetString2(16796)
                Else
                    ls_DateOk = StringTable.GetString2(1580)
                End If

                ' The footer total adds every shown record except those whose due type is 16796.
                ' Those records still appear in the grid and in the running total of column 20.
                If ls_TipScad <> StringTable.GetString2(16796) Then
                    ln_ImportoTot = CDec(ln_ImportoTot + Val(ls_ImportoReg))
                End If

                li_Contatore = 0
                num_Dita = False
                ' A value in ls_Anno that is above zero and below characters 9–10 of the current
                ' date-time text goes through BatchRunner.ResolveSourceFile; for example, 3
                ' against 5 does. A blank, zero or not-lower value selects LastIndexThird
                ' directly.
                If Val(ls_Anno) > 0 And Val(ls_Anno) < Val(Mid(AppState.CurrentDateTimeText, 9, 2)) Then
                    BatchRunner.ResolveSourceFile(li_Contatore, ls_Anno)
                    ' A counter of 99 from ResolveSourceFile aborts the whole fill, keeping only
                    ' the rows already added.
                    If li_Contatore = 99 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        Me.Enabled = True
                        FlexConti.Visible = True
                        Exit Sub
                    End If
                Else
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' num_Dita marks that the current area is LastIndexThird. Both sx_Close calls
                    ' below test it, so only an area reached through ResolveSourceFile is closed
                    ' after use.
                    num_Dita = True
                End If

                ' Per-record amounts and references are reset, so a record with no client match
                ' shows zeros and blanks instead of the previous record's values.
                ld_ImportoBolAlDoc = 0
                ld_ScadenzeApertoAlDoc = 0
                ld_ImportoScad = 0
                ld_ImportoSaldo = 0
                ls_Solleciti = ""
                ls_PagamentoRif = ""
                ls_IndexSaldo = ""

                ' Only a zero counter goes through the client lookup. Any other value that is not
                ' 99 gets the fixed placeholder texts in the Else branch.
                If li_Contatore = 0 Then
                    ' The selected area is ordered by the tag from entry 30350 before the code is
                    ' sought.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                    ' A code that is not found, or the special code from entry 894, takes this
                    ' branch with a fallback description. For a code that is merely not found, the
                    ' user is asked whether to continue: OK keeps the row with description 59224,
                    ' and Cancel closes all areas and ends the fill.
                    If Apollo.ApolloAPI.sx_Seek(ls_CodCliFor) = 0 Or ls_CodCliFor = StringTable.GetString2(894) Then
                        ls_DescConto = StringTable.GetString2(45662)
                        ls_NumeroCausale = Space(3)
                        If Not num_Dita Then Apollo.ApolloAPI.sx_Close()

                        If ls_CodCliFor <> StringTable.GetString2(894) Then
                            li_exitCode = CInt(MsgBoxOverrides.MsgBox(StringTable.GetString2(679678) & AmountFormatter.NormalizeTextSafe(ls_CodCliFor) & StringTable.GetString2(679742) & Mid(ls_DataScadenza, 9, 2) &
                                                                  StringTable.GetString2(679776) & ls_Causale & StringTable.GetString2(480) & Trim(ls_descriz) &
                                                                  StringTable.GetString2(679858) & ls_NumDoc & StringTable.GetString2(679902) & ls_DataScadenza & StringTable.GetString2(679940),
                                                                  MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, ""))

                            If li_exitCode = MsgBoxResult.Ok Then
                                ls_DescConto = StringTable.GetString2(59224)
                            End If
                            If li_exitCode = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Me.Enabled = True
                                FlexConti.Visible = True
                                Exit Sub
                            End If
                        Else
                            ' For the special code, the header chooses the description: entry
                            ' 680036 gives 59224 and other headers give 132828. A header equal to
                            ' entry 88 overrides both and copies the account description into
                            ' ls_NumeroCausale.
                            If ls_Theader = StringTable.GetString2(680036) Then
                                ls_DescConto = StringTable.GetString2(59224)
                                ls_SegnoValuta = StringTable.GetString2(46)
                            Else
                                ls_DescConto = StringTable.GetString2(132828)
                                ls_SegnoValuta = StringTable.GetString2(64)
                            End If
                            If ls_Theader = StringTable.GetString2(88) Then
                                ls_DescConto = StringTable.GetString2(88)
                                ls_SegnoValuta = StringTable.GetString2(64)
                                ls_NumeroCausale = ls_DescrConto
                            End If
                        End If
                    Else
                        ' Two packed fields are read, and characters 8–16 of each are decoded by
                        ' AmountFormatter.DecodeAmountText into amounts. ld_ImportoScad is the
                        ' second minus the first; for example, 1200 and 450 give 750.
                        ls_DescConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        ls_NumeroCausale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        ln_Listino = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                        ls_PagamentoRif = ""
                        ls_DataDecorr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        ldt_DateDecorrenza = Mid(ls_DataDecorr, 8, 9)
                        ld_ImportoBolAlDoc = CDec(Val(AmountFormatter.DecodeAmountText(ldt_DateDecorrenza)))
                        ls_DateScad = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                        ldt_DateDecorrenza = Mid(ls_DateScad, 8, 9)
                        ld_ScadenzeApertoAlDoc = CDec(Val(AmountFormatter.DecodeAmountText(ldt_DateDecorrenza)))
                        ld_ImportoScad = ld_ScadenzeApertoAlDoc - ld_ImportoBolAlDoc
                        ' A non-zero ln_Listino puts the first seven characters of the first
                        ' packed field into column 26 and calls ModeRouter with HeaderRowHeight
                        ' plus ln_Listino. Lower values of ls_Anno go to ResolveRoute with
                        ' ls_Anno, and others go to ApplyMode.
                        If ln_Listino <> 0 Then
                            ls_DataDecorr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                            ls_IndexSaldo = Mid(ls_DataDecorr, 1, 7)
                            ls_Formula = StringTable.GetString2(680046)
                            li_Anni = AppState.HeaderRowHeight + ln_Listino
                            If Val(ls_Anno) >= Val(Mid(AppState.CurrentDateTimeText, 9, 2)) Then
                                ModeRouter.ApplyMode(li_Anni, li_Risultato, StringTable.GetString2(480))
                            Else
                                ModeRouter.ResolveRoute(li_Anni, li_Risultato, StringTable.GetString2(480), ls_Anno)
                            End If
                            ' Setting144 is ordered by tag 30080 and searched by the same code. A
                            ' match supplies column 18 and column 25, and also the balance in
                            ' column 24, but only when the description is entry 132828. The area
                            ' is closed afterwards either way.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                            If Apollo.ApolloAPI.sx_Seek(ls_CodCliFor) <> 0 Then
                                ls_Appoggio = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                                ls_Solleciti = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135128))
                                ls_PagamentoRif = AmountFormatter.NormalizeText(ls_Appoggio)
                                If Trim(ls_DescConto) = StringTable.GetString2(132828) Then
                                    ld_ImportoSaldo = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(135052)))
                                End If
                            End If
                            Apollo.ApolloAPI.sx_Close()
                        End If
                        If Not num_Dita Then Apollo.ApolloAPI.sx_Close()
                    End If

                    ' The sign code comes from two tests that flip each other. Description 59224
                    ' with causal prefix 251614 gives entry 64, and without that prefix gives 46;
                    ' any other description reverses this pairing.
                    If ls_DescConto = StringTable.GetString2(59224) Then
                        If Mid(ls_NumeroCausale, 1, 3) = StringTable.GetString2(251614) Then
                            ls_SegnoValuta = StringTable.GetString2(64)
                        Else
                            ls_SegnoValuta = StringTable.GetString2(46)
                        End If
                    Else
                        If Mid(ls_NumeroCausale, 1, 3) = StringTable.GetString2(251614) Then
                            ls_SegnoValuta = StringTable.GetString2(46)
                        Else
                            ls_SegnoValuta = StringTable.GetString2(64)
                        End If
                    End If
                Else
                    ' A non-zero counter skips the lookup and writes the fixed texts from entries
                    ' 680060, 175884 and 396.
                    ls_DescConto = StringTable.GetString2(680060)
                    ls_NumeroCausale = StringTable.GetString2(175884)
                    ls_SegnoValuta = StringTable.GetString2(396)
                End If

                ' Column 17 gets the first character of the registration number. Column 2 gets the
                ' due date, shortened like the registration date to characters 1–6 and 9–10.
                ' Column 4 gets ls_NumeroCausale.
                ls_Commessa = Mid(ls_NumReg, 1, 1)
                ls_NumeroRegistrazione = Mid(ls_DataScadenza, 1, 6) & Mid(ls_DataScadenza, 9, 2)
                ls_DescrConto = ls_NumeroCausale

                ' Fields joined with the separator from entry 11550 fill columns 0–19 in order,
                ' with column 16 left empty. Index -1 appends the row, and the returned index
                ' drives the TextMatrix writes below. Column 9 must keep the formatted amount,
                ' because the closing loop totals it.
                ln_Trovate = FlexConti.AddItem(ls_DateOk & StringTable.GetString2(11550) & ls_Data & StringTable.GetString2(11550) & ls_NumeroRegistrazione & StringTable.GetString2(11550) &
                                               ls_NumDoc & StringTable.GetString2(11550) & ls_DescrConto.TrimEnd() & StringTable.GetString2(11550) & ls_FilTipo & StringTable.GetString2(11550) &
                                               ls_descriz.TrimEnd() & StringTable.GetString2(11550) & ls_DescReg.TrimEnd() & StringTable.GetString2(11550) & ls_Registro & StringTable.GetString2(11550) &
                                               ls_importo & StringTable.GetString2(11550) & Str(li_RecNo) & StringTable.GetString2(11550) & ls_Causale & StringTable.GetString2(11550) &
                                               ls_SegnoValuta & StringTable.GetString2(11550) & AmountFormatter.NormalizeTextSafe(ls_CodCliFor) & StringTable.GetString2(11550) &
                                               Mid(ls_DataScadenza, 9, 2) & StringTable.GetString2(11550) & ls_Anno & StringTable.GetString2(11550) &
                                               StringTable.GetString2(11550) & ls_Commessa & StringTable.GetString2(11550) & ls_PagamentoRif & StringTable.GetString2(11550) &
                                               ls_DescConto & StringTable.GetString2(11550), -1)
                ' A row whose due-date characters 9–10 are numerically below AppState.ClientNote
                ' is drawn in dark red across all its columns; RowCount - 1 is the row just
                ' appended.
                If Val(Mid(ls_DataScadenza, 9, 2)) < Val(AppState.ClientNote) Then
                    FlexConti.CellFore(FlexConti.RowCount - 1, 0, FlexConti.RowCount - 1, FlexConti.Cols - 1) = Color.FromArgb(166, 0, 0)
                End If
                ' Columns 21–24 are formatted with entry 60400, while columns 25–27 take text
                ' values as they were read.
                FlexConti.TextMatrix(ln_Trovate, 21) = myc_class.Format(ld_ScadenzeApertoAlDoc, StringTable.GetString2(60400))
                FlexConti.TextMatrix(ln_Trovate, 22) = myc_class.Format(ld_ImportoBolAlDoc, StringTable.GetString2(60400))
                FlexConti.TextMatrix(ln_Trovate, 23) = myc_class.Format(ld_ImportoScad, StringTable.GetString2(60400))
                FlexConti.TextMatrix(ln_Trovate, 24) = myc_class.Format(ld_ImportoSaldo, StringTable.GetString2(60400))
                FlexConti.TextMatrix(ln_Trovate, 25) = ls_Solleciti
                FlexConti.TextMatrix(ln_Trovate, 26) = ls_IndexSaldo
                FlexConti.TextMatrix(ln_Trovate, 27) = ls_Iva

                ' A record whose due type is 16796 and whose ls_MastroAttuale is non-blank is
                ' sought in LastIndexThird. On a match, a companion row is added with the amount
                ' negated and shaded light green from column 2 onward. For example, a row of 250
                ' is followed by one of -250, so the pair cancels in the column 20 running total.
                If ls_TipScad = StringTable.GetString2(16796) And Trim(ls_MastroAttuale) <> "" Then
                    Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If Apollo.ApolloAPI.sx_Seek(ls_MastroAttuale) <> 0 Then
                        ls_DataDare = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        ls_DataAvere = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        ls_DescrMastro = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        ' Each date is rebuilt from characters 1–2, 3–4 and 7–8 of the stored
                        ' value, joined with entry 666, and positions 5–6 are dropped.
                        ls_DataDareFmt = Mid(ls_DataDare, 1, 2) & StringTable.GetString2(666) & Mid(ls_DataDare, 3, 2) & StringTable.GetString2(666) & Mid(ls_DataDare, 7, 2)
                        ls_DataAvereFmt = Mid(ls_DataAvere, 1, 2) & StringTable.GetString2(666) & Mid(ls_DataAvere, 3, 2) & StringTable.GetString2(666) & Mid(ls_DataAvere, 7, 2)
                        If Val(ls_ImportoReg) <> 0 Then
                            ls_ImportoNeg = myc_class.Format(Val(ls_ImportoReg) * -1, StringTable.GetString2(60400))
                        Else
                            ls_ImportoNeg = ""
                        End If

                        ' The companion row follows the same column order as the main row: the
                        ' negated amount lands in column 9, and column 17 gets entry 519852.
                        ln_Trovate = FlexConti.AddItem(StringTable.GetString2(680072) & StringTable.GetString2(11550) & ls_Data & StringTable.GetString2(11550) & ls_DataDareFmt & StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) & ls_DescrMastro & StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) & ls_descriz & StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) & ls_ImportoNeg & StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) & ls_Causale & StringTable.GetString2(11550) & ls_SegnoValuta & StringTable.GetString2(11550) &
                                                       AmountFormatter.NormalizeTextSafe(ls_MastroAttuale) & StringTable.GetString2(11550) & AppState.ClientNote & StringTable.GetString2(11550) &
                                                       AppState.ClientNote & StringTable.GetString2(11550) &
                                                       StringTable.GetString2(11550) & StringTable.GetString2(519852), -1)
                        FlexConti.CellBack(ln_Trovate, 2, ln_Trovate, FlexConti.Cols - 1) = Color.FromArgb(234, 248, 234)
                    End If
                End If

                ls_DateReg = Mid(ls_DateReg, 1, 2) & Mid(ls_DateReg, 4, 2) & Mid(ls_DateReg, 7, 4)
                ls_DataScadenza = Mid(ls_DataScadenza, 1, 2) & Mid(ls_DataScadenza, 4, 2) & Mid(ls_DataScadenza, 7, 4)

                ' The found count lives only in the label text: Val reads the current text, one is
                ' added, and the formatted result is written back.
                ln_Conteggio = CInt(Val(lblTrovate.Text) + 1)
                lblTrovate.Text = myc_class.Format(ln_Conteggio, StringTable.GetString2(54004))

                ' The query cursor must be current before sx_Skip, because the enrichment lookups
                ' may have selected other areas.
                Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)

                ' The loop ends on end of file, either here or at the top. ln_HoursCnt advances
                ' only for records that were shown.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If

                ln_HoursCnt = ln_HoursCnt + 1
            Loop

            ' The footer total is formatted once after the loop, then all areas are closed and the
            ' form is re-enabled.
            lblTotale.Text = myc_class.Format(ln_ImportoTot, StringTable.GetString2(60400))
            Apollo.ApolloAPI.sx_CloseAll()
            Me.Enabled = True

            chkSelAll.CheckState = CheckState.Unchecked
            With FlexConti
                TotaleLire = 0
                ' Column 20 receives a running total of column 9 in row order, with each amount
                ' rounded to two decimals and blank cells skipped. For example, amounts of 100.00,
                ' blank and 40.50 give 100, 100 and 140.50, in the format from entry 60400.
                For ln_Contfor = 0 To .RowCount - 1
                    If Trim(.TextMatrix(ln_Contfor, 9)) <> "" Then
                        TotaleLire = TotaleLire + Math.Round(CDbl(.TextMatrix(ln_Contfor, 9)), 2)
                    End If
                    .TextMatrix(ln_Contfor, 20) = myc_class.Format(TotaleLire, StringTable.GetString2(60400))
                Next
                ' The sort by column 1 runs after the running totals are written, so column 20
                ' follows the order in which rows were added, not the sorted order.
                .Sort_Manuale(New Integer() {1}, ListSortDirection.Ascending, 0)
            End With
        End Sub
    End Class
End Namespace
