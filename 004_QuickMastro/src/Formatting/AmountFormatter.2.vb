' Converts money amounts between user-typed text, numbers and a compact text form that stores
' cents in base 61 behind a sign marker. ParseAmount reads typed amounts. FormatNumber,
' FormatNumberText and FormatCheckAmount build display text. DecodeAmountText sends
' marker-prefixed text to DecodeBase61. The AppState flags IsTransformEnabled and ValidateAmounts
' are read at each call and choose between plain decimal formatting and the base-61 form. Every
' literal character and format pattern comes from StringTable.GetString2.
Imports System.Xml
Imports System.Reflection
Imports QuickMastro.Api
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports Newtonsoft.Json

Imports Resources2
Imports SessionState

Namespace Formatting
Partial Friend Module AmountFormatter
    ''' <summary>
    ''' Builds a number from typed text by rebuilding the string right to left. Only the rightmost
    ''' entry-17202 separator is kept, all entry-584 separators are dropped, and at most two
    ''' characters are kept after the kept separator. Example with S for entry 17202 and G for entry
    ''' 584: "1G234S5" becomes "1234S5", then gets entry 1580 appended.
    ''' </summary>
    Public Function ParseAmount(ByVal a As String) As Decimal
        Dim i As Integer, iCont As Integer, ii As Integer
        Dim k As String, ir As String
        Dim b3 As String, b5 As String
        k = Trim(a)
        ' Blank input falls back to entry 1580, so the loop and CDbl always get text.
        If Len(k) = 0 Then k = StringTable.GetString2(1580)
        ir = k
        ' The characters are prepended to a buffer of spaces, so the spaces pile up at the end and
        ' are removed by the later Trim calls.
        b3 = Space(Len(ir))
        iCont = 0
        ii = 1
        For i = Len(ir) To 1 Step -1
            ' A separator character is never copied as is. Only the first entry-17202 separator
            ' met from the right is re-added, and iCont records that it was seen.
            If Mid(k, i, 1) = StringTable.GetString2(17202) Or Mid(k, i, 1) = StringTable.GetString2(584) Then ' se il carattere letto è un separatore
                If Mid(k, i, 1) = StringTable.GetString2(17202) Then
                    If iCont = 0 Then ' stte b3 con virgola
                        b3 = StringTable.GetString2(17202) & b3
                        ii = ii + 1
                        iCont = 1
                    End If
                End If
            Else
                b3 = Mid(k, i, 1) & b3
                ii = ii + 1
            End If
        Next
        ' The InStr position is taken on b3, whose kept characters start at the same place as in
        ' b5. Adding 2 keeps the separator plus up to two following characters. Example:
        ' "1234S5678" becomes "1234S56".
        If iCont = 1 Then ' ci sono o decimali
            b5 = Trim(b3)
            b3 = Mid(b5, 1, InStr(1, b3, StringTable.GetString2(17202), vbTextCompare) + 2)
            Dim p = InStr(b3, StringTable.GetString2(17202), vbBinaryCompare)
            ' This case applies when exactly one character follows the separator. Entry 1580 is
            ' appended so two characters always follow it before conversion.
            If p = Len(b3) - 1 Then
                b3 = b3 & StringTable.GetString2(1580)
            End If
            ' CDbl reads the text using the current culture. The Double result is then widened to
            ' the Decimal return type.
            ParseAmount = CDbl(Trim(b3))
        Else

            ' When no separator was kept, entry 1311274 is appended before conversion.
            ParseAmount = CDbl(Trim(b3) & StringTable.GetString2(1311274))
        End If
    End Function

    ''' <summary>
    ''' Val only reads a leading number with '.' as the decimal point. A negative value is written
    ''' as the entry-684 prefix plus its absolute value in pattern 486. Other values use pattern
    ''' 894. With IsTransformEnabled, the base-61 form is returned instead.
    ''' </summary>
    Public Function FormatNumber(ByRef a As String) As String

        If AppState.IsTransformEnabled Then
            FormatNumber = ConvertCentsToText(a)
        Else
            If Val(a) < 0 Then
                FormatNumber = StringTable.GetString2(684) & Math.Abs(Val(a)).ToString(StringTable.GetString2(486))
            Else
                FormatNumber = Val(a).ToString(StringTable.GetString2(894))
            End If
        End If

    End Function

    ''' <summary>
    ''' Follows the same steps and string entries as FormatNumber.
    ''' </summary>
    Public Function FormatNumberText(ByRef a As String) As String

        If AppState.IsTransformEnabled Then
            FormatNumberText = ConvertCentsToText(a)
        Else
            If Val(a) < 0 Then
                FormatNumberText = StringTable.GetString2(684) & Math.Abs(Val(a)).ToString(StringTable.GetString2(486))
            Else
                FormatNumberText = Val(a).ToString(StringTable.GetString2(894))
            End If
        End If

    End Function

    ''' <summary>
    ''' With IsTransformEnabled, the text goes through DecodeAmountText, which also trims the
    ''' caller's variable because it is passed ByRef. Otherwise the text comes back unchanged.
    ''' </summary>
    Public Function NormalizeText(ByRef a As String) As String

        If AppState.IsTransformEnabled Then
            NormalizeText = DecodeAmountText(a)
        Else
            NormalizeText = a
        End If

    End Function

    Public Function NormalizeTextSafe(ByRef a As String) As String

        Try
            If AppState.IsTransformEnabled Then
                NormalizeTextSafe = DecodeAmountText(a)
            Else
                NormalizeTextSafe = a
            End If
        Catch es As Exception
            QuickMastro.MsgBoxOverrides.MsgBox(es.Message, MsgBoxStyle.OkOnly, "")
        End Try

    End Function

    ''' <summary>
    ''' Str always writes '.' as the decimal point and adds a leading space for non-negative values.
    ''' FormatCheckAmount trims that space and reads the text with Val.
    ''' </summary>
    Public Function FormatCheckAmountDecimal(ByVal a As Decimal, ByVal c As Short) As String
        FormatCheckAmountDecimal = FormatCheckAmount(Str(a), c)

    End Function

    Public Function FormatCheckAmount(ByVal a As String, ByVal c As Short) As String
        Dim sa As String = Trim(a)
        ' Only when validation is on and the size is above 999999.99 is the amount rounded to two
        ' places and switched to the base-61 form.
        If AppState.ValidateAmounts And sa <> "" And Math.Abs(Val(sa)) > 999999.99 Then
            Dim b As String = FormatDecimalPlaces(Val(a), 2)
            Dim z = ConvertCentsToText(b)
            ' Pads with spaces or cuts the text to exactly c characters so it fits a fixed-width
            ' field.
            Dim s = Mid(z & Space(c), 1, c)
            Return s
        Else
            FormatCheckAmount = FormatDecimalPlaces(Val(a), 2)

        End If
    End Function

    ''' <summary>
    ''' Trims the caller's variable in place. Text starting with one of the two sign markers written
    ''' by ConvertCentsToText goes to DecodeBase61, but only when ValidateAmounts is set. All other
    ''' text goes to NormalizeDecimalText.
    ''' </summary>
    Public Function DecodeAmountText(ByRef a As String) As String
        Dim b As String
        b = Trim(a)

        a = Trim(a)
        If AppState.ValidateAmounts And (Mid(b, 1, 1) = StringTable.GetString2(94) Or Mid(b, 1, 1) = StringTable.GetString2(360)) Then
            DecodeAmountText = DecodeBase61(a)
        Else
            DecodeAmountText = NormalizeDecimalText(a)
        End If
    End Function

    ''' <summary>
    ''' Multiplies the amount by 100 and writes the whole number of cents in base 61, most
    ''' significant digit first. Entries 360 or 94 are put in front for negative or non-negative
    ''' values. Example: 12.34 gives 1234 cents. 1234 = 20×61 + 14, so the result is the sign, then
    ''' the digit for 20, then the digit for 14.
    ''' </summary>
    Public Function ConvertCentsToText(ByVal a As String) As String
        Dim c, q, b As Decimal
        Dim k As Integer
        Dim t As String, ch As String, sg As String

        a = Trim(a)

        If a = "" Then a = StringTable.GetString2(1580)
        ' Going through Str and Val keeps the scaled value in Val's invariant '.' format before it
        ' is stored in the Decimal.
        a = Trim(Str(Val(a) * 100))
        c = Val(a)
        If c < 0 Then
            sg = StringTable.GetString2(360)
        Else
            sg = StringTable.GetString2(94)
        End If
        c = Math.Abs(c)
        Dim iii = True
        k = 0
        b = 0
        Do While True ' inizio do
            If iii Then
                iii = False
                ' The first pass divides the full value. Later passes keep dividing the quotient k
                ' until it is no more than 61. At that point k itself becomes the leading digit.
                q = Int(c / 61)
                b = c - (q * 61)
                k = q
            Else
                If k > 61 Then
                    q = Int(k / 61)
                    b = k - (q * 61)
                    k = q
                Else
                    b = k
                    k = 0
                End If
            End If
            ' Each digit value from 0 to 61 has its own StringTable entry. Case Else shows an
            ' error message and adds nothing for that digit.
            Select Case b
                Case 0
                    ch = StringTable.GetString2(1580)
                Case 1
                    ch = StringTable.GetString2(16796)
                Case 2
                    ch = StringTable.GetString2(16802)
                Case 3
                    ch = StringTable.GetString2(46092)
                Case 4
                    ch = StringTable.GetString2(44972)
                Case 5
                    ch = StringTable.GetString2(45954)
                Case 6
                    ch = StringTable.GetString2(46104)
                Case 7
                    ch = StringTable.GetString2(46098)
                Case 8
                    ch = StringTable.GetString2(45960)
                Case 9
                    ch = StringTable.GetString2(14904)
                Case 10
                    ch = StringTable.GetString2(46)
                Case 11
                    ch = StringTable.GetString2(52)
                Case 12
                    ch = StringTable.GetString2(58)
                Case 13
                    ch = StringTable.GetString2(64)
                Case 14
                    ch = StringTable.GetString2(70)
                Case 15
                    ch = StringTable.GetString2(330)
                Case 16
                    ch = StringTable.GetString2(336)
                Case 17
                    ch = StringTable.GetString2(76)
                Case 18
                    ch = StringTable.GetString2(342)
                Case 19
                    ch = StringTable.GetString2(348)
                Case 20
                    ch = StringTable.GetString2(354)
                Case 21
                    ch = StringTable.GetString2(82)
                Case 22
                    ch = StringTable.GetString2(88)
                Case 23
                    ch = StringTable.GetString2(360)
                Case 24
                    ch = StringTable.GetString2(366)
                Case 25
                    ch = StringTable.GetString2(94)
                Case 26
                    ch = StringTable.GetString2(372)
                Case 27
                    ch = StringTable.GetString2(100)
                Case 28
                    ch = StringTable.GetString2(106)
                Case 29
                    ch = StringTable.GetString2(112)
                Case 30
                    ch = StringTable.GetString2(378)
                Case 31
                    ch = StringTable.GetString2(384)
                Case 32
                    ch = StringTable.GetString2(390)
                Case 33
                    ch = StringTable.GetString2(396)
                Case 34
                    ch = StringTable.GetString2(402)
                Case 35
                    ch = StringTable.GetString2(408)
                Case 36
                    ch = StringTable.GetString2(450)
                Case 37
                    ch = StringTable.GetString2(1311284)
                Case 38
                    ch = StringTable.GetString2(314376)
                Case 39
                    ch = StringTable.GetString2(98066)
                Case 40
                    ch = StringTable.GetString2(420)
                Case 41
                    ch = StringTable.GetString2(1311290)
                Case 42
                    ch = StringTable.GetString2(1311296)
                Case 43
                    ch = StringTable.GetString2(1311302)
                Case 44
                    ch = StringTable.GetString2(462)
                Case 45
                    ch = StringTable.GetString2(1311308)
                Case 46
                    ch = StringTable.GetString2(1311314)
                Case 47
                    ch = StringTable.GetString2(675260)
                Case 48
                    ch = StringTable.GetString2(216518)
                Case 49
                    ch = StringTable.GetString2(1311320)
                Case 50
                    ch = StringTable.GetString2(438)
                Case 51
                    ch = StringTable.GetString2(1311326)
                Case 52
                    ch = StringTable.GetString2(1311332)
                Case 53
                    ch = StringTable.GetString2(1311338)
                Case 54
                    ch = StringTable.GetString2(1311344)
                Case 55
                    ch = StringTable.GetString2(1311350)
                Case 56
                    ch = StringTable.GetString2(474)
                Case 57
                    ch = StringTable.GetString2(1311356)
                Case 58
                    ch = StringTable.GetString2(1311362)
                Case 59
                    ch = StringTable.GetString2(1311368)
                Case 60
                    ch = StringTable.GetString2(1311374)
                Case 61
                    ch = StringTable.GetString2(393310)
                Case Else
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1311380), MsgBoxStyle.Critical, StringTable.GetString2(1311452))
                    ch = ""
            End Select

            ' Prepending works because the remainders come out least significant first.
            t = ch & t
            ' The loop ends once the quotient is used up. A zero amount therefore yields one
            ' digit, from entry 1580.
            If b <= 61 And k = 0 Then
                Exit Do
            End If
        Loop
        ' The sign marker is added last, so it always ends up as the first character, which is the
        ' character DecodeAmountText checks.
        t = sg & t

        ConvertCentsToText = t
    End Function

End Module
End Namespace
