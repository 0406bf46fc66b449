Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    ''' <summary>
    ''' Puts into txtNumFT the number after the highest one stored for the current register in the
    ''' document archive SaveDocuments writes (its register and number fields), "000001" when the
    ''' register has none yet. The archive is closed again, as SaveDocuments reopens it.
    ''' </summary>
    Private Sub GetLastDocNum()
        Dim highest As Double = 0
        Dim register As String = pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))
        If Data.BatchRunner.RunSecondaryScanWithRetry("", True) Then
            sx_Select(Data.BatchRunner.SecondPassCursor)
            sx_GoTop()
            Do While sx_Eof() = 0
                If Trim(sx_GetString(Resources2.StringTable.GetString2(29664))) = Trim(register) Then
                    highest = Math.Max(highest, Val(sx_GetString(Resources2.StringTable.GetString2(29616))))
                End If
                sx_Skip(1)
            Loop
        End If
        sx_CloseAll()
        txtNumFT.Text = (highest + 1).ToString("000000")
    End Sub
End Class
End Namespace
