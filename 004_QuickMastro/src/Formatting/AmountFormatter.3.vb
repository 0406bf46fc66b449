' Two routines turn encoded text into decimal number strings by positional arithmetic.
' DecodeBase61 reads a flag character and then base-61 digits, with the digit values matched
' through the resource string table. It treats the total as hundredths, formats it, and passes it
' through NormalizeDecimalText. HexToDecimal sums base-16 digits into a Double and returns it as
' text.
Namespace Formatting
Partial Module AmountFormatter

    ''' <summary>
    ''' Digits run most significant first, so with two digits of values 1 and 2 after the flag,
    ''' Value = 1*61 + 2 = 63, which is returned as 0.63.
    ''' </summary>
    Public Function DecodeBase61(ByVal a As String) As String
        Dim Value As Decimal, Lettera As String
        Dim u, ii, jj As Integer

        ' L is the radix: each position weighs L times the one to its right.
        Const L = 61

        DecodeBase61 = ""
        Value = 0

        a = Trim(a)
        ' With fewer than two characters after trimming there is no digit after the flag, so a
        ' fixed resource string is returned instead of a number.
        If a = "" Or Len(a) <= 1 Then
            DecodeBase61 =
                Resources2.StringTable.GetString2(31134)

            Exit Function
        End If


        ' u is the count of digit characters after the flag and bounds both loops below.
        u = Len(a) - 1

        ' The first character never adds to the value. If it equals resource 360, the result gets
        ' the prefix from resource 684; otherwise there is no prefix.
        Lettera = Mid(a, 1, 1)
        If Lettera = Resources2.StringTable.GetString2(360) Then
            Lettera = Resources2.StringTable.GetString2(684)
        Else
            Lettera = ""
        End If

        ' Removes the flag so that positions 1 to u of a index the digits.
        a = Mid(a, 2, u)

        For ii = 1 To u
            Dim NN As String
            Dim N As Integer, Power As Decimal

            ' Select Case takes the first matching resource, so an earlier case wins any tie.
            ' Resource 360 is both the flag and digit 23, so the same character means different
            ' things at position 1 and later.
            NN = Mid(a, ii, 1)
            Select Case NN
                Case Resources2.StringTable.GetString2(1580)
                    N = 0
                Case Resources2.StringTable.GetString2(16796)
                    N = 1
                Case Resources2.StringTable.GetString2(16802)
                    N = 2
                Case Resources2.StringTable.GetString2(46092)
                    N = 3
                Case Resources2.StringTable.GetString2(44972)
                    N = 4
                Case Resources2.StringTable.GetString2(45954)
                    N = 5
                Case Resources2.StringTable.GetString2(46104)
                    N = 6
                Case Resources2.StringTable.GetString2(46098)
                    N = 7
                Case Resources2.StringTable.GetString2(45960)
                    N = 8
                Case Resources2.StringTable.GetString2(14904)
                    N = 9
                Case Resources2.StringTable.GetString2(46)
                    N = 10
                Case Resources2.StringTable.GetString2(52)
                    N = 11
                Case Resources2.StringTable.GetString2(58)
                    N = 12
                Case Resources2.StringTable.GetString2(64)
                    N = 13
                Case Resources2.StringTable.GetString2(70)
                    N = 14
                Case Resources2.StringTable.GetString2(330)
                    N = 15
                Case Resources2.StringTable.GetString2(336)
                    N = 16
                Case Resources2.StringTable.GetString2(76)
                    N = 17
                Case Resources2.StringTable.GetString2(342)
                    N = 18
                Case Resources2.StringTable.GetString2(348)
                    N = 19
                Case Resources2.StringTable.GetString2(354)
                    N = 20
                Case Resources2.StringTable.GetString2(82)
                    N = 21
                Case Resources2.StringTable.GetString2(88)
                    N = 22
                Case Resources2.StringTable.GetString2(360)
                    N = 23
                Case Resources2.StringTable.GetString2(366)
                    N = 24
                Case Resources2.StringTable.GetString2(94)
                    N = 25
                Case Resources2.StringTable.GetString2(372)
                    N = 26
                Case Resources2.StringTable.GetString2(100)
                    N = 27
                Case Resources2.StringTable.GetString2(106)
                    N = 28
                Case Resources2.StringTable.GetString2(112)
                    N = 29
                Case Resources2.StringTable.GetString2(378)
                    N = 30
                Case Resources2.StringTable.GetString2(384)
                    N = 31
                Case Resources2.StringTable.GetString2(390)
                    N = 32
                Case Resources2.StringTable.GetString2(396)
                    N = 33
                Case Resources2.StringTable.GetString2(402)
                    N = 34
                Case Resources2.StringTable.GetString2(408)
                    N = 35
                Case Resources2.StringTable.GetString2(450)
                    N = 36
                Case Resources2.StringTable.GetString2(1311284)
                    N = 37
                Case Resources2.StringTable.GetString2(314376)
                    N = 38
                Case Resources2.StringTable.GetString2(98066)
                    N = 39
                Case Resources2.StringTable.GetString2(420)
                    N = 40
                Case Resources2.StringTable.GetString2(1311290)
                    N = 41
                Case Resources2.StringTable.GetString2(1311296)
                    N = 42

                Case Resources2.StringTable.GetString2(1311302)
                    N = 43
                Case Resources2.StringTable.GetString2(462)
                    N = 44
                Case Resources2.StringTable.GetString2(1311308)
                    N = 45

                Case Resources2.StringTable.GetString2(1311314)
                    N = 46
                Case Resources2.StringTable.GetString2(675260)
                    N = 47
                Case Resources2.StringTable.GetString2(216518)
                    N = 48
                Case Resources2.StringTable.GetString2(1311320)
                    N = 49
                Case Resources2.StringTable.GetString2(438)
                    N = 50
                Case Resources2.StringTable.GetString2(1311326)
                    N = 51
                Case Resources2.StringTable.GetString2(1311332)
                    N = 52
                Case Resources2.StringTable.GetString2(1311338)
                    N = 53
                Case Resources2.StringTable.GetString2(1311344)
                    N = 54
                Case Resources2.StringTable.GetString2(1311350)
                    N = 55
                Case Resources2.StringTable.GetString2(474)
                    N = 56
                Case Resources2.StringTable.GetString2(1311356)
                    N = 57
                Case Resources2.StringTable.GetString2(1311362)
                    N = 58
                Case Resources2.StringTable.GetString2(1311368)

                    N = 59
                Case Resources2.StringTable.GetString2(1311374)
                    N = 60
                Case Resources2.StringTable.GetString2(393310)
                    N = 61
                Case Else

                    ' An unrecognised character shows an information message and then counts as
                    ' digit 0, so decoding continues. A message appears for each such character.
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1311480), MsgBoxStyle.Information, Resources2.StringTable.GetString2(2244))

                    N = 0
            End Select

            ' Power is rebuilt from 1 for each digit as L^(u-ii), so the last digit (ii = u) has
            ' weight 1. Decimal keeps these integers exact, but inputs long enough to pass
            ' Decimal's range raise an OverflowException.
            Power = 1
            For jj = 1 To u - ii
                Power = Power * L
            Next jj

            Value = Value + Power * N

        Next ii

        ' The integer total is read as hundredths; for example 12345 becomes 123.45.
        Value = Math.Round(Value / 100, 2)

        ' Str always uses a period as the decimal separator and adds a leading space for
        ' non-negative values. Its text goes through NormalizeDecimalText before the optional
        ' prefix is put in front.
        DecodeBase61 = Lettera + AmountFormatter.NormalizeDecimalText(Str(Value))

    End Function

