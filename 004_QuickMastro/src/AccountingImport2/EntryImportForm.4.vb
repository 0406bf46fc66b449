' Cleans up imported entry text and matches it to cause codes inside a grid-driven import form.
' ExtractCause rewrites a description by finding the first known pattern and replacing everything
' from that point with a table string. LookupEntry passes both the raw text and that rewritten
' form, token by token, to Apollo seeks, and returns two fields of the matched record through
' ByRef arguments. EditCausaliRow lets the user pick a code for one flexCausali row through
' AccountLookupForm, passing values in and out through SessionState.AppState. SyncCausaliCells
' then copies those chosen codes into FlexEC rows whose code cell is still blank.
Imports Resources2

Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Tries four tiers of substring patterns in order, and tries each tier only when the earlier
    ''' tiers produced nothing; it returns "" when no pattern in any tier is found. Within a tier,
    ''' the first pattern in the chain that occurs anywhere wins, even if a later pattern sits
    ''' earlier in the text, and its position decides where the input is cut.
    ''' </summary>
    Private Function ExtractCause(ByVal tempo_PRIMA20 As String) As String
        Dim pos As Integer
        Dim Sostituzione As String
        Dim tempo_PRIMA20_caso2 As String

        ExtractCause = ""
        Sostituzione = ""

        ' InStr runs on the upper-cased input with binary comparison, so a pattern matches only in
        ' the exact form stored in the table. pos holds the 1-based position from the last search
        ' tried, which is 0 when the whole chain misses.
        pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545552), CompareMethod.Binary)
        If pos > 0 Then
            Sostituzione = StringTable.GetString2(155304)
        Else
            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545624), CompareMethod.Binary)
            If pos > 0 Then
                Sostituzione = StringTable.GetString2(155304)
            Else
                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545694), CompareMethod.Binary)
                If pos > 0 Then
                    Sostituzione = StringTable.GetString2(545712)
                Else
                    pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545724), CompareMethod.Binary)
                    If pos > 0 Then
                        Sostituzione = StringTable.GetString2(545712)
                    Else
                        pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(155290), CompareMethod.Binary)
                        If pos > 0 Then
                            Sostituzione = StringTable.GetString2(155304)
                        Else
                            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545742), CompareMethod.Binary)
                            If pos > 0 Then
                                Sostituzione = StringTable.GetString2(155304)
                            Else
                                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545774), CompareMethod.Binary)
                                If pos > 0 Then
                                    Sostituzione = StringTable.GetString2(155304)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If pos > 0 Then
            ' The text before the match is kept and trimmed, then separator 480 and the
            ' replacement are appended; everything from the match onward is dropped. For example,
            ' a match at pos 8 keeps characters 1 to 7, while a match at pos 1 gives Mid(...,1,0),
            ' an empty prefix, so the result starts with the separator.
            ExtractCause = Trim(Mid(tempo_PRIMA20, 1, pos - 1)) & StringTable.GetString2(480) & Sostituzione
        End If

        'rimuovi altri eventuali casi particolari
        If ExtractCause = "" Then
            ' Second tier: every pattern here maps to the same replacement, so the patterns differ
            ' only in where they cut the text.
            Dim sostituzione_caso1 As String = ""

            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545808), CompareMethod.Binary)
            If pos > 0 Then
                sostituzione_caso1 = StringTable.GetString2(352180)
            Else
                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545866), CompareMethod.Binary)
                If pos > 0 Then
                    sostituzione_caso1 = StringTable.GetString2(352180)
                Else
                    pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545922), CompareMethod.Binary)
                    If pos > 0 Then
                        sostituzione_caso1 = StringTable.GetString2(352180)
                    Else
                        pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(352222), CompareMethod.Binary)
                        If pos > 0 Then
                            sostituzione_caso1 = StringTable.GetString2(352180)
                        Else
                            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545936), CompareMethod.Binary)
                            If pos > 0 Then
                                sostituzione_caso1 = StringTable.GetString2(352180)
                            End If
                        End If
                    End If
                End If
            End If

            If pos > 0 Then
                ExtractCause = Trim(Mid(tempo_PRIMA20, 1, pos - 1)) & StringTable.GetString2(480) & sostituzione_caso1
            End If
        End If

        If ExtractCause = "" Then
            tempo_PRIMA20_caso2 = ""

            ' Third tier, built the same way as the second, with its own shared replacement.
            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545968), CompareMethod.Binary)
            If pos > 0 Then
                tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
            Else
                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546046), CompareMethod.Binary)
                If pos > 0 Then
                    tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
                Else
                    pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546112), CompareMethod.Binary)
                    If pos > 0 Then
                        tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
                    Else
                        pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546126), CompareMethod.Binary)
                        If pos > 0 Then
                            tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
                        Else
                            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546142), CompareMethod.Binary)
                            If pos > 0 Then
                                tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
                            Else
                                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546174), CompareMethod.Binary)
                                If pos > 0 Then
                                    tempo_PRIMA20_caso2 = StringTable.GetString2(546036)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            If pos > 0 Then
                ExtractCause = Trim(Mid(tempo_PRIMA20, 1, pos - 1)) & StringTable.GetString2(480) & tempo_PRIMA20_caso2
            End If
        End If

        If ExtractCause = "" Then
            tempo_PRIMA20_caso2 = ""

            ' The last tier searches for the strings that earlier tiers use as replacements
            ' (545712, 352180, 546036, 155304) and swaps each one for a different table string, so
            ' text that already contains one of those forms is still cut and rewritten.
            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(545712), CompareMethod.Binary)
            If pos > 0 Then
                tempo_PRIMA20_caso2 = StringTable.GetString2(545724)
            Else
                pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(352180), CompareMethod.Binary)
                If pos > 0 Then
                    tempo_PRIMA20_caso2 = StringTable.GetString2(155338)
                Else
                    pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(546036), CompareMethod.Binary)
                    If pos > 0 Then
                        tempo_PRIMA20_caso2 = StringTable.GetString2(546208)
                    Else
                        pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(155314), CompareMethod.Binary)
                        If pos > 0 Then
                            tempo_PRIMA20_caso2 = StringTable.GetString2(155324)
                        Else
                            pos = InStr(1, UCase(tempo_PRIMA20), StringTable.GetString2(155304), CompareMethod.Binary)
                            If pos > 0 Then
                                tempo_PRIMA20_caso2 = StringTable.GetString2(155290)
                            End If
                        End If
                    End If
                End If
            End If

            If pos > 0 Then
                ExtractCause = Trim(Mid(tempo_PRIMA20, 1, pos - 1)) & StringTable.GetString2(480) & tempo_PRIMA20_caso2
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns, through t_Rilievo_R20 and t_Nota2, fields of the record whose key matches a
    ''' rotation of the input's tokens. The Do loop makes at most three passes: first the input
    ''' split on 480; then, if ExtractCause gave a result, that result split on 17202; then, only if
    ''' nothing has been found and the input contains 17202, the input split on that separator.
    ''' </summary>
    Private Sub LookupEntry(ByVal tempo_PRIMA20 As String, ByVal lavor20 As Decimal, ByRef t_Rilievo_R20 As String, ByRef t_Nota2 As String)
        Dim cod As String
        Dim tArr() As String
        Dim i As Integer, k As Integer
        Dim tempo, tempo_Min, tempo_Mag, tempo_Max, t_Periodo, t_Testo As String

        cod = ExtractCause(tempo_PRIMA20)

        ' Cleared first so that a caller's earlier values never survive when no pass finds a
        ' match.
        t_Rilievo_R20 = ""
        t_Nota2 = ""

        Dim temp0 As String
        Dim sItemFinito As Boolean

        temp0 = ""
        tArr = Split(tempo_PRIMA20, StringTable.GetString2(480), -1, CompareMethod.Binary)
        sItemFinito = False
        Do
            ' Each k builds one rotation: tokens k to the end, then tokens 0 to k-1, each trimmed
            ' and followed by separator 480. With tokens A, B, C this tries A,B,C, then B,C,A,
            ' then C,A,B, and stops at the first rotation the seek accepts.
            For k = 0 To UBound(tArr)

                temp0 = ""
                For i = k To UBound(tArr)
                    temp0 = temp0 & Trim(tArr(i)) & StringTable.GetString2(480)
                Next i
                If k > 0 Then
                    For i = 0 To k - 1
                        temp0 = temp0 & Trim(tArr(i)) & StringTable.GetString2(480)
                    Next i
                End If

                ' Trim removes only outer spaces, so the separator appended after the last token
                ' stays part of the key unless it is itself a space.
                temp0 = Trim(temp0)
                ' A non-zero result from sx_Seek counts as a hit. The area is then selected before
                ' the named fields are read, and Exit For keeps that record instead of trying
                ' later rotations.
                If Apollo.ApolloAPI.sx_Seek(temp0) <> 0 Then

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                    t_Rilievo_R20 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                    t_Nota2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    tempo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                    tempo_Max = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127554))
                    tempo_Mag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127564))
                    tempo_Min = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127574))
                    t_Periodo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127584))
                    t_Testo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127542))

                    Exit For
                End If
            Next k

            ' When ExtractCause produced text, the next pass uses its tokens instead, and cod is
            ' cleared so it is used only once. This pass runs even if pass 1 already matched: a
            ' hit here replaces the earlier outputs, while a miss leaves them in place.
            If cod <> "" Then
                tArr = Split(cod, StringTable.GetString2(17202), -1, CompareMethod.Binary)
                cod = ""
            Else
                ' The fallback pass runs at most once, because sItemFinito is set when it starts.
                ' The loop exits when a result exists, when the fallback has already been used, or
                ' when the input has no 17202 separator.
                If t_Rilievo_R20 = "" And sItemFinito = False And cod = "" Then
                    If InStr(1, tempo_PRIMA20, StringTable.GetString2(17202), CompareMethod.Binary) > 0 Then
                        tArr = Split(tempo_PRIMA20, StringTable.GetString2(17202), -1, CompareMethod.Binary)
                        sItemFinito = True
                    Else
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            End If

        Loop
    End Sub
    ''' <summary>
    ''' Lets the user choose a code for row Riga of flexCausali, starting from the text in column 3,
    ''' and writes the chosen code and description into columns 3 and 4.
    ''' </summary>
    Private Sub EditCausaliRow(ByVal Riga As Short)
        Dim des As String
        Dim frmEV As AccountLookup.AccountLookupForm
        des = flexCausali.TextMatrix(Riga, 3)
        ' Each occurrence of table string 1308 in the stored text is replaced by separator 480
        ' before the text is handed to the lookup.
        des = Replace(des, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)

        frmEV = New AccountLookup.AccountLookupForm()
        ' The starting code, a marker description and the lookup parameters are written to
        ' SessionState.AppState before the form is used. The result is read back from the same
        ' fields after the form is disposed.
        SessionState.AppState.CurrentCode = des
        SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
        SessionState.AppState.LookupEnabled = True
        SessionState.AppState.LookupParam1 = StringTable.GetString2(16796)
        SessionState.AppState.LookupParam2 = StringTable.GetString2(16802)
        SessionState.AppState.LookupParam3 = StringTable.GetString2(46092)
        SessionState.AppState.LookupParam4 = StringTable.GetString2(44972)
        SessionState.AppState.LookupParam5 = StringTable.GetString2(45954)
        SessionState.AppState.LookupParam6 = StringTable.GetString2(46104)
        SessionState.AppState.LookupParam7 = StringTable.GetString2(46098)
        SessionState.AppState.LookupParam8 = StringTable.GetString2(45960)

        frmEV.ActionCode = ""
        ' The dialog is shown only when LookupItemCode returns "" and CurrentDescription still
        ' equals the marker set above; otherwise whatever that call left in AppState is taken as
        ' the result.
        If frmEV.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then
                frmEV.ShowDialog(Me)
            End If
        End If
        ' Close and Dispose run on every path, including when the dialog was never shown.
        frmEV.Close()
        frmEV.Dispose()
        ' Key code 27 is Escape. In that case the row's code and description are both reset to
        ' string 480 instead of taking the values from AppState.
        If SessionState.AppState.LastKeyCode = 27 Then
            flexCausali.TextMatrix(Riga, 3) = StringTable.GetString2(480)
            flexCausali.TextMatrix(Riga, 4) = StringTable.GetString2(480)
        Else
            flexCausali.TextMatrix(Riga, 3) = SessionState.AppState.CurrentCode
            flexCausali.TextMatrix(Riga, 4) = SessionState.AppState.CurrentDescription
        End If
    End Sub
    ''' <summary>
    ''' Fills code and description columns 12 and 13 of each FlexEC row whose column 12 is blank. It
    ''' uses the flexCausali row that matches the cause text in that row's column 4, and leaves rows
    ''' that already have a code untouched.
    ''' </summary>
    Private Sub SyncCausaliCells()
        Dim des As String
        Dim codCausale As String
        Dim j As Integer
        Dim x As Integer
        Dim Causale As String
        Dim Infoaus As String

        For x = 0 To FlexEC.RowCount - 1
            Infoaus = Trim(FlexEC.TextMatrix(x, 12))
            Causale = Trim(FlexEC.TextMatrix(x, 4))
            If Infoaus = "" Then
                With flexCausali
                    ' Only a found row index above 0 is used. A cause that is not found, or an
                    ' empty code in column 3, leaves the FlexEC row blank so that a later call can
                    ' still fill it.
                    j = .FindRow(Causale, -1, 0, False, False)
                    If j > 0 Then
                        codCausale = Trim(.TextMatrix(j, 3))
                        des = Trim(.TextMatrix(j, 4))
                        If codCausale <> "" Then
                            FlexEC.TextMatrix(x, 12) = codCausale
                            FlexEC.TextMatrix(x, 13) = des
                            ' Only cell 12 is recoloured with _debitColor; column 13 keeps its
                            ' current background.
                            FlexEC.CellBack(x, 12, x, 12) = _debitColor
                        End If
                    End If
                End With
            End If
        Next x
    End Sub
End Class
End Namespace
