Imports System.IO
Imports System.Windows.Forms

' Report, print and layout screens opened the way their callers open them.
<Collection("AppState")>
Public Class ReportScreensTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' A temp company folder, and the main window the report screens size themselves to.
    Friend Shared Function NewData() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004f2" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Return dir
    End Function

    ' VAT page, deferred VAT register (frm_MenuIVA.OpenDocumentForm's steps): the register form
    ' opens over the page with the full list of registers, the first one chosen.
    <Fact>
    Public Sub DeferredVatEntryOpensTheRegisterFormWithItsRegisters()
        Dim dir = NewData()
        Dim dlg As New BalanceReports3.BalanceReportForm()
        dlg.IsNewRecord = True : dlg.ShowZeroBalance = True
        dlg.LoadRegistryItems()
        dlg.LoadRegister("", True, False, "", True)
        dlg.Show()
        Assert.Equal(11, dlg.cmdRegistro.Items.Count)
        Assert.Equal(0, dlg.cmdRegistro.SelectedIndex)
        dlg.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' VAT page, pending invoices list (Accounting.BalanceReports.ReportForm, opened by frm_MenuIVA.OpenListForm):
    ' a row the search put in the grid is still there when the user comes back to the window (each
    ' activation emptied the grid).
    <Fact>
    Public Sub PendingInvoicesListKeepsItsRowsWhenActivatedAgain()
        Dim dir = NewData()
        Using f As New Accounting.BalanceReports.ReportForm()
            Dim activate = Sub() CoreTests.RunEntry(Sub() GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty}), Function(x) False)
            f.Show() : activate()
            f.FlexConti.AddItem("FT1", -1)
            activate()
            Assert.Equal("FT1", f.FlexConti.TextMatrix(f.FlexConti.RowCount - 1, 0))
        End Using
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' VAT page, Esterometro button: the contributor form opens with the reference year of the
    ' company's period.
    <Fact>
    Public Sub EsterometroButtonOpensTheContributorFormForThePeriodYear()
        Dim dir = NewData()
        SessionState.AppState.DisplayFooterText = "31/12/2023"
        Dim page As New QuickMastro.frm_MenuIVA()
        page.Show()
        page.btnEsterometro.PerformClick()
        Dim f = Linq.Enumerable.OfType(Of App.Forms.FiscalRepresentative.ContributorForm)(Application.OpenForms).Single()
        Assert.Equal("2023", f.txtAnnoRiferimento.Text)
        f.Dispose() : page.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' Old launcher's sales register (MainForm.OpenPeriodReport): the document list takes the
    ' register number into its title and sets up its 32-column grid before it shows.
    <Fact>
    Public Sub SalesRegisterListShowsItsTitleAndGrid()
        Dim dir = NewData()
        Dim title As String = Nothing, cols As Integer
        CoreTests.RunEntry(Sub()
                               Dim f As New App.VatRegister.InvoiceExportForm
                               f._vatNumberFilter = "31/12/2024" : f.DateStamp = "31/12/2024"
                               f._exportFileName = Resources2.StringTable.GetString2(54278)
                               f.ActionMode2 = 1
                               f.SetReportMode(Resources2.StringTable.GetString2(54278))
                               f.ShowDialog()
                           End Sub,
                           Function(f)
                               Dim r = TryCast(f, App.VatRegister.InvoiceExportForm)
                               title = r.Text : cols = r.gridRegIVA.ColumnCount
                               Return CoreTests.CloseForm(f)
                           End Function)
        Assert.Equal("Registro IVA 1", title)
        Assert.Equal(32, cols)
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' Page viewer as the certification print uses it: a blank A4 page at 150 dpi, text drawn on it,
    ' the pages saved as one PDF named after the base name and file index.
    <Fact>
    Public Sub PageViewerSavesTheDrawnPageAsPdf()
        Dim dir = NewData()
        SessionState.AppState.PrintLabel = dir & "none.png"
        Dim v As New PageViewer.PageViewerForm
        Dim saved As Boolean
        CoreTests.RunEntry(Sub()
                               v._pageCount = 1 : v._baseFileName = dir & "CU" : v._fileIndex = 1
                               v.LoadPageImage(1, False)
                               v.DrawPageText("X", True, 22, 12, 205, 234)
                               saved = v.SavePages()
                           End Sub, AddressOf CoreTests.CloseForm)
        Assert.True(saved)
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(dir & "CU1.pdf"), 0, 4))
        v.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ' Page viewer's preview of a page whose JPG is in the program's PDF folder: the page is kept.
    <Fact>
    Public Sub PageViewerPreviewKeepsTheLoadedPage()
        Dim label = SessionState.AppState.DefaultPageLabel, caption = SessionState.AppState.ReportCaptionText
        SessionState.AppState.DefaultPageLabel = "P" & Guid.NewGuid().ToString("N") : SessionState.AppState.ReportCaptionText = ""
        Dim bin = Path.GetDirectoryName(GetType(PageViewer.PageViewerForm).Assembly.Location)
        Dim jpg = bin & "\PDF\" & SessionState.AppState.DefaultPageLabel & "1.JPG"
        Directory.CreateDirectory(Path.Combine(bin, "PDF"))
        Using b As New Drawing.Bitmap(40, 30), m As New MemoryStream
            ' Under Mono the file check maps the backslashes and the image load does not, so the page
            ' is written both ways.
            b.Save(jpg, Drawing.Imaging.ImageFormat.Png) : b.Save(m, Drawing.Imaging.ImageFormat.Png) : File.WriteAllBytes(jpg, m.ToArray())
        End Using
        Dim v As New PageViewer.PageViewerForm
        Try
            CoreTests.RunEntry(Sub() v.LoadPreviewImage(1, True), AddressOf CoreTests.CloseForm)
            Dim pages = CType(GetType(PageViewer.PageViewerForm).GetField("Immagini", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(v), PictureBox())
            Assert.Equal(40, pages(1).Image.Width)
        Finally
            v.Dispose() : File.Delete(jpg)
            SessionState.AppState.DefaultPageLabel = label : SessionState.AppState.ReportCaptionText = caption
        End Try
    End Sub

    ' Company setup (VatOptionsForm) applies the regime's layout to each document slot: slot 1's
    ' layout file becomes a copy of the chosen one and its companion file is removed; a slot past
    ' the four has no file and copies nothing.
    <Fact>
    Public Sub CompanySetupCopiesTheLayoutIntoTheDocumentSlot()
        Dim dir = NewData()
        File.WriteAllText(dir & "from.lay", "L1") : File.WriteAllText(dir & "branch.lay", "old")
        SessionState.AppState.RegionLabel = dir & "slot1.lay" : SessionState.AppState.BranchLabel = dir & "branch.lay"
        CoreTests.RunEntry(Sub()
                               For Each i In {1, 5}
                                   Dim d As New DocumentLayout.PrintLayoutForm
                                   d.SetStepNumber(i) : d.LoadDocument(i)
                                   d.LayoutIndex = 0 : d.LoadLayoutList(i)
                                   d.cmdDatiAzd.PerformClick()
                                   d.ApplyLayoutFile(dir & "from.lay", dir & "to.lay", False, i)
                                   d.Close()
                               Next
                           End Sub, AddressOf CoreTests.CloseForm)
        Assert.Equal("L1", File.ReadAllText(dir & "slot1.lay"))
        Assert.False(File.Exists(dir & "branch.lay"))
        Assert.Equal(2, Directory.GetFiles(dir, "*.lay").Length)
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' The XBRL export screen RunInputWizard opens: six tabs, and the grids sized by the form for
    ' a 1024 wide table (balance 482 + 3 x 171, reclassified description 402).
    <Fact>
    Public Sub XbrlExportScreenSizesItsTables()
        Dim dir = NewData()
        Using appo As New FinancialStatements.XbrlExportForm
            Assert.Equal(6, appo.SSTabCEE.TabPages.Count)
            Assert.Equal({482, 171}, {appo.FlexPrint.ColWidth(0), appo.FlexPrint.ColWidth(1)})
            Assert.Equal(402, appo.flexRiclassi.ColWidth(2))
        End Using
    End Sub

    ' Balance sheet (MainForm.RunSelectionWorkflow): closing the closing-entries question without
    ' an answer cancels the report: result -1, no choice kept, nothing in the grid.
    <Fact>
    Public Sub BalanceSheetIsCancelledWhenTheClosingQuestionIsClosed()
        Dim dir = NewData()
        Dim f As New BalanceReports2.BalanceSheetForm
        Dim r As Integer, period As String = "", choice As String = Nothing
        Dim seen = CoreTests.RunEntry(Sub() BalanceReports.BalanceReportBuilder.BuildBalanceReport(f._FlexBilancio_2, r, period, "", "", "", 0, 0, 0, 0, 0, -1, True, choice),
                                      AddressOf CoreTests.CloseForm)
        Assert.Equal({"ChoiceDialog.ChoiceDialogForm"}, seen.ToArray())
        Assert.Equal(-1, r)
        Assert.Null(choice)
        Assert.Equal(0, f._FlexBilancio_2.RowCount)
        f.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' Numbering dialog (new working year): a year whose data file is already there is refused
    ' before any folder is made, and the dialog stays open.
    <Fact>
    Public Sub NewYearIsRefusedWhenItsDataFileExists()
        Dim dir = NewData()
        SessionState.AppState.UnitOfMeasure = "N" : SessionState.AppState.CurrentFile = "NEW-x"
        File.WriteAllText(dir & "AZ1" & SessionState.AppState.ReportSourceText & "24Dati", "")
        Dim f As New App.NumberingDialog.NumberingForm
        f.Show()
        CoreTests.RunEntry(AddressOf f.OkBtn.PerformClick, AddressOf CoreTests.CloseForm)
        Assert.Equal("DD24", f.txtAnno.Text)
        Assert.True(f.Visible)
        Assert.Empty(Directory.GetDirectories(dir))
        f.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' Ledger book (MainForm.RunPrintLoop): with one ledger on file, Video in the ledger dialog goes
    ' on (exit code 0) with that ledger as the range and the report form opens with its ledger
    ' grid; Cancel ends the loop (27).
    <Fact>
    Public Sub LedgerBookVideoOpensTheReportAndCancelEndsTheLoop()
        Dim dir = NewData()
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_AppendBlank()
        Apollo.ApolloAPI.sx_Replace("Livello1", 1024, "01") : Apollo.ApolloAPI.sx_Replace("DescrCont", 1024, "CASSA") : Apollo.ApolloAPI.sx_Replace("Prg", 1024, "10")
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Dim codes As New List(Of Integer), range As String = "", cols As Integer
        Dim seen = CoreTests.RunEntry(Sub()
                                          For pass = 1 To 2
                                              Dim dList As New LedgerReports.Dialogs.LedgerPrintForm
                                              Dim m As New GridReports2.ReportForm
                                              dList.comboMastroStart.SelectedIndex = 0 : dList.comboMastroEnd.SelectedIndex = 0
                                              dList.ShowDialog()
                                              codes.Add(dList._exitCode)
                                              If dList._exitCode = 27 Then Exit For
                                              range = dList._startLedger & "-" & dList._endLedger
                                              m.FilterText = dList._startLedger : m.GroupName = dList._endLedger : m.Visible = False
                                              m.LoadReport(dList._alphabeticFlag)
                                              cols = m.FlexGridMastri.ColumnCount
                                              m.ShowDialog()
                                          Next
                                      End Sub,
                                      Function(f)
                                          Dim d = TryCast(f, LedgerReports.Dialogs.LedgerPrintForm)
                                          If d Is Nothing Then f.Close() Else If codes.Count = 0 Then d.cmdVideo.PerformClick() Else d.cmdCancel.PerformClick()
                                          Return True
                                      End Function)
        Assert.Equal({0, 27}, codes.ToArray())
        Assert.Equal("01 -01 ", range)
        Assert.Equal(12, cols)
        Assert.Contains("GridReports2.ReportForm", seen)
        Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    ' Customers/suppliers status: one click on the XLS button asks for the file name once (before,
    ' two handlers on the button each asked and exported).
    <Fact>
    Public Sub StatusXlsButtonAsksForTheFileOnce()
        NewData()
        Dim f As CustomersSuppliersStatusForms.MainForm = Nothing
        CoreTests.RunEntry(Sub() f = New CustomersSuppliersStatusForms.MainForm(), Function(x) CoreTests.CloseForm(x))
        f.Show()
        Dim seen = CoreTests.RunEntry(Sub() f.cmdXls.PerformClick(), Function(x) CoreTests.CloseForm(x))
        f.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
        Assert.Equal(1, seen.Count)
    End Sub
End Class
