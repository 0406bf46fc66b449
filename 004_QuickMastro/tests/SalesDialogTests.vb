Imports System.IO
Imports Apollo

' Invoice entry, billing, sales and stock: jobs of their folders that are in the build.
Public Class SalesDialogTests

    ' A table of the Apollo stand-in holding the given records (field, value, field, value, ...).
    Private Shared Function NewTable(ParamArray records As String()()) As String
        Dim t As String = Path.Combine(Path.GetTempPath(), "partd" & Guid.NewGuid().ToString("N") & ".dbf")
        ApolloAPI.sx_Use(t, "PARTD", 0, 3)
        For Each r In records
            ApolloAPI.sx_AppendBlank()
            For i = 0 To r.Length - 1 Step 2
                ApolloAPI.sx_Replace(r(i), 1024, r(i + 1))
            Next
        Next
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Close()
        Return t
    End Function

    ' The print entry (Accounting2 OpenReportForm) opens DocumentTypeForm and reads SelectedDocType and
    ' _resultCode: a type stored in the document-types table is offered and chosen by its code.
    ' Stored BCA1x/BCA2x codes are left out (the built-in list has them).
    <Fact>
    Public Sub DocumentTypeFormOffersAndReturnsAStoredType()
        SessionState.AppState.ReportValueColumn = NewTable({"cod_tipo_doc_pre", "ZZ   ", "descrizione", "TIPO ZZ"}, {"cod_tipo_doc_pre", "BCA15"})
        SessionState.AppState.ReportSummaryText = NewTable()
        Using s As New DocumentTypes.DocumentTypeForm
            s.cTipoDoc.Text = "TIPO_STAMPA"
            s.Show()
            Assert.DoesNotContain(s.cTipoDoc.Items.Cast(Of String)(), Function(i) i.StartsWith("BCA15"))
            s.cTipoDoc.Text = "zz"
            s.cmdOK.PerformClick()
            Assert.Equal("ZZ", s.SelectedDocType)
            Assert.Equal(13S, s._resultCode)
        End Using
    End Sub

    ' The built-in "C18 91" entry, picked and confirmed, goes back whole, not cut to its first five
    ' characters.
    <Fact>
    Public Sub DocumentTypeFormReturnsTheWholeSixCharacterCode()
        SessionState.AppState.ReportValueColumn = NewTable()
        SessionState.AppState.ReportSummaryText = NewTable()
        Using s As New DocumentTypes.DocumentTypeForm
            s.Show()
            s.cTipoDoc.SelectedItem = s.cTipoDoc.Items.Cast(Of String)().First(Function(i) i.StartsWith("C18 91"))
            s.cmdOK.PerformClick()
            Assert.Equal("C18 91", s.SelectedDocType)
        End Using
    End Sub

    ' The IVA menu's payments report (frm_MenuIVA ExportTempReport) opens ReportFilterForm with
    ' PaymentsMode and reads ExitCode, the dates and the flags after the payments button.
    <Fact>
    Public Sub ReportFilterFormReturnsThePaymentsRun()
        Using f As New BillingReports.ReportFilterForm()
            f.PaymentsMode = True
            f.Show()
            f.mskData1.Text = "01/02/2024"
            f.mskData2.Text = "30/06/2024"
            f.txtNumProgr.Text = "5"
            f.cmdPagamenti.PerformClick()
            Assert.Equal(13S, f.ExitCode)
            Assert.Equal("01/02/2024", CStr(f.FirstDate))
            Assert.Equal("30/06/2024", f.SecondDate)
            Assert.Equal(5S, f.ProgressiveNumber)
            ' Receipts-with-CO only applies to the receipts and single-register runs.
            Assert.True(f.chkIncludeCO.Checked)
            Assert.False(f.IncludeCo)
            Assert.False(f.Visible)
        End Using
    End Sub

    ' Excluding FVFA turns withholdings off and locks the box, so the run reports neither.
    <Fact>
    Public Sub ReportFilterFormExcludingFvfaDropsWithholdings()
        Using f As New BillingReports.ReportFilterForm()
            f.Show()
            f.chkRitenute.CheckState = System.Windows.Forms.CheckState.Checked
            f.chkEscludeFVFA.CheckState = System.Windows.Forms.CheckState.Checked
            Assert.False(f.chkRitenute.Enabled)
            f.mskData1.Text = "01/02/2024"
            f.txtNumProgr.Text = "5"
            f.cmdIncassi.PerformClick()
            Assert.False(f.IncludeWithheld)
            Assert.False(f.IncludeFvfa)
            Assert.True(f.IncludeCo)
        End Using
    End Sub

    ' Exit must report 3 so the IVA menu leaves its loop.
    <Fact>
    Public Sub ReportFilterFormExitReportsCancel()
        Using f As New BillingReports.ReportFilterForm()
            f.Show()
            f.cmdExit.PerformClick()
            Assert.Equal(3S, f.ExitCode)
        End Using
    End Sub

    ' The receipts report's CBI button (App.Receipts.ReportForm) opens ReceiptFileForm, reloads the
    ' stored bank settings and hands it the grid: only rows marked "X" are taken and counted.
    <Fact>
    Public Sub ReceiptFileFormLoadsStoredSettingsAndTakesMarkedRows()
        SessionState.AppState.ReportKeyColumn = NewTable({"U01.Z0945", "C01"})
        SessionState.AppState.ReportExtraColumnAG = NewTable({"U01.PZ73C.TUD0H", "SIA01", "U01.PZ73C.PD6NS", ""})
        Dim grid As New UC_FLEXGRID.UC_DataGridView With {.Cols = 23}
        For Each mark In {"X", "", "X"}
            grid.AddItem(mark & vbTab & String.Join(vbTab, Enumerable.Range(1, 22).Select(Function(c) If(c = 6, "12.50", If(c = 16, "W", "v" & c)))))
        Next
        Using f As New ReceiptExport.ReceiptFileForm
            f.ReloadFromSession()
            Assert.True(f.ImportGridRows(grid))
            Assert.Equal("2", f.lblTotRicevute.Text)
            Assert.Equal("SIA01", f.txtCodSIA_1.Text)
            ' An empty stored currency becomes "E", one the file accepts.
            Assert.Equal("E", f.txtCodDivisa_1.Text)
            Assert.EndsWith("-C01", f.txtNumSupporto_1.Text)
        End Using
    End Sub
End Class
