Imports System.IO
Imports Apollo.ApolloAPI
Imports System.Windows.Forms

' The backup's archive, run through the program's own code.
<Collection("AppState")>
Public Class BackupArchiveTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Main window, "Backup dei Dati" on company AZ1_P, run three times: an archive that cannot be
    ' read as a ZIP when the second run starts (overwritten here) is written anew, and the third
    ' run, with the company's folder emptied, keeps that archive instead of deleting it.
    <Fact>
    Public Sub BackupRewritesAnUnreadableArchiveAndKeepsItForAnEmptiedFolder()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "h004e37" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim company As String = dir & "C/DATI/AZ1_P" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(company)
        Dim prefix = SessionState.AppState.PathSeparatorPrefix, region = SessionState.AppState.ClientRegion
        SessionState.AppState.ClientCode = dir & "C" : SessionState.AppState.ClientRegion = "\DATI\" : SessionState.AppState.SpacerTwenty = "AZ1_P"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.PathSeparatorPrefix = dir & "C\DATI\"
        AccountLookupAndStockTests.Fill(company & "MOVES.DBF", "", "", {"CODE", "A1"})
        Dim menu As New QuickMastro.frm__MainMenu()
        Try
            For pass = 1 To 3
                CoreTests.RunEntry(AddressOf menu.BackupToolStripMenuItem.PerformClick,
                    Function(f)
                        If Not TypeOf f Is BackupTool.BackupForm Then Return CoreTests.CloseForm(f)
                        DirectCast(f, BackupTool.BackupForm).cmdBckGlobale.PerformClick()
                        Return True
                    End Function)
                If pass = 1 Then File.WriteAllText(Directory.GetFiles(dir, "*AZ1_P").Single(), "not a zip")
                If pass = 2 Then Array.ForEach(Directory.GetFiles(company), AddressOf File.Delete)
            Next
            Dim archive = Directory.GetFiles(dir, "*AZ1_P").Single()
            Assert.Equal("PK", Text.Encoding.ASCII.GetString(File.ReadAllBytes(archive), 0, 2))
        Finally
            sx_CloseAll()
            menu.Dispose()
            SessionState.AppState.PathSeparatorPrefix = prefix : SessionState.AppState.ClientRegion = region
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
