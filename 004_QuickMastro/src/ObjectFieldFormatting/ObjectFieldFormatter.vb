' Fits a numeric Object into a right-aligned text field exactly d characters wide, then passes the
' result through AmountFormatter.NormalizeDecimalText.
Imports System.Runtime.CompilerServices

Namespace ObjectFieldFormatting
Module ObjectFieldFormatter
    <MethodImpl(MethodImplOptions.NoInlining)> Sub FormatObjectField(ByRef a As Object, ByRef c As String, ByVal d As Short, ByVal e As Short)

        Dim xFSO As New QuickMastro.DateFormatter
        Dim formatted As String

        If e = 99 Or e = 0 Then
            ' When e is 99 or 0, Int rounds the value down first, so -2.5 becomes -3 and 2.5
            ' becomes 2.
            c = xFSO.Format(Int(CDbl(a)), Resources2.StringTable.GetString2(1314338))
        Else
            c = xFSO.Format(CDbl(a), Resources2.StringTable.GetString2(554766))
        End If

        c = Trim(c)

        If Len(c) < d Then c = Space(d - Len(c)) + c
        If Len(c) > d Then c = Right(c, d)
        formatted = c
        c = Formatting.AmountFormatter.NormalizeDecimalText(formatted)

    End Sub
End Module
End Namespace
