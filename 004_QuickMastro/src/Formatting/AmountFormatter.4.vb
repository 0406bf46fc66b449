' Increments and formats counters and numeric text, and looks up a code for an area.
' IncrementNumber, IncrementWithLimits and IncrementCapped each add one to a numeric string and
' handle overflow differently: a label form, a silent or shown "00000", or "     0" after a
' message. LookupPrefixCode changes the index order of the work area it selects and sets it back
' to "/ID" before returning. The remaining functions swap separators, pad values or pick a decoder
' from the first character.
Imports Apollo.ApolloAPI

Namespace Formatting
Partial Module AmountFormatter
    Public Function LookupPrefixCode(a As String) As String
        Dim c As String = "00000"
        Dim d As String
        Dim f As String
        Dim g As String

        sx_Select(Global.Data.BatchRunner.AltUseStatus)
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(92264)))


        ' The seek key is the first character of the input followed by "0"; if no record matches,
        ' the default "00000" is returned.
        d = Mid(a, 1, 1) & "0"


        If sx_Seek(d) <> 0 Then

            ' Walks forward while the first three characters of /Area equal those of the input,
            ' and stops at the first record whose /SottoArea is "0". That record's /Area
            ' characters 4 to 7 become the result.
            Do
                f = sx_GetString("/Area")
                g = Trim(sx_GetString("/SottoArea"))
                If Mid(a, 1, 3) <> Mid(f, 1, 3) Then Exit Do
                If (Mid(a, 1, 3) = Mid(f, 1, 3)) And (g = "0") Then
                    c = Mid(f, 4, 4)
                    Exit Do
                End If
                sx_Skip(1)
                If sx_Eof() <> 0 Then Exit Do
            Loop

        End If

        ' The order is set back to /ID whether or not the seek found anything.
        sx_SetOrder(sx_TagArea("/ID"))

        Return c
    End Function

    Public Function IncrementNumber(ByRef a As String, Optional c As Boolean = False) As String


        Dim d As String

        ' Text that is not a formatted code goes through ConvertLettersSafely before Val, so it is
        ' not read by plain Val.
        If Not Global.AmountTools.AppHelpers.IsFormattedCode(a) Then
            d = Trim(Str(Val(ConvertLettersSafely(a)) + 1))
        Else
            d = Trim(Str(Val(a) + 1))
        End If

        ' For example, "0041" gives "0042", and "9999" gives 10000, which goes to
        ' FormatColumnLabel. Any value above 475254 returns "00000", and c = True suppresses the
        ' message.
        If Val(d) > 9999 Then

            If Val(d) > 475254 Then
                If Not c Then Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope numero raggiunto : 475254", MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
                Return "00000"
            Else
                Return FormatColumnLabel(d)
            End If

        Else
            Return Val(d).ToString("0000")
        End If

    End Function

    Public Function IncrementWithLimits(ByRef a As String) As String


        Dim c As String

        c = Trim(Str(Val(a) + 1))

        ' The cap depends on DocumentType and is tested with >=, so the cap itself is never
        ' issued. For example, with type "2", an input of "99" is rejected and 99 is the highest
        ' value returned.
        If Global.Activation.LicenseChecks.DocumentType = "2" Then

            If Val(c) >= 100 Then
                Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope numero raggiunto : " & 100 & Global.Resources2.StringTable.GetString2(1311846), MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
                Return "     0"
            End If

        ElseIf Global.Activation.LicenseChecks.DocumentType = "3" Then
            If Val(c) >= 5000 Then
                Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope numero raggiunto : " & 5000 & Global.Resources2.StringTable.GetString2(1311846), MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
                Return "     0"
            End If
        ElseIf Global.Activation.LicenseChecks.DocumentType = "4" Then
            If Val(c) >= 50000 Then
                Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope numero raggiunto : " & 50000 & Global.Resources2.StringTable.GetString2(1311846), MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
                Return "     0"
            End If
        ElseIf Global.Activation.LicenseChecks.DocumentType = "5" Then
            If Val(c) >= 500 Then
                Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope numero raggiunto : " & 500 & Global.Resources2.StringTable.GetString2(1311846), MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
                Return "     0"
            End If

        End If


        ' Every document type also faces the overall limit of 99999.
        If Val(c) > 99999 Then
            Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope Numero Raggiunto : 99999", MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
            Return "     0"
        End If
        Return Val(c).ToString(Global.SessionState.AppState.CounterFormat)

    End Function

    Public Function IncrementCapped(ByRef a As String) As String

        Dim c As String

        c = Trim(Str(Val(a) + 1))

        If Val(c) > 99999 Then
            Global.QuickMastro.MsgBoxOverrides.MsgBox("Tope Numero Raggiunto : 99999", MsgBoxStyle.Information, Global.Resources2.StringTable.GetString2(1720))
            Return "     0"
        Else
            Return Val(c).ToString(Global.SessionState.AppState.CounterFormat)
        End If

    End Function


    Public Function FormatDecimal(a As Decimal, Optional c As Integer = 2) As String

        Dim ce As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim d As String
        ' Str prefixes a space for the sign, so Trim is needed. For example, 3.14159 with c = 2
        ' gives "3.14" whatever the current culture.
        d = a.ToString("F" & Str(c).Trim, ce)
        Return d

    End Function

    Public Function SwapCharacterPairs(a As String) As String

        Dim b
        ' Each character is swapped in a single pass and never visited again, so "1.234,5" becomes
        ' "1,234.5" rather than being swapped back.
        For b = 1 To Len(a)
            If Mid(a, b, 1) = "." Then
                Mid(a, b, 1) = ","
            ElseIf Mid(a, b, 1) = "," Then
                Mid(a, b, 1) = "."
            End If
        Next b
        Return a
    End Function

    Public Function FormatPaddedValue(a As String, c As Short) As String

        Dim d As String
        Dim f As String
        Dim e As Object

        d = Trim(a)
        ' Values with magnitude above 99 are converted to text and then space-padded or cut to
        ' exactly c characters. Smaller values use the resource format instead.
        If Math.Abs(Val(d)) > 99 Then
            d = FormatDecimalPlaces(a, 2)
            e = ConvertCentsToText(d)
            f = Mid(e + Space(c), 1, c)
            Return f
        End If

        Return Val(a).ToString(Global.Resources2.StringTable.GetString2(498))
    End Function

    Public Function NormalizeByLeadingChar(ByRef a As String) As String

        Dim c As String

        c = Trim(a)
        ' A trimmed value whose first character is not "+" and reads as 0 goes to DecodeBase51.
        ' That includes letters, "0", "-" and empty text. The untrimmed input is passed on.
        If Mid(c, 1, 1) <> "+" And Val(Mid(c, 1, 1)) = 0 Then Return DecodeBase51(a)
        Return NormalizeDecimalText(a)

    End Function

End Module
End Namespace
