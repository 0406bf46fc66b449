' Part G (data tools, maintenance and utilities): jobs of its folders that are in the build.
Public Class PartG_ToolsTests

    ' The IVA menu (frm_MenuIVA, annotation and inventory book entries) opens PeriodDialog and
    ' reads FromPeriod/ToPeriod/ResultCode after it closes: the second option picks the previous year.
    <Fact>
    Public Sub PeriodDialogReturnsThePreviousYearWhenItsOptionIsChosen()
        SessionState.AppState.CurrencyCode = "01/01/2024"
        SessionState.AppState.CurrencySymbol = "01/01/2023"
        Using dlg As New PeriodSelection.PeriodDialog()
            dlg.Show()
            dlg._OptPeriodo_1.Checked = True
            dlg.cmdOK.PerformClick()
            Assert.Equal(0, dlg.ResultCode)
            Assert.EndsWith("2023", dlg.FromPeriod)
            Assert.EndsWith("2023", dlg.ToPeriod)
            Assert.False(dlg.Visible)
        End Using
    End Sub

    ' Leaving with Exit must report 3 so the menu opens nothing.
    <Fact>
    Public Sub PeriodDialogExitReportsCancel()
        Using dlg As New PeriodSelection.PeriodDialog()
            dlg.Show()
            dlg.cmdExit.PerformClick()
            Assert.Equal(3, dlg.ResultCode)
        End Using
    End Sub
End Class
