' Written from its callers (the e-invoice file progressive and the fiscal representative's code):
' the code that follows another in a sequence of digits then letters.
Namespace QuickMastro
Public Class ClassNumToAlpha
    Public Enum SequenceType
        ''' <summary>0-9 first, then A-Z, in each place: 00009, 0000A ... 0000Z, 00010 ... ZZZZZ.</summary>
        NumericToAlpha
    End Enum

    Private Const Digits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>Length of the codes; 0 keeps the length of the code given.</summary>
    Public Property RequiredLength As Integer

    ''' <summary>The code after code (upper-cased and left-padded with 0 to RequiredLength).
    ''' OverflowException when code is the last one of its length, or holds a character outside 0-9, A-Z.</summary>
    Public Function NextKeyCode(code As String, kind As SequenceType) As String
        Dim s As String = Trim(code).ToUpperInvariant()
        Dim size As Integer = If(RequiredLength > 0, RequiredLength, s.Length)
        If s.Length > size Then Throw New OverflowException(code)
        Dim c() As Char = s.PadLeft(size, "0"c).ToCharArray()
        For i As Integer = c.Length - 1 To 0 Step -1
            Dim d As Integer = Digits.IndexOf(c(i))
            If d < 0 Then Throw New OverflowException(code)
            If d < Digits.Length - 1 Then
                c(i) = Digits(d + 1)
                Return New String(c)
            End If
            c(i) = "0"c
        Next
        Throw New OverflowException(code)
    End Function
End Class

''' <summary>The same sequence under the name the e-invoice import also uses.</summary>
Public Class clsNumToAlpha
    Inherits ClassNumToAlpha
End Class
End Namespace
