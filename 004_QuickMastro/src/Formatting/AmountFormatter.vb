' Converts amounts between numbers and text with a set number of decimals, and rebuilds one record
' table by copying each source record into a target cursor through the Apollo API. Most text
' helpers follow one pattern. They scan the trimmed text from right to left and keep every
' ordinary character. They keep only one separator (the rightmost of the string-table entries 584
' and 17202) and drop any others. Then they cut or pad the digits after it. The helpers differ in
' which separator they write out, whether they pad a short decimal part, and what they append when
' no separator is found.
Namespace Formatting
Partial Module AmountFormatter

    ''' <summary>
    ''' Runs in a fixed order: replace the target file, delete the file derived from
    ''' ReportExtraColumnG, call RunProcess, and then copy records only if ScanAlphaTags succeeds.
    ''' The copy loop switches between QuinaryPageCursor (read) and AlphaCursor (write), so each
    ''' read or write group first selects its cursor.
    ''' </summary>
    Sub RebuildRecordFile()

        Dim t1$, t2$, t3$, t4$, t5$, t9$
        Dim n, riga As Integer
        Dim ult_prot$, DTAttoguida$, smatric$, targa$, stargacliente$, smodello$, smarca$, AA1$, oldFile$, targetFile$
        Dim sourceFile As String = SessionState.AppState.ReportQuantityColumn
        targetFile = SessionState.AppState.ReportExtraColumnG
        FileUtilities.FileReplacer.ReplaceFile(sourceFile, targetFile, Resources2.StringTable.GetString2(70))
        ' Drops the last four characters of ReportExtraColumnG and appends entry 177568, so
        ' "name.ext" becomes "name" followed by that entry.
        oldFile = Mid(SessionState.AppState.ReportExtraColumnG, 1, Len(SessionState.AppState.ReportExtraColumnG) - 4) & Resources2.StringTable.GetString2(177568)
        If System.IO.File.Exists(oldFile) Then Kill(oldFile)

        ' The upper bound of 9 gives indexes 0 to 9. Index 0 is never used; slot n holds the field
        ' whose name ends in digit n - 1.
        Dim NUM_P2(9) As String
        Dim NUM_P1(9) As String
        Dim COD_P(9) As String
        Dim DT_P1(9) As String
        Dim IND_P(9) As String

        Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonHelpText, False, False, False)

        ' When this returns False, no records are copied and CloseAll is not called.
        If Data.BatchRunner.ScanAlphaTags(Resources2.StringTable.GetString2(70), True) Then
            Data.BatchRunner.RunQuinaryOrderPass("", True)
            Call Apollo.ApolloAPI.sx_GoTop()
            Do While True
                ' The source cursor must be selected again on every pass, because the write step
                ' below leaves AlphaCursor selected.
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuinaryPageCursor)
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                smarca = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                smodello = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                stargacliente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                targa = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                smatric = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                ' Splits the first eight characters into 2-2-4 parts joined by entry 666. Source
                ' text "12345678" gives "12", entry 666, "34", entry 666, "5678".
                DTAttoguida$ = Mid(smodello, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(smodello, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(smodello, 5, 4)
                ult_prot$ = Mid(stargacliente, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(stargacliente, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(stargacliente, 5, 4)

                For n = 1 To 9
                    riga = n - 1
                    ' Str puts a leading space before non-negative numbers, so Trim is needed to
                    ' get field-name suffixes "0" to "8".
                    t9 = Resources2.StringTable.GetString2(134930) & Trim(Str(riga))
                    AA1 = Apollo.ApolloAPI.sx_GetString(t9)
                    ' Each slot field is a fixed layout: characters 1-7, 8-16, 17, 18-31 and 32,
                    ' for 32 characters in total.
                    NUM_P1(n) = Mid(AA1, 1, 7)
                    ' Val turns the text into a number, so leading zeros are lost. For example,
                    ' "000012345" becomes "12345".
                    DT_P1(n) = Trim(CStr(Val(NormalizeByLeadingChar(Mid(AA1, 8, 9)))))
                    COD_P(n) = Mid(AA1, 17, 1)
                    NUM_P2(n) = Mid(AA1, 18, 14)
                    IND_P(n) = Mid(AA1, 32, 1)
                Next

                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                Call Apollo.ApolloAPI.sx_AppendBlank()
                ' Reading characters 1-2, 4-5 and 7-10 skips one character after each of the first
                ' two parts. With a one-character separator this gives back the original eight
                ' characters.
                smodello = Mid(DTAttoguida$, 1, 2) & Mid(DTAttoguida$, 4, 2) & Mid(DTAttoguida$, 7, 4)
                stargacliente = Mid(ult_prot$, 1, 2) & Mid(ult_prot$, 4, 2) & Mid(ult_prot$, 7, 4)

                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(smatric))
                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(smarca))
                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(smodello))
                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stargacliente))
                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(targa))

                For n = 1 To 9
                    riga = n - 1
                    ' Each part is padded with spaces and then cut to its width, which rebuilds
                    ' the 32-character layout. For example, "12345" in the 9-wide date part
                    ' becomes "12345" followed by four spaces.
                    t1 = Mid(NUM_P1(n) & Space(7), 1, 7)
                    t2 = Mid(DT_P1(n) & Space(9), 1, 9)
                    t3 = Mid(COD_P(n) & Space(1), 1, 1)
                    t4 = Mid(NUM_P2(n) & Space(14), 1, 14)
                    t5 = Mid(IND_P(n) & Space(1), 1, 1)
                    t9 = Resources2.StringTable.GetString2(134930) & Trim(Str(riga))
                    Call Apollo.ApolloAPI.sx_Replace(t9, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(t1 & t2 & t3 & t4 & t5))
                Next

                ' Every appended record gets 0 in the field named by entry 134974.
                Call Apollo.ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(134974), 0)
                Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuinaryPageCursor)
                ' Moves to the next source record; the Eof check at the top of the loop ends the
                ' pass after the last one.
                Call Apollo.ApolloAPI.sx_Skip(1)

            Loop
            Call Apollo.ApolloAPI.sx_CloseAll()


        End If


    End Sub

    ''' <summary>
    ''' The caller's variable is trimmed in place. All entry 584 characters are removed, then each
    ''' entry 17202 becomes entry 584 before Val reads the number. Val stops at the first character
    ''' it cannot parse, and text with no leading number gives 0.
    ''' </summary>
    Function ParseDecimal(ByRef a As String) As Decimal
        Dim b As String = ""
        a = Trim(a)
        b = Replace(a, Resources2.StringTable.GetString2(584), "")
        b = Replace(b, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584))
        ParseDecimal = Val(b)
    End Function

    Function IntToText(ByVal a As Integer) As String
        ' Str puts a leading space before non-negative values, so Trim is needed; 42 becomes "42".
        Return Trim(Str(a))
    End Function

    Function ParseRoundedInt(ByVal a As String) As Integer
        ' CInt rounds Val's Double to the nearest even integer on ties, so "2.5" gives 2 and "3.5"
        ' gives 4. Text with no leading number gives 0, and values outside the Integer range throw
        ' OverflowException.
        Return CInt(Val(a))
    End Function

    Function ParseDecimalOrZero(ByVal a As String) As Decimal
        Dim b As String
        ' Only text that IsFormattedCode accepts is parsed; anything else gives 0. The argument is
        ' ByVal, so the caller's string is not changed.
        If AmountTools.AppHelpers.IsFormattedCode(a) Then
            a = Trim(a)
            b = Replace(a, Resources2.StringTable.GetString2(584), "")
            Return ParseDecimal(b)
        Else
            Return 0
        End If
    End Function

    Function RemoveGroupSeparator(ByRef a As String) As String
        Dim b As String
        ' The caller's variable is trimmed in place. Every entry 17202 occurrence is removed, not
        ' only the first.
        a = Trim(a)
        b = Replace(a, Resources2.StringTable.GetString2(17202), "")
        Return Trim(b)
    End Function

    Function RemoveDecimalSeparator(ByRef a As String) As String
        Dim b As String
        ' The caller's variable is trimmed in place. Every entry 584 occurrence is removed.
        a = Trim(a)
        b = Replace(a, Resources2.StringTable.GetString2(584), "")
        Return Trim(b)
    End Function

    ''' <summary>
    ''' Keeps only the rightmost separator of either kind and always writes it as entry 17202;
    ''' earlier separators are dropped. With S for entry 584 and G for entry 17202, "1G234S56"
    ''' becomes "1234G56". The caller's variable is trimmed in place.
    ''' </summary>
    Public Function CollapseSeparators(ByRef a As String) As String
        Dim n, b, pp As Integer, nn As String
        Dim c As String
        a = Trim(a)
        c = a
        ' The result is built by adding characters in front of a block of spaces; the final Trim
        ' removes that block.
        nn = Space(Len(c))
        pp = 0
        b = 1
        For n = Len(c) To 1 Step -1
            If Mid$(a, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(a, n, 1) = Resources2.StringTable.GetString2(17202) Then
                If Mid$(a, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(a, n, 1) = Resources2.StringTable.GetString2(17202) Then
                    If pp = 0 Then
                        nn = Resources2.StringTable.GetString2(17202) & nn
                        b = b + 1
                        pp = 1
                    End If
                End If
            Else
                nn = Mid$(a, n, 1) & nn
                b = b + 1
            End If

        Next
        Return Trim(nn)
    End Function

    Function NormalizeDecimalText(ByRef a As String) As String
        Dim n, b, pp As Integer, nn As String
        Dim c As String
        Dim d As String
        c = Trim(a)
        ' A leading entry 584 gets entry 1580 put in front of it before the scan. The rightmost
        ' separator of either kind is then written as entry 584, and the others are dropped.
        If c.StartsWith(Resources2.StringTable.GetString2(584)) Then
            c = Resources2.StringTable.GetString2(1580) & c
        End If
        d = c
        nn = Space(Len(d))
        pp = 0
        b = 1
        For n = Len(d) To 1 Step -1
            If Mid$(c, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(c, n, 1) = Resources2.StringTable.GetString2(17202) Then
                If pp = 0 Then
                    nn = Resources2.StringTable.GetString2(584) & nn
                    b = b + 1
                    pp = 1
                End If
            Else
                nn = Mid$(c, n, 1) & nn
                b = b + 1
            End If

        Next
        Return Trim(nn)
    End Function

    ''' <summary>
    ''' Keeps at most c characters after the rightmost separator and does not pad. With c = 2,
    ''' "3S14159" becomes "3S14". With c = 0 the result ends with the separator itself.
    ''' </summary>
    Function FormatFixedDecimals(ByRef a As Double, ByVal c As Integer) As String
        Dim b, n, pp As Integer, nn As String
        Dim d As String
        Dim t As String
        d = Trim(CStr(a))
        t = d
        nn = Space(Len(t))
        pp = 0
        b = 1
        For n = Len(t) To 1 Step -1
            If Mid$(d, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(d, n, 1) = Resources2.StringTable.GetString2(17202) Then
                If pp = 0 Then
                    nn = Resources2.StringTable.GetString2(584) & nn
                    b = b + 1
                    pp = 1
                End If
            Else
                nn = Mid$(d, n, 1) & nn
                b = b + 1
            End If

        Next
        If pp = 1 Then
            Dim y As String
            y = Trim(nn)
            ' Searching the untrimmed text gives the same position as searching the trimmed text,
            ' because the padding spaces come only after the characters.
            nn = Mid(y, 1, InStr(1, nn, Resources2.StringTable.GetString2(584), CompareMethod.Text) + c)
            Return Trim(nn)
        Else
            Dim v As String
            v = ""
            ' When no separator is present, entry 584 is appended, followed by c copies of entry
            ' 1580.
            For n = 1 To c
                v = v & Resources2.StringTable.GetString2(1580)
            Next
            Return Trim(nn) & Resources2.StringTable.GetString2(584) & v
        End If


    End Function

    ''' <summary>
    ''' Unlike FormatFixedDecimals, this pads a short decimal part up to b places and removes the
    ''' separator when b = 0.
    ''' </summary>
    Public Function FormatDecimalPlaces(ByRef a As Double, Optional b As Integer = 2) As String
        Dim n, o, riga As Integer, t As String, t1 As String
        Dim t2 As String
        Dim t3 As String
        t2 = Trim(CStr(a))
        t3 = t2
        t1 = Space(Len(t3))
        riga = 0
        o = 1
        For n = Len(t3) To 1 Step -1
            If Mid$(t2, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(t2, n, 1) = Resources2.StringTable.GetString2(17202) Then
                If riga = 0 Then
                    t1 = Resources2.StringTable.GetString2(584) & t1
                    o = o + 1
                    riga = 1
                End If
            Else
                t1 = Mid$(t2, n, 1) & t1
                o = o + 1
            End If

        Next
        t = Trim(t1)
        If riga = 1 Then
            If b = 0 Then
                t1 = Mid(t, 1, InStr(1, t, Resources2.StringTable.GetString2(584), CompareMethod.Text) - 1)
            Else
                Dim nn As Integer
                ' nn is the number of characters after the separator. With b = 2, "7S5" has nn =
                ' 1, gets one entry 1580 added, and is then cut to four characters.
                nn = t.Length - InStr(1, t, Resources2.StringTable.GetString2(584), CompareMethod.Text)
                If nn >= 0 And nn < b Then
                    t = t & StrDup(b - nn, Resources2.StringTable.GetString2(1580))
                End If
                t1 = Mid(t, 1, InStr(1, t, Resources2.StringTable.GetString2(584), CompareMethod.Text) + b)
            End If
            FormatDecimalPlaces = Trim(t1)
        Else
            ' When there is no separator, b = 0 gets no suffix, and b = 1, 3, 4 and 5 each get
            ' their own suffix. Any other b gets the entry 1480 suffix.
            FormatDecimalPlaces = t & Resources2.StringTable.GetString2(1480)
            If b = 0 Then
                FormatDecimalPlaces = t
            End If
            If b = 1 Then
                FormatDecimalPlaces = t & Resources2.StringTable.GetString2(584) & Resources2.StringTable.GetString2(1580)
            End If
            If b = 3 Then
                FormatDecimalPlaces = t & Resources2.StringTable.GetString2(1498)
            End If
            If b = 4 Then
                FormatDecimalPlaces = t & Resources2.StringTable.GetString2(1518)
            End If
            If b = 5 Then
                FormatDecimalPlaces = t & Resources2.StringTable.GetString2(1540)
            End If
        End If
    End Function

    ''' <summary>
    ''' Decimal and Double values go through Str. Strings are used as they are; any other value also
    ''' goes through Str.
    ''' </summary>
    Function FormatTwoDecimals(ByVal a As Object) As String
        Dim b$
        b = ""
        If TypeOf (a) Is Decimal OrElse TypeOf (a) Is Double Then
            b = Str(a)
        Else
            If TypeOf (a) Is String Then
                b = CStr(a)
            Else
                b = Str(a)
            End If
        End If
        Dim n, b1, pp As Integer, nn As String
        Dim c As String
        Dim d As String
        c = Trim(b)
        ' Empty input is treated as entry 1580.
        If Len(c) = 0 Then
            c = Resources2.StringTable.GetString2(1580)
        End If
        d = c
        nn = Space(Len(d))
        pp = 0
        b1 = 1
        For n = Len(d) To 1 Step -1
            If Mid$(c, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(c, n, 1) = Resources2.StringTable.GetString2(17202) Then
                ' Entry 17202 characters are dropped entirely; only the rightmost entry 584 is
                ' kept.
                If Mid$(c, n, 1) = Resources2.StringTable.GetString2(584) Then
                    If pp = 0 Then
                        nn = Resources2.StringTable.GetString2(584) & nn
                        b1 = b1 + 1
                        pp = 1
                    End If
                End If
            Else
                nn = Mid$(c, n, 1) & nn
                b1 = b1 + 1
            End If

        Next
        Dim y As String
        If pp = 1 Then
            y = Trim(nn)
            ' Keeps at most two characters after the separator.
            nn = Mid(y, 1, InStr(1, nn, Resources2.StringTable.GetString2(584), CompareMethod.Text) + 2)
            Dim h As Integer = InStr(nn, Resources2.StringTable.GetString2(584), CompareMethod.Binary)
            ' If exactly one digit follows the separator, one entry 1580 is added. For example,
            ' "12S5" gets a second decimal character. When nothing follows the separator, nothing
            ' is added.
            If h = Len(nn) - 1 Then
                nn = nn & Resources2.StringTable.GetString2(1580)
            End If
            FormatTwoDecimals = Trim(nn)
        Else
            ' Text with no entry 584 gets the entry 1480 suffix.
            FormatTwoDecimals = Trim(nn) & Resources2.StringTable.GetString2(1480)
        End If

    End Function

    Function FormatAmountText(ByVal a As Object, Optional ByVal b As Int16 = 2) As String
        Dim n, b1, pp As Integer, nn As String
        Dim c As String
        Dim amount As Decimal = 0.0
        If a.GetType() = GetType(String) Then
            ' For string input, entry 17202 characters are removed before Val. Any other value
            ' must convert with CDec.
            amount = Val(a.Replace(Resources2.StringTable.GetString2(17202), ""))
        Else
            amount = CDec(a)
        End If
        c = Trim(Str(amount))
        If Len(c) = 0 Then
            c = Resources2.StringTable.GetString2(1580)
        End If
        Dim e As String
        e = c
        nn = Space(Len(e))
        pp = 0
        b1 = 1
        For n = Len(e) To 1 Step -1
            If Mid$(c, n, 1) = Resources2.StringTable.GetString2(584) Or Mid$(c, n, 1) = Resources2.StringTable.GetString2(17202) Then
                If Mid$(c, n, 1) = Resources2.StringTable.GetString2(584) Then
                    If pp = 0 Then
                        nn = Resources2.StringTable.GetString2(584) & nn
                        b1 = b1 + 1
                        pp = 1
                    End If
                End If
            Else
                nn = Mid$(c, n, 1) & nn
                b1 = b1 + 1
            End If

        Next
        Dim y As String
        If pp = 1 Then
            y = Trim(nn)
            ' Cuts to b characters after the separator and does not pad, so "1S5" stays "1S5" when
            ' b = 2.
            nn = Mid(y, 1, InStr(1, nn, Resources2.StringTable.GetString2(584), CompareMethod.Text) + b)
            nn = Trim(nn)
        Else
            nn = Trim(nn) & Resources2.StringTable.GetString2(1480)
        End If
        ' With b = 0, everything from the first entry 584 onward is removed. "12S3" is first cut
        ' to "12S" and then becomes "12".
        If b = 0 Then
            Dim index As Integer = InStr(nn, Resources2.StringTable.GetString2(584), CompareMethod.Binary)
            If index > 0 Then
                nn = nn.Substring(0, index - 1)
            End If
        End If
        Return nn
    End Function

End Module
End Namespace
