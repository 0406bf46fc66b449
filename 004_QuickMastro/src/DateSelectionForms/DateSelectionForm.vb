' Lets the user choose one of two undo operations and reports the outcome to the caller through
' public fields. The OK button, or Enter while it has focus, runs DoIt. DoIt copies the two masked
' date fields into FirstDateText and RegistrationDateText, then branches on the option buttons.
' One branch finalizes counters; the other checks the PDCTIPO order for a "CNT" entry, then calls
' SynchronizeRecords with both dates. Both branches rebuild the balance sheet. The caller reads
' ResultCode after the form closes.
Namespace DateSelectionForms
Partial Friend Class DateSelectionForm
    Inherits System.Windows.Forms.Form

    '---------------------------
    ' Azione effettuata da form
    '
    ' 0 Entrata nella form
    ' 3 Uscita dalla form
    ' 13 Aggiornamento parziale
    '
    Public ResultCode As Short
    Public FirstDateText As String
    Public RegistrationDateText As String
    Public StoredCount As Integer
    Public HasChanges As Boolean


    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        ' DoIt runs only if IsFieldEditable returns True for this irreversible-update prompt.
        If Activation.LicenseChecks.IsFieldEditable("Attenzione! Aggiornamento irreversibile. Continuare e aggiornare?", False) Then
            DoIt()
        End If
    End Sub

    Private Sub DoIt()
        Dim strRet As String
        Dim lRow As Integer
        Dim strTestCon As String

        ' Set before branching, so the early exit when "CNT" is not found still leaves 13 while
        ' the form stays open.
        ResultCode = 13

        FirstDateText = mskData1.Text
        RegistrationDateText = mskDataReg.Text

        ' OptionRisconto2 is preselected at load, so this branch needs a user choice; answering No
        ' skips all work, but the form still closes below.
        If OptionRisconto1.Checked = True Then
            If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione! Verranno annullate tutte le operazioni di risconto fatte nell'anno PRECEDENTE. Continuo e Annullo?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Scelta") = MsgBoxResult.Yes Then
                Me.Visible = False

                Call RecordMaintenance2.RecordProcessor.FinalizeCounters()
                strTestCon = Space(10)

                ' lRow is never assigned, so it passes 0; strTestCon is a ten-space string.
                Call ProcessRunner.BalanceReports5.BuildBalanceSheet(lRow, strTestCon, "", False, False, False, False)

            End If
        Else
            Data.BatchRunner.TestFoundR("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("PDCTIPO"))
            ' A nonzero sx_Seek result is treated as not found, and the table is closed on both
            ' paths.
            If Apollo.ApolloAPI.sx_Seek("CNT") <> 0 Then
                Apollo.ApolloAPI.sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox("Mancano le scritture di storno saldo contabile automatiche da annullare. Operazione annullata.", MsgBoxStyle.Information, "Informazione")
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Close()
            Me.Visible = False
            strRet = RecordMaintenance2.RecordProcessor.SynchronizeRecords(FirstDateText, RegistrationDateText)

            strTestCon = Space(10)

            Call ProcessRunner.BalanceReports5.BuildBalanceSheet(lRow, strTestCon, "", False, False, False, False)

            ' strRet from SynchronizeRecords is shown verbatim as the count of undone
            ' registrations.
            QuickMastro.MsgBoxOverrides.MsgBox("Sono state annullate le registrazioni Automatiche delle scritture di storno saldo contabile. Registrazioni annullate: " & strRet & ".", MsgBoxStyle.Information, "Informazione")
        End If
        Me.Close()
        ' Me.Close raises FormClosing with CloseReason.UserClosing, which sets ResultCode to 3;
        ' this line restores 13.
        ResultCode = 13
    End Sub

    Private Sub DateSelectionForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Enter skips the confirmation prompt that cmdOk_Click shows.
            If Me.ActiveControl.Name = "cmdOk" Then
                DoIt()
            End If
        End If
        If KeyAscii = 27 Then
            ResultCode = 3
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub RISCONTO_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ResultCode = 0
        mskData1.Text = SessionState.AppState.CurrencySymbol
        mskDataReg.Text = SessionState.AppState.CurrencySymbol
        OptionRisconto2.Checked = True
    End Sub

    Private Sub RISCONTO_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Any user-initiated close, including the window's close box, reports 3; Cancel is written
        ' back unchanged, so closing is never blocked.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            ResultCode = 3
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ResultCode = 3
        Me.Close()
    End Sub


End Class
End Namespace
