' Data tools, maintenance and utilities: jobs of their folders that are in the build.
Public Class PeriodCompanyDataAndAnnotationTests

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

    ' Company data (CompanyInfo.CompanyInfoForm, opened as the XBRL export opens it): OK stores the
    ' codes upper-cased in record 1 and the staff counts as one fixed-width field in record 2, and a
    ' new form reads them back; the caller reads ExitCode 0 and the copied counts.
    <Fact>
    Public Sub CompanyDataIsStoredAndReadBack()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "partg" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim t As String = IO.Path.Combine(dir, "company.dbf")
        Apollo.ApolloAPI.sx_Use(t, "T") : Apollo.ApolloAPI.sx_AppendBlank() : Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Dim saved = {SessionState.AppState.ReportKeyColumn, SessionState.AppState.ClientCode, SessionState.AppState.ClientNote}
        SessionState.AppState.ReportKeyColumn = t
        ' The leasing grid goes to <company folder><#415240><ClientNote><#37214>; the extension the
        ' exporter checks for is hidden behind the placeholder, so the note carries it.
        SessionState.AppState.ClientCode = dir & IO.Path.DirectorySeparatorChar
        SessionState.AppState.ClientNote = ".csv"
        Using f As New CompanyInfo.CompanyInfoForm()
            f.Show()
            f.txtCodFiscale.Text = "rssmra80a01h501u"
            f.txtDirigenti.Text = "12"
            f.txtQuadri.Text = "3"
            f.cmdOK.PerformClick()
            Assert.Equal(0, f.ExitCode)
            Assert.Equal("12", f.Directors)
        End Using
        Using f As New CompanyInfo.CompanyInfoForm()
            Assert.Equal("RSSMRA80A01H501U", f.txtCodFiscale.Text)
            Assert.Equal({"12", "3"}, {f.txtDirigenti.Text, f.txtQuadri.Text})
        End Using
        SessionState.AppState.ReportKeyColumn = saved(0) : SessionState.AppState.ClientCode = saved(1) : SessionState.AppState.ClientNote = saved(2)
        IO.Directory.Delete(dir, True)
    End Sub

    ' Annotazioni (Annotations.AnnotationForm, opened as the IVA menu's btnAnnotazioni does): a line
    ' added and saved is stored in the year's table and listed under its register with key 1, the next
    ' one with key 2; another register does not list them.
    <Fact>
    Public Sub AnnotationIsStoredAndListedUnderItsRegister()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Dim st = SessionState.AppState.ClientCode
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "partg" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir & IO.Path.DirectorySeparatorChar
        SessionState.AppState.UnitOfMeasure = "COOPERATIVE"
        SessionState.AppState.CurrencyCode = "01/01/2024"
        ' The cooperative set-up keeps one annotation table per year: <company folder>...<ButtonCreateText>24.
        Apollo.ApolloAPI.sx_Use(dir & IO.Path.DirectorySeparatorChar & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCreateText & "24", "T")
        Apollo.ApolloAPI.sx_CloseAll()
        Using f As New Annotations.AnnotationForm()
            f.FiscalYear = Mid(SessionState.AppState.CurrencyCode, 7, 4)
            f.PopulateAndShow()
            f.cmbRegistro.SelectedIndex = 1
            f.Show()
            f.cmdAdd.PerformClick()
            f.FlexAnnote.TextMatrix(0, 0) = "Scaffale"
            f.FlexAnnote.TextMatrix(0, 1) = "5"
            f.txtDataReg.Text = "15/08/2024"
            f.cmdSave.PerformClick()
            Dim g = f.FlexListAnnote
            Assert.False(f.frmDetails.Visible)
            Assert.Equal(1, g.RowCount)
            Assert.Equal({"15/08/2024", "1", "Scaffale", "5"}, {g.TextMatrix(0, 1), g.TextMatrix(0, 2), g.TextMatrix(0, 3), g.TextMatrix(0, 4)})
            ' A further line continues the numbering after the last stored key.
            f.cmdAdd.PerformClick()
            f.FlexAnnote.TextMatrix(0, 0) = "Ripiano"
            f.txtDataReg.Text = "16/08/2024"
            f.cmdSave.PerformClick()
            Assert.Equal({"2", "Ripiano"}, {g.TextMatrix(1, 2), g.TextMatrix(1, 3)})
            f.cmbRegistro.SelectedIndex = 2
            Assert.Equal(0, g.RowCount)
        End Using
        SessionState.AppState.ClientCode = st : SessionState.AppState.UnitOfMeasure = Nothing
        IO.Directory.Delete(dir, True)
    End Sub
End Class
