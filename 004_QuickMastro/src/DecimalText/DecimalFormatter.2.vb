' Formats a Decimal as fixed-point text through the Double formatter, then replaces characters
' located by string-table lookups and trims the result.
Imports Resources2.StringTable
Imports DoubleFormatting.DoubleFieldFormatter

Namespace DecimalText


Partial Module DecimalFormatter


    Private Function FormatDecimal(dbl As Decimal) As String
        Dim InPos, virgolaPos As Integer
        Dim charVirgola As Short = 99
        Dim s As String
        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(dbl), s, 15, charVirgola)
        virgolaPos = InStr(1, s, GetString2(672))
        ' Both positions are found before any replacement, so each search sees the unmodified
        ' text.
        InPos = InStr(1, s, GetString2(678))
        If virgolaPos > 0 Then
            Mid(s, virgolaPos, 1) = GetString2(684)
            ' The second replacement happens only when the first string was found.
            If InPos > 0 Then Mid(s, InPos, 1) = GetString2(480)
        End If

        FormatDecimal = Trim(s)
    End Function


End Module

End Namespace
