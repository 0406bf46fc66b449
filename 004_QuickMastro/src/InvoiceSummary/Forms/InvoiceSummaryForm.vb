' Lists withholding records from the RITENUTE table whose invoice date passes DateChecks against
' _fromDateText and _toDateText, lets the user tick rows in column 0, and records a payment for a
' single ticked row. SomTOT fills the grid and the column totals by scanning the table in KEY_LIQ
' order, and appends the record number of each listed row to the FirstUseStatus area.
' CellValueChanged recomputes the selection totals whenever a tick changes. PagamentiDaGiorni
' reads those totals and the hidden record number in column 9, rewrites that record's DAVERE flag,
' shows WithholdingPaymentForm and then calls SomTOT to rebuild the list.
Imports Apollo
Imports QuickMastro
Imports Data
Imports SessionState
Imports Formatting
Imports Calculations
Imports LegacyRecordTools
Imports CsvSupport
Imports AmountTools
Imports ControlTheming
Imports DocumentLauncher
Imports WithholdingTax
Imports ApolloFormatting

Namespace InvoiceSummary.Forms
Friend Class InvoiceSummaryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Start of the date range, read as dd/mm/yyyy: characters 1-2 are the day, 4-5 the month and
    ''' 7-10 the year. It must be set before the form loads, because Load calls SomTOT.
    ''' </summary>
    Public _fromDateText As String
    Public _toDateText As String
    ''' <summary>
    ''' When empty, no filter applies. Otherwise a row is listed only if its trimmed numeroFat
    ''' equals this text exactly.
    ''' </summary>
    Public _paymentFilter As String
    ''' <summary>
    ''' The Selected* totals are rebuilt by CellValueChanged from the ticked rows and handed to
    ''' WithholdingPaymentForm by PagamentiDaGiorni. SomTOT sets them to zero, because a reload
    ''' always starts with no ticks.
    ''' </summary>
    Public SelectedNetTotal As Decimal
    Public SelectedTaxTotal As Decimal
    Public SelectedCount As Short
    ''' <summary>
    ''' Sum of column 11 over the ticked rows. It is passed on as PayerContribution.
    ''' </summary>
    Public SelectedTaxBase As Decimal
    Public SelectedTaxAmount As Decimal

    ''' <summary>
    ''' Starts at 27 (Escape), so a form closed without a keystroke reports Escape. F8 sets it to
    ''' Enter before a payment is recorded.
    ''' </summary>
    Public LastKeyCode As Short

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        LastKeyCode = 27
        AppState.LastKeyCode = 27
    End Sub

    ''' <summary>
    ''' Sizes the form 50 pixels smaller than the main screen in each direction, lets AppUtilities
    ''' position it, and resets the grid to one fixed header row.
    ''' </summary>
    Private Sub FormSet()
        Dim MyXY As Rectangle
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 50
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        MyXY = AppUtilities.PositionForm(Me, 0, 0, True)
        With FlexVersamenti
            .Clear()
            .FixedRows = 1
        End With
    End Sub

