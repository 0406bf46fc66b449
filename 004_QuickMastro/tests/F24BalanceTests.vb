' Drives the VAT menu's F24 path from end to end. The VAT page's F24 button opens the registry
' form, and that form's New F24 button is run through CoreTests.RunEntry so the slip it shows can
' be filled and its final balance read back. The constructor points the shared AppState at a fresh
' temp folder and swaps in a new main menu. Dispose disposes that menu, puts the earlier one back
' and deletes the folder last.
Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' Change handlers joined to their boxes (accounting, banks, tax forms).
<Collection("AppState")>
Public Class F24BalanceTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004s3oc" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    ''' <summary>
    ''' Field initialisers run before the constructor body, so this holds the main menu from before
    ''' the constructor replaces it, and Dispose restores it.
    ''' </summary>
    Private ReadOnly menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrentDateTimeText = "31/12/2024"
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SessionState.AppState.MainMenuForm.Dispose()
        SessionState.AppState.MainMenuForm = menu
        sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' VAT page, F24 archive, New F24: a credit typed after the debit lowers the final balance, in the
    ' tax section and in the INPS, regions and other-bodies sections (150 - 50 - 30 - 10 - 5).
    <Fact>
    Public Sub F24SlipRecomputesTheBalanceWhenACreditChanges()
        Dim page As New QuickMastro.frm_MenuIVA()
        page.Show()
        page.btnF24.PerformClick()
        ' Single throws unless the F24 button left exactly one registry form open.
        Dim reg = Linq.Enumerable.OfType(Of IvaRegistry.RegistryForm)(Application.OpenForms).Single()
        Dim totals As New Collections.Generic.List(Of String)
        CoreTests.RunEntry(AddressOf reg.NewF24Button.PerformClick,
            Function(f)
                Dim slip = TryCast(f, BankForms.MainForm)
                If slip IsNot Nothing Then
                    slip.txtDebito(0).Text = "150"
                    ' Debit 150 less credit 50 should read 100.00 here.
                    slip.txtCredito(1).Text = "50" : totals.Add(slip.SaldoFinale.Text)
                    slip.inpsCredito(0).Text = "30" : slip.regioniCredito(0).Text = "10"
                    ' The other sections take 30, 10 and 5 more: 100 - 30 - 10 - 5 gives 55.00.
                    slip.QuantityBoxes(0).Text = "5" : totals.Add(slip.SaldoFinale.Text)
                End If
                Return CoreTests.CloseForm(f)
            End Function)
        page.Dispose()
        Assert.Equal({"100.00", "55.00"}, totals.ToArray())
    End Sub
End Class
