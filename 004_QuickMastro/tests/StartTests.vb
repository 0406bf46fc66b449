Imports System.IO
Imports System.Diagnostics

' The start itself: App.exe run as the README says, under the X server the tests use.
Public Class StartTests
    ' My.MyApplication starts the launcher, which shows the licence dialog; the stand-in refuses
    ' the key typed there and the launcher's licence loop ends the program.
    <Fact>
    Public Sub StartShowsTheLicenceDialogAndARefusedKeyEndsTheProgram()
        Dim home As String = Path.Combine(Path.GetTempPath(), "start" & Guid.NewGuid().ToString("N"))
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe") & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = home
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(home, ".config")
        Using p As Process = Process.Start(psi)
            Try
                Dim window As String = ""
                For i As Integer = 1 To 120
                    window = XDoTool("search --name ""^Licence activation$""").Split(ChrW(10))(0).Trim()
                    If window <> "" OrElse p.HasExited Then Exit For
                    Threading.Thread.Sleep(500)
                Next
                Assert.NotEqual("", window)
                XDoTool("windowfocus --sync " & window)
                XDoTool("type KEY-1234")
                XDoTool("key Return")
                Assert.True(p.WaitForExit(30000))
                Assert.Contains("KEY-1234", File.ReadAllText(Path.Combine(home, ".config", "Licensing", "licence.settings")))
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    Private Shared Function XDoTool(args As String) As String
        Using x As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = x.StandardOutput.ReadToEnd()
            x.WaitForExit()
            Return output
        End Using
    End Function
End Class
