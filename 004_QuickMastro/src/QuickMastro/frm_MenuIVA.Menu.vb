Namespace QuickMastro
Partial Public Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    ''' <summary>Sets the form up as a page of the main window: no frame, no control box.</summary>
    Private Sub Init()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
    End Sub

    ''' <summary>A job starts from this page: the wait cursor shows until Menu_Exit.</summary>
    Private Sub Con_Menu()
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub Menu_Exit()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>Opens a job form in the main window, over this page (on its own when the page
    ''' has no main window).</summary>
    Private Sub ImpostaActiveForm(ByVal jobForm As Form)
        If Me.MdiParent IsNot Nothing Then jobForm.MdiParent = Me.MdiParent
        jobForm.Show()
        jobForm.BringToFront()
    End Sub

    ''' <summary>While a simplified register is being built its shortcuts (the buttons of
    ''' GB_SEMPLIFICATA) are off, so it cannot be started twice.</summary>
    Private Sub AnnullaScorciatoiaRegistro()
        GB_SEMPLIFICATA.Enabled = False
        Con_Menu()
    End Sub

    Private Sub FaiScorciatoiaRegistro()
        Menu_Exit()
        GB_SEMPLIFICATA.Enabled = True
    End Sub

    ''' <summary>
    ''' VAT payments (VA box), as the old launcher's OnPaymentsClick: the year (asked with
    ''' PeriodDialog when UnitOfMeasure says so), then period after period until PeriodForm exits.
    ''' </summary>
    Private Sub OnPaymentsClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnVersamentiIVA.ClickButtonArea
        Con_Menu()
        Dim StartCheck As String = Mid(SessionState.AppState.CurrencyCode, 7, 4)
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Dim selected As New PeriodSelection.PeriodDialog
            selected.ShowDialog(Me)
            If selected.ResultCode <> 0 Then
                Menu_Exit()
                Exit Sub
            End If
            StartCheck = Strings.Right(selected.FromPeriod, 4)
        End If
        Do
            Dim Frm As New PeriodSelection2.PeriodForm
            Frm.YearSuffix = StartCheck
            Frm.ShowDialog(Me)
            If Frm.ResultCode = 3 Then Exit Do
            Dim conti As New VatAdjustment.VatAdjustmentForm
            conti.FiscalCode = StartCheck
            conti.PeriodCode = Mid(Frm.SelectedEnd, 4, 2)
            conti.ReferenceCode = Frm.SelectedLabel + Resources2.StringTable.GetString2(106850) + Frm.SelectedStart + Resources2.StringTable.GetString2(59918) + Frm.SelectedEnd
            conti.LoadFromArchive()
            conti.ShowDialog(Me)
        Loop
        Menu_Exit()
    End Sub

End Class
End Namespace
