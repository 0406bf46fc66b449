Namespace ReturnReceiptSubmission
Partial Module ReceiptSubmitter
    ''' <summary>
    ''' File holding the receipt-submission data LoadSavedData keeps between runs (login and
    ''' settings of the electronic-receipt service): by default in the program's data folder.
    ''' </summary>
    Public SavedDataPath As String = ""

    ''' <summary>Forgets the saved submission data (the company deletion clears it with the company).</summary>
    Public Sub DeleteSavedData()
        Dim path As String = If(SavedDataPath <> "", SavedDataPath, SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & "ReceiptSubmitter.dat")
        If System.IO.File.Exists(path) Then System.IO.File.Delete(path)
    End Sub
End Module
End Namespace
