' Stand-in for the Support module of Microsoft.VisualBasic.Compatibility.VB6: the font helpers, VB6 Format and the
' twips/pixels conversions 004 calls (1440 twips per inch at the screen's resolution).
Imports System.Drawing

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Private ReadOnly Dpi As SizeF = ScreenDpi()

        Private Function ScreenDpi() As SizeF
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                Return New SizeF(If(g.DpiX > 0, g.DpiX, 96), If(g.DpiY > 0, g.DpiY, 96))
            End Using
        End Function

        Private Function Restyle(f As Font, style As FontStyle, apply As Boolean) As Font
            Return New Font(f, If(apply, f.Style Or style, f.Style And Not style))
        End Function

        Public Function FontChangeBold(CurrentFont As Font, Bold As Boolean) As Font
            Return Restyle(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeStrikeout(CurrentFont As Font, Strikeout As Boolean) As Font
            Return Restyle(CurrentFont, FontStyle.Strikeout, Strikeout)
        End Function

        Public Function FontChangeUnderline(CurrentFont As Font, Underline As Boolean) As Font
            Return Restyle(CurrentFont, FontStyle.Underline, Underline)
        End Function

        Public Function FontChangeSize(CurrentFont As Font, Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet)
        End Function

        Public Function FontChangeName(CurrentFont As Font, Name As String) As Font
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet)
        End Function

        ' VB6 Format: a string that reads as a number or date is formatted as one; the rest as Strings.Format does.
        Public Function Format(Expression As Object, Optional Style As String = "",
                               Optional DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday,
                               Optional WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Dim s = TryCast(Expression, String)
            If s IsNot Nothing AndAlso Style <> "" Then
                Dim n As Double, d As Date
                If Double.TryParse(s, n) Then Expression = n Else If Date.TryParse(s, d) Then Expression = d
            End If
            ' DayOfWeek and WeekOfYear are ignored in this stub, unlike the VB6 Format, which uses
            ' them to decide the first day of the week and the first week of the year for weekday
            ' and week-number styles.
            Return Strings.Format(Expression, Style)
        End Function

        Public Function PixelsToTwipsX(X As Double) As Double
            Return X * 1440 / Dpi.Width
        End Function

        Public Function TwipsToPixelsX(X As Double) As Double
            Return X * Dpi.Width / 1440
        End Function

        Public Function TwipsToPixelsY(Y As Double) As Double
            Return Y * Dpi.Height / 1440
        End Function
    End Module
End Namespace
