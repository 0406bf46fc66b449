Imports System.IO
Imports System.Windows.Forms

' Values the program reads under one name and sets under another, joined.
<Collection("AppState")>
Public Class NewWorkingYearTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' New working year (NumberingForm, Ok): the year's working files are installed from the seven
    ' templates in the data folder and indexed (MaintenanceTasks opens the first one under the name
    ' the table openers use, FirstFolderFile); the period record of the new year is appended, the
    ' dialog closes and the session is put back on the company.
    <Fact>
    Public Sub NewYearInstallsTheWorkingFilesAndAppendsItsPeriodRecord()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004s3n" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir & "AZ1")
        For Each c In "QWERTYU"
            File.WriteAllText(dir & c & ".mdf", "")
        Next
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        SessionState.AppState.UnitOfMeasure = "N" : SessionState.AppState.CurrentFile = "NEW-x"
        FileServices.FileSetup.rll_setfile()
        ' The working-file paths are shared: the other tests get back the ones they had.
        Dim saved = GetType(App.Launcher.Bootstrapper).GetFields().Select(Function(x) (x, x.GetValue(Nothing))).ToList()
        Try
            App.Launcher.Bootstrapper.InitializePaths()
            SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
            Dim f As New App.NumberingDialog.NumberingForm
            f.Show()
            CoreTests.RunEntry(AddressOf f.OkBtn.PerformClick, AddressOf CoreTests.CloseForm)
            Assert.True(f.IsDisposed)
            Assert.Equal("AZ1", SessionState.AppState.SpacerTwenty)
            Assert.True(File.Exists(dir & "NEWtemp_Q.mdf"))
            Apollo.ApolloAPI.sx_Use(dir & "AZ1temp_U.mdf", "m2m", 2, 3)
            Apollo.ApolloAPI.sx_GoBottom()
            Assert.Equal("0001", Apollo.ApolloAPI.sx_GetString("m2m_Conto").Trim)
            Assert.Equal("20250101", Apollo.ApolloAPI.sx_GetString("m2m_DaData").Trim)
        Finally
            Apollo.ApolloAPI.sx_CloseAll() : Directory.Delete(dir, True)
            saved.ForEach(Sub(v) v.x.SetValue(Nothing, v.Item2))
        End Try
    End Sub
End Class
