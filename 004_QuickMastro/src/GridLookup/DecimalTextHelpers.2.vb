' Turns a Decimal into trimmed text by formatting it as a Double, then swapping single characters
' taken from the string table.
Namespace GridLookup
Partial Module DecimalTextHelpers


    Private Function FormatDecimal(ByVal valore As Decimal) As String
        Dim i As Short
        Dim j As Short
        Dim lungFloat As Short
        Dim strOUT As String
        lungFloat = 99
        Call DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(valore), strOUT, 15, lungFloat)
        i = InStr(1, strOUT, Resources2.StringTable.GetString2(672), CompareMethod.Binary)
        ' Both positions are found before any swap, so j refers to the text as first formatted.
        j = InStr(1, strOUT, Resources2.StringTable.GetString2(678), CompareMethod.Binary)
        If i > 0 Then
            Mid(strOUT, i, 1) = Resources2.StringTable.GetString2(684)
            ' The second swap happens only when the first character was found, and each Mid
            ' assignment replaces one character at its first occurrence.
            If j > 0 Then Mid(strOUT, j, 1) = Resources2.StringTable.GetString2(480)
        End If
        FormatDecimal = Trim(strOUT)
    End Function

End Module
End Namespace
