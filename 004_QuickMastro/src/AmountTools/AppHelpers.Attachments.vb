Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports SessionState

Namespace AmountTools
Partial Module AppHelpers
    ' The invoice forms call this as AppHelpers' (also under the name LookupName); it was a method
    ' of InvoiceEntry3.InvoiceEntryForm, moved here unchanged.
	' ********************************************************
	'   ritorna il path dell'allegato
	' ********************************************************
	Public Function LookupFilePath(ByVal key As String) As String
		Dim e As Integer
		Dim Ris As String
		Ris = ""
        ' If the table cannot be opened, nothing is read and the function returns an empty string.
        e = BatchRunner.OpenFileWithRetry("")
        If e Then
            sx_SetOrder(sx_TagArea(StringTable.GetString2(92264)))
            If sx_Seek(key) Then
                Dim recordId As String = Trim(sx_GetString(StringTable.GetString2(490636)))
                Ris = Trim(sx_GetString(StringTable.GetString2(113260)))
                ' The stored path is kept only when it is not blank, contains the separator string
                ' and the file exists on this machine.
                If Ris.Trim <> "" AndAlso Ris.Contains(StringTable.GetString2(37208)) AndAlso System.IO.File.Exists(Ris) Then
                    ' ok il path è valido, ritorno path allegato 
                    Ris = Ris
                Else
                    ' invece il path allegato può essere del vecchio pc, allora lo ricostruisco
                    If Ris <> "" And Val(recordId) > 0 Then
                        ' The stored path failed the check, so it is rebuilt from
                        ' AppState.ShipToAddress, the record id and the stored value. This only
                        ' happens when the stored value is not blank and the record id is above
                        ' zero; otherwise the stored value is returned unchanged.
                        Ris = AppState.ShipToAddress & StringTable.GetString2(113250) & recordId & StringTable.GetString2(37208) & Ris
                    End If
                End If

            End If
            ' The table is closed only inside this branch, so only when it was actually opened.
            sx_Close() ' FINE APOLLO

        End If

        ' Returns an empty string when the open fails or the key is not found.
        Return Ris
    End Function
End Module
End Namespace
