' Handles user actions on an invoice search window whose grid is FlexConti. A refresh button hides
' itself, repaints the form, passes the grid to GroupRowsByCode and then calls PrintGridReport.
' Function keys open invoice entry forms modally, each set up through its properties before
' ShowDialog, and InitializeGrid runs after each dialog closes so the grid reflects what the
' dialog changed. F9 goes to the multi-delete handler, and grid editing is limited to one column.
Namespace AllDueDatesForms
Partial Friend Class InvoiceSearchForm
    Inherits System.Windows.Forms.Form

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles btnTotali.Click
        ' The button is hidden before Refresh so the repaint happens without it; nothing in this
        ' handler makes it visible again.
        btnTotali.Visible = False
        Refresh()
        GroupRowsByCode(FlexConti)
        PrintGridReport(Nothing, Nothing)
    End Sub

    Private Sub OnFormKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                Me.Visible = False
                ' F2 and F3 hide this form while their dialog is open and show it again afterward.
                ' The same string-table value, padded with three spaces, is passed to the
                ' constructor and also assigned to a document-type property.
                Dim Quanti As New InvoiceForms.InvoiceEntryForm(Resources2.StringTable.GetString2(59224) & Space(3))
                Quanti.DocTypeCode = Resources2.StringTable.GetString2(59224) & Space(3)
                Quanti.ActionCode = Resources2.StringTable.GetString2(135300)
                Quanti.ShowDialog()
                Me.Visible = True

                Call InitializeGrid()

            Case Keys.F3
                Me.Visible = False
                Dim Quanti As New InvoiceEntry3.InvoiceEntryForm(Resources2.StringTable.GetString2(132828) & Space(3))
                Quanti.DocumentType2 = Resources2.StringTable.GetString2(132828) & Space(3)
                Quanti.DocumentType = Resources2.StringTable.GetString2(135300)
                Quanti.ShowDialog()
                Me.Visible = True

                Call InitializeGrid()
            Case Keys.F4
                ' F4 through F7 all use this form type with a zero total, the current date/time
                ' text and RefreshDueDates called with an empty string before ShowDialog. They
                ' differ in CompanyTypeCode, AllAccounts, IsDirty, and whether IncludeAll is set
                ' or txtNumOp is made writable.
                Dim Pmu As New Invoicing.InvoiceEntryForm
                With Pmu
                    .txtDatReg.Text = SessionState.AppState.CurrentDateTimeText
                    .AccountingEnabled = False
                    .ForceTotalCalculation = True
                    .TotalAmount = 0
                    .RefreshDueDates("")
                    .txtNumOp.Enabled = True
                    .IncludeAll = True
                    .ShowDialog()
                End With

                Call InitializeGrid()
                ' This form stays visible during these dialogs, so Activate brings focus back to
                ' it once the dialog closes and the grid has been rebuilt.
                Activate()
            Case Keys.F5
                Dim PmuFR As New Invoicing.InvoiceEntryForm
                With PmuFR
                    .txtDatReg.Text = SessionState.AppState.CurrentDateTimeText
                    .FilterText = ""
                    .AllAccounts = True
                    .AccountingEnabled = False
                    .ForceTotalCalculation = True
                    .IsDirty = True
                    .CompanyTypeCode = Resources2.StringTable.GetString2(59224)
                    .TotalAmount = 0
                    .RefreshDueDates("")
                    .txtNumOp.Enabled = True
                    .IncludeAll = True
                    .ShowDialog()
                End With

                Call InitializeGrid()
                Activate()


            Case Keys.F6
                Dim PmuFO As New Invoicing.InvoiceEntryForm
                With PmuFO
                    .txtDatReg.Text = SessionState.AppState.CurrentDateTimeText
                    .AllAccounts = True
                    .AccountingEnabled = False
                    .ForceTotalCalculation = True
                    .IsDirty = True
                    .CompanyTypeCode = Resources2.StringTable.GetString2(132828)
                    .TotalAmount = 0
                    .RefreshDueDates("")
                    .txtNumOp.Enabled = True
                    .txtNumOp.ReadOnly = False
                    .ShowDialog()
                End With

                Call InitializeGrid()
                Activate()


            Case Keys.F7

                Dim PmuScarico As New Invoicing.InvoiceEntryForm
                With PmuScarico
                    .txtDatReg.Text = SessionState.AppState.CurrentDateTimeText
                    .AllAccounts = True
                    .AccountingEnabled = False
                    .ForceTotalCalculation = True
                    .IsDirty = True
                    .CompanyTypeCode = Resources2.StringTable.GetString2(88)
                    .TotalAmount = 0
                    .FilterText = ""
                    .RefreshDueDates("")
                    .txtNumOp.Enabled = True
                    .txtNumOp.ReadOnly = False
                    .ShowDialog()
                End With

                Call InitializeGrid()
                Activate()

            Case Keys.F9
                ' Passes cmdMultiDelete as the sender and a new empty EventArgs, the same
                ' arguments a click on that button would supply.
                DeleteMarkedRows(cmdMultiDelete, New EventArgs)

            Case Keys.F8

            Case Keys.Escape

        End Select
    End Sub

    Private Sub OnCellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        ' Cancelling the edit in every other column leaves index 16 as the only editable column in
        ' FlexConti. If columns are inserted or reordered, this index must move with them.
        If Not e.ColumnIndex = 16 Then
            e.Cancel = True
        End If
    End Sub

End Class
End Namespace
