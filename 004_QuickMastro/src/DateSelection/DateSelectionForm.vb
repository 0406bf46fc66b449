' Collects two dates and a processing choice, runs one of two batch routines, and reports the
' outcome through public fields. OK (after a license check) or Enter on the OK button calls
' ExecuteRestore, which copies the dates into AssumedDate and RegistrationDate first. The first
' option finalizes the batch after a Yes answer. The second applies batch updates with both dates
' unless the budget seek returns nonzero. Either path builds the balance sheet, and ReturnCode
' tells the caller whether a run happened.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace DateSelection
Friend Class DateSelectionForm

    ''' <summary>
    ''' Read by the caller: 0 after Load, 3 when cancelled via Exit, Escape or a user close, and 13
    ''' once ExecuteRestore has run.
    ''' </summary>
    Public ReturnCode As Short
    Public AssumedDate As Object
    Public RegistrationDate As String
    Public OptionValue As Int32
    Public IsConfirmed As Boolean

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ReturnCode = 3
        Dim tempPath As Object
        tempPath = 0
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' When this check returns False, the click does nothing and the form stays open.
        If Activation.LicenseChecks.IsFieldEditable("STR_CONFIRM_GO", False) Then
            ExecuteRestore()
        End If
    End Sub
    Private Sub ExecuteRestore()

        ' This is set first, so a No answer to the confirmation below still closes the form with
        ' 13.
        ReturnCode = 13
        AssumedDate = Me.mskData1.Text
        RegistrationDate = Me.mskDataReg.Text

        If OptionRisconto1.Checked = True Then
            If (MsgBoxOverrides.MsgBox("STR_CONFIRM_GO", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "STR_APP_TITLE") = MsgBoxResult.Yes) Then
                Me.Visible = False
                ReportProcessing.RecordProcessor.FinalizeBatch()
                Dim XXXXXX As Integer
                Dim Key_Renamed As String
                Key_Renamed = Space(10)
                Call ProcessRunner.BalanceReports5.BuildBalanceSheet(XXXXXX, Key_Renamed, "", False, False, False, False)
            End If
        Else
            Data.BatchRunner.CloseAllTables("", True)
            sx_SetOrder(sx_TagArea("KF_AREA_TAG"))
            ' A nonzero result stops the run, and Exit Sub leaves the form open with ReturnCode
            ' already set to 13.
            If sx_Seek("STR_BUDGET") <> 0 Then
                sx_Close()
                MsgBoxOverrides.MsgBox("STR_NO_TAGS", MsgBoxStyle.Information, "STR_APP_TITLE")
				Exit Sub
			Else
                sx_Close()
                Me.Visible = False
                Dim tmp As String
                ' The returned text goes into the completion message.
                tmp = ReportProcessing.RecordProcessor.ApplyBatchUpdates(AssumedDate, RegistrationDate)
                Dim XXXXXX As Integer
                Dim Key_Renamed As String
                Key_Renamed = Space(10)
                Call ProcessRunner.BalanceReports5.BuildBalanceSheet(XXXXXX, Key_Renamed, "", False, False, False, False)
                MsgBoxOverrides.MsgBox("STR_IMPORT_DONE" & tmp & "STR_WAIT_EXIT", MsgBoxStyle.Information, "STR_APP_TITLE")

            End If

        End If

        Me.Close()
        ' Close runs FormClosing, which sets 3; the restore keeps 13.
        ReturnCode = 13

    End Sub
    Private Sub DateSelectionForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter starts the run only while the OK button has focus.
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            If Me.ActiveControl.Name = "cmdOk" Then
                ExecuteRestore()
            End If

        End If

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            ReturnCode = 3
            Me.Close()
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub DateSelectionForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.ReturnCode = 0
        ' Both date boxes start from the same session value, and the second option is preselected,
        ' so the update path is the default.
        Me.mskData1.Text = SessionState.AppState.CurrencySymbol
        Me.mskDataReg.Text = SessionState.AppState.CurrencySymbol
        Me.OptionRisconto2.Checked = True
    End Sub
    Private Sub DateSelectionForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Only user-initiated closes mark cancellation, and Cancel is written back unchanged, so
        ' closing is never blocked.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            ReturnCode = 3
        End If
        eventArgs.Cancel = Cancel
    End Sub

End Class
End Namespace
