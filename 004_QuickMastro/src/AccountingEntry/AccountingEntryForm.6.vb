' Locks in the entry mask and dispatches the form's keyboard shortcuts. A non-blank mask, once
' validated, locks the mask field and document-type combo and enables both frames. Pressing Enter
' on the control named by string 275840 does the same if LoadMaskEntries succeeds. F10 runs the OK
' handler, F7 hides this form while a modal balance report runs, F4 opens an account entry dialog,
' and Escape asks before closing.
Imports BalanceReports4
Imports Invoicing2

Namespace AccountingEntry
Partial Friend Class AccountingEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub OnMaskTextChanged(ByVal a As System.Object, ByVal c As System.EventArgs) Handles txtMaschera.Validated
        Try

            ' Trim makes a whitespace-only mask count as blank, so both frames stay disabled and
            ' the mask remains editable.
            If Trim(txtMaschera.Text) <> "" Then

            cmdAllinea.Enabled = False


            FrameDesk.Enabled = True

            FrameConti.Enabled = True


            txtMaschera.ReadOnly = True
            cTipoDoc.Enabled = False

            FrameDesk.Enabled = True
            FrameConti.Enabled = True

            Else

            FrameDesk.Enabled = False
            FrameConti.Enabled = False

            End If

        Catch ex As Exception
            ' Errors are reported in an exclamation box instead of propagating out of the
            ' Validated event.
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, vbExclamation, Resources2.StringTable.GetString2(1720))
        End Try
    End Sub

    Private Sub OnFormKeyDown(ByVal a As System.Object, ByVal c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Both answers exit here, so the Escape branch at the end of the method is never reached.
        If c.KeyCode = System.Windows.Forms.Keys.Escape Then
            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), vbQuestion + vbYesNo, Resources2.StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                Me.Close()
                Exit Sub
            End If
            Exit Sub
        End If


        If c.KeyCode = System.Windows.Forms.Keys.Return Then

            Dim myFieldName As String = ActiveControl.Name

            If Me.ActiveControl.Name = Resources2.StringTable.GetString2(275840) Then

                ' On failure the mask stays editable and regains focus, so the user can correct it
                ' before the frames unlock.
                If Not LoadMaskEntries() Then
                    txtMaschera.Focus()
                    Exit Sub
                End If

                txtMaschera.ReadOnly = True

                cTipoDoc.Enabled = False


                FrameDesk.Enabled = True
                FrameConti.Enabled = True


                txtDeskMask.Focus()


            End If

        End If


        If c.KeyCode = System.Windows.Forms.Keys.F10 Then
            Dim aHand As Short = 0

            cmdOK_Click(cmdOK, New System.EventArgs())

        ElseIf c.KeyCode = System.Windows.Forms.Keys.F7 Then

            ' The form is hidden rather than closed, so it and its state come back after the modal
            ' report closes.
            Me.Visible = False
            BalanceReportForm.IsRefreshing = False

            Dim nFrm As New BalanceReportForm
            nFrm.ShowDialog()
            nFrm.Dispose()

            Me.Visible = True

        ElseIf c.KeyCode = System.Windows.Forms.Keys.F4 Then

            Dim frmND As New AccountEntryForm
            frmND.ShowDialog()
            frmND.Dispose()

        ElseIf (c.KeyCode = System.Windows.Forms.Keys.Escape) Then
            If (QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(60628), vbYesNo, Resources2.StringTable.GetString2(324822)) = MsgBoxResult.Yes) Then Me.Close()
        End If
    End Sub
End Class
End Namespace