'=============================================================================
    Public Function HexToDecimal(ByRef a As String) As String
        '=============================================================================
        ' OBIETTIVO: trasformare un numero esadecimale in una stringa numerica decimale
        ' PARAMETRO: a = stringa esadecimale da convertire
        '=============================================================================
        Dim v As Integer
        Dim caratteri As String

        Dim value As Double

        ' a is passed ByRef, so the caller's variable is trimmed as well.
        a = Trim(a)

        For v = 1 To Len(a)
            ' Uppercasing lets lowercase letters decode the same as uppercase ones.
            caratteri = UCase(Mid(a, v, 1))
            If Asc(caratteri) >= 65 Or Asc(caratteri) >= 90 Then
                ' Letters become their character code minus 55, so A (65) gives 10 and F gives 15.
                ' Digit characters stay as text and are converted implicitly in the multiplication
                ' below.
                caratteri = Asc(caratteri) - 55
            End If

            ' Each digit weighs 16 raised to its distance from the right end; for example, "1F"
            ' gives 1*16 + 15*1 = 31.
            value = value + caratteri * 16 ^ (Len(a) - v)
        Next v

        ' The Double total is converted implicitly to the returned string; an empty input leaves
        ' it at 0.
        HexToDecimal = value

    End Function

End Module
End Namespace
