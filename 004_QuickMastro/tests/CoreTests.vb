Imports System.IO
Imports Apollo.ApolloAPI
Imports System.Windows.Forms

' The shared core and the start behind the licence check.
<Collection("AppState")>
Public Class CoreTests
    Public Sub New()
        ' The program reads dates day first, as on the Italian systems it is made for.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' FileSetup names the company's tables; a BatchRunner opener takes the table with its append
    ' lock through the Apollo stand-in; a record written there is found again by seek.
    <Fact>
    Public Sub BatchRunnerOpensTheCompanyTableWritesAndSeeksARecord()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004core" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Assert.Equal(dir & "AZ1ReportDestinationText.dbf", SessionState.AppState.ReportDestinationText)
        Try
            Assert.True(Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), False))
            For Each code In {"C200", "C100"}
                sx_AppendBlank()
                sx_Replace("CODE", 1024, code)
                sx_Replace("NAME", 1024, "Name " & code)
            Next
            sx_Commit()
            Assert.True(sx_IndexTag(0, "BYCODE", "CODE") > 0)
            Assert.True(sx_Seek("C100"))
            Assert.Equal("Name C100", sx_GetString("NAME").Trim)
            Assert.False(sx_Seek("C300"))
        Finally
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' VAT number / fiscal code check of the activation screens: valid forms pass, a wrong check
    ' character or length is refused with its reason.
    <Fact>
    Public Sub VatNumberAndFiscalCodeCheckRefusesAWrongCheckCharacter()
        Assert.Equal(0, AmountTools.AppHelpers.ControllaPIVACF("01234567897"))
        Assert.Equal(0, AmountTools.AppHelpers.ControllaPIVACF("RSSMRA80A01H501U"))
        Assert.Equal(1, AmountTools.AppHelpers.ControllaPIVACF("01234567890"))
        Assert.Contains("check letter", AmountTools.AppHelpers.PIVACFtoAscii("RSSMRA80A01H501X"))
        Assert.Contains("11 or 16", AmountTools.AppHelpers.PIVACFtoAscii("12345"))
    End Sub

    ' The program's own amount rules: amounts in base-61 cents (amount mode) read back to the
    ' same value, separators swap, a date outside the calendar is not taken.
    <Fact>
    Public Sub AmountsAndDatesFollowTheProgramRules()
        Assert.Equal("1,234.5", Formatting.AmountFormatter.SwapCharacterPairs("1.234,5"))
        Assert.Equal(New Date(2024, 2, 29), AmountTools.AppHelpers.ParseDate("29/02/2024"))
        Assert.Equal(Date.MinValue, AmountTools.AppHelpers.ParseDate("31/02/2024"))
        Assert.True(ControlTheming.AppUtilities.IsDarkColor(System.Drawing.Color.FromArgb(40, 40, 90), 175))
        Assert.False(ControlTheming.AppUtilities.IsDarkColor(System.Drawing.Color.FromArgb(212, 181, 179), 175))
    End Sub

    ' The licence dialog refuses every key; the start's check that follows then finds no licence.
    <Fact>
    Public Sub LicenceDialogRefusesAKeyAndTheStartFindsNoLicence()
        Using f As New Licensing.LicensingMAIN()
            Assert.False(f.Activate("AAAA-BBBB-CCCC-DDDD"))
            Assert.False(f.pubIsActivationValid)
        End Using
        Assert.False(CodeValues.DataHelper.CheckLicense())
    End Sub

    ' Behind the check: the main window made the way RunStartup makes it carries its menus; the
    ' handler joined to the VAT registers button shows frm_MenuIVA as its page. (The home page
    ' cannot open: its header builds dates from hidden-string patterns, see the README.)
    <Fact>
    Public Sub MainMenuHasItsMenusAndTheVatButtonOpensTheVatPage()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu()
        Dim menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
        Try
            Assert.Equal(6, menu._MenuStripTOP.Items.Count)
            Assert.True(menu.PianoDeiContiToolStripMenuItem.DropDownItems.Contains(menu.AttivazioneToolStripMenuItem))
            Dim onClick = GetType(QuickMastro.frm__MainMenu).GetMethod("OpenVatMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            onClick.Invoke(menu, {menu.bnRegistriIVA, Nothing})
            Assert.Contains(menu.MdiChildren, Function(c) TypeOf c Is QuickMastro.frm_MenuIVA)
            Assert.Equal(menu.bnRegistriIVA.Text, menu.lblTitleTopLeft.Text)
        Finally
            menu.Dispose()
        End Try
    End Sub
    ' Runs a menu entry; while its modal screens show, act() answers each new one (once, after the
    ' timer tick returns) and the type names of those it took are returned. Message boxes are
    ' answered with their first button (OK, Yes).
    Friend Shared Function RunEntry(entry As Action, act As Func(Of Form, Boolean)) As Collections.Generic.List(Of String)
        Dim seen As New Collections.Generic.List(Of String), done As New Collections.Generic.HashSet(Of Form)
        Using t As New Windows.Forms.Timer With {.Interval = 150}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Linq.Enumerable.ToList(Linq.Enumerable.Cast(Of Form)(Application.OpenForms))
                                       If Not f.Visible OrElse Not f.Modal OrElse Not done.Add(f) Then Continue For
                                       If f.GetType().Name.Contains("MessageBox") Then
                                           f.BeginInvoke(Sub() Linq.Enumerable.First(Linq.Enumerable.OfType(Of Button)(f.Controls)).PerformClick())
                                       Else
                                           f.BeginInvoke(Sub() If act(f) Then seen.Add(f.GetType().FullName))
                                       End If
                                   Next
                               End Sub
            t.Start()
            entry()
        End Using
        Return seen
    End Function

    ' Main menu: the VAT codes, backup and restore entries open their screens.
    <Fact>
    Public Sub MainMenuEntriesOpenTheirScreens()
        ' The data folder holds one company folder (the restore screen lists them).
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004core" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Dim menu As New QuickMastro.frm__MainMenu()
        Try
            For Each pair In {(menu.GestioneCodiciIVAToolStripMenuItem, "App.VatDetails.VatRateForm"), (menu.BackupToolStripMenuItem, "BackupTool.BackupForm"), (menu.RipristinoArchiviToolStripMenuItem, "ArchiveExtractor.MainForm")}
                Dim seen = RunEntry(AddressOf pair.Item1.PerformClick, Function(f) f.GetType().FullName = pair.Item2 AndAlso CloseForm(f))
                Assert.Contains(pair.Item2, seen)
            Next
        Finally
            menu.Dispose()
            Directory.Delete(dir, True)
        End Try
    End Sub

    Friend Shared Function CloseForm(f As Form) As Boolean
        f.Close()
        Return True
    End Function

    ' VAT page, VAT payments: with quarterly VAT the period list holds the four quarters; the
    ' second opens the VA box for June (01/04-30/06); Exit on the next list ends the entry.
    <Fact>
    Public Sub VatPaymentsEntryOpensTheVaBoxForTheChosenQuarter()
        SessionState.AppState.VatPeriodicity = "B" : SessionState.AppState.CurrencyCode = "01/01/2024"
        SessionState.AppState.UnitOfMeasure = "N"
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004core" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Dim page As New QuickMastro.frm_MenuIVA()
        page.Show()
        Dim chosen As PeriodSelection2.PeriodForm = Nothing, box As VatAdjustment.VatAdjustmentForm = Nothing, count As Integer
        Dim seen = RunEntry(AddressOf page.btnVersamentiIVA.PerformClick,
            Function(f)
                Dim p = TryCast(f, PeriodSelection2.PeriodForm)
                If p IsNot Nothing AndAlso chosen Is Nothing Then
                    count = p.cmbPeriodo.Items.Count
                    chosen = p : p.cmbPeriodo.SelectedIndex = 1 : p.cmdOK.PerformClick()
                ElseIf p IsNot Nothing Then
                    p.cmdExit.PerformClick()
                ElseIf TypeOf f Is VatAdjustment.VatAdjustmentForm Then
                    box = f : f.Close()
                End If
                Return True
            End Function)
        Assert.Equal(4, count)
        Assert.Equal("30/06/2024", chosen.SelectedEnd)
        Assert.Equal("01/04/2024", chosen.SelectedStart)
        Assert.Equal("06", box.PeriodCode)
        Assert.Equal("2024", box.FiscalCode)
        page.Dispose()
        Directory.Delete(dir, True)
    End Sub
End Class
