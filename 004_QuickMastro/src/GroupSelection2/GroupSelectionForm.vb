' Lets the user build named groups of balance accounts. The user picks a group name, loads
' candidate account rows into the FlexConti grid, marks the wanted rows with "X" in column 0, and
' saves each marked code under that name in the groups table. Form_Load builds the empty grid and
' fills the group combo through CaricaElencoGruppi, and cmdOk fills the grid through CaricaGruppi.
' The marking commands rewrite column 0 and then call RendiVisibili, which reapplies the
' show-only-selected filter and the count. Save, erase and bulk delete rewrite the table, then
' reset the form to its idle state and reload the combo. A visible grid means a group is being
' edited, and each routine opens its Apollo area through BatchRunner, walks it with sx_ calls and
' closes it before returning.
Imports QuickMastro
Imports Apollo.TabelleComuniDB
Imports Data
Imports SessionState
Imports ControlTheming
Imports CsvSupport
Imports AmountTools
Imports ApolloFormatting

Namespace GroupSelection2
Partial Friend Class GroupSelectionForm
    Inherits System.Windows.Forms.Form

    Public ColumnIndex As Short
    Public PrinterName, ReportTitle, SourcePath, FilterText, ExportPath, ExportFormat As String
    ''' <summary>
    ''' Read in CaricaGruppi: when True, the row found for AppState.CurrentCode does not overwrite
    ''' AppState.CurrentCode and AppState.CurrentDescription.
    ''' </summary>
    Public IsDirty As Boolean
    Public RowKey As String
    Public CodePrefix As String
    Public DescriptionText As String
    Public OwnerName As String
    Public ReferenceDate As String
    Public LastSelection As String
    Public StatusMessage As String
    Public SelectedGroupCode As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent so the screen-based size replaces the designer size.
        ImpostaDimensioni()
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen minus a margin, with the width capped. For example, a
    ''' 1920x1080 screen gives 1000 high and 1860 wide, which is capped to 1400, before
    ''' AppUtilities.PositionForm places the form.
    ''' </summary>
    Private Sub ImpostaDimensioni()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 80
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 60
        If Me.Width > 1400 Then Me.Width = 1400
        Dim area As Rectangle
        area = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Marks or clears every row to match the "all" checkbox, then refreshes visibility and the
    ''' selected count.
    ''' </summary>
    Private Sub chkAll_CheckStateChanged(sender As Object, e As EventArgs) Handles chkAll.CheckStateChanged
        Dim myX As String

        Dim intI As Integer
        With FlexConti
            If .RowCount < 1 Then
                Exit Sub
            End If
            ' A blanket mark discards any code range typed for cmdApplica.
            Me.txtCodStart.Text = ""
            Me.txtCodEnd.Text = ""

            If chkAll.CheckState = CheckState.Checked Then
                myX = "X"
            Else
                myX = ""
            End If

            ' The grid is hidden while every row is rewritten and shown again afterwards, so it
            ' redraws once instead of per row.
            .Visible = False
            For intI = 0 To .RowCount - 1
                .TextMatrix(intI, 0) = myX
            Next
            .Visible = True
        End With
        ' Row hiding depends on the marks, so it must be recomputed after they change.
        If chkSoloSelezionati.Checked Then
            RendiVisibili(True)
        Else
            RendiVisibili(False)
        End If
    End Sub

    Private Sub chkSoloSelezionati_CheckStateChanged(sender As Object, e As EventArgs) Handles chkSoloSelezionati.CheckStateChanged
        If chkSoloSelezionati.Checked Then
            RendiVisibili(True)
        Else
            RendiVisibili(False)
        End If
    End Sub

    ''' <summary>
    ''' Counts the marked rows, meaning a non-empty column 0, and hides the unmarked ones when nVal
    ''' is True. With nVal False every row ends up visible. The marks themselves are never changed
    ''' here.
    ''' </summary>
    Private Sub RendiVisibili(ByRef nVal As Boolean)
        Dim r As Object
        Dim i As Integer = 0
        With Me.FlexConti
            .Visible = False
            For r = 0 To .RowCount - 1
                ' Every row is unhidden first, so rows hidden by an earlier call come back when
                ' their mark is set or the filter is turned off.
                .RowHidden(r) = False
                If .TextMatrix(r, 0) <> "" Then
                    i = i + 1
                Else
                    .RowHidden(r) = nVal
                End If

            Next
            .Visible = True
        End With

        ' The label shows only the count of marked rows, whether or not they are visible.
        Me.lblSelezionati.Text = i.ToString & " " & "BILA"
    End Sub

    ''' <summary>
    ''' Marks the rows whose code in column 1 falls in the typed start/end range and clears every
    ''' other row, so earlier marks outside the range are lost.
    ''' </summary>
    Private Sub cmdApplica_Click(sender As Object, e As EventArgs) Handles cmdApplica.Click
        Dim sTmp As String
        Dim intI As Integer
        Dim stringaStart, stringaEnd As Object
        Dim lenStart, lenEnd As Object

        With FlexConti
            If .RowCount < 1 Then
                Exit Sub
            End If
            stringaStart = Trim(Me.txtCodStart.Text)
            stringaEnd = Trim(Me.txtCodEnd.Text)

            ' Val returns 0 for an empty or non-numeric start, so both bounds must begin with a
            ' non-zero number. Otherwise both boxes are cleared and nothing is marked.
            If Val(stringaStart) = 0 Or Val(stringaEnd) = 0 Then
                Me.txtCodStart.Text = ""
                Me.txtCodEnd.Text = ""
                MsgBox("Devi indicare il conto iniziale e finale per l'operazione", vbInformation, gAppNomeProgramma)
            Else
                lenStart = Len(stringaStart)
                lenEnd = Len(stringaEnd)
                .Visible = False
                For intI = 0 To .RowCount - 1
                    ' Padding to at least 7 characters keeps Mid from running past short codes
                    ' when a bound is longer than the code.
                    sTmp = .TextMatrix(intI, 1) & Space(7)
                    ' Each bound is compared with a prefix of the code as long as that bound. For
                    ' start "12" and end "15", code "1345678" gives 13, which passes both tests
                    ' and is marked. Code "1612345" gives 16, which exceeds 15, so that row is
                    ' cleared.
                    If Val(stringaStart) <= Val(Mid(sTmp, 1, lenStart)) And _
                       Val(stringaEnd) >= Val(Mid(sTmp, 1, lenEnd)) Then
                        .TextMatrix(intI, 0) = "X"
                    Else
                        .TextMatrix(intI, 0) = ""
                    End If
                Next

                If Me.chkSoloSelezionati.CheckState = CheckState.Checked Then
                    RendiVisibili(True)
                Else
                    RendiVisibili(False)
                End If

                .Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes every group record whose name contains the filter text, ignoring case, across all
    ''' groups. An empty filter is refused before anything is opened.
    ''' </summary>
    Private Sub cmdCancellaGruppi_Click(sender As Object, e As EventArgs) Handles cmdCancellaGruppi.Click
        Dim nomeGruppo As String
        Dim chiave As String
        chiave = Trim(Me.mskFiltroGruppi.Text)

        If chiave = "" Then
            MsgBox("Devi indicare una sottostringa da filtrare", vbInformation, gAppNomeProgramma)
            Exit Sub
        End If

        ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("Sei CERTO di voler ELIMINARE i GRUPPI filtrati dal nome indicato?", vbQuestion + vbYesNo + vbDefaultButton2, gAppNomeProgramma) = vbYes Then
            BatchRunner.RunSecondaryIndexedBatch(gData_FileGruppi, True)
            Apollo.ApolloAPI.sx_GoTop()
            Dim i As Integer = 0
            While Apollo.ApolloAPI.sx_Eof = 0
                nomeGruppo = Apollo.ApolloAPI.sx_GetString(GRUPPI_NOME).Trim & Space(30)
                Dim normale As Boolean = True
                If chiave <> "" Then
                    ' With vbTextCompare the match ignores case, so filter "ven" also hits group
                    ' names containing "VEN".
                    If InStr(1, nomeGruppo, chiave, vbTextCompare) > 0 Then normale = False
                End If
                If Not normale Then
                    Apollo.ApolloAPI.sx_Delete()
                    i = i + 1
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            End While
            ' sx_Pack runs once after the scan to remove all the records flagged by sx_Delete,
            ' then the area is closed.
            Apollo.ApolloAPI.sx_Pack()
            Apollo.ApolloAPI.sx_Close()
            MsgBox("Gruppi eliminati", vbInformation, gAppNomeProgramma)
            ' Same reset as after save or erase: the grid is emptied and hidden, and the
            ' group-choice controls are re-enabled. The filter is cleared so the reloaded combo
            ' lists every remaining group.
            Call FlexConti.Clear()
            FlexConti.RowCount = 0
            FlexConti.Visible = False
            FrameSel.Visible = False
            Frame2.Enabled = True
            cmdOk.Enabled = True
            cmdCancellaGruppi.Enabled = True
            cmdFiltroGruppi.Enabled = True
            mskFiltroGruppi.Text = ""
            CaricaElencoGruppi()
        End If
    End Sub

    ''' <summary>
    ''' Deletes all records of the loaded group. It only runs while the grid is visible, which means
    ''' a group was opened with cmdOk.
    ''' </summary>
    Private Sub cmdErase_Click(sender As Object, e As EventArgs) Handles cmdErase.Click
        If FlexConti.Visible Then
            If MsgBox("Sei certo di voler ELIMINARE il gruppo?", vbQuestion + vbYesNo + vbDefaultButton2, gAppNomeProgramma) = vbYes Then
                Dim nomeGruppo As String
                Dim k As String
                Dim i As Integer
                ' The key is built like the stored GRUPPI_NOME value: trimmed, padded to 15 and
                ' uppercased. For example, "abc" becomes "ABC" followed by 12 spaces.
                k = UCase(Mid(Trim(txtNomeGruppo.Text) & Space(15), 1, 15))
                BatchRunner.RunSecondaryIndexedBatch(gData_FileGruppi, True)
                Apollo.ApolloAPI.sx_GoTop()
                i = 0
                ' After the seek, records with the same name are taken as contiguous in index
                ' order. The loop deletes them until the first different name or end of file.
                If Apollo.ApolloAPI.sx_Seek(k) <> 0 Then
                    While Apollo.ApolloAPI.sx_Eof = 0
                        nomeGruppo = Apollo.ApolloAPI.sx_GetString(GRUPPI_NOME)
                        If nomeGruppo = k Then
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Commit()
                        Else
                            Exit While
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                    End While
                    Apollo.ApolloAPI.sx_Pack()
                End If
                Apollo.ApolloAPI.sx_Close()
                MsgBox("Gruppo eliminato", vbInformation, gAppNomeProgramma)
                Call FlexConti.Clear()
                FlexConti.RowCount = 0
                FlexConti.Visible = False
                FrameSel.Visible = False
                Frame2.Enabled = True
                cmdOk.Enabled = True
                cmdCancellaGruppi.Enabled = True
                cmdFiltroGruppi.Enabled = True
                CaricaElencoGruppi()
            End If
        Else
            MsgBox("Non c'è nessun gruppo caricato per l'operazione!", vbInformation, gAppNomeProgramma)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation only while a group is being edited, because closing discards unsaved
    ''' marks.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        If FlexConti.Visible Then
            If MsgBox("Uscire senza aver memorizzato il gruppo in editing?", vbQuestion + vbYesNo + vbDefaultButton2, gAppNomeProgramma) = vbYes Then
                Me.Close()
            Else
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the combo through the substring filter and preselects its first entry when one
    ''' exists.
    ''' </summary>
    Private Sub cmdFiltroGruppi_Click(sender As Object, e As EventArgs) Handles cmdFiltroGruppi.Click
        CaricaElencoGruppi()
        If Me.cmbGruppo.Items.Count > 0 Then Me.cmbGruppo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Flips each row's mark, so any value other than exactly "X", including empty, becomes "X".
    ''' </summary>
    Private Sub cmdInverti_Click(sender As Object, e As EventArgs) Handles cmdInverti.Click
        Dim myX As String
        Dim intI As Integer
        With FlexConti
            If .RowCount < 1 Then
                Exit Sub
            End If

            .Visible = False
            For intI = 0 To .RowCount - 1
                myX = .TextMatrix(intI, 0)
                If myX = "X" Then
                    .TextMatrix(intI, 0) = ""
                Else
                    .TextMatrix(intI, 0) = "X"
                End If
            Next
            If Me.chkSoloSelezionati.CheckState = CheckState.Checked Then
                RendiVisibili(True)
            Else
                RendiVisibili(False)
            End If
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Opens the typed or chosen group for editing and locks the group-choice controls until save,
    ''' erase or refresh resets them.
    ''' </summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        ' Normalises the name to 15 uppercase characters. CaricaGruppi later builds its seek key
        ' from this text, so it must match the stored GRUPPI_NOME form.
        Me.cmbGruppo.Text = Mid(Trim(UCase(Me.cmbGruppo.Text)) & Space(15), 1, 15)

        If Trim(Me.cmbGruppo.Text) <> "" Then
            CaricaGruppi()
            Me.txtNomeGruppo.Text = Me.cmbGruppo.Text
            FlexConti.Visible = True
            Frame2.Enabled = False
            cmdOk.Enabled = False
            cmdCancellaGruppi.Enabled = False
            cmdFiltroGruppi.Enabled = False
            FrameSel.Visible = True
        Else
            MsgBox("Devi indicare un nome di gruppo valido", vbInformation, gAppNomeProgramma)
        End If
    End Sub

    ''' <summary>
    ''' Drops the group being edited without saving and returns to the idle state with a reloaded
    ''' combo.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        Frame2.Enabled = True
        FlexConti.Clear()
        FlexConti.RowCount = 0
        FlexConti.Visible = False
        FrameSel.Visible = False
        Frame2.Enabled = True
        cmdOk.Enabled = True
        cmdCancellaGruppi.Enabled = True
        cmdFiltroGruppi.Enabled = True
        CaricaElencoGruppi()
    End Sub

    ''' <summary>
    ''' Saves and then resets unconditionally. The reset only hides and clears the grid; it does not
    ''' ask for confirmation.
    ''' </summary>
    Private Sub cmdSalva_Click(sender As Object, e As EventArgs) Handles cmdSalva.Click
        SalvaGruppo()
        MsgBox("Gruppo memorizzato!", vbInformation, gAppNomeProgramma)
        Call FlexConti.Clear()
        FlexConti.RowCount = 0
        FlexConti.Visible = False
        FrameSel.Visible = False
        Frame2.Enabled = True
        cmdOk.Enabled = True
        cmdCancellaGruppi.Enabled = True
        cmdFiltroGruppi.Enabled = True
        CaricaElencoGruppi()
    End Sub

    ''' <summary>
    ''' Replaces the stored group with the current marks: it deletes every record under the name,
    ''' then appends one record per marked row.
    ''' </summary>
    Private Sub SalvaGruppo()
        Dim r As Object
        Dim Codice As String
        Dim Descrizione As String
        Dim NuovoCod As String
        Dim sTmp As String

        ' With an empty grid nothing is opened or deleted, so the existing group stays unchanged.
        If FlexConti.RowCount > 0 Then
            Codice = UCase(Mid(Trim(txtNomeGruppo.Text) & Space(15), 1, 15))
            BatchRunner.RunSecondaryIndexedBatch(gData_FileGruppi, True)
            Apollo.ApolloAPI.sx_GoTop()
            Dim i As Integer = 0
            ' Runs the same delete walk as cmdErase, so saving twice never duplicates records.
            If Apollo.ApolloAPI.sx_Seek(Codice) <> 0 Then
                While Apollo.ApolloAPI.sx_Eof = 0
                    sTmp = Apollo.ApolloAPI.sx_GetString(GRUPPI_NOME)
                    If sTmp = Codice Then
                        Apollo.ApolloAPI.sx_Delete()
                        Apollo.ApolloAPI.sx_Commit()
                    Else
                        Exit While
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                End While
                Apollo.ApolloAPI.sx_Pack()
            End If
            With FlexConti
                For r = 0 To .RowCount - 1
                    .Row = r
                    ' The account code is cut or padded to exactly 7 characters. Together with the
                    ' 15-character name, this gives the 22-character key that CaricaGruppi seeks
                    ' to pre-mark rows.
                    NuovoCod = Mid(.TextMatrix(r, 1) & Space(7), 1, 7)
                    Descrizione = .TextMatrix(r, 0)

                    ' Only rows marked "X" are stored, and rows hidden by the filter are still
                    ' written if they are marked.
                    If Descrizione = "X" Then
                        Apollo.ApolloAPI.sx_AppendBlank()
                        Apollo.ApolloAPI.sx_Replace(GRUPPI_NOME, 1024, ByteConverter.ToDefaultBytes(Codice))
                        Apollo.ApolloAPI.sx_Replace(GRUPPI_ELEMENTO_COD, 1024, ByteConverter.ToDefaultBytes(NuovoCod))
                    End If
                Next
            End With
            Apollo.ApolloAPI.sx_Close()
        End If
    End Sub

    ''' <summary>
    ''' Prints only when a group is loaded and has rows, with the group name in the title.
    ''' </summary>
    Private Sub cmdStampa_Click(sender As Object, e As EventArgs) Handles cmdStampa.Click
        If FlexConti.Visible And FlexConti.RowCount > 0 Then
            ExcelExport.PrintGridWithoutBackground(Me.FlexConti, True, Nothing, "Elenco Gruppi Classi Bilanci " & Me.cmbGruppo.Text, Nothing, Nothing, AppState.PaddedSpacer & "\" & AppState.ImportNote, Nothing, True)
        End If
    End Sub

    ''' <summary>
    ''' Exports a copy of the grid to a file the user chooses. After a successful export, a Yes
    ''' answer passes the file to AppHelpers.OpenFileExternally.
    ''' </summary>
    Private Sub cmdXLS_Click(sender As Object, e As EventArgs) Handles cmdXLS.Click
        Dim xlsDlg As New SaveFileDialog()
        ' The default name appends characters 1–2, 4–5 and 7–10 of AppState.CurrentDateTimeText,
        ' skipping those at positions 3 and 6.
        xlsDlg.FileName = AppState.DefaultFileName & "\Esportazioni\" & "ClassiGruppoBilanci" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        xlsDlg.Filter = "All files (*.*)|*.*"
        Dim retVXLS As DialogResult = xlsDlg.ShowDialog()
        If retVXLS = Windows.Forms.DialogResult.OK And xlsDlg.FileName.Trim <> "" Then
            Dim myFlexX As New UC_FLEXGRID.UC_DataGridView
            ' The export works on a clone with style 0, so the on-screen grid keeps its style.
            myFlexX.Clone(Me.FlexConti)
            myFlexX.SetGridStyle = 0

            If ExcelExport.ExportGridToFile(xlsDlg.FileName, myFlexX, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If MsgBox("I dati sono conformi al tracciato definito: Li importo e li memorizzo come gruppo?", vbQuestion + vbYesNo + vbDefaultButton2, gAppNomeProgramma) = vbYes Then
                    AppHelpers.OpenFileExternally(xlsDlg.FileName, "")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On each activation, selects and scrolls to the row FindRow reports for AppState.CurrentCode,
    ''' or to row 0 when the result is not above 0.
    ''' </summary>
    Private Sub Form_Activate(sender As Object, e As EventArgs) Handles MyBase.Activated
        With FlexConti
            If .RowCount = 0 Then Exit Sub

            Dim k As String = Trim(AppState.CurrentCode)
            Dim i As Integer = .FindRow(k, -1, 0, False, False)

            ' A match at row 0 takes the else branch, which selects the same row 0.
            If i > 0 Then
                .Row = i
                .RowSel = i
                .ShowCell(i, 0)
            Else
                .Row = 0
                .RowSel = 0
                .ShowCell(0, 0)
            End If
        End With

        Me.FlexConti.Focus()
    End Sub

    ''' <summary>
    ''' Builds the empty grid layout before loading the combo. The grid stays hidden until cmdOk
    ''' loads a group.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppState.LastKeyCode = 0
        AppState.CurrentDescription = vbTab
        Me.FlexConti.Visible = False
        CaricaTemplateGriglia()
        CaricaElencoGruppi()
    End Sub

    ''' <summary>
    ''' Handles the form's keys. Escape clears AppState.CurrentCode and closes the form. F2, F4 and
    ''' F6 sort the grid by columns 1, 2 and 4. Letter keys jump to a matching row.
    ''' </summary>
    Private Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        AppState.LastKeyCode = e.KeyCode
        Dim KeyAscii, i As String
        Select Case e.KeyCode
            Case Keys.F10
                Exit Sub
            ' Clearing AppState.CurrentCode tells the rest of the program that no account was
            ' chosen.
            Case Keys.Escape
                AppState.CurrentCode = ""
                Me.Close()
                Exit Sub
            ' The grid is hidden during each sort so it redraws once. Header-click sorting is
            ' disabled in CaricaTemplateGriglia, so these keys are the only user sorts.
            Case Keys.F2
                With FlexConti
                    If .RowCount > 0 Then
                        .Visible = False
                        Call .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        .Visible = True
                    End If
                End With
            Case Keys.F4
                With FlexConti
                    If .RowCount > 0 Then
                        .Visible = False
                        Call .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        .Visible = True
                    End If
                End With
            Case Keys.F6
                With FlexConti
                    If .RowCount > 0 Then
                        .Visible = False
                        Call .Sort_Manuale({4}, System.ComponentModel.ListSortDirection.Ascending, 0)
                        .Visible = True
                    End If
                End With
            Case Keys.F3
            Case Keys.F5
        End Select

        KeyAscii = Chr(e.KeyCode)

        ' Only key codes 65–90 (A–Z) reach the search. Function keys have higher codes and skip
        ' it.
        If (e.KeyCode >= 65 And e.KeyCode <= 90) Then
            If Val(KeyAscii) = 0 Then
                i = FlexConti.FindRow(KeyAscii, -1, 1, False, False)
            Else
                i = FlexConti.FindRow(KeyAscii, -1, 0, False, False)
            End If
            If i >= 0 Then
                FlexConti.Row = i
                FlexConti.RowSel = i
                FlexConti.ShowCell(i, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A close from the title-bar X records Escape in AppState.LastKeyCode, like the Escape key.
    ''' The close is never cancelled here.
    ''' </summary>
    Private Sub Form_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As CloseReason = e.CloseReason
        Select Case UnloadMode
            Case CloseReason.UserClosing : AppState.LastKeyCode = vbKeyEscape 'clic pulsantino x
        End Select
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Only the mark column 0 can be edited in place. Edits of any other column are cancelled
    ''' before they start.
    ''' </summary>
    Private Sub FlexConti_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        e.Cancel = True
        If e.ColumnIndex = 0 Then e.Cancel = False
    End Sub

#Region "FUNZIONI E VARIABILI"
    ''' <summary>
    ''' Resets the grid to 10 empty columns with fixed widths and headers. Columns 5–8 are hidden.
    ''' CaricaGruppi calls this before each load, so old rows and layout never carry over.
    ''' </summary>
    Private Sub CaricaTemplateGriglia()
        Dim DimL As Integer = 9
        With FlexConti
            .SetGridStyle = 3
            .ColumnHeadersDefaultCellStyle.Font = New Font(gFont, DimL - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(gFont, DimL - 1)
            .DefaultCellStyle.Font = New Font(gFont, DimL)
            .Font = New Font(gFont, DimL, FontStyle.Regular)


            .RowCount = 0
            .FixedRows = 1 'fisso la prima riga impostata in formEdit
            .FixedCols = 0 'fisso le prime n colonne impostate in formEdit
            ' The column count must be set before the set_ColWidth and HeaderTextValue calls,
            ' which address columns 0–9.
            .ColumnCount = 10

            .Visible = False

            .set_ColWidth(0, 50)
            .set_ColWidth(1, 90)
            .set_ColWidth(2, 620)
            .set_ColWidth(3, 200)
            .set_ColWidth(4, 220)
            .set_ColWidth(5, 110) : .set_ColHidden(5, True)
            .set_ColWidth(6, 20) : .set_ColHidden(6, True)
            .set_ColWidth(7, 20) : .set_ColHidden(7, True)
            .set_ColWidth(8, 20) : .set_ColHidden(8, True)
            .set_ColWidth(9, 550)

            ' Replaces the grid font set above with a size-10 copy. The cell and header styles
            ' keep their sizes of 9 and 8.
            .Font = Microsoft.VisualBasic.Compatibility.VB6.FontChangeSize(.Font, 10)
            .HeaderTextValue(0, "")
            .HeaderTextValue(1, "Conto")
            .HeaderTextValue(2, "Descrizione")
            .HeaderTextValue(3, "Saldo prec")
            .HeaderTextValue(4, "Totale")

            .HeaderTextValue(5, "Dare")
            .HeaderTextValue(9, "Avere")
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)
            .set_ColDataType(0, GetType(Boolean))

            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False 'indica alla classe DataGridViewPrint se fare l'autofit della colonna finale

            ' Turning off click sorting keeps the row order under the control of Sort_Manuale.
            For Each dgvc As DataGridViewColumn In .Columns
                dgvc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Fills the combo with each distinct group name, skipping names that do not contain the filter
    ''' text (ignoring case), and clears the edited-name box.
    ''' </summary>
    Private Sub CaricaElencoGruppi()
        Me.txtNomeGruppo.Text = ""
        Dim Codice As String
        Dim sVeraDesc, Chiave As String
        Chiave = Trim(Me.mskFiltroGruppi.Text)

        cmbGruppo.Items.Clear()

        sVeraDesc = ""
        BatchRunner.RunSecondaryIndexedBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        While Apollo.ApolloAPI.sx_Eof = 0
            Codice = Apollo.ApolloAPI.sx_GetString(GRUPPI_NOME)
            Dim normale As Boolean = False
            If Chiave <> "" Then
                ' normale marks a name to skip. It only becomes True when a filter is set and the
                ' name lacks it, so an empty filter lists every name.
                If InStr(1, Codice, Chiave, vbTextCompare) = 0 Then normale = True
            End If
            ' A name is added only when it differs from the previous record's name. This removes
            ' duplicates only because records of one group are adjacent in the area's order.
            If Codice <> sVeraDesc Then
                If normale = False Then cmbGruppo.Items.Add(Codice)
                sVeraDesc = Codice
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        Apollo.ApolloAPI.sx_Close()

        cmbGruppo.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the grid with candidate account rows, positions on AppState.CurrentCode, then
    ''' pre-marks the rows already stored in the group named in cmbGruppo.
    ''' </summary>
    Private Sub CaricaGruppi()
        Call CaricaTemplateGriglia()

        AppState.CurrentDescription = vbTab
        Dim Codice As String
        Dim codConto As String
        Dim i As Integer

        Dim Chiave, Cond, conto As String
        Dim Descrizione, s1, s2, s3, s4, s5, s6, s7, s8, s9, KeyAscii As String
        Descrizione = ""
        s1 = ""
        s2 = ""
        s3 = ""
        s4 = ""
        s5 = ""
        s6 = ""
        s7 = ""
        s8 = ""
        KeyAscii = ""
        Cond = Space(3)

        ' Two areas are opened. The loop switches between them with sx_Select, because each sx_
        ' read acts on the currently selected area.
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.RunOrderedPageBatch("", True)
        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_GoTop()
        Dim retElenco As New List(Of String)
        While Apollo.ApolloAPI.sx_Eof = 0
            Descrizione = Space(10)
            ' Reselected at the top of each pass, because the seek further down leaves
            ' ThirdCursor2 selected.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            cond = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_FLAGQUADRO)
            conto = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_COD)
            codConto = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_CODCONTO)
            s1 = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_RIF)
            s2 = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_DESCRIZIONE)
            s3 = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_SALDOPREC)
            s4 = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_SALDOCORRENTE)
            s5 = Apollo.ApolloAPI.sx_GetString(FILEBILA_00_Dare)
            s6 = Apollo.ApolloAPI.sx_GetDouble(FILEBILA_00_Dare)
            s7 = Apollo.ApolloAPI.sx_GetDouble(FILEBILA_00_Avere)
            s8 = Apollo.ApolloAPI.sx_GetDouble(FILEBILA_00_Dif_Prec)

            Descrizione = ""
            Codice = ""
            s9 = ""
            Chiave = conto
            Dim fl As New DateFormatter
            ' Only records whose code starts with "M" and whose quadro flag is blank become rows.
            ' All other records are skipped.
            If Trim(Mid(Chiave, 1, 1)) = Trim("M") Then
                If Trim(cond) = "" Then 'libero come mia categoria
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    If Apollo.ApolloAPI.sx_Seek(Chiave) <> 0 Then 'se esiste
                        Descrizione = Apollo.ApolloAPI.sx_GetString(MECCANOGRAMMA_19_COMMENTO_IN_SCHEMA)
                        Codice = Apollo.ApolloAPI.sx_GetString(MECCANOGRAMMA_19_FOR)
                        s9 = Apollo.ApolloAPI.sx_GetString(MECCANOGRAMMA_19_COD_CONTO).Trim
                    End If
                    ' For s3=100, s4=50, s5=30 and s7=20, totB = 100 + 50 - (30 + 20) = 100.00. s5
                    ' is the Dare field read as a string, and s7 is Avere read as a double.
                    Dim totB As Decimal = Val(s3) + Val(s4) - (Val(s5) + Val(s7))
                    ' Fields are joined with "|". The empty field before the first separator lines
                    ' up with the mark column 0, which puts the code in column 1 where the range,
                    ' save and seek code read it.
                    s9 = "| " & Chiave & " | " & codConto & " | " & fl.Format(totB, "###,###,###,###,###,###,##0.00") & " | " & Codice & " | " & s8 & " | " & s4 & " | " & s6 & " | " & s7 & " | " & s9
                    ' Rows whose account code equals gNuovaCateg are left out of the grid.
                    If Trim(codConto) <> Trim(gNuovaCateg) Then retElenco.Add(s9)
                End If
            End If

            ' The tertiary area is reselected before skipping, so the loop advances that table and
            ' not ThirdCursor2.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Skip(1)
        End While

        Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
        Apollo.ApolloAPI.sx_Close()

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()

        If retElenco.Count > 0 Then FlexConti.AddItems(retElenco, -1)

        ' A Nothing code is turned into "" so that Len and Mid below work on a string.
        If AppState.CurrentCode = Nothing Then AppState.CurrentCode = ""
        ' A code whose numeric value is 0 is searched by text after sorting by column 2. Any other
        ' code is searched after sorting by column 1.
        If Val(AppState.CurrentCode) = 0 Then
            Dim sOldKey As String = AppState.CurrentCode
            Dim lenOldKey As Integer = Len(AppState.CurrentCode)
            With FlexConti
                .Visible = False
                Call .Sort_Manuale({2}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .Visible = True
            End With
            ' The key is shortened by one character after each miss. For example, "M1234" tries
            ' "M1234", "M123", "M12" and "M1". If all of these miss, i ends at -1.
            While True
                i = FlexConti.FindRow(sOldKey, -1, 1, False, False)
                If i >= 0 Then
                    AppState.CurrentCode = Me.FlexConti.TextMatrix(i, 0)
                    Exit While
                Else
                    lenOldKey = lenOldKey - 1
                    If lenOldKey <= 0 Then
                        i = -1
                        Exit While
                    Else
                        sOldKey = Mid(AppState.CurrentCode, 1, lenOldKey)
                    End If
                End If
            End While
        Else
            ' With no rows there is nothing to search, so i = -1 skips the assignment that
            ' follows.
            If FlexConti.RowCount > 0 Then
                With FlexConti
                    .Visible = False
                    Call .Sort_Manuale({1}, System.ComponentModel.ListSortDirection.Ascending, 0)
                    .Visible = True
                End With
                Dim sOldKey As String = AppState.CurrentCode
                Dim lenOldKey As Integer = Len(AppState.CurrentCode)
                While True
                    i = FlexConti.FindRow(sOldKey, -1, 0, False, False)
                    If i >= 0 Then
                        AppState.CurrentCode = Me.FlexConti.TextMatrix(i, 1)
                        Exit While
                    Else
                        lenOldKey = lenOldKey - 1
                        If lenOldKey <= 0 Then
                            i = -1
                            Exit While
                        Else
                            sOldKey = Mid(AppState.CurrentCode, 1, lenOldKey)
                        End If
                    End If
                End While
            Else
                i = -1
            End If
        End If
        ' In this single-line If, both assignments after the colon belong to the inner Then. They
        ' run only when a row was found and IsDirty is False.
        If i >= 0 Then If Not IsDirty Then AppState.CurrentCode = Me.FlexConti.TextMatrix(i, 1) : AppState.CurrentDescription = Me.FlexConti.TextMatrix(i, 2)

        If FlexConti.RowCount > 0 Then
            ' The group name is padded to 15 here without uppercasing. It matches the stored name
            ' because cmdOk has already uppercased the combo text.
            conto = Mid(Trim(Me.cmbGruppo.Text) & Space(15), 1, 15)
            BatchRunner.RunSecondaryIndexedBatch("", True)

            Codice = ""
            With FlexConti
                For i = 0 To .RowCount - 1
                    Cond = Mid(Me.FlexConti.TextMatrix(i, 1) & Space(7), 1, 7)
                    ' The seek key is the 15-character name plus the 7-character code, which is
                    ' the same layout SalvaGruppo writes. A hit means the account already belongs
                    ' to the group.
                    If Apollo.ApolloAPI.sx_Seek(conto & Cond) <> 0 Then
                        .Col = 0
                        .TextMatrix(i, 0) = "X"
                    End If
                Next i
            End With
            Apollo.ApolloAPI.sx_Close()
        End If

        ' Applies the show-only-selected filter and the count to the freshly loaded marks.
        If chkSoloSelezionati.Checked Then
            RendiVisibili(True)
        Else
            RendiVisibili(False)
        End If
    End Sub
#End Region
End Class
End Namespace
