Imports System.IO
Imports System.Linq
Imports Apollo.ApolloAPI
Imports Resources2.StringTable

' The print layout screen run through the program's own code.
<Collection("AppState")>
Public Class PrintLayoutScreenTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Layout screen, first register (cmdRegistro1 -> ShowFormato -> LoadLayoutSettings): a stored
    ' layout number of 12 is past the nine layouts in the list, so the first layout is shown
    ' instead and the screen opens.
    <Fact>
    Public Sub LayoutScreenOpensWithAStoredLayoutPastTheList()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39c" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Dim menuBefore = SessionState.AppState.MainMenuForm
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        Try
            Data.BatchRunner.OpenReportExtraColumnAGTable(GetString2(70), False)
            sx_AppendBlank() : sx_PutDouble(GetString2(60746), 12) : sx_Commit() : sx_CloseAll()
            Using f As New DocumentLayout.PrintLayoutForm
                CoreTests.RunEntry(Sub()
                                       f.Show()
                                       f.cmdRegistro1.PerformClick()
                                   End Sub, AddressOf CoreTests.CloseForm)
                Assert.Equal(0, f.cmbLayout.SelectedIndex)
            End Using
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            SessionState.AppState.MainMenuForm = menuBefore
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
