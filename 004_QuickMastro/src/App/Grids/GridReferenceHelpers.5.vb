' Counts records for a year across a range of numbered modes by running the same query once per
' mode and summing the counts, returned as a string.
Imports Apollo.ApolloAPI

Namespace App.Grids
Partial Module GridReferenceHelpers


    Public Function CountRecords(ByVal mode As String) As String
        Dim esito As Integer
        CountRecords = ""

        Dim conteggio As Long
        ' The year comes from characters 7 to 10 of CurrencySymbol and is placed into the query
        ' text.
        Dim anno As String = Format(Val(Mid(SessionState.AppState.CurrencySymbol, 7, 4)), Resources2.StringTable.GetString2(486))
        Dim mese As String = Format(Val(Mid(SessionState.AppState.CurrencySymbol, 4, 2)), Resources2.StringTable.GetString2(498))
        Dim sqlQuery As String

        sqlQuery = Resources2.StringTable.GetString2(1187650)
        sqlQuery = sqlQuery & Resources2.StringTable.GetString2(1187698) & anno & Resources2.StringTable.GetString2(678)

        ' The default range is 16 to 24, and the two recognised modes narrow it to 17–20 or 21–24.
        Dim vsud As Integer = 16
        Dim vend As Integer = 24
        If mode = Resources2.StringTable.GetString2(272112) Then
            vsud = 17 ' dal 17 al 20
            vend = 20
        End If
        If mode = Resources2.StringTable.GetString2(272102) Then
            vsud = 21 ' dal 21 al 24
            vend = 24
        End If
        Dim rTOT As Long = 0
        Dim ris As Long
        Dim ris1 As String
        For i As Integer = vsud To vend Step 1
            Call ModeRouting.ModeRouter.ApplyMode(i, esito, "")
            ' An esito of 3 closes everything and returns the empty string, discarding any counts
            ' already summed.
            If esito = 3 Then
                sx_CloseAll()
                Exit Function
            End If
            sx_Select(Global.Data.BatchRunner.Setting144)
            conteggio = sx_Query(sqlQuery)
            ris = sx_QueryRecCount()
            sx_Close()
            rTOT = rTOT + ris
        Next
        ris1 = ""
        ' Str puts a leading space before a positive number, so 5 becomes " 5", while a zero total
        ' returns "".
        If rTOT > 0 Then
            ris1 = Str(rTOT)
        End If
        CountRecords = ris1

    End Function

End Module
End Namespace
