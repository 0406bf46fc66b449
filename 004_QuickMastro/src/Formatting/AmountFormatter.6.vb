Namespace Formatting
Partial Module AmountFormatter

    ''' <summary>
    ''' Turns a prefixed code into a number written with digits, read as base 61, and returns it as
    ''' text; the first character is the prefix and every later character is a digit.
    ''' </summary>
    Public Function ConvertCodFiscIntoInteger(ByVal pCodFisc As String) As String
        Dim mTotal As Integer = 0
        Dim mPosValue As Decimal
        Dim mc As Integer
        Dim mLen As Integer
        Dim mPrefix As String
        Dim mChar As String
        Dim mFormat As String
        Dim mOut As String
        Dim mOrdCar As Integer
        Dim CounterPot As Integer
        ' Trims the input and removes every occurrence of one table string before anything else,
        ' so that string never counts toward the length, the prefix or the digits.
        pCodFisc = Trim(pCodFisc).Replace(Resources2.StringTable.GetString2(158746), "")
        ' Input that is empty or one character long has no digits after the prefix, so zero is
        ' returned as text in the default pattern and no prefix is checked.
        If pCodFisc = "" Or Len(pCodFisc) <= 1 Then
            Return 0.ToString(SessionState.AppState.mZERO0BLANCK)
        End If
        ' Default pattern for the result; only the first prefix branch below replaces it.
        mFormat = SessionState.AppState.mZERO0BLANCK
        ' Number of digit characters, which is everything after the one-character prefix.
        mLen = Len(pCodFisc) - 1
        mPrefix = Mid(pCodFisc, 1, 1)

        ' The leading character decides three outcomes: swap the prefix and shorten the pattern,
        ' drop the prefix, or give up on conversion.
        Select Case mPrefix
            Case Resources2.StringTable.GetString2(422098)
                mPrefix = Resources2.StringTable.GetString2(684)
                ' The pattern becomes all zeros, one character shorter than the default pattern's
                ' length, so the number is padded to one digit fewer in this branch.
                mFormat = New String("0"c, Len(SessionState.AppState.mZERO0BLANCK) - 1)
            Case Resources2.StringTable.GetString2(1458)
                mPrefix = ""
            Case Else
                ' An unknown leading character returns the cleaned input unchanged, with no
                ' conversion and no message.
                Return pCodFisc
        End Select
        ' Drops the prefix, leaving exactly mLen characters for the loop to read.
        pCodFisc = Mid(pCodFisc, 2, mLen)
        ' Reads the digits left to right; the leftmost character carries the highest power of 61.
        For mc = 1 To mLen
            mChar = Mid(pCodFisc, mc, 1)
            ' Each character is compared as a string against the table entries in order, and the
            ' first match gives its ordinal.
            Select Case mChar
                Case Resources2.StringTable.GetString2(1580)
                    mOrdCar = 0
                Case Resources2.StringTable.GetString2(16796)
                    mOrdCar = 1
                Case Resources2.StringTable.GetString2(16802)
                    mOrdCar = 2
                Case Resources2.StringTable.GetString2(46092)
                    mOrdCar = 3
                Case Resources2.StringTable.GetString2(44972)
                    mOrdCar = 4
                Case Resources2.StringTable.GetString2(45954)
                    mOrdCar = 5
                Case Resources2.StringTable.GetString2(46104)
                    mOrdCar = 6
                Case Resources2.StringTable.GetString2(46098)
                    mOrdCar = 7
                Case Resources2.StringTable.GetString2(45960)
                    mOrdCar = 8
                Case Resources2.StringTable.GetString2(14904)
                    mOrdCar = 9
                Case Resources2.StringTable.GetString2(46)
                    mOrdCar = 10
                Case Resources2.StringTable.GetString2(52)
                    mOrdCar = 11
                Case Resources2.StringTable.GetString2(58)
                    mOrdCar = 12
                Case Resources2.StringTable.GetString2(64)
                    mOrdCar = 13
                Case Resources2.StringTable.GetString2(70)
                    mOrdCar = 14
                Case Resources2.StringTable.GetString2(330)
                    mOrdCar = 15
                Case Resources2.StringTable.GetString2(336)
                    mOrdCar = 16
                Case Resources2.StringTable.GetString2(76)
                    mOrdCar = 17
                Case Resources2.StringTable.GetString2(342)
                    mOrdCar = 18
                Case Resources2.StringTable.GetString2(348)
                    mOrdCar = 19
                Case Resources2.StringTable.GetString2(354)
                    mOrdCar = 20
                Case Resources2.StringTable.GetString2(82)
                    mOrdCar = 21
                Case Resources2.StringTable.GetString2(88)
                    mOrdCar = 22
                Case Resources2.StringTable.GetString2(360)
                    mOrdCar = 23
                Case Resources2.StringTable.GetString2(366)
                    mOrdCar = 24
                Case Resources2.StringTable.GetString2(94)
                    mOrdCar = 25
                Case Resources2.StringTable.GetString2(372)
                    mOrdCar = 26
                Case Resources2.StringTable.GetString2(100)
                    mOrdCar = 27
                Case Resources2.StringTable.GetString2(106)
                    mOrdCar = 28
                Case Resources2.StringTable.GetString2(112)
                    mOrdCar = 29
                Case Resources2.StringTable.GetString2(378)
                    mOrdCar = 30
                Case Resources2.StringTable.GetString2(384)
                    mOrdCar = 31
                Case Resources2.StringTable.GetString2(390)
                    mOrdCar = 32
                Case Resources2.StringTable.GetString2(396)
                    mOrdCar = 33
                Case Resources2.StringTable.GetString2(402)
                    mOrdCar = 34
                Case Resources2.StringTable.GetString2(408)
                    mOrdCar = 35
                Case Resources2.StringTable.GetString2(450)
                    mOrdCar = 36
                Case Resources2.StringTable.GetString2(1311284)
                    mOrdCar = 37
                Case Resources2.StringTable.GetString2(314376)
                    mOrdCar = 38
                Case Resources2.StringTable.GetString2(98066)
                    mOrdCar = 39
                Case Resources2.StringTable.GetString2(420)
                    mOrdCar = 40
                Case Resources2.StringTable.GetString2(1311290)
                    mOrdCar = 41
                Case Resources2.StringTable.GetString2(1311296)
                    mOrdCar = 42
                Case Resources2.StringTable.GetString2(1311302)
                    mOrdCar = 43
                Case Resources2.StringTable.GetString2(462)
                    mOrdCar = 44
                Case Resources2.StringTable.GetString2(1311308)
                    mOrdCar = 45
                Case Resources2.StringTable.GetString2(1311314)
                    mOrdCar = 46
                Case Resources2.StringTable.GetString2(675260)
                    mOrdCar = 47
                Case Resources2.StringTable.GetString2(216518)
                    mOrdCar = 48
                Case Resources2.StringTable.GetString2(1311320)
                    mOrdCar = 49
                Case Resources2.StringTable.GetString2(438)
                    mOrdCar = 50
                Case Resources2.StringTable.GetString2(1311326)
                    mOrdCar = 51
                Case Resources2.StringTable.GetString2(1311332)
                    mOrdCar = 52
                Case Resources2.StringTable.GetString2(1311338)
                    mOrdCar = 53
                Case Resources2.StringTable.GetString2(1311344)
                    mOrdCar = 54
                Case Resources2.StringTable.GetString2(1311350)
                    mOrdCar = 55
                Case Resources2.StringTable.GetString2(474)
                    mOrdCar = 56
                Case Resources2.StringTable.GetString2(1311356)
                    mOrdCar = 57
                Case Resources2.StringTable.GetString2(1311362)
                    mOrdCar = 58
                Case Resources2.StringTable.GetString2(1311368)
                    mOrdCar = 59
                Case Resources2.StringTable.GetString2(1311374)
                    mOrdCar = 60
                Case Resources2.StringTable.GetString2(393310)
                    mOrdCar = 61
                Case Else
                    ' A character that matches no entry shows an information box for that
                    ' character, then counts as 0, so the loop still finishes and returns a
                    ' number.
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1311480), MsgBoxStyle.Information, Resources2.StringTable.GetString2(2244))
                    mOrdCar = 0
            End Select
            ' The place value restarts at 1 for each character before the powers are applied.
            mPosValue = 1

            ' Multiplies by 61 once for each character to its right. For a three-character body
            ' with ordinals 2, 0 and 5, the place values are 3721, 61 and 1, because the loop runs
            ' 1 To 0 zero times for the last character. The total is then 2*3721 + 0*61 + 5*1 =
            ' 7447.
            For CounterPot = 1 To mLen - mc
                mPosValue *= 61
            Next
            ' The product is taken in Decimal, and CInt converts the running total back to
            ' Integer. A total beyond the Integer range makes CInt throw an OverflowException, so
            ' a long body can end the call with an exception instead of a result.
            mTotal = CInt(mTotal + mPosValue * mOrdCar)
        Next
        ' The result joins the prefix with the total formatted by the chosen pattern. The prefix
        ' may be the swapped string or empty.
        mOut = mPrefix & mTotal.ToString(mFormat)
        Return mOut

    End Function

End Module
End Namespace
