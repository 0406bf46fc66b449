' Stand-in for the outside MonthView calendar control (System.Windows.Forms.Calendar.MonthView), built on MonthCalendar:
' SelectionStart/SelectionEnd are MonthCalendar's, SelectionChanged is raised when the chosen date changes, and the
' title/trailing colours go to MonthCalendar's; the other colours and ItemPadding are plain settings.
Imports System.Drawing

Namespace System.Windows.Forms.Calendar
    Public Class MonthView
        Inherits MonthCalendar

        Public Event SelectionChanged As EventHandler

        Public Property ArrowsColor As Color
        Public Property ArrowsSelectedColor As Color
        Public Property DayBackgroundColor As Color
        Public Property DaySelectedBackgroundColor As Color
        Public Property DaySelectedColor As Color
        Public Property DaySelectedTextColor As Color
        Public Property ItemPadding As Padding
        Public Property MonthTitleColorInactive As Color
        Public Property MonthTitleTextColorInactive As Color
        Public Property TodayBorderColor As Color

        Public Property DayGrayedText As Color
            Get
                Return TrailingForeColor
            End Get
            Set(value As Color)
                TrailingForeColor = value
            End Set
        End Property

        Public Property MonthTitleColor As Color
            Get
                Return TitleBackColor
            End Get
            Set(value As Color)
                TitleBackColor = value
            End Set
        End Property

        Public Property MonthTitleTextColor As Color
            Get
                Return TitleForeColor
            End Get
            Set(value As Color)
                TitleForeColor = value
            End Set
        End Property

        Protected Overrides Sub OnDateChanged(e As DateRangeEventArgs)
            MyBase.OnDateChanged(e)
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
