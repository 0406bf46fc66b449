Imports Apollo
Imports SessionState

Namespace Accounting2
Partial Friend Class MainForm
    ''' <summary>
    ''' Job of the start arguments: packs every table of the company's data folder (the folder
    ''' FileSetup.rll_setfile puts the tables in), so the rows the program marked deleted are removed for good.
    ''' </summary>
    Private Sub RemoveDeletedRecords()
        Dim folder As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty
        If Not IO.Directory.Exists(folder) Then Exit Sub
        For Each table As String In IO.Directory.GetFiles(folder, "*.dbf")
            If ApolloAPI.sx_Use(table, "PACKED", 2, 3) <> 0 Then
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Close()
            End If
        Next
    End Sub
End Class
End Namespace
