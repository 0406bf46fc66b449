' Gives older code a Format that accepts loose patterns. Named formats go straight to the Visual
' Basic Format, date-like patterns are translated into .NET custom date strings by ToDatePattern,
' and anything else is treated as a numeric pattern. Text values are converted first to the kind
' the chosen path needs, while Left and Right simply forward to Strings. RalveTra.DateFormatter
' inherits everything, so both namespaces share one implementation.
Imports System.Globalization
Imports System.Text

Namespace QuickMastro
    ''' <summary>
    ''' The program's Format, Left and Right as the older code wrote them: format patterns are
    ''' case-insensitive ("YYYYMMDD", "dd/mm/yyyy": m is the month unless it follows h, n is the
    ''' minute), and a text value is read as the date or number the pattern asks for.
    ''' </summary>
    Public Class DateFormatter
        Public Shared Function Format(value As Object, Optional style As String = "") As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If String.IsNullOrEmpty(style) Then Return CStr(value)
            If IsNamedFormat(style) Then
                ' Text that is both a date and a number, such as "12.5", stays numeric here
                ' because the date conversion is skipped and the next line turns it into a Double.
                If TypeOf value Is String AndAlso IsDate(value) AndAlso Not IsNumeric(value) Then value = CDate(value)
                If TypeOf value Is String AndAlso IsNumeric(value) Then value = CDbl(value)
                Return Strings.Format(value, style)
            End If
            If IsDatePattern(style) Then
                Dim d As Date
                If TypeOf value Is Date Then
                    d = CDate(value)
                ElseIf IsDate(value) Then
                    d = CDate(value)
                ElseIf IsNumeric(value) Then
                    ' A number is read as an OLE Automation date, with the whole part as days and
                    ' the fraction as time of day, so a fraction of 0.5 is midday.
                    d = Date.FromOADate(CDbl(value))
                Else
                    Return CStr(value)
                End If
                Return d.ToString(ToDatePattern(style), CultureInfo.CurrentCulture)
            End If
            If TypeOf value Is String Then
                If Not IsNumeric(value) Then Return CStr(value)
                ' Non-numeric text with a non-date pattern is returned unchanged instead of
                ' raising a conversion error.
                value = CDec(value)
            End If
            Return Strings.Format(value, style)
        End Function

        ''' <summary>Formats the value with the pattern, rounding half away from zero.</summary>
        Public Shared Function VB_DECIMAL_ROUND(value As Object, style As Object) As String
            ' Val reads only the leading number, so "12,5" becomes 12 and "abc" becomes 0 before
            ' formatting.
            Return Format(CDec(Val(value)), CStr(style))
        End Function

        Public Shared Function myF_SX(value As Object, style As String) As Object
            Return Format(value, style)
        End Function

        Public Shared Function Left(text As String, length As Integer) As String
            Return Strings.Left(text, length)
        End Function

        Public Shared Function Right(text As String, length As Integer) As String
            Return Strings.Right(text, length)
        End Function

        Private Shared Function IsNamedFormat(style As String) As Boolean
            Select Case style.ToLowerInvariant()
                Case "general date", "long date", "medium date", "short date", "long time", "medium time", "short time",
                     "general number", "currency", "fixed", "standard", "percent", "scientific", "yes/no", "true/false", "on/off"
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>A pattern holding d, y, h, n or s, or m without digit placeholders, is a date pattern.</summary>
        Private Shared Function IsDatePattern(style As String) As Boolean
            Dim s As String = style.ToLowerInvariant()
            ' Any 0 or # marks a number pattern even if it also holds date letters, so "0 days"
            ' stays numeric.
            If s.IndexOfAny("0#".ToCharArray()) >= 0 Then Return False
            Return s.IndexOfAny("dyhnsm".ToCharArray()) >= 0
        End Function

        Private Shared Function ToDatePattern(style As String) As String
            Dim sb As New StringBuilder()
            Dim afterHour As Boolean = False
            For i As Integer = 0 To style.Length - 1
                Dim c As Char = style(i)
                Select Case Char.ToLowerInvariant(c)
                    Case "y"c : sb.Append("y"c) : afterHour = False
                    Case "d"c : sb.Append("d"c) : afterHour = False
                    Case "h"c : sb.Append("H"c) : afterHour = True
                    Case "n"c : sb.Append("m"c)
                    Case "s"c : sb.Append("s"c)
                    ' Only y, d and h change afterHour, so in "hh:mm" m becomes minutes, while in
                    ' "dd/mm/yyyy" it becomes the month MM.
                    Case "m"c : sb.Append(If(afterHour, "m"c, "M"c))
                    ' Escaping keeps "/" and ":" literal instead of the culture's date and time
                    ' separators, and stops quotes, backslash and % acting as format syntax.
                    Case "/"c, ":"c, "\"c, "'"c, """"c, "%"c : sb.Append("\"c).Append(c)
                    Case Else
                        If Char.IsLetter(c) Then sb.Append("\"c)
                        sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function
    End Class
End Namespace

Namespace RalveTra
    Public Class DateFormatter : Inherits QuickMastro.DateFormatter : End Class
End Namespace