#Region "PRESSIONE TASTI"
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        LastKeyCode = 27
        AppState.LastKeyCode = 27
        ExitKey()
    End Sub

    ''' <summary>
    ''' Same path as F8: records a payment for the single ticked row.
    ''' </summary>
    Private Sub cmdPagamenti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPagamenti.Click
        PagamentiDaGiorni()
    End Sub

    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' Record 1 of the table opened here supplies the title and the four CAMPO_n values used in
        ' the page header and footer. The area is closed again before printing starts.
        BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        Dim Dato4, Dato3, Dato2, Dato1 As String
        Dim titolo As String = ApolloAPI.sx_GetString("M->ARAZIEDA").Trim
        Dato1 = ApolloAPI.sx_GetString("CAMPO_1").Trim
        Dato2 = ApolloAPI.sx_GetString("CAMPO_2").Trim
        Dato3 = ApolloAPI.sx_GetString("CAMPO_3").Trim
        Dato4 = ApolloAPI.sx_GetString("CAMPO_4").Trim
        ApolloAPI.sx_Close()

        Dim RIEPILOGO_PDC As Boolean
        RIEPILOGO_PDC = True
        Dim Pagina As Integer = 1
        Dim HEADER_SX As String
        HEADER_SX = ""
        Dim HEADER_COL As String
        HEADER_COL = ""
        Dim FOOTER_SX, FOOTER_COL As String
        FOOTER_COL = ""
        FOOTER_SX = ""
        Dim FOOTER_DX As String
        FOOTER_DX = ""

        ' The left footer becomes "title - CAMPO_3 CAMPO_4", the middle footer "Rif. CAMPO_1 /
        ' CAMPO_2 ", and the middle header is fixed text. The left header and right footer stay
        ' empty.
        FOOTER_SX = Trim(titolo) & " - " & Trim(Dato3) & " " & Dato4
        HEADER_COL = "Elenco versamenti"
        FOOTER_COL = "Rif. " & Dato1 & " / " & Dato2 & " "

        ' RIEPILOGO_PDC is always True here, and printing starts at page 1.
        Dim ClassisPrint As ClassPrintGriglia = New ClassPrintGriglia(FlexVersamenti, RIEPILOGO_PDC, Nothing, Pagina, "")
        With ClassisPrint
            .pubHeaderLeft = HEADER_SX
            .pubHeaderMiddle = HEADER_COL
            .pubFooterMiddle = FOOTER_COL
            .pubFooterLeft = FOOTER_SX
            .pubFooterRight = FOOTER_DX
            .Print(True)
        End With
    End Sub

    Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
        Dim dlgSalva As New SaveFileDialog()
        ' The default name is "RV" plus characters 1-2, 4-5 and 7-10 of CurrentDateTimeText. For a
        ' dd/mm/yyyy text this yields RVddmmyyyy inside the DefaultFileName folder.
        dlgSalva.FileName = AppState.DefaultFileName & "\" & "RV" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        dlgSalva.Filter = "Testo (*.txt) | *.txt"
        dlgSalva.Title = "Selezionare il nome del file da salvare "
        ' From here on any error ends the export with a message and without the prompt to open
        ' the file.
        On Error GoTo ErroreEsportazione
        Dim ris As DialogResult = dlgSalva.ShowDialog

        ' Cancelling the dialog, or leaving the name blank, ends the handler quietly with no file
        ' written.
        If ris = Windows.Forms.DialogResult.OK And dlgSalva.FileName.Trim <> "" Then
            Dim nome As String = (dlgSalva.FileName)
            ' The user is offered the chance to open the file only when the export reports
            ' success. A False result also ends the handler silently.
            Dim selezionatiScaricati As Boolean = ExcelExport.ExportGridToFile(nome, FlexVersamenti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
            If selezionatiScaricati Then
                If MsgBox("Il File è stato creato e ora verrà aperto con MsExcel." & vbCrLf & "Se non avete installato MsExcel vi verrà chiesto di poterlo leggere in un altro modo. Confermate di poter aprire il file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(dlgSalva.FileName, "")
                End If
            End If
        End If

        Exit Sub
ErroreEsportazione:
        MsgBox("Il File non è stato creato: " & Err.Description, MsgBoxStyle.Exclamation, "QuickMastro")
    End Sub
#End Region


    ''' <summary>
    ''' Runs on every activation, including a return from the payment dialog, so the grid is
    ''' re-sorted each time the form regains focus. An empty grid is left alone.
    ''' </summary>
    Private Sub FORM_Show(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If FlexVersamenti.RowCount = 0 Then
            Exit Sub
        End If
        Dim Selezioni, Find, FindText As Object

        Find = Trim(FindText)
        ' When Find has no non-zero numeric value, the grid is sorted and searched on column 1.
        ' Otherwise it is sorted and searched on column 0. The grid is hidden during the sort to
        ' avoid repainting row by row.
        If Val(Find) = 0 Then
            With FlexVersamenti
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True

                ' The FindRow result is stored but not read later in this handler.
                Selezioni = .FindRow(Find, -1, 1, False, False)
            End With
        Else
            With FlexVersamenti
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {0}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True

                Selezioni = .FindRow(Find, -1, 0, False, False)
            End With
        End If
    End Sub


    Private Sub FORM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Clears the shared key code so that an earlier Escape left in AppState is not mistaken
        ' for this form's exit key.
        AppState.CurrentDescription = "M_JUNK"
        AppState.LastKeyCode = 0
        FormSet()
        Dim i As Object
        With FlexVersamenti
            .Visible = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim dimFont As Integer = 9
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", CSng(dimFont - 1))
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", CSng(dimFont - 1))
            .DefaultCellStyle.Font = New System.Drawing.Font("Arial", CSng(dimFont))

            .ColumnCount = 8
            .FixedRows = 1
            .Visible = False
            .Font = New System.Drawing.Font("Arial", CSng(dimFont), FontStyle.Regular)
            .RowCount = 0
            ' Cols widens the grid to the 13 columns that SomTOT fills, overriding the 8 set
            ' above. Columns 8 and 9 are hidden further down, and column 9 carries the record
            ' number.
            .Cols = 13
            For i = 0 To .ColumnCount - 1
                .ColAlignment(i) = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Next i

            .HeaderTextValue(0, "X")
            ' Column 0 holds the tick that CellValueChanged and PagamentiDaGiorni read through
            ' Val. New rows are added with "0" there, meaning not ticked.
            .ColDataType(0) = GetType(System.Boolean)
            .HeaderTextValue(1, "Numero")
            .ColDataType(1) = GetType(Date)
            .HeaderTextValue(2, "Chiave")
            .HeaderTextValue(3, "Ragione Sociale")
            .HeaderTextValue(4, "Nr.Fatture Conv.")
            .HeaderTextValue(5, "Imponibile")
            .HeaderTextValue(6, "Imposta")
            .HeaderTextValue(7, "Descrizione")
            .HeaderTextValue(8, "")
            .HeaderTextValue(9, "Ord.")
            .HeaderTextValue(10, "Aliq.Iva")
            .HeaderTextValue(11, "Aliq.Ded.")
            .HeaderTextValue(12, "Ritenuta")

            .ColHidden(8) = True
            .ColHidden(9) = True

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight

            .ColWidth(0) = 50
            .ColWidth(1) = 100
            .ColWidth(2) = 90
            .ColWidth(3) = 450
            .ColWidth(4) = 110
            .ColWidth(5) = 110
            .ColWidth(6) = 110
            .ColWidth(7) = 190
            .ColWidth(8) = 120
            .ColWidth(9) = 90
            .ColWidth(10) = 110
            .ColWidth(11) = 110
            .ColWidth(12) = 110

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .Clear()
            .RowCount = 0

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The grid is left editable, but CellBeginEdit cancels every edit outside column 0, so
            ' only the tick can change.
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Header-click sorting is switched off. Rows are reordered only through Sort_Manuale,
            ' from F2, F4 and the Activated handler.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        ' The grid stays hidden until SomTOT has filled it, so rows do not paint one by one during
        ' the load.
        SomTOT()
        FlexVersamenti.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the grid and the column totals from RITENUTE, and resets every selection total to
    ''' zero. It runs at load time and again after each payment.
    ''' </summary>
    Private Sub SomTOT()
        Dim j As Object
        FlexVersamenti.RowCount = 0
        SelectedNetTotal = 0
        SelectedTaxTotal = 0
        SelectedTaxBase = 0
        SelectedTaxAmount = 0
        SelectedCount = 0

        Dim GiornoInizio, MeseInizio, AnnoInizio As Object
        Dim GiornoFine, MeseFine, AnnoFine As Object
        Dim GiornoFat, MeseFat, AnnoFat As Object
        Dim nRecord As Object
        Dim nr, t, ConvFine As Object
        Dim numero As Object
        Dim fatcodice As Object
        Dim FatDescrizione As Object
        Dim fatdata As Object
        Dim fatnumero As Object
        Dim fattotale As Object
        Dim fatritacconto As Object
        Dim ritscadenza As Object
        Dim fatritimposta As Object
        Dim fatritordinario As Object
        Dim fatliquidkey As Object
        Dim FatImponibile As Object
        Dim FatImposta As Object
        Dim fatirpef As Object
        Dim acconto As Object
        Dim fataliquota As Object
        Dim test As Object
        Dim impRitenuta, impRitImposta, aliqDeducibile, impRitFinale As Object
        Dim test5, test6, test7, test8, test9, test10 As Decimal

        Dim OBJ As New DateFormatter

        ' The FirstUseStatus area is emptied with sx_Zap before the scan. Afterwards it holds
        ' exactly the record numbers listed in this pass.
        RecordProcessor.ProcessRecords()
        BatchRunner.WaitForPrimaryUse("RITENUTE")
        ApolloAPI.sx_Zap()

        ' Records are visited in KEY_LIQ tag order. Each pass of the Ciclo1 loop handles one
        ' record and either skips it or adds it to the grid, then advances by one.
        BatchRunner.OpenSecondaryTablePathTable("RITENUTE", True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("KEY_LIQ"))
        ApolloAPI.sx_GoTop()
' The loop ends through Fuori once the secondary cursor reaches end of file.
Ciclo1:
        nr = 0
        acconto = Space(5)
        ritscadenza = Space(25)
        ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
        If ApolloAPI.sx_Eof() <> 0 Then GoTo Fuori
        numero = ApolloAPI.sx_GetString("DAVERE")
        fatdata = ApolloAPI.sx_GetString("data_fat")
        fatnumero = ApolloAPI.sx_GetString("numeroFat").Trim
        fatliquidkey = ApolloAPI.sx_GetString("Liquidkey")
        fatritordinario = ApolloAPI.sx_GetString("rit_acc")
        fatritimposta = ApolloAPI.sx_GetString("rit_imp")
        fatirpef = Val(ApolloAPI.sx_GetString("Irpef"))
        test = Val(ApolloAPI.sx_GetString("NETTODOV"))
        FatImponibile = Val(ApolloAPI.sx_GetString("Imponibile"))
        FatImposta = Val(ApolloAPI.sx_GetString("Imposta"))
        fatcodice = Val(ApolloAPI.sx_GetString("codice_cfo"))
        FatDescrizione = Val(ApolloAPI.sx_GetString("descrizion"))
        fatritacconto = Val(ApolloAPI.sx_GetString("totale"))
        fattotale = Val(ApolloAPI.sx_GetString("fattot"))
        fataliquota = Val(ApolloAPI.sx_GetString("codicei"))
        impRitenuta = Val(ApolloAPI.sx_GetString("CAMPO_A"))
        impRitImposta = Val(ApolloAPI.sx_GetString("CAMPO_B"))
        aliqDeducibile = Val(AmountFormatter.NormalizeDecimalText(ApolloAPI.sx_GetString("CAMPO_C")))
        impRitFinale = Val(AmountFormatter.NormalizeDecimalText(ApolloAPI.sx_GetString("CAMPO_D")))
        ' When DAVERE starts with "D", the table is closed, ProcessRecords runs again, and the
        ' scan restarts from the top of KEY_LIQ.
        If Mid(numero, 1, 1) = "D" And j = 0 Then
            ApolloAPI.sx_Close()
            RecordProcessor.ProcessRecords()
            BatchRunner.OpenSecondaryTablePathTable("RITENUTE", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("KEY_LIQ"))
            ApolloAPI.sx_GoTop()
            GoTo Ciclo1
        End If
        ' Both range bounds and the invoice date are split into day, month and year numbers by
        ' fixed positions. Text that is not dd/mm/yyyy gives zeros through Val.
        GiornoInizio = Val(Mid(_fromDateText, 1, 2))
        MeseInizio = Val(Mid(_fromDateText, 4, 2))
        AnnoInizio = Val(Mid(_fromDateText, 7, 4))
        GiornoFine = Val(Mid(_toDateText, 1, 2))
        MeseFine = Val(Mid(_toDateText, 4, 2))
        AnnoFine = Val(Mid(_toDateText, 7, 4))
        GiornoFat = Val(Mid(fatdata, 1, 2))
        MeseFat = Val(Mid(fatdata, 4, 2))
        AnnoFat = Val(Mid(fatdata, 7, 4))
        ConvFine = 0
        ' ConvFine starts at 0, and the record is kept only if it is no longer 0 after the range
        ' check.
        DateChecks.IsDatePartsInRange(ConvFine, AnnoFat, MeseFat, GiornoFat, AnnoInizio, MeseInizio, GiornoInizio, AnnoFine, MeseFine, GiornoFine)
        ' "A" keeps the row and "D" drops it. A record is dropped when DAVERE starts with "1",
        ' when its date fails the range check, or when a payment filter is set and does not match.
        t = "A"
        If Mid(numero, 1, 1) = "1" Then t = "D"
        If ConvFine = 0 Then t = "D"
        If _paymentFilter <> "" And _paymentFilter <> fatnumero Then t = "D"
        If t = "D" Then
            ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
            ApolloAPI.sx_Skip(1)
        Else
            ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
            ' The physical record number is stored in hidden column 9. PagamentiDaGiorni later
            ' uses it with sx_Go to find this exact record again.
            nRecord = ApolloAPI.sx_RecNo()
            ' Grid columns in order: tick "0", data_fat, rit_imp, numeroFat, then codicei, CAMPO_A
            ' and Irpef as formatted amounts, then Liquidkey, an empty column 8, the record
            ' number, and CAMPO_B, CAMPO_C and CAMPO_D as formatted amounts.
            FlexVersamenti.AddItem("0" & vbTab + fatdata + vbTab + fatritimposta + vbTab + fatnumero + vbTab + _
                OBJ.Format(fataliquota, "###,###,###,###,###,###,##0.00") + vbTab + _
                OBJ.Format(impRitenuta, "###,###,###,###,###,###,##0.00") + vbTab + _
                OBJ.Format(fatirpef, "###,###,###,###,###,###,##0.00") + vbTab + fatliquidkey + vbTab + vbTab + Str(nRecord) + vbTab + _
                OBJ.Format(impRitImposta, "###,###,###,###,###,###,##0.00") + vbTab + _
                OBJ.Format(aliqDeducibile, "###,###,###,###,###,###,##0.00") + vbTab + _
                OBJ.Format(impRitFinale, "###,###,###,###,###,###,##0.00"), -1)
            ' Running totals for the footer labels. test9 sums column 4, test8 column 5, test10
            ' column 6 and test7 column 10. test5 and test6 are summed as well but are not
            ' displayed.
            test9 = test9 + fataliquota
            test8 = test8 + impRitenuta
            test10 = test10 + fatirpef
            test7 = test7 + impRitImposta
            test5 = test5 + aliqDeducibile
            test6 = test6 + impRitFinale

            ' Each listed record number is appended to the FirstUseStatus area. The secondary
            ' cursor is then reselected before sx_Skip, so the skip moves RITENUTE and not the
            ' area just written.
            ApolloAPI.sx_Select(BatchRunner.FirstUseStatus)
            ApolloAPI.sx_AppendBlank()
            ApolloAPI.sx_PutDouble("nrecord", nRecord)
            ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
            ApolloAPI.sx_Skip(1)
        End If
        GoTo Ciclo1
Fuori:
        lblTotImponi.Text = OBJ.Format(test9, "###,###,###,###,###,###,##0.00")
        lblTotRitFiscale.Text = OBJ.Format(test8, "###,###,###,###,###,###,##0.00")
        lblTotFattura.Text = OBJ.Format(test10, "###,###,###,###,###,###,##0.00")
        lblTotRitImposta.Text = OBJ.Format(test7, "###,###,###,###,###,###,##0.00")
        'Selezionato
        lblSelNetta.Text = OBJ.Format(SelectedNetTotal, "###,###,###,###,###,###,##0.00")
        lblSelRitFiscale.Text = OBJ.Format(SelectedTaxTotal, "###,###,###,###,###,###,##0.00")
        TotalSelectedLabel.Text = SelectedCount.ToString("###,###")
        ' Both work areas are closed, so each later call reopens RITENUTE from scratch.
        ApolloAPI.sx_Select(BatchRunner.FirstUseStatus)
        ApolloAPI.sx_Close()

        ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
        ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Before closing, copies columns 0, 1 and 3 of the current row into AppState as CurrentCode,
    ''' CurrentDescription and CurrentReference for the caller to read.
    ''' </summary>
    Private Sub ExitKey()
        Dim i As Integer
        If FlexVersamenti.CurrentCell IsNot Nothing Then
            i = FlexVersamenti.CurrentCell.RowIndex
            AppState.CurrentCode = FlexVersamenti.TextMatrix(i, 0)
            AppState.CurrentDescription = FlexVersamenti.TextMatrix(i, 1)
            AppState.CurrentReference = FlexVersamenti.TextMatrix(i, 3)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Column 9 of the current row holds the record number written by SomTOT, and that text is what
    ''' is passed to OpenDocumentLoop.
    ''' </summary>
    Private Sub OpenFile()
        Dim Nome As String
        With FlexVersamenti
            .Col = 9
            Nome = .Text
        End With
        DocumentDispatcher.OpenDocumentLoop(Nome)
    End Sub

    ''' <summary>
    ''' Accepts exactly one ticked row. Two or more, or none, only show a message, and the table is
    ''' left unchanged.
    ''' </summary>
    Private Sub PagamentiDaGiorni()
        Dim nuovoStato, stato As String
        Dim Numero, nRecord As Integer
        Dim j As Object
        Dim Percipiente As String = "Percipiente"
        Dim frmPagamento As WithholdingPaymentForm
        ' SelectedCount comes from the last CellValueChanged pass. The scan below still stops at
        ' the first ticked row it finds.
        If SelectedCount > 1 Then
            MsgBox("Selezionare una sola riga per registrare il pagamento.", MsgBoxStyle.Information, "QuickMastro")
        Else
            If SelectedCount > 0 Then
                With FlexVersamenti
                    BatchRunner.OpenSecondaryTablePathTable("RITENUTE", True)
                    For j = 0 To .RowCount - 1
                        ' Column 9 holds the record number and column 0 the tick. Val reads the
                        ' leading space that Str added to the number.
                        nRecord = Val(.TextMatrix(j, 9))
                        Numero = Val(.TextMatrix(j, 0))
                        If Numero <> 0 Then
                            ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                            ApolloAPI.sx_Go(nRecord)
                            stato = ApolloAPI.sx_GetString("DAVERE")
                            ' The first character of DAVERE becomes "D" and the second is kept:
                            ' "A1" becomes "D1". On the next reload SomTOT takes its "D" branch
                            ' for this record.
                            nuovoStato = "D" & Mid(stato, 2, 1)
                            ApolloAPI.sx_Replace("DAVERE", 1024, ByteConverter.ToDefaultBytes(nuovoStato))
                            Percipiente = .TextMatrix(j, 3)
                            Exit For
                        End If
                    Next
                    ApolloAPI.sx_Close()
                End With
                ' The payment dialog is modal and receives the selection totals and the column 3
                ' text of the ticked row. Percipiente keeps its literal default only if no ticked
                ' row was found.
                frmPagamento = New WithholdingPaymentForm
                frmPagamento.TaxAmount = SelectedTaxTotal
                frmPagamento.NetAmount = SelectedNetTotal
                frmPagamento.PayerContribution = SelectedTaxBase
                frmPagamento.RecipientContribution = SelectedTaxAmount
                frmPagamento.RecipientName = Percipiente
                frmPagamento.ShowDialog()
                frmPagamento.Close()
                frmPagamento.Dispose()
                Me.Refresh()
                ' Reloads the grid so the changed DAVERE flag is read again. This also clears
                ' every tick and every selection total.
                SomTOT()
            Else
                MsgBox("Nessuna riga selezionata.", MsgBoxStyle.Exclamation, "QuickMastro")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every edit is cancelled by default, and only column 0 can be re-enabled. An unticked row can
    ''' always be ticked. A row that already reads non-zero can be edited only while fewer than nine
    ''' rows are selected; otherwise a message is shown.
    ''' </summary>
    Private Sub FlexVersamenti_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexVersamenti.CellBeginEdit
        Dim NumeroCNT As Integer
        e.Cancel = True
        If e.ColumnIndex = 0 Then
            NumeroCNT = Val(FlexVersamenti.TextMatrix(e.RowIndex, 0))
            If NumeroCNT <> 0 Then
                If SelectedCount < 9 Then
                    e.Cancel = False
                Else
                    MsgBox(CStr("PER MODIFICARE DEVI DISELEZIONARE QUALCHE RIGA ...Salvo vuoi modificare solo questa."), MsgBoxStyle.Information, "QuickMastro")
                End If
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every selection total from scratch over all rows, rather than adding or removing
    ''' only the changed row, so the totals always match the ticks on screen.
    ''' </summary>
    Private Sub FlexVersamenti_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexVersamenti.CellValueChanged

        If e.ColumnIndex = 0 And FlexVersamenti.RowCount - 1 >= 0 Then
            Dim j As Object
            Dim Numero As Integer
            Dim totSel As Decimal
            Dim totRitacc As Decimal

            SelectedNetTotal = 0
            SelectedTaxTotal = 0
            SelectedCount = 0
            totSel = 0
            totRitacc = 0
            ' Each row whose column 0 reads as a non-zero number counts as selected. Amount text
            ' goes through NormalizeDecimalText before Val, which stops at the first character it
            ' cannot read.
            For j = 0 To FlexVersamenti.RowCount - 1
                Numero = Val(FlexVersamenti.TextMatrix(j, 0))
                If Numero <> 0 Then
                    SelectedNetTotal = SelectedNetTotal + Val(AmountFormatter.NormalizeDecimalText(FlexVersamenti.TextMatrix(j, 4)))
                    ' The tax total combines columns 5 and 10. For example, ticked rows with 10.00
                    ' + 2.00 and 5.00 + 1.00 give 18.00.
                    SelectedTaxTotal = SelectedTaxTotal + Val(AmountFormatter.NormalizeDecimalText(FlexVersamenti.TextMatrix(j, 5))) + Val(AmountFormatter.NormalizeDecimalText(FlexVersamenti.TextMatrix(j, 10)))
                    totSel = totSel + Val(AmountFormatter.NormalizeDecimalText(FlexVersamenti.TextMatrix(j, 11)))
                    totRitacc = totRitacc + Val(AmountFormatter.NormalizeDecimalText(FlexVersamenti.TextMatrix(j, 12)))

                    SelectedCount = SelectedCount + 1
                End If
            Next
            SelectedTaxBase = totSel
            SelectedTaxAmount = totRitacc
            Dim obj As New DateFormatter
            lblSelNetta.Text = obj.Format(SelectedNetTotal, "###,###,###,###,###,###,##0.00")
            lblSelRitFiscale.Text = obj.Format(SelectedTaxTotal, "###,###,###,###,###,###,##0.00")
            TotalSelectedLabel.Text = SelectedCount.ToString("###,###")
        End If

    End Sub

    ''' <summary>
    ''' The key code is stored first, and F8 and Escape then overwrite it with the value they report
    ''' to AppState.
    ''' </summary>
    Private Sub FORM_keydown(ByVal eventSender As Object, ByVal eventargs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyAscii As Short = eventargs.KeyCode
        LastKeyCode = KeyAscii
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.F8
                KeyAscii = 0
                ' F8 reports Enter as the last key, both locally and in AppState, and then records
                ' the payment.
                LastKeyCode = System.Windows.Forms.Keys.Enter
                AppState.LastKeyCode = System.Windows.Forms.Keys.Enter
                PagamentiDaGiorni()
            Case System.Windows.Forms.Keys.Escape
                LastKeyCode = System.Windows.Forms.Keys.Escape
                AppState.LastKeyCode = System.Windows.Forms.Keys.Escape
                ExitKey()
                KeyAscii = 0

            ' F2 sorts ascending on column 3 and F4 on column 1. The current cell moves to row 0
            ' of that column first.
            Case System.Windows.Forms.Keys.F2
                With FlexVersamenti
                    .ColSel = 3
                    .Col = 3
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    .Sort_Manuale(New Integer() {3}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
            Case System.Windows.Forms.Keys.F4 'Ordina x Numero
                With FlexVersamenti
                    .ColSel = 1
                    .Col = 1
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    .Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
        End Select
    End Sub


End Class
End Namespace
