' Stand-in for the outside mrTextbox control library: mrTextbox.mrTextbox, a TextBox for text, number and date input,
' with the custom members 004 uses. InputType picks the mode (its _IType values: 2 = number, 3 = date, else text).
' Numbers: only digits, the decimal sign and (when allowed) a minus are typed; on validating, text that is no allowed
' number is cleared, and a number is clamped to MinNumber..MaxNumber (and RangeMin..RangeMax when Range) and shown
' with DecimalPlaces decimals.
' Dates: Value is the date in Text (dd/MM/yyyy); on validating a typed date is completed and kept in MinDate..MaxDate.
' ValidCharaters (when set) limits the typed characters; IsTextToBeSelected selects all on entering; CtlEnabled =
' False stops typing (Text can still be set by code). The other custom properties are plain settings.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Namespace mrTextbox
    Partial Public Class mrTextbox
        Inherits TextBox

        Private Shared ReadOnly DateFormats As String() = {"dd/MM/yyyy", "d/M/yyyy", "ddMMyyyy", "d/M/yy", "ddMMyy", "d-M-yyyy", "d.M.yyyy"}
        Private _value As Date

        Public Property AllowEmptyDateTextValue As Boolean
        Public Property AllowNegative As Boolean
        Public Property AutoTab As Boolean
        Public Property BP As Boolean
        Public Property BorderColor As Color = Color.Black
        Public Property CMcopy As String
        Public Property CMcut As String
        Public Property CMdel As String
        Public Property CMpaste As String
        Public Property CtlEnabled As Boolean = True
        Public Property DecimalPlaces As Integer
        Public Property DecimalSign As String = ","
        Public Property ErrorBeep As Boolean
        Public Property Flash As Boolean
        Public Property InputType As _IType
        Public Property IsTextToBeSelected As Boolean
        Public Property MaxDate As Date
        Public Property MaxNumber As Double
        Public Property MinDate As Date
        Public Property MinNumber As Double
        ' Fields, as a property's hidden _Name field would clash with the enum types _mrAlignment ... _WhatType.
        Public mrAlignment, mrAppearance, mrBorderStyle, mrTextType, WhatType As Integer
        Public Property NegativeAllowed As Boolean
        Public Property NumericEmptyIsNotZero As Boolean
        Public Property Range As Boolean
        Public Property RangeMax As Double
        Public Property RangeMin As Double
        Public Property ShowCalendar As Boolean
        Public Property TriangleColor As _TriColor
        Public Property TriPosition As _TriPos
        Public Property ValidCharaters As String = ""

        Private ReadOnly Property IsNumberBox As Boolean
            Get
                Return CInt(InputType) = 2
            End Get
        End Property

        Private ReadOnly Property IsDateBox As Boolean
            Get
                Return CInt(InputType) = 3
            End Get
        End Property

        ' The date shown in Text; when Text holds no date, the last date set (a blank date box gives Nothing).
        Public Property Value As Date
            Get
                Dim d As Date
                If TryParseDate(Text, d) Then Return d
                Return If(IsDateBox, Nothing, _value)
            End Get
            Set(value As Date)
                _value = value
                If IsDateBox Then Text = If(value = Nothing, "", value.ToString("dd/MM/yyyy"))
            End Set
        End Property

        Private Shared Function TryParseDate(s As String, ByRef d As Date) As Boolean
            s = If(s, "").Replace("_", "").Trim()
            If s.Trim("/"c, " "c) = "" Then Return False
            Return Date.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse Date.TryParse(s, d)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If Not CtlEnabled AndAlso (e.KeyCode = Keys.Delete OrElse (e.Control AndAlso (e.KeyCode = Keys.V OrElse e.KeyCode = Keys.X))) Then
                e.SuppressKeyPress = True
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Return
            Dim c = e.KeyChar
            If Not CtlEnabled Then
                e.Handled = True
            ElseIf Char.IsControl(c) Then
                Return
            ElseIf ValidCharaters <> "" AndAlso ValidCharaters.IndexOf(c) < 0 Then
                e.Handled = True
            ElseIf IsNumberBox Then
                If c = "."c OrElse c = ","c Then e.KeyChar = If(DecimalSign = "", ","c, DecimalSign(0))
                e.Handled = Not (Char.IsDigit(c) OrElse (DecimalPlaces > 0 AndAlso (c = "."c OrElse c = ","c)) OrElse
                                 (c = "-"c AndAlso (AllowNegative OrElse NegativeAllowed)))
            ElseIf IsDateBox Then
                e.Handled = Not (Char.IsDigit(c) OrElse c = "/"c OrElse c = "-"c OrElse c = "."c)
            End If
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If IsTextToBeSelected Then SelectAll()
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If IsNumberBox Then NormalizeNumber()
            If IsDateBox Then NormalizeDate()
            MyBase.OnValidating(e)
        End Sub

        Private Sub NormalizeNumber()
            Dim nfi As New NumberFormatInfo With {.NumberDecimalSeparator = If(DecimalSign = "", ",", DecimalSign), .NegativeSign = "-"}
            nfi.NumberGroupSeparator = If(nfi.NumberDecimalSeparator = ",", ".", ",")
            Dim s = Text.Trim()
            If s = "" Then Return
            Dim n As Double
            If Not Double.TryParse(s, NumberStyles.Number, nfi, n) OrElse (n < 0 AndAlso Not (AllowNegative OrElse NegativeAllowed)) Then
                Text = ""
                Return
            End If
            If MaxNumber > MinNumber Then n = Math.Min(Math.Max(n, MinNumber), MaxNumber)
            If Range AndAlso RangeMax > RangeMin Then n = Math.Min(Math.Max(n, RangeMin), RangeMax)
            Text = Math.Round(n, Math.Max(DecimalPlaces, 0)).ToString("F" & Math.Max(DecimalPlaces, 0), nfi)
        End Sub

        Private Sub NormalizeDate()
            Dim d As Date
            If Not TryParseDate(Text, d) Then
                If AllowEmptyDateTextValue AndAlso Text.Replace("_", "").Trim("/"c, " "c) = "" Then Text = ""
                Return
            End If
            If MinDate <> Nothing AndAlso d < MinDate Then d = MinDate
            If MaxDate > MinDate AndAlso d > MaxDate Then d = MaxDate
            _value = d
            Text = d.ToString("dd/MM/yyyy")
        End Sub
    End Class
End Namespace
