' Builds the account-filter view from several database tables opened through BatchRunner and read
' through ApolloAPI's sx_ calls. It first fills comboMastro from one table, then resolves
' AppState.CurrentCode to a starting key, and then reads up to 50 qualifying rows from the
' tertiary table into FlexConti, joining bank details from ThirdCursor2. Filtering depends on the
' MastroFilter1–8 prefixes, CreatedByText, chkSaldi and txtFiltroDescrizione. Several work areas
' are open at once, so sx_Select must come before every read, seek or skip, and each table must be
' opened before it is selected and closed afterwards. The results come back through AppState
' fields, the grid rows, _cachedValue, SortMode and AtEndReached.
Imports Apollo
Imports Data
Imports Resources2
Imports SessionState

Namespace AccountFilterForms
Partial Friend Class AccountFilterForm
    Inherits Form

    ''' <summary>
    ''' The mode argument is only compared with StringTable entry 16796. When it matches, the row
    ''' list is always reloaded and the scan starts from the top of the table. Any other value,
    ''' including the default "0", lets a successful direct lookup of a 7-character code skip the
    ''' list reload.
    ''' </summary>
    Private Sub LoadAccounts(Optional ByVal mode As String = "0")


        Dim i As Integer
        Dim RecVis As Integer
        Dim Conto As String
        Dim tipoFiltro As String
        Dim Conto1 As String
        Dim Segnala As Boolean
        Dim trv As Integer
        Dim uno As Integer
        Dim RicercaBancaStart As String
        Dim TipoPrimo As String
        Dim Costi As String
        Dim Attivita As String
        Dim Passivita As String
        Dim ConOldDescr As String
        Dim Descrizione As String
        Dim NumBanca As String
        Dim BancaStart As String
        Dim BancaUltima As String
        Dim ChiusurePrecedentiOld As String
        Dim AperturePrecedentiOld As String
        Dim ChiusureOld As String
        Dim ApertureOld As String
        Dim ConOldFlex As String
        Dim ContoPulito As String
        Dim BancaOld As String
        Dim Ricerca As String
        Dim CodMastro As String
        Dim TipoMastro As String
        Dim Descr As String
        Dim ConOld As String
        Dim Saldo As Decimal
        Dim Saldoz As Boolean
        Dim Save As Short
        Dim Mancante As Boolean

        ' With ShowAllAccounts False, the combo holds only entries that pass the MastroFilter
        ' prefixes and the CreatedByText rule. Otherwise it gets a header item followed by every
        ' record, without filtering.
        If AppState.ShowAllAccounts = False Then
            comboMastro.Items.Clear()
            If BatchRunner.OpenReportOutputTextTable("", True) = True Then
                ApolloAPI.sx_GoTop()
                Do While ApolloAPI.sx_Eof = 0
                    ConOld = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                    Descr = ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
                    TipoMastro = ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                    ' Each filter is a prefix test: the filter is compared with the same number of
                    ' leading characters of ConOld. For example, a 2-character filter is checked
                    ' against the first 2 characters. An empty filter compares "" with "", so it
                    ' matches every code.
                    If AppState.MastroFilter1 = Mid$(ConOld, 1, Len(AppState.MastroFilter1)) _
                        Or AppState.MastroFilter2 = Mid$(ConOld, 1, Len(AppState.MastroFilter2)) _
                        Or AppState.MastroFilter3 = Mid$(ConOld, 1, Len(AppState.MastroFilter3)) _
                        Or AppState.MastroFilter4 = Mid$(ConOld, 1, Len(AppState.MastroFilter4)) _
                        Or AppState.MastroFilter5 = Mid$(ConOld, 1, Len(AppState.MastroFilter5)) _
                        Or AppState.MastroFilter6 = Mid$(ConOld, 1, Len(AppState.MastroFilter6)) _
                        Or AppState.MastroFilter7 = Mid$(ConOld, 1, Len(AppState.MastroFilter7)) _
                        Or AppState.MastroFilter8 = Mid$(ConOld, 1, Len(AppState.MastroFilter8)) Then
                        ' And binds tighter than Or, so this reads as ((CreatedByText is entry 330
                        ' or 58) And it equals TipoMastro) Or CreatedByText is empty. An empty
                        ' CreatedByText therefore admits every prefix-matching record.
                        If (CreatedByText = StringTable.GetString2(330) Or CreatedByText = StringTable.GetString2(58)) And CreatedByText = TipoMastro Or CreatedByText = "" Then
                            ' The description is padded with 30 spaces and then cut to 30
                            ' characters, which keeps the type column aligned. A 5-character
                            ' description gets 25 trailing spaces, and a 40-character one is cut
                            ' to its first 30 characters.
                            comboMastro.Items.Add((ConOld & Space(2) & Mid$(Descr & Space(30), 1, 30) & Space(2) & TipoMastro))
                        End If
                    End If


                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Close()
            End If
            If comboMastro.Items.Count > 0 Then
                comboMastro.SelectedIndex = 0
            End If
        Else
            ' In this branch the header item is added before the loop, so setting SelectedIndex to
            ' 0 below cannot fail even when the table does not open.
            CheckAttivita.Visible = True
            CheckCosti.Visible = True
            CheckPassivita.Visible = True
            CheckRicavi.Visible = True
            comboMastro.Items.Clear()
            comboMastro.Items.Add(StringTable.GetString2(36966) & Space(2) & StringTable.GetString2(79002) & Space(2) & StringTable.GetString2(480))
            If BatchRunner.OpenReportOutputTextTable("", True) = True Then
                ApolloAPI.sx_GoTop()
                Do While ApolloAPI.sx_Eof = 0
                    CodMastro = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                    Descr = ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
                    TipoMastro = ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                    comboMastro.Items.Add((CodMastro & Space(2) & Mid$(Descr & Space(30), 1, 30) & Space(2) & TipoMastro))
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Close()
            End If
            comboMastro.SelectedIndex = 0
        End If

        IsNavigating = True
        InitializeFlexGrid()
        AppState.CurrentDescription = StringTable.GetString2(30560)

        ' ShowAllAccounts is set only after the combo has been filled. It therefore affects the
        ' filters later in this call and the combo on the next call, and nothing here sets it back
        ' to False.
        If CreatedByText = StringTable.GetString2(330) Or CreatedByText = StringTable.GetString2(58) _
            Or CreatedByText = StringTable.GetString2(61580) Or CreatedByText = StringTable.GetString2(602974) Or CreatedByText = StringTable.GetString2(505516) Then
            AppState.ShowAllAccounts = True
        End If

        Conto = Trim(AppState.CurrentCode)
        Conto1 = Space(20)
        Dim Trovato As Boolean
        Segnala = False
        ' A code that starts with the StringTable entry 584 character is a search request. The
        ' rest of the code is looked up by prefix, and Segnala records that this path was taken.
        If Len(Conto) > 0 And Mid$(Conto, 1, 1) = StringTable.GetString2(584) Then
            Segnala = True
            ' This takes everything after the first character. For example, a 5-character Conto
            ' gives characters 2 to 5.
            tipoFiltro = Mid$(Conto & Space(20), 2, Len(Conto) - 1)

            If BatchRunner.RunOrderedPageBatch("", True) = True Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                ApolloAPI.sx_SetSoftSeek(True)
                AppState.CurrentCode = ""
                ' Prefixes are tried from longest to shortest, and the first hit ends the loop. If
                ' the remainder is "ABC", the seeks are "ABC", then "AB", then "A". CurrentCode
                ' was cleared just before, so it stays empty when no prefix is found.
                For i = Len(tipoFiltro) To 1 Step -1
                    Ricerca = Mid$(tipoFiltro, 1, i)
                    If ApolloAPI.sx_Seek(Ricerca) <> 0 Then
                        AppState.CurrentCode = ApolloAPI.sx_GetString(StringTable.GetString2(103644)).Trim
                        Conto1 = ApolloAPI.sx_GetString(StringTable.GetString2(31592)).Trim
                        Exit For
                    End If
                Next
                ApolloAPI.sx_SetSoftSeek(0)
                ApolloAPI.sx_Close()
            End If
            ' Entry 480 is appended whether or not a match was found, so a failed search leaves
            ' CurrentCode equal to that string alone.
            AppState.CurrentCode = AppState.CurrentCode & StringTable.GetString2(480)
        End If
        Saldoz = False
        BancaOld = ""
        If BatchRunner.OpenReportTertiaryTable("", True) = True Then
            ContoPulito = Trim(AppState.CurrentCode)
            ' The code must be a positive number written exactly as Val renders it. "0123" fails
            ' because Val gives 123, and "12A" fails because Val gives 12. Search requests
            ' (Segnala) never take this path.
            If Val(AppState.CurrentCode) > 0 And ContoPulito = CStr(Val(ContoPulito)) And Not Segnala Then
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Seek(AppState.CurrentCode)
                ' The direct lookup is used only for a 7-character code that the seek actually
                ' found. Any other case falls through to Trovato = True, which reloads the list.
                If Len(Trim$(AppState.CurrentCode)) = 7 And ApolloAPI.sx_Found Then
                    ConOld = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                    ConOldFlex = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                    ApertureOld = ApolloAPI.sx_GetString(StringTable.GetString2(127554))
                    ChiusureOld = ApolloAPI.sx_GetString(StringTable.GetString2(127564))
                    AperturePrecedentiOld = ApolloAPI.sx_GetString(StringTable.GetString2(127574))
                    ChiusurePrecedentiOld = ApolloAPI.sx_GetString(StringTable.GetString2(127584))

                    ' The balance is the two opening fields minus the two closing fields. For
                    ' example, 100 + 50 − (30 + 20) gives 100.
                    Saldo = CDec(Val(ApertureOld) + Val(AperturePrecedentiOld) - (Val(ChiusureOld) + Val(ChiusurePrecedentiOld)))
                    ' A zero balance hides the record only while chkSaldi is checked.
                    If Saldo = 0 And chkSaldi.CheckState = CheckState.Checked Then
                        Saldoz = False
                    Else
                        Saldoz = True
                    End If

                    ' Inside the parentheses this is (ShowAllAccounts And MastroFilter2 is not
                    ' entry 408) Or any prefix match. Saldoz must hold in either case.
                    If Saldoz And (AppState.ShowAllAccounts And AppState.MastroFilter2 <> StringTable.GetString2(408) _
                        Or AppState.MastroFilter1 = Mid$(ConOld, 1, Len(AppState.MastroFilter1)) _
                        Or AppState.MastroFilter2 = Mid$(ConOld, 1, Len(AppState.MastroFilter2)) _
                        Or AppState.MastroFilter3 = Mid$(ConOld, 1, Len(AppState.MastroFilter3)) _
                        Or AppState.MastroFilter4 = Mid$(ConOld, 1, Len(AppState.MastroFilter4)) _
                        Or AppState.MastroFilter5 = Mid$(ConOld, 1, Len(AppState.MastroFilter5)) _
                        Or AppState.MastroFilter6 = Mid$(ConOld, 1, Len(AppState.MastroFilter6)) _
                        Or AppState.MastroFilter7 = Mid$(ConOld, 1, Len(AppState.MastroFilter7)) _
                        Or AppState.MastroFilter8 = Mid$(ConOld, 1, Len(AppState.MastroFilter8))) Then
                        ' When CreatedByText is entry 330 or 58, the record's flex type must equal
                        ' it. Otherwise nothing is set and Trovato keeps its default False, so the
                        ' list is reloaded only in the special mode.
                        If (CreatedByText = StringTable.GetString2(330) Or CreatedByText = StringTable.GetString2(58)) And CreatedByText <> ConOldFlex Then
                        Else
                            Trovato = False
                            ' Here _cachedValue briefly holds this record number. The list branch
                            ' below overwrites it with 1.
                            _cachedValue = ApolloAPI.sx_RecNo
                            Dim mc4 As New QuickMastro.DateFormatter()
                            AppState.CurrentLot = mc4.Format(Saldo, StringTable.GetString2(127652))
                            AppState.CurrentDescription = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                            AppState.CurrentCode = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                            AppState.CurrentActivity = Str$(ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
                            AppState.CurrentBarcode = Str$(ApolloAPI.sx_GetDouble(StringTable.GetString2(127614)))
                            AppState.CurrentFlexType = ConOldFlex
                            If AppState.ShowAllAccounts And AppState.MastroFilter2 <> StringTable.GetString2(408) _
                                Or AppState.MastroFilter1 = Mid$(ConOld, 1, Len(AppState.MastroFilter1)) _
                                Or AppState.MastroFilter2 = Mid$(ConOld, 1, Len(AppState.MastroFilter2)) _
                                Or AppState.MastroFilter3 = Mid$(ConOld, 1, Len(AppState.MastroFilter3)) _
                                Or AppState.MastroFilter4 = Mid$(ConOld, 1, Len(AppState.MastroFilter4)) _
                                Or AppState.MastroFilter5 = Mid$(ConOld, 1, Len(AppState.MastroFilter5)) _
                                Or AppState.MastroFilter6 = Mid$(ConOld, 1, Len(AppState.MastroFilter6)) _
                                Or AppState.MastroFilter7 = Mid$(ConOld, 1, Len(AppState.MastroFilter7)) _
                                Or AppState.MastroFilter8 = Mid$(ConOld, 1, Len(AppState.MastroFilter8)) Then
                                ' Only flex types 58 and 330 have bank details.
                                ' RunOrderedPageBatch is called so that ThirdCursor2 can be
                                ' selected and sought by ConOld, and the cursor is closed straight
                                ' after.
                                If ConOldFlex = StringTable.GetString2(58) Or ConOldFlex = StringTable.GetString2(330) Then
                                    BatchRunner.RunOrderedPageBatch("", True)
                                    ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                    ApolloAPI.sx_Seek(ConOld)
                                    If ApolloAPI.sx_Found Then
                                        AppState.CurrentReference = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                                        BancaUltima = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                        BancaStart = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                                        NumBanca = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                                        AppState.CurrentUnit = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                                        AppState.CurrentBankStart = BancaStart
                                        AppState.CurrentVat = BancaUltima
                                    End If
                                    ApolloAPI.sx_Close()
                                End If
                            End If
                        End If
                    Else
                        ' A record that fails the balance or prefix filter is treated like a code
                        ' that was not found, and the list is reloaded.
                        Trovato = True
                    End If
                Else
                    Trovato = True
                End If
            Else
                ' SortMode picks the index tag used for the list scan. Search requests use the
                ' entry-30350 tag, and other codes are upper-cased and use the entry-30080 tag.
                If Segnala Then
                    SortMode = 1
                Else
                    AppState.CurrentCode = UCase$(Trim$(AppState.CurrentCode))
                    SortMode = 2
                End If
                Trovato = True
            End If
            If Trovato Or mode = StringTable.GetString2(16796) Then
                ' Save starts at the full key length, and the narrowing loop below shortens it one
                ' character at a time.
                Save = CShort(Len(AppState.CurrentCode))

                If BatchRunner.RunOrderedPageBatch("", True) = True Then

                    ConOld = Space(3)
                    RecVis = 1
                    _cachedValue = RecVis
                    ' In this mode the area is positioned by seek, or at the top when the seek
                    ' misses. The index order that SortMode would choose is not set on this path.
                    If mode = StringTable.GetString2(16796) Then
                        Mancante = False
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                        If Not ApolloAPI.sx_Seek(Trim(AppState.CurrentCode)) Then Mancante = True
                        If Mancante Then ApolloAPI.sx_GoTop()

                    Else
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        If SortMode = 2 Then
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                        Else
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                        End If

                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        ApolloAPI.sx_GoTop()
                    End If

                    ' Each pass truncates CurrentCode itself, so it keeps the prefix that was
                    ' found. If "ABC" is missing but "AB" exists, CurrentCode becomes "AB". In the
                    ' special mode the loop never exits early, so Save reaches 0 and the scan
                    ' starts from the top.
                    Do While Save >= 1
                        AppState.CurrentCode = Mid$(AppState.CurrentCode, 1, Save)
                        If ApolloAPI.sx_Seek(AppState.CurrentCode) And mode <> StringTable.GetString2(16796) Then Exit Do
                        Save = Save - 1
                    Loop
                    Descrizione = Trim$(txtFiltroDescrizione.Text)
                    ' When no prefix was found, the scan begins at the first record. By then
                    ' CurrentCode has been cut to its first character.
                    If Save = 0 Then ApolloAPI.sx_GoTop()
                    Dim elenco As New List(Of String)
                    Do While Not ApolloAPI.sx_Eof()
                        BancaOld = Space(10)

                        ' The bank lookup below selects ThirdCursor2, so the tertiary area and its
                        ' order are selected again on every row before its fields are read.
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        If SortMode = 2 Then
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                        Else
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                        End If

                        ConOld = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                        ConOldDescr = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                        ConOldFlex = ApolloAPI.sx_GetString(StringTable.GetString2(127542))
                        ApertureOld = ApolloAPI.sx_GetString(StringTable.GetString2(127554))
                        ChiusureOld = ApolloAPI.sx_GetString(StringTable.GetString2(127564))
                        AperturePrecedentiOld = ApolloAPI.sx_GetString(StringTable.GetString2(127574))
                        ChiusurePrecedentiOld = ApolloAPI.sx_GetString(StringTable.GetString2(127584))
                        ' Passivita reads the same field as ConOldFlex.
                        Passivita = ApolloAPI.sx_GetString(StringTable.GetString2(127542))

                        ' Str$ puts a leading space before non-negative numbers, so Attivita and
                        ' Costi carry that space into the row text.
                        Attivita = Str$(ApolloAPI.sx_GetDouble(StringTable.GetString2(127594)))
                        Costi = Str$(ApolloAPI.sx_GetDouble(StringTable.GetString2(127614)))
                        Saldo = CDec(Val(ApertureOld) + Val(AperturePrecedentiOld) - (Val(ChiusureOld) + Val(ChiusurePrecedentiOld)))
                        If Saldo = 0 And chkSaldi.CheckState = CheckState.Checked Then
                            Saldoz = False
                        Else
                            Saldoz = True
                        End If
                        Dim DescrizioneOk As Boolean
                        ' The description filter is a case-insensitive substring test because of
                        ' CompareMethod.Text. An empty filter accepts every row.
                        If Descrizione <> "" Then
                            If InStr(1, ConOldDescr, Descrizione, CompareMethod.Text) > 0 Then
                                DescrizioneOk = True
                            Else
                                DescrizioneOk = False
                            End If

                        Else
                            DescrizioneOk = True

                        End If

                        ' A row is collected only if its balance passes, its description is not
                        ' entry 127722, it matches the description filter and its code is not
                        ' blank.
                        If Saldoz And Trim$(ConOldDescr) <> Trim$(StringTable.GetString2(127722)) And DescrizioneOk And Trim$(ConOld) <> "" Then
                            BancaOld = ""
                            BancaUltima = ""
                            BancaStart = ""
                            NumBanca = ""
                            If AppState.ShowAllAccounts And AppState.MastroFilter2 <> StringTable.GetString2(408) _
                                Or AppState.MastroFilter1 = Mid$(ConOld, 1, Len(AppState.MastroFilter1)) _
                                Or AppState.MastroFilter2 = Mid$(ConOld, 1, Len(AppState.MastroFilter2)) _
                                Or AppState.MastroFilter3 = Mid$(ConOld, 1, Len(AppState.MastroFilter3)) _
                                Or AppState.MastroFilter4 = Mid$(ConOld, 1, Len(AppState.MastroFilter4)) _
                                Or AppState.MastroFilter5 = Mid$(ConOld, 1, Len(AppState.MastroFilter5)) _
                                Or AppState.MastroFilter6 = Mid$(ConOld, 1, Len(AppState.MastroFilter6)) _
                                Or AppState.MastroFilter7 = Mid$(ConOld, 1, Len(AppState.MastroFilter7)) _
                                Or AppState.MastroFilter8 = Mid$(ConOld, 1, Len(AppState.MastroFilter8)) Then
                                ' TipoPrimo is the first character of CreatedByText. The added
                                ' space makes an empty CreatedByText give " " rather than an
                                ' error.
                                TipoPrimo = Mid$(CreatedByText & Space(1), 1, 1)
                                If ConOldFlex = StringTable.GetString2(82) And (CreatedByText = StringTable.GetString2(505516) Or CreatedByText = StringTable.GetString2(602974)) Then TipoPrimo = StringTable.GetString2(82)
                                If (Mid$(CreatedByText & Space(1), 1, 1) = StringTable.GetString2(330) Or Mid$(CreatedByText & Space(1), 1, 1) = StringTable.GetString2(58)) And TipoPrimo <> ConOldFlex Then
                                Else
                                    RicercaBancaStart = ""
                                    ' ThirdCursor2 was opened by RunOrderedPageBatch at the start
                                    ' of this branch. A miss clears every bank field, so values
                                    ' from the previous row never leak into this one.
                                    If ConOldFlex = StringTable.GetString2(58) Or ConOldFlex = StringTable.GetString2(330) Then
                                        ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                        ApolloAPI.sx_Seek(ConOld)
                                        If ApolloAPI.sx_Found Then
                                            BancaOld = ApolloAPI.sx_GetString(StringTable.GetString2(31566))
                                            BancaUltima = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                            BancaStart = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                                            NumBanca = ApolloAPI.sx_GetString(StringTable.GetString2(94182))
                                            RicercaBancaStart = ApolloAPI.sx_GetString(StringTable.GetString2(127638)).Trim
                                        Else
                                            RicercaBancaStart = ""
                                            BancaOld = ""
                                            BancaUltima = ""
                                            BancaStart = ""
                                            NumBanca = ""
                                        End If
                                    End If
                                    Dim mc3 As New QuickMastro.DateFormatter()
                                    If Trim$(ConOldDescr) <> Trim$(StringTable.GetString2(127722)) Then
                                        Saldo = CDec(Val(ApertureOld) + Val(AperturePrecedentiOld) - (Val(ChiusureOld) + Val(ChiusurePrecedentiOld)))
                                        ' The same entry-11550 separator comes before each of the
                                        ' eleven values, so the row text begins with a separator.
                                        ' The column order is: code, description, formatted
                                        ' balance, BancaStart, BancaOld, Passivita, Attivita,
                                        ' Costi, NumBanca, BancaUltima, RicercaBancaStart.
                                        Dim AggInc As String = StringTable.GetString2(11550) & ConOld & StringTable.GetString2(11550) & ConOldDescr & StringTable.GetString2(11550) & mc3.Format(Saldo, StringTable.GetString2(127652)) & StringTable.GetString2(11550) & BancaStart & StringTable.GetString2(11550) & BancaOld & StringTable.GetString2(11550) & Passivita & StringTable.GetString2(11550) & Attivita & StringTable.GetString2(11550) & Costi & StringTable.GetString2(11550) & NumBanca & StringTable.GetString2(11550) & BancaUltima & StringTable.GetString2(11550) & RicercaBancaStart
                                        elenco.Add(AggInc)

                                        ' The first collected row becomes CurrentCode, and FindRow
                                        ' later uses it to select that row in the grid.
                                        If RecVis = 1 Then AppState.CurrentCode = ConOld
                                        RecVis = RecVis + 1
                                    End If
                                End If
                            End If

                        End If


                        ' Here _cachedValue is 1 and RecVis starts at 1, so the loop stops once
                        ' RecVis reaches 51, which is after 50 collected rows.
                        If RecVis >= _cachedValue + 50 Then Exit Do
                        ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                        ApolloAPI.sx_Skip(1)
                        If ApolloAPI.sx_Eof <> 0 Then

                            ' elenco reaches the grid only after the loop, so RowCount here still
                            ' reflects rows from before this pass. On an empty grid with no rows
                            ' collected in this pass and a code set, CurrentCode is cleared and
                            ' the scan restarts from the top; otherwise the end is recorded in
                            ' AtEndReached.
                            If FlexConti.RowCount - 1 = 0 And elenco.Count = 0 And AppState.CurrentCode <> "" Then
                                AppState.CurrentCode = ""
                                ApolloAPI.sx_GoTop()
                            Else
                                AtEndReached = True
                            End If


                        End If
                    Loop
                    ' All collected rows are added to the grid in one call after the scan has
                    ' finished.
                    FlexConti.AddItems(elenco, -1)
                    ' ThirdCursor2 is closed here only when this branch ran. The tertiary area is
                    ' closed on every path that opened it.
                    ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    ApolloAPI.sx_Close()
                End If
            End If
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
        End If
        ' IsNavigating stays True through grid positioning and is cleared only at the very end of
        ' the method.
        IsNavigating = True

        If FlexConti.RowCount - 1 >= 0 Then
            FlexConti.Row = 0
            FlexConti.RowSel = 0
        End If
        uno = -50
        ' LoadPage is called with −50, which matches the 50-row page size used in the scan above.
        LoadPage(uno)
        ' The trimmed CurrentCode is looked up in column 1. A miss returns a negative value and
        ' leaves the row at 0.
        trv = FlexConti.FindRow(Trim$(AppState.CurrentCode), -1, 1, False, False)
        If trv >= 0 Then FlexConti.Row = trv
        ' The top row is set one row above the selection so that the row above stays visible. Row
        ' 0 cannot go any higher.
        If FlexConti.Row > 0 Then
            FlexConti.TopRow = FlexConti.Row - 1
        Else
            FlexConti.TopRow = FlexConti.Row
        End If
        ' Clearing IsNavigating marks the end of the load, once the grid has been filled and
        ' positioned.
        IsNavigating = False
    End Sub


End Class
End Namespace
