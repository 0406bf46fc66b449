' Handles the main form's startup, closing and two small controls. Loading sets up the grid,
' places the form, shows the orientation flag and reflects a marker file in both
' AppState.HasUpdates and the CheckHashFiles box. Toggling that box creates or deletes the same
' file. A user close asks for confirmation first, and clicks on status bar labels may create empty
' log files named after the label text.
Imports SessionState
Imports ControlTheming
Imports AmountTools

Namespace Associations
Partial Class MainForm
    Inherits Form

    Private Sub OnFormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim FileCheckSum As String
        With FlexGrid
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = 7
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(63258), 16, FontStyle.Bold)
            .DefaultCellStyle.ForeColor = Color.Black
            .FixedRows = 0
            .Font = New Font(Resources2.StringTable.GetString2(63258), 16, FontStyle.Bold)
            .Cols = 30
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' The loop runs after Cols and Clear, so it turns off sorting on whatever columns the
            ' grid holds at that point.
            For iX As Integer = 0 To (.ColumnCount - 1)
                .Columns(iX).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        AppState.IsStartupCheck = True
        ' When IsDirty is set, the form is placed using the stored grid width and item count and
        ' takes the header colour; otherwise PositionForm gets zeros and True.
        If IsDirty Then
            Call AppUtilities.PositionForm(Me, AppState.GridFullWidth, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
        Else
            Call AppUtilities.PositionForm(Me, 0, 0, True)
        End If
        If AppState.StampaVerticale Then
            StatusBarSelAzi.Items(StatusBarSelAzi.Items.Count - 1).Text = "V"
        Else
            StatusBarSelAzi.Items(StatusBarSelAzi.Items.Count - 1).Text = "O"
        End If

        Call ImportFiles()
        AppState.HasUpdates = False
        ' The marker name is ClientCode and ClientRegion joined ahead of a fixed suffix, e.g. "A1"
        ' and "N" give A1N_Ess_FGrid_Configured.ini. OnCheckHashChanged builds the same name, so
        ' the two must stay in step.
        FileCheckSum = AppState.ClientCode & AppState.ClientRegion & "_Ess_FGrid_Configured.ini"
        If Dir(FileCheckSum) <> "" Then
            AppState.HasUpdates = True
            ' Checking the box here also raises CheckStateChanged; because the file already
            ' exists, that handler only sets HasUpdates again.
            CheckHashFiles.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub OnFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim reason As CloseReason = e.CloseReason
        Dim msg As String
        ' The prompt appears only for a user close while _canNavigate is False. No cancels the
        ' close, Yes shuts the application down, and other close reasons go ahead without a
        ' prompt.
        If reason = CloseReason.UserClosing And _canNavigate = False Then
            msg = "Uscire dal Service ?"
            If QuickMastro.MsgBoxOverrides.MsgBox(msg, vbYesNo + vbQuestion, "INSERIMENTO") = vbNo Then
                e.Cancel = True
            Else
                Call AppHelpers.ShutdownApplication()
            End If
        End If
    End Sub

    Private Sub OnCheckHashChanged(sender As Object, e As EventArgs) Handles CheckHashFiles.CheckStateChanged
        Dim FileCheckSum As Object = AppState.ClientCode & AppState.ClientRegion & "_Ess_FGrid_Configured.ini"
        If CheckHashFiles.Checked Then
            AppState.HasUpdates = True
            If Not IO.File.Exists(FileCheckSum) Then
                IO.File.WriteAllText(FileCheckSum, "1")
            End If
        Else
            AppState.HasUpdates = False
            If IO.File.Exists(FileCheckSum) Then
                Kill(FileCheckSum)
            End If
        End If
    End Sub

    Private Sub OnStatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBarSelAzi_Panel1.Click, _StatusBarSelAzi_Panel2.Click, _StatusBarSelAzi_Panel3.Click, _StatusBarSelAzi_Panel4.Click, _StatusBarSelAzi_Panel5.Click, _StatusBarSelAzi_Panel6.Click, _StatusBarSelAzi_Panel7.Click, _StatusBarSelAzi_Panel8.Click
        Dim objStatusPanel As ToolStripStatusLabel = sender
        Dim MsgBoxObj As Object
        Dim Comando As Object
        MsgBoxObj = CreateObject("Scripting.FileSystemObject")
        ' The label text is trimmed, padded with spaces and cut to three upper-case characters, so
        ' "Info" becomes "INF" and "l5" becomes "L5 ".
        Comando = UCase(Mid(objStatusPanel.Text.Trim() + Space(3), 1, 3))
        If Comando = "INF" Then
            MsgBoxObj.CreateTextFile("..\DataBase\Log\errore_24W.txt").Close()
        End If
        ' An L followed by a positive number names the file after the trimmed command, e.g. "L12"
        ' gives errore_24W_TVL12.txt; "L0" or "LX" create nothing.
        If Mid(Comando, 1, 1) = "L" And Val(Mid(Comando, 2, 2)) > 0 Then
            MsgBoxObj.CreateTextFile("..\DataBase\Log\errore_24W_TV" + Trim(Comando) + ".txt").Close()
        End If

    End Sub

End Class
End Namespace
