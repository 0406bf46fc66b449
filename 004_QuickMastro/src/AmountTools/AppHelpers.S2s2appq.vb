Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>Hands a command line, folder or file to the system shell (ContributorForm opens its
    ''' output folder with it). A blank command does nothing.</summary>
    Public Sub RunCommand(ByVal command As Object)
        Dim target As String = Trim(CStr(command))
        If target = "" Then Exit Sub
        Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
    End Sub
End Module
End Namespace
