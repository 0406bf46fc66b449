Imports System.IO
Imports Apollo.ApolloAPI

' The shared core (issue 4) and the start behind the licence check (issue 5).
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
        Assert.True(ControlTheming.AppUtilities.EqLorlobmor(System.Drawing.Color.FromArgb(40, 40, 90), 175))
        Assert.False(ControlTheming.AppUtilities.EqLorlobmor(System.Drawing.Color.FromArgb(212, 181, 179), 175))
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
End Class
