' Shows one account's ledger in the grid FlexGridMastri and lets the user filter, recolour, print,
' export, open, edit and delete its movements. The caller sets the public fields and then shows
' the form; the form passes itself to LedgerReports.LedgerGridModule, which fills the grid. The
' Shown event loads the ledger once, unless SkipInitialLoad is set, and closes the form when
' nothing is found. A movement from another archive is opened by saving
' SessionState.AppState.ClientNote and ArchiveKey, switching them and calling rll_setfile, then
' restoring both. F4, F7 and F10 hand work to DocumentLauncher, and the status-bar labels forward
' function keys to a COM helper.
Imports Apollo
Imports QuickMastro

Namespace LedgerViewer
Friend Class LedgerForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' When True, Shown positions the form with the session theme values and paints it with
    ''' HeaderColor; otherwise it uses the default positioning.
    ''' </summary>
    Public UseThemeColors As Boolean = False
    ''' <summary>
    ''' SubtitleFrom and SubtitleTo are joined into the "Conto:" subtitle line of the Excel and PDF
    ''' export.
    ''' </summary>
    Public SubtitleFrom As String
    Public SubtitleTo As String
    Public FilterCode As String
    ''' <summary>
    ''' AccountCode and AccountName go into the default export file name and the export title; the
    ''' name is first passed through CleanFileName for the file name.
    ''' </summary>
    Public AccountCode As String
    Public AccountName As String
    ''' <summary>
    ''' The form's own code never reads this field or the other filter and range fields up to
    ''' AmountTo; the whole form is handed to PopulateLedgerGrid and PopulateSummaryGrid.
    ''' </summary>
    Public FirstAccount As String
    Public FirstDate As String
    Public LastDate As String
    Public FilterValue As String
    Public AlternateOrder As Boolean
    ''' <summary>
    ''' TimeoutArchive reaches PopulateLedgerGrid only while this is True; otherwise an empty string
    ''' is passed.
    ''' </summary>
    Public UseTimeoutArchive As Boolean
    Public TimeoutArchive As String
    Public FilterCategory1 As Boolean
    Public FilterCategory2 As Boolean
    Public FilterCategory3 As Boolean
    Public FilterCategory4 As Boolean
    Public FilterCategory5 As Boolean
    Public FilterCategory6 As Boolean
    Public FilterCategory7 As Boolean
    Public FilterCauseA As Boolean
    Public FilterCauseB As Boolean
    Public FilterCauseC As Boolean
    Public ShowMaterial As Boolean
    Public AmountFrom As String
    Public AmountTo As String
    Private lastText As String
    ''' <summary>
    ''' Set to True just before F4 or F10 hands control to a document window; the form itself does
    ''' not read it.
    ''' </summary>
    Public ReturnedFromEntry As Boolean = False
    ''' <summary>
    ''' Starts True so the first Shown event loads the ledger, and Shown clears it before loading.
    ''' F4, F7 and F10 set it again.
    ''' </summary>
    Private reloadPending As Boolean = True
    ''' <summary>
    ''' When True, Shown skips the automatic LoadLedger, and the caller fills the grid itself.
    ''' </summary>
    Public SkipInitialLoad As Boolean = False
    ''' <summary>
    ''' F4, F7 and F10 act only while this is False; nothing in this class sets it to True.
    ''' </summary>
    Private keysLocked As Boolean = False

    ''' <summary>
    ''' Builds the controls, applies the automatic text colours and the status bar style, and clears
    ''' the filter flags. It then sets the grid to 13 columns with one header row, full-row
    ''' selection and no user editing. Last, it sizes the form to the main screen.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        FilterCategory2 = False
        FilterCategory5 = False
        FilterCategory6 = False
        FilterCategory3 = False
        FilterCategory1 = False
        FilterCategory7 = False
        FilterCauseB = False
        FilterCauseC = False
        ShowMaterial = False
        UseTimeoutArchive = False
        With FlexGridMastri
            .Clear()
            .RowCount = 0
            .Cols = 13
            .FixedRows = 1
            .FixedCols = 0
            ' The grid stays hidden until LoadLedger or LoadSummary has filled it and sets
            ' Visible, so rows are not drawn while they are added.
            .Visible = False
            ' Columns 9 and 10 carry the running totals that the selection handler shows in the
            ' labels below the grid.
            .ColHidden(9) = True
            .ColHidden(10) = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Cells change only through code, such as the TextMatrix writes in Button1_Click.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .CausesValidation = False
        End With
        SetFormSize()
    End Sub

    Public Sub HideStatusBar()
        StatusBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Checking Large unchecks XL, which raises XL's own handler, and then reapplies the font.
    ''' Unchecking Large while XL is off makes ApplyGridFont fall back to the small font.
    ''' </summary>
    Private Sub chkFontLarge_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFontLarge.CheckStateChanged

        If chkFontLarge.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkFontXL.CheckState = System.Windows.Forms.CheckState.Unchecked
            ApplyGridFont()
        End If
        If chkFontXL.CheckState = System.Windows.Forms.CheckState.Unchecked And chkFontXL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ApplyGridFont()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the Large handler: checking XL unchecks Large and reapplies the font, and clearing
    ''' it returns the grid to the small font.
    ''' </summary>
    Private Sub chkFontXL_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFontXL.CheckStateChanged

        If chkFontXL.Checked Then
            chkFontLarge.Checked = False
            ApplyGridFont()
        End If
        If chkFontXL.Checked = False And chkFontXL.Checked = False Then
            ApplyGridFont()
        End If

    End Sub
    ''' <summary>
    ''' Picks one of three sizes from the two check boxes. Large gives Arial 10 with 32-pixel rows,
    ''' XL gives Arial 12 with 36-pixel rows, and neither gives Arial 8 with 26-pixel rows. The grid
    ''' is hidden while it resizes, so the intermediate steps are not painted.
    ''' </summary>
    Private Sub ApplyGridFont()
        Dim lrow As Integer
        With FlexGridMastri
            lrow = .RowHeight(0)
            If chkFontLarge.Checked Then
                .Visible = False
                .DefaultCellStyle.Font = New Font("Arial", 10)
                .RowTemplate.Height = 32
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
                .Visible = True
            End If

            If chkFontXL.Checked Then
                .Visible = False
                .DefaultCellStyle.Font = New Font("Arial", 12)
                .RowTemplate.Height = 36
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
                .Visible = True
            End If

            If chkFontLarge.CheckState = System.Windows.Forms.CheckState.Unchecked And chkFontXL.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                .Visible = False
                .DefaultCellStyle.Font = New Font("Arial", 8)
                .RowTemplate.Height = 26
                .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
                .AutoResizeRows(DataGridViewAutoSizeRowsMode.DisplayedCells)
                .Visible = True
            End If
            ' Columns 6 to 8 are kept at least 110 pixels wide after the auto-resize. A width of
            ' 90 becomes 110, and a width of 140 stays as it is.
            If FlexGridMastri.Columns(6).Width < 110 Then FlexGridMastri.ColWidth(6) = 110
            If FlexGridMastri.Columns(7).Width < 110 Then FlexGridMastri.ColWidth(7) = 110
            If FlexGridMastri.Columns(8).Width < 110 Then FlexGridMastri.ColWidth(8) = 110
        End With
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' A row stays visible when the trimmed filter text occurs in column 3 or column 11, ignoring
    ''' case; every other row is hidden. For example, "rent" keeps a row whose column 3 reads
    ''' "Office RENT". An empty filter shows every row, because InStr returns the start position for
    ''' an empty search string. ExportGrid later drops the hidden rows.
    ''' </summary>
    Private Sub cmdFiltra_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFiltra.Click
        Dim Rigacontr, CausaleContr, Testotrova As String
        Dim lgGridRow As Long
        With FlexGridMastri
            .Visible = False
            If .RowCount >= 0 Then
                Testotrova = UCase(Trim(txtFiltroTesto.Text))
                For lgGridRow = 0 To .RowCount - 1
                    Rigacontr = UCase(.TextMatrix(lgGridRow, 3))
                    CausaleContr = UCase(.TextMatrix(lgGridRow, 11))
                    If InStr(1, Rigacontr, Testotrova, CompareMethod.Text) > 0 _
                        Or InStr(1, CausaleContr, Testotrova, CompareMethod.Text) > 0 Then
                        .RowHidden(lgGridRow) = False
                    Else
                        .RowHidden(lgGridRow) = True
                    End If
                Next lgGridRow
            End If
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Opens the movement whose registration number is in column 4; a row whose column 4 gives zero
    ''' or less through Val does nothing. When the operation code matches the session's ClientNote,
    ''' the document opens directly. Otherwise the archive is switched for the duration of the call.
    ''' </summary>
    Private Sub OpenMovement(ByVal RigaGriglia As Long)
        Dim dataprimanota As String
        Dim asOperazPN As String = ""
        Dim imp As String
        With FlexGridMastri
            imp = .TextMatrix(RigaGriglia, 4)
            dataprimanota = .TextMatrix(RigaGriglia, 0)
            asOperazPN = .TextMatrix(RigaGriglia, 15)   'tipo operazione prima nota
        End With
        'se non è presente l'operazione sulla prima nota
        If asOperazPN = "" Then asOperazPN = Mid(dataprimanota, 7, 2)
        If Val(imp) > 0 Then
            If asOperazPN = SessionState.AppState.ClientNote Then
                DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(imp)
            Else
                ' The current ClientNote is saved so the session returns to its own archive once
                ' the document loop returns. ArchiveKey is kept equal to ClientNote, and
                ' rll_setfile is called after each change in both directions.
                Dim savedfile As String = SessionState.AppState.ClientNote
                If asOperazPN <> "" Then
                    SessionState.AppState.ClientNote = asOperazPN
                Else
                    SessionState.AppState.ClientNote = Mid(dataprimanota, 7, 2)
                End If
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(imp)
                ' Restores ClientNote and ArchiveKey in the same order in which they were
                ' switched.
                SessionState.AppState.ClientNote = savedfile
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
            End If
        End If
    End Sub

	''' <summary>
	''' Escape closes the form. The character is then set to 0 and marked Handled, so the key goes
	''' no further.
	''' </summary>
	Private Sub LedgerForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Escape Then
			KeyAscii = 0
			Me.Close()
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' The simplified view hides columns 1, 2, 13 and 14 and widens column 3 from 365 to 500.
	''' Unchecking the box shows those columns again and restores the width.
	''' </summary>
	Private Sub chkSemplificata_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSemplificata.CheckedChanged
		If chkSemplificata.Checked = True Then
			With FlexGridMastri
				.ColHidden(1) = True
				.ColHidden(2) = True
				.ColHidden(13) = True
				.ColHidden(14) = True
                .ColWidth(3) = 500
            End With
        Else
            With FlexGridMastri
                .ColHidden(1) = False
                .ColHidden(2) = False
                .ColHidden(13) = False
                .ColHidden(14) = False
                .ColWidth(3) = 365
            End With
        End If
	End Sub

    ''' <summary>
    ''' Returns False, after a message, when the value of timer1 after PopulateLedgerGrid is 3, the
    ''' case the form treats as no movements; Shown then closes the form.
    ''' </summary>
    Public Function LoadLedger() As Boolean
        Dim timer1 As Integer = 0
        Dim TimeoutArchi As String = ""
        If UseTimeoutArchive = True Then
            TimeoutArchi = TimeoutArchive
        End If
        ' Refresh paints the form before the grid is filled.
        Me.Refresh()
        LedgerReports.LedgerGridModule.PopulateLedgerGrid(timer1, TimeoutArchi, Me)
        FlexGridMastri.Visible = True
        If timer1 = 3 Then
            MsgBox("Nessun movimento trovato.", MsgBoxStyle.Information, "QuickMastro")
            LoadLedger = False
        Else
            LoadLedger = True
        End If
    End Function
    ''' <summary>
    ''' Like LoadLedger, but PopulateSummaryGrid returns its code directly, and the caption is built
    ''' from the session's CurrencyCode and CurrencySymbol values.
    ''' </summary>
    Public Function LoadSummary() As Boolean
        Dim timer1 As Short = 0
        Me.Text = "Ricerca movimenti inseriti da " & SessionState.AppState.CurrencyCode & " a " & SessionState.AppState.CurrencySymbol & "  con PROSPA"
        timer1 = LedgerReports.LedgerGridModule.PopulateSummaryGrid(Me)
        FlexGridMastri.Visible = True
        If timer1 = 3 Then
            MsgBox("Nessun movimento trovato.", MsgBoxStyle.Information, "QuickMastro")
            LoadSummary = False
        Else
            LoadSummary = True
        End If
    End Function

	''' <summary>
	''' Stops when RunUnorderedBatch returns False. Otherwise, after sx_Go(1), it reads the
	''' "&gt;&gt;" value, passes it through DecodeField, writes it with an "IBAN: " prefix into the
	''' print text box and calls sx_Close.
	''' </summary>
	Private Sub btnAddIBAN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddIBAN.Click
		Dim SavePosSX As String
		If Data.BatchRunner.RunUnorderedBatch("", True) = False Then
			Exit Sub
		End If
		
		ApolloAPI.sx_Go(1)
        SavePosSX = CodeValues.DataHelper.DecodeField(ApolloAPI.sx_GetString(">>").Trim)
		txtAddTestoPRN.Text = "IBAN: " & SavePosSX
		ApolloAPI.sx_Close()
	End Sub

    ''' <summary>
    ''' Anonymous printing passes an empty title and footer. Otherwise the title is the form
    ''' caption, and the footer joins PaddedSpacer and ImportNote.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If chkStampaAnonima.Checked Then
            CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexGridMastri, True, Nothing, "", Nothing, Nothing, "", Nothing, True)
        Else
            CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexGridMastri, True, Nothing, Text, Nothing, Nothing, SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote, Nothing, True)
        End If
    End Sub

    Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
        ExportGrid("Excel|*.xlsx")
    End Sub

    ''' <summary>
    ''' Asks for a file name and exports only the visible rows. The filter argument sets the file
    ''' type offered in the dialog.
    ''' </summary>
    Private Sub ExportGrid(ByVal petfiltro As String)
        Dim rccode, bgcolor As Integer
        Dim SaveExcel As String
        Dim dlgFile As New System.Windows.Forms.SaveFileDialog
        Dim estensione As String
        estensione = AmountTools.AppHelpers.CleanFileName(AccountName)
        ' The name ends with characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, so "12/34/5678"
        ' adds "12345678" with the separators dropped.
        dlgFile.FileName = SessionState.AppState.DefaultFileName & "_" & Trim(AccountCode) & "_" & estensione & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        dlgFile.Filter = petfiltro
        ' From here on any runtime error is skipped and execution goes on with the next statement,
        ' so the file is offered for opening only when the export reports success.
        On Error Resume Next
        Dim resetDlg As DialogResult = dlgFile.ShowDialog()
        If resetDlg = Windows.Forms.DialogResult.OK And dlgFile.FileName.Trim() <> "" Then
            ' The export works on a copy, so the rows hidden by the text filter can be removed
            ' without touching the on-screen grid.
            Dim datatmp As New UC_FLEXGRID.UC_DataGridView
            datatmp.Clone(FlexGridMastri)
            ' Walks backwards so that removing row i does not shift rows not yet checked. With
            ' rows 2 and 3 hidden, row 3 goes first and then row 2, and none is skipped.
            For i As Integer = datatmp.RowCount - 1 To 0 Step -1
                If datatmp.Rows(i).Visible = False Then datatmp.Rows.RemoveAt(i)
            Next
            With datatmp
                ' The copy's background colours are stored as OLE values and set to white for the
                ' file, then restored after the export.
                rccode = ColorTranslator.ToOle(.BackColor)
                bgcolor = ColorTranslator.ToOle(.BackColorFixed)
                .BackColor = Color.White
                .BackColorFixed = Color.White
                Dim savepos, elFile As String
                elFile = UCase(Trim(dlgFile.FileName))
                If elFile <> "" Then
                    SaveExcel = "Mastrino " & AccountCode & " - " & AccountName.TrimEnd()
                    savepos = "Conto: " & SubtitleFrom & " " & SubtitleTo

                    ' The title is "Mastrino", the account code and the trimmed name. The lines
                    ' below it are PaddedSpacer, the "Conto:" subtitle and ImportPath.
                    Dim esportato As Boolean = CsvSupport.ExcelExport.ExportGridToFile(dlgFile.FileName, datatmp, False, SaveExcel, SessionState.AppState.PaddedSpacer, savepos, "Data: " & SessionState.AppState.ImportPath, Nothing, Nothing, True, 0, "", False, -1, 0)
                    If esportato Then
                        ' DefaultButton2 makes No the default answer, so pressing Enter does not
                        ' open the file.
                        If MsgBox("Aprire il file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                            AmountTools.AppHelpers.OpenFileExternally(dlgFile.FileName, "") 'apre il file
                        End If
                    End If
                End If
                .BackColor = ColorTranslator.FromOle(rccode)
                .BackColorFixed = ColorTranslator.FromOle(bgcolor)
            End With
        End If
    End Sub

    Private Sub cmdPDF_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPDF.Click
        ' Runs the same export as the Excel button; only the dialog filter differs.
        ExportGrid("PDF|*.pdf")
    End Sub

    ''' <summary>
    ''' Columns 9 and 10 hold the running totals of the current row and are hidden in the
    ''' constructor. A row without numbers there, like the totals row, leaves the labels as they
    ''' are, since CDbl raises an error on empty or non-numeric text. The difference is formatted
    ''' with the current culture, e.g. 1234567.5 becomes 1,234,567.50 with a point as decimal sign.
    ''' </summary>
    Private Sub FlexGridMastri_CursorChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexGridMastri.SelectionChanged
        ' Skips the update while the grid is hidden, so selection changes during filling do not
        ' touch the labels. CurrentRow is Nothing when the grid is empty.
        If FlexGridMastri.Visible = True AndAlso FlexGridMastri.CurrentRow IsNot Nothing Then
            Dim irowselected As Integer
            Dim dare, avere As String
            With FlexGridMastri
                irowselected = .CurrentRow.Index
                dare = .TextMatrix(irowselected, 9)
                avere = .TextMatrix(irowselected, 10)
            End With
            If Not IsNumeric(dare) Or Not IsNumeric(avere) Then Exit Sub
            lblProgDare.Text = dare
            lblProgAvere.Text = avere
            lblProgDiff.Text = (CDbl(dare) - CDbl(avere)).ToString("#,###,###,###,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Makes the form 100 pixels shorter and 50 narrower than the main screen, with the width
    ''' capped at 1300. A 1920-wide screen gives 1300, and a 1280-wide screen gives 1230.
    ''' </summary>
    Private Sub SetFormSize()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        If Me.Width > 1300 Then Me.Width = 1300
    End Sub
    Private Sub FlexGridMastri_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellContentClick

    End Sub
    Private Sub chkFontLarge_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFontLarge.CheckedChanged

    End Sub
    ''' <summary>
    ''' With theme colours on, a header colour darker than the threshold of 175 turns the control
    ''' text white. The ledger then loads once, guarded by reloadPending and SkipInitialLoad.
    ''' </summary>
    Private Sub LedgerForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        If UseThemeColors Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.ThemeStyle, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then ControlTheming.AppUtilities.AutoForeColorControls(Me, Color.White, SessionState.AppState.HeaderColor)
        Else
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If
        Me.Refresh()
        If reloadPending And SkipInitialLoad = False Then
            Me.reloadPending = False
            If LoadLedger() Then
                ' Checking the box raises its handler, which colours the rows just loaded.
                chkColoraIncPG.Checked = True
                txtFiltroTesto.Focus()
            Else
                Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Colours column 3 only on rows whose column 13 is empty. A green tint is used when column 14
    ''' contains "20A" or "A20", and a red tint when it contains "20P" or "P20". If both match, red
    ''' wins because it is applied second. Unchecking paints column 3 of every row white.
    ''' </summary>
    Private Sub chkColoraIncPG_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkColoraIncPG.CheckedChanged
        Dim i As Int64
        With FlexGridMastri
            If chkColoraIncPG.Checked Then
                For i = 0 To .RowCount - 1
                    Dim Causale As String = .TextMatrix(i, 3)
                    Dim Caus1 As String = .TextMatrix(i, 13).Trim
                    Dim Caus2 As String = .TextMatrix(i, 14)
                    If Caus1 = "" And (Caus2.Contains("20A") Or Caus2.Contains("A20")) Then
                        .CellBack(i, 3, i, 3) = Color.FromArgb(200, 240, 194)
                    End If
                    If Caus1 = "" And (Caus2.Contains("20P") Or Caus2.Contains("P20")) Then
                        .CellBack(i, 3, i, 3) = Color.FromArgb(240, 194, 194)
                    End If
                Next
            Else
                .CellBack(0, 3, .RowCount - 1, 3) = Color.White
            End If
        End With
    End Sub
	
	Private Sub FlexGridMastri_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellDoubleClick
		' A double-click opens the movement of that row through the same path as Enter.
		OpenMovement(eventArgs.RowIndex)
    End Sub
	
	Private Sub LedgerForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim dataprimanota, DaveAna As String
        ' Enter opens the current movement only while the grid has focus. Any exception, such as
        ' the one raised when there is no current row, is ignored.
        If eventArgs.KeyCode = Keys.Enter AndAlso Me.ActiveControl.Name = FlexGridMastri.Name Then
            Dim irow As Integer
            Try
                irow = FlexGridMastri.CurrentRow.Index
                OpenMovement(irow)
            Catch ex As Exception

            End Try
        Else
            ' F4 hides the form, shows the selected document through DocumentLauncher, and then
            ' shows the form again.
            If KeyCode = System.Windows.Forms.Keys.F4 And keysLocked = False Then
                eventArgs.Handled = True
                Visible = False
                ReturnedFromEntry = True
                DocumentLauncher.DocumentDispatcher.ShowSelectedDocument()
                reloadPending = True
                Me.Hide()
                Me.Refresh()
                Me.Show()
            Else
                ' F7 counts the selected rows and asks for confirmation, showing that count. A
                ' selected row goes to OpenFile only when characters 7-8 of column 0 equal the
                ' session's ClientNote and column 4 is non-zero. Any other selected row sets the
                ' warning flag for the final message.
                If KeyCode = System.Windows.Forms.Keys.F7 And keysLocked = False Then
                    eventArgs.Handled = True
                    Dim selrows As Integer = 0
                    For r As Integer = 0 To FlexGridMastri.RowCount - 1
                        Dim rowsel As Boolean = FlexGridMastri.Rows(r).Selected
                        If rowsel Then selrows += 1
                    Next
                    If MsgBox("Eliminare le righe selezionate? Righe: " & selrows.ToString, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "QuickMastro") = MsgBoxResult.No Then Exit Sub
                    Dim avvisoungiorno As Boolean = False
                    Dim righesgombrate As Integer = 0
                    Dim cf2 As New ProgressDialogs.ProgressForm 'progress bar
                    cf2.Text = "Elimina Selez"
                    ' The grid is disabled during the loop, so clicks cannot change the selection
                    ' while rows are being processed.
                    FlexGridMastri.Enabled = False
                    Me.Refresh()
                    Dim servpg As Boolean = False
                    ' More than 20 selected rows, for example 25, sets the flag that is passed to
                    ' each OpenFile call and that afterwards runs BuildBalanceSheet once.
                    If selrows > 20 Then servpg = True
                    For i As Integer = 0 To FlexGridMastri.RowCount - 1
                        Dim righesel As Boolean = FlexGridMastri.Rows(i).Selected
                        If righesel Then
                            DaveAna = FlexGridMastri.TextMatrix(i, 4)   'dare
                            dataprimanota = FlexGridMastri.TextMatrix(i, 0)
                            Dim riga1 As String = FlexGridMastri.TextMatrix(i, 1)
                            Dim riga As String = FlexGridMastri.TextMatrix(i, 3)
                            If Mid(dataprimanota, 7, 2) = SessionState.AppState.ClientNote And Val(DaveAna) <> 0 Then
                                cf2.labeltop.Text = riga1 & " a " & riga & " "
                                cf2.labelfondo.Text = "Registrazione: " & DaveAna
                                cf2.Show()
                                cf2.Refresh()
                                ' Each call adds one to the count reported in the final message.
                                DocumentLauncher.DocumentDispatcher.OpenFile(DaveAna, True, servpg)
                                righesgombrate += 1
                            Else
                                avvisoungiorno = True
                            End If
                        End If
                    Next
                    If servpg Then
                        Dim pageNumber As Integer = 0
                        Dim printDate As String = SessionState.AppState.CurrencySymbol
                        ProcessRunner.BalanceReports5.BuildBalanceSheet(pageNumber, printDate, "", False, False, False, False)
                    End If
                    cf2.Close()
                    FlexGridMastri.Enabled = True
                    ' The grid is emptied and LoadLedger refills it. Unlike Shown, this path keeps
                    ' the form open even when nothing is found.
                    FlexGridMastri.RowCount = 0
                    Me.Refresh()
                    If avvisoungiorno Then
                        MsgBox("Alcune righe non sono state eliminate.", MsgBoxStyle.Exclamation, "QuickMastro")
                    Else
                        MsgBox("Eliminate " & righesgombrate.ToString & " righe.", MsgBoxStyle.Information, "QuickMastro")
                    End If
                    reloadPending = True
                    Me.LoadLedger()
                    KeyCode = 0
                Else
                    ' F10 accepts only a row whose column 0 date lies between the session's
                    ' CurrencyCode and CurrencySymbol values and whose column 4 is non-zero.
                    If KeyCode = System.Windows.Forms.Keys.F10 And keysLocked = False Then
                        eventArgs.Handled = True
                        If FlexGridMastri.CurrentCell Is Nothing Then Exit Sub
                        DaveAna = FlexGridMastri.TextMatrix(FlexGridMastri.CurrentCell.RowIndex, 4)
                        dataprimanota = FlexGridMastri.TextMatrix(FlexGridMastri.CurrentCell.RowIndex, 0)
                        If CDate(dataprimanota) <= CDate(SessionState.AppState.CurrencySymbol) And CDate(dataprimanota) >= CDate(SessionState.AppState.CurrencyCode) And Val(DaveAna) <> 0 Then

                            ' The scroll position and the selected row are saved, so the view can
                            ' return to the same place after the edited ledger is reloaded.
                            Dim SaveFirstRow, saverowsel As Short
                            SaveFirstRow = FlexGridMastri.FirstDisplayedScrollingRowIndex
                            saverowsel = FlexGridMastri.Row
                            Visible = False
                            ReturnedFromEntry = True
                            DocumentLauncher.DocumentDispatcher.OpenFileWithOptions(DaveAna, False, False, False)
                            reloadPending = True
                            Me.Hide()
                            Me.Refresh()
                            Me.Show()
                            LoadLedger()
                            ' The position is restored only if the saved row still exists. A saved
                            ' row 40 is dropped when the reload returns 30 rows.
                            If saverowsel >= 0 And saverowsel < FlexGridMastri.RowCount Then
                                FlexGridMastri.FirstDisplayedScrollingRowIndex = SaveFirstRow
                                FlexGridMastri.Row = saverowsel
                                FlexGridMastri.RowSel = saverowsel
                                FlexGridMastri.ShowCell(saverowsel, 0)
                            End If
                            KeyCode = 0
                        Else
                            MsgBox("Impossibile visualizzare!", MsgBoxStyle.Exclamation, "QuickMastro")
                            KeyCode = 0
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' First narrows columns 0 and 1 and aligns them left. Then, for each row whose column 12
    ''' starts with "GDOC", it looks that code up with sx_Seek. Column 0 gets SOTTOCONTO, or
    ''' DESCRIZIONE when SOTTOCONTO is empty, and column 1 gets the code; a failed lookup blanks
    ''' both. These writes change the on-screen grid itself, which is then exported.
    ''' </summary>
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        'crea un file excel con l'elenco movimenti
        Dim descr, sottoconto As String
        With FlexGridMastri
            .ColWidth(0) = 300
            .ColWidth(1) = 75
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
        End With
        Data.BatchRunner.RunOrderedPageBatch("", True)
        With FlexGridMastri
            For i As Integer = 0 To .RowCount - 1
                Dim GdocApo As String = .TextMatrix(i, 12).Trim
                descr = ""
                sottoconto = ""
                If GdocApo.StartsWith("GDOC") Then
                    If ApolloAPI.sx_Seek(GdocApo) <> 0 Then
                        sottoconto = ApolloAPI.sx_GetString("SOTTOCONTO").Trim
                        descr = ApolloAPI.sx_GetString("DESCRIZIONE").Trim
                        If sottoconto = "" Then sottoconto = descr
                        .TextMatrix(i, 0) = sottoconto
                        .TextMatrix(i, 1) = GdocApo
                    Else
                        .TextMatrix(i, 0) = " "
                        .TextMatrix(i, 1) = " "
                    End If
                End If
            Next
        End With
        ApolloAPI.sx_Close()

        Dim sf As New SaveFileDialog
        sf.FileName = SessionState.AppState.DefaultFileName & "Export_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        sf.Filter = "Excel|*.xlsx"
        sf.Title = "Salva con nome"
        Dim resetfile As DialogResult = sf.ShowDialog()
        If resetfile = Windows.Forms.DialogResult.OK And sf.FileName.Trim() <> "" Then
            If CsvSupport.ExcelExport.ExportGridToFile(sf.FileName, FlexGridMastri, False, "", "", Nothing, "", "", Nothing, True, 0, "", False, -1, 0) = True Then
                If MsgBox("Aprire il file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(sf.FileName, "")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sorts by the clicked column through Sort_Manuale, always in ascending order, so a second
    ''' click on the same header does not reverse the order.
    ''' </summary>
    Private Sub FlexGridMastri_ColumnHeaderMouseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FlexGridMastri.ColumnHeaderMouseClick
        Dim colonnaflex As Integer
        colonnaflex = eventArgs.ColumnIndex
        FlexGridMastri.Sort_Manuale({colonnaflex}, System.ComponentModel.ListSortDirection.Ascending, 0)
    End Sub

	''' <summary>
	''' The helper is created late-bound with CreateObject on every click. The label text is padded,
	''' and its first three characters are upper-cased and trimmed. "F5 Save" becomes "F5" and sends
	''' "F5", and "F10 Exit" sends "F10". "Fine" becomes "FIN", whose Val of "IN" is 0, so nothing
	''' is sent.
	''' </summary>
	Private Sub StatusLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _StatusBar1_Panel2.Click, ToolStripStatusLabel6.Click, ToolStripStatusLabel5.Click, ToolStripStatusLabel4.Click, ToolStripStatusLabel3.Click, ToolStripStatusLabel2.Click, ToolStripStatusLabel1.Click, _StatusBar1_Panel1.Click
        Dim label As ToolStripStatusLabel = DirectCast(eventSender, ToolStripStatusLabel)
		Dim tastofunzione As Object
        Dim CommandButtonHelper As Object = CreateObject("MyHelper.CommandButtonHelper")
        tastofunzione = UCase(Mid(label.Text.Trim & Space(3), 1, 3)).Trim
        If tastofunzione = "F1 " Then
            CommandButtonHelper.mClick("F1")
        End If
        If Mid(tastofunzione, 1, 1) = "F" And Val(Mid(tastofunzione, 2, 2)) > 0 Then
            CommandButtonHelper.mClick("F" & CStr(Val(Mid(tastofunzione, 2, 2))))
        End If
	End Sub
End Class
End Namespace
