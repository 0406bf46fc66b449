Namespace AmountTools
Partial Module AppHelpers
    ''' <summary>Hands a command line, folder or file to the system shell (ContributorForm opens its
    ''' output folder with it). A blank command does nothing.</summary>
    Public Sub RunCommand(ByVal command As Object)
        Dim target As String = Trim(CStr(command))
        If target = "" Then Exit Sub
        Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
    End Sub

    ''' <summary>Opens the outcome file of a telematic supply row with the program the system
    ''' associates with it (the list's outcome button); a missing file is passed over.</summary>
    Public Function ProcessOutcome(ByVal filePath As String) As Threading.Tasks.Task
        OpenFileExternally(filePath)
        Return Threading.Tasks.Task.FromResult(0)
    End Function
End Module
End Namespace
