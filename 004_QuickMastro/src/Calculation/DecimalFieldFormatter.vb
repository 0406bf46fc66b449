' Converts a decimal amount to text and fits it into a right-aligned field exactly d characters
' wide.
Imports System.Runtime.CompilerServices
Imports Calculation

Namespace Calculation
Module DecimalFieldFormatter

    <MethodImpl(MethodImplOptions.NoInlining)> Public Sub FormatDecimalField(ByRef a As Decimal, ByRef c As Object, ByVal d As Short, ByVal e As Short)

        If e = 99 Or e = 0 Then
            c = Formatting.AmountFormatter.FormatDecimal(a, e)
        Else
            c = Formatting.AmountFormatter.FormatDecimal(a, e)
        End If
        c = Trim(c)
        If Len(c) < d Then c = Space(d - Len(c)) + c
        ' Over-long text keeps its rightmost d characters: "12345" with d = 3 becomes "345".
        If Len(c) > d Then c = Right(c, d)

    End Sub

End Module
End Namespace
