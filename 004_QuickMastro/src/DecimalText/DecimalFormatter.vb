' Looks up a type code in a grid to read its two amounts, and turns capital text into a Decimal
' after swapping separator characters.
Imports UC_FLEXGRID
Imports GridLookup
Imports Formatting

Namespace DecimalText
Partial Module DecimalFormatter
    '------------------------------------------------------------
    ' cerca AZTIPO in Ls
    ' restituisce riga e IVA, CODI, COSTO ,AZNOTE
    '------------------------------------------------------------ 
    Private Function FindTypeRow(ByRef Ls As UC_DataGridView,
                          ByVal AZTIPO As String,
                          ByRef CODI As Object,
                          ByRef COSTO As Object) As Integer
        Dim il As Object, r As Integer = 0
        Dim tLl As Object, ttl As Object, ttc As Object

        ' Both outputs start at zero, so a missing or blank match still yields numbers, and 0 is
        ' the not-found row.
        CODI = 0
        COSTO = 0

        AZTIPO = Trim(AZTIPO)
        If AZTIPO = "" Then Return r

        With Ls
            ' Row 0 is never checked; a match whose columns 1 and 2 are both blank keeps the scan
            ' going, so a later filled match wins, else the last blank match is returned.
            For il = 1 To Ls.RowCount - 1
                tLl = Trim(.TextMatrix(il, 3)) : ' AZTIPO

                If AZTIPO = tLl Then
                    r = il
                    ttl = Trim(.TextMatrix(il, 1)) : ' CODI
                    ttc = Trim(.TextMatrix(il, 2)) : ' COSTO

                    If ttl <> "" Or ttc <> "" Then
                        CODI = DecimalTextHelpers.ParseAmount(ttl)
                        COSTO = DecimalTextHelpers.ParseAmount(ttc)
                        Return r
                    End If
                End If
            Next
        End With

        Return r
    End Function

    Private Function ParseCapital(ByVal AZCAPI As String) As Decimal
        Dim t As Object, i As Object, ii As Object

        t = InStr(1, AZCAPI, Resources2.StringTable.GetString2(672), CompareMethod.Binary)
        ii = InStr(1, AZCAPI, Resources2.StringTable.GetString2(678), CompareMethod.Binary)
        ' Characters are swapped only when the first text is found; each Mid replaces one
        ' character at its found position.
        If t > 0 Then
            Mid(AZCAPI, t, 1) = Resources2.StringTable.GetString2(684)
            If ii > 0 Then Mid(AZCAPI, ii, 1) = Resources2.StringTable.GetString2(480)
        End If
        i = AmountFormatter.RemoveDecimalSeparator(AZCAPI)

        ' Blank text leaves the function's default of 0.
        If Trim(i) <> "" Then ParseCapital = CDec(CDbl(i))

    End Function

End Module
End Namespace
