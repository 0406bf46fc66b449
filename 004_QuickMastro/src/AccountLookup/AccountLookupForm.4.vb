' Loads a page of account rows into the lookup grid, reading forward or backward through an Apollo
' table from a starting code. The method seeks that code, switches to an index chosen by SortMode,
' restores the found position and then skips record by record. Each record goes through several
' filters; a kept record is joined with a second-table lookup into one delimited row and collected
' in a list. The list is added to the grid in one call, and both work areas are closed. The
' ReachedFirst and ReachedLast flags are shared across calls and stop any further paging in a
' direction once its end has been hit.
Namespace AccountLookup

Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form


    Private Sub LoadRows(ByVal direzione As Integer, Optional ByVal codicePartenza As String = "###")
        ' While IsSuspended is set the call does nothing, and InvocationCount counts only the
        ' calls that get past this guard.
        If IsSuspended Then Exit Sub
        InvocationCount = InvocationCount + 1
        Dim rigaRecord As String = ""
        Dim etichetta As String = ""
        Dim modPag As String = ""
        Dim indirizzo As String = ""
        Dim persona As String = ""
        Dim noteConto As String = ""
        Dim datoAgg4 As String = ""
        Dim datoAgg3 As String = ""
        Dim datoAgg2 As String = ""
        Dim datoAgg1 As String = ""
        Dim civico As String = ""
        Dim localita As String = ""
        Dim frazione As String = ""
        Dim cpCodafcom As String = ""
        Dim secondGroupLetter As String = ""
        Dim firstGroupLetter As String = ""
        Dim subModPag As String = ""
        Dim selCliente As String = ""
        Dim riservato As String = ""
        Dim cpIvafacom As String = ""
        Dim cpfica As String = ""
        Dim tipoAgevolazione As String = ""
        Dim tipoRedazione As String = ""
        Dim descrizione As String = ""
        Dim Selidcodice As String = ""
        Dim cfCliente As String = ""
        Dim filtroDescrizione As String = ""
        Dim Counter As Integer
        Dim codice As String = ""
        Dim Riga As Integer
        Dim OldPos As Integer
        Dim Myriga As Integer
        Dim bCicli As Integer
        Dim vettore As List(Of String)
        Dim bRicerca As Boolean
        Dim filterActive As Boolean
        Dim twLook As Boolean
        Dim bListaItem As Boolean
        With flexConti
            If direzione = 1 Then
                ' ReachedLast is set when a forward skip hits EOF and is not cleared here, so once
                ' the end is reached every later forward call returns at once.
                If ReachedLast Then Exit Sub
                codice = Trim$(.TextMatrix(.Row, 0))
            Else
                If ReachedFirst Then Exit Sub
                ' When the start code contains this resource string, as the default argument may,
                ' the code in the grid's current row is used instead of codicePartenza.
                If codicePartenza.Contains(Resources2.StringTable.GetString2(30566)) = True Then
                    codice = Trim$(.TextMatrix(.Row, 0))
                Else
                    codice = Trim$(codicePartenza)
                End If
            End If
            Myriga = .Row
            Riga = .TopRow
        End With
        Counter = 1
        bCicli = 1
        ' Both tables are opened before the seek and closed at the end of the method, whether or
        ' not the seek finds the code.
        Data.BatchRunner.RunOrderedPageBatch("", True)
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        vettore = New List(Of String)
        bListaItem = False
        'ricerca diretta
        If Apollo.ApolloAPI.sx_Seek(codice) Then
            ' The record number is saved because the index change below can move the position, and
            ' sx_Go puts the cursor back on the found record so the skips start from it in the new
            ' order.
            OldPos = Apollo.ApolloAPI.sx_RecNo
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ' SortMode 2 selects one index tag and every other value selects the other, which
            ' decides the order in which rows are paged.
            If SortMode = 2 Then
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            Else
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            End If
            Apollo.ApolloAPI.sx_Go(OldPos)
            bRicerca = True
            filtroDescrizione = Trim$(txtFiltroDescrizione.Text)
            Do
                Dim IdFrazionario As String = ""
                ' The scanned area is reselected on every pass because the second-table seek
                ' further down changes the selected work area.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                If direzione = 1 Then
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_EOF Then
                        ReachedLast = True
                        Exit Do
                    End If
                Else
                    Apollo.ApolloAPI.sx_Skip(-1)
                    If Apollo.ApolloAPI.sx_BOF Then
                        ReachedFirst = True
                        Exit Do
                    End If
                End If
                ' The fields below are read from the scanned record, and Trim is applied to most
                ' of them because the values can carry padding.
                cfCliente = Space$(10)
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                Selidcodice = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)).Trim
                descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                tipoRedazione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                tipoAgevolazione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127542))
                Dim idRateizzazione As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127554)).Trim
                Dim IdSottoRateizzazione As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127564)).Trim
                Dim tipoPratica As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127574)).Trim
                Dim noteCommessa As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127584)).Trim
                ' Str reserves a leading space for the sign of positive numbers, so Trim$ is
                ' needed to get a clean string, for example Str(12.5) gives " 12.5" and this line
                ' gives "12.5".
                Dim prezzoCommerciale As String = Trim$(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(132046))))
                ' The price column is shown only when the row's own code's first character matches
                ' this value, and it is blanked when the price equals the other table value.
                If Mid$(Selidcodice, 1, 1) <> Resources2.StringTable.GetString2(46092) Or prezzoCommerciale = Resources2.StringTable.GetString2(1580) Then
                    prezzoCommerciale = ""
                End If

                ' IdFrazionario is read only in this mode and only for codes starting with one of
                ' two letters. Otherwise it stays empty, and that empty value feeds the status
                ' filter below.
                If SessionState.AppState.CacheMinutes = 4 Or (SessionState.AppState.IsVisibleTotals And Mid$(Selidcodice, 1, 1) = Resources2.StringTable.GetString2(44972)) Then
                    If Mid$(Selidcodice, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid$(Selidcodice, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                        IdFrazionario = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948)).Trim
                    End If
                End If

                twLook = False
                ' When the trimmed ActionCode is not exactly two characters, secondLetter repeats
                ' the first one. For example "AB" gives A and B, while "A" gives A twice.
                Dim SguardoIndietro As String = Mid$(ActionCode, 1, 1)
                Dim secondLetter As String = SguardoIndietro
                If Not (Len(Trim$(ActionCode)) = 2) Then
                Else
                    secondLetter = Mid$(ActionCode, 2, 1)
                End If
                ' twLook marks the record to be skipped. Here that happens when ActionCode equals
                ' this value, neither of its letters equals the record's type and ShowAllAccounts
                ' is off.
                If ActionCode = Resources2.StringTable.GetString2(82) And SguardoIndietro <> tipoRedazione And secondLetter <> tipoRedazione And Not SessionState.AppState.ShowAllAccounts Then
                    twLook = True
                End If
                ' These output fields are cleared on every pass so that values from the previous
                ' record cannot leak into a row whose second-table lookup is not done.
                cfCliente = ""
                cpfica = ""
                cpIvafacom = ""
                selCliente = ""
                subModPag = ""
                ' With the free-records box unchecked, records whose description equals the
                ' free-record marker are skipped.
                If chkRecordLiberi.Checked = False And Trim(descrizione) = Trim(Resources2.StringTable.GetString2(127722)) Then
                    twLook = True
                End If

                'FILTRO SU TIPO PRATICHE
                If FilterByStatus = True Then
                    ' With the status filter on, only records whose IdFrazionario equals this
                    ' value pass.
                    If Not (IdFrazionario = Resources2.StringTable.GetString2(44978)) Then
                        twLook = True
                    End If
                End If
                If Not twLook Then
                    ' The code must start with one of the configured prefixes, unless
                    ' ShowAllAccounts is on and the second prefix differs from this value. Because
                    ' Mid$ with length 0 returns an empty string, any prefix left empty matches
                    ' every code.
                    If (SessionState.AppState.ShowAllAccounts And SessionState.AppState.CodePrefix2 <> Resources2.StringTable.GetString2(408)) _
                        Or (SessionState.AppState.CodePrefix1 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix1))) Or (SessionState.AppState.CodePrefix2 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix2))) Or (SessionState.AppState.CodePrefix3 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix3))) _
                        Or (SessionState.AppState.CodePrefix4 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix4))) Or (SessionState.AppState.CodePrefix5 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix5))) Or (SessionState.AppState.CodePrefix6 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix6))) _
                        Or (SessionState.AppState.CodePrefix7 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix7))) Or (SessionState.AppState.CodePrefix8 = Mid$(Selidcodice, 1, Len(SessionState.AppState.CodePrefix8))) Then
                        'FILTRO SU PROPRIETA
                        firstGroupLetter = Mid$(ActionCode & Space(1), 1, 1)
                        secondGroupLetter = firstGroupLetter
                        If Not (Len(Trim$(ActionCode)) = 2) Then
                        Else
                            secondGroupLetter = Mid$(ActionCode & Space(2), 2, 1)
                        End If
                        ' The empty Then branch skips the record. That happens when ActionCode
                        ' starts with either of two letters and neither group letter equals the
                        ' record's type. Appending a space keeps the first letter a space when
                        ' ActionCode is empty.
                        If (Mid$(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Or Mid$(ActionCode & Space(1), 1, 1) = Resources2.StringTable.GetString2(58)) And firstGroupLetter <> tipoRedazione And secondGroupLetter <> tipoRedazione Then
                        Else
                            cpCodafcom = ""
                            frazione = ""
                            localita = ""
                            civico = ""
                            datoAgg1 = ""
                            noteConto = ""
                            ' The second table is searched only for records of these two types,
                            ' and all other records keep the address fields cleared above.
                            If tipoRedazione = Resources2.StringTable.GetString2(58) Or tipoRedazione = Resources2.StringTable.GetString2(330) Then
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportOutputTextArea)

                                ' The second table is searched by the same code. When the code is
                                ' not found, every field taken from that table is blanked so the
                                ' row still builds with empty columns.
                                If Apollo.ApolloAPI.sx_Seek(Selidcodice) Then
                                    cfCliente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31566)).Trim
                                    cpfica = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)).Trim
                                    cpIvafacom = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).Trim
                                    cpCodafcom = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127638)).Trim
                                    persona = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608))).Trim
                                    indirizzo = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(151604))).Trim
                                    frazione = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624))).Trim
                                    localita = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632))).Trim
                                    civico = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616))).Trim
                                    datoAgg1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94042)).Trim
                                    datoAgg2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
                                    datoAgg3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94108)).Trim
                                    datoAgg4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94064)).Trim
                                    noteConto = Trim$(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(153922))).Trim
                                    modPag = ""
                                    If Not (localita = "") Then
                                        ' The location is wrapped in two resource strings only
                                        ' when it is present, so an empty location adds nothing to
                                        ' the combined text.
                                        modPag = Resources2.StringTable.GetString2(672) & localita & Resources2.StringTable.GetString2(678)
                                    End If
                                    selCliente = Trim$(persona & Resources2.StringTable.GetString2(480) & indirizzo)
                                    subModPag = Trim$(civico & Resources2.StringTable.GetString2(480) & frazione) & Resources2.StringTable.GetString2(480) & modPag
                                Else
                                    noteConto = ""
                                    frazione = ""
                                    localita = ""
                                    civico = ""
                                    cpCodafcom = ""
                                    cfCliente = ""
                                    cpfica = ""
                                    cpIvafacom = ""
                                    riservato = ""
                                    selCliente = ""
                                    subModPag = ""
                                End If
                            End If
                            etichetta = ""
                            ' The label comes from CachedRows when an entry's Label equals the
                            ' code. FindIndex returns -1 when there is no match, and the label
                            ' then stays empty.
                            Dim foundItem As Integer = CachedRows.FindIndex(Function(x) x.Label = Selidcodice)
                            If Not foundItem < 0 Then
                                etichetta = CachedRows.Item(foundItem).Label.Trim
                            End If

                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)

                            ' The usage figure is the sum of the first two amounts minus the sum
                            ' of the other two. For example "100", "20", "30" and "5" give 100 +
                            ' 20 - (30 + 5) = 85. Val turns blank or non-numeric text into 0, so
                            ' missing amounts count as zero.
                            Dim mUtilizzoRate As Double = Val(idRateizzazione) + Val(tipoPratica) - (Val(IdSottoRateizzazione) + Val(noteCommessa))
                            Dim mFormatedUtilizzoRate As String = Format(mUtilizzoRate, Resources2.StringTable.GetString2(127652))
                            ' Each value's position in this string is its column, joined by one
                            ' separator. The three separators in a row leave three empty fields
                            ' between tipoAgevolazione and cpfica.
                            rigaRecord = Selidcodice & Resources2.StringTable.GetString2(11550) &
                                descrizione & Resources2.StringTable.GetString2(11550) &
                                mFormatedUtilizzoRate & Resources2.StringTable.GetString2(11550) &
                                cpIvafacom & Resources2.StringTable.GetString2(11550) &
                                cfCliente & Resources2.StringTable.GetString2(11550) &
                                tipoAgevolazione & Resources2.StringTable.GetString2(11550) &
                                Resources2.StringTable.GetString2(11550) &
                                Resources2.StringTable.GetString2(11550) &
                                Resources2.StringTable.GetString2(11550) &
                                cpfica & Resources2.StringTable.GetString2(11550) &
                                etichetta & Resources2.StringTable.GetString2(11550) &
                                cpCodafcom & Resources2.StringTable.GetString2(11550) &
                                frazione & Resources2.StringTable.GetString2(11550) &
                                localita & Resources2.StringTable.GetString2(11550) &
                                civico & Resources2.StringTable.GetString2(11550) &
                                datoAgg1 & Resources2.StringTable.GetString2(11550) &
                                noteConto & Resources2.StringTable.GetString2(11550) &
                                prezzoCommerciale & Resources2.StringTable.GetString2(11550) &
                                selCliente & Resources2.StringTable.GetString2(11550) &
                                subModPag

                            '*** proprieta filtrata FILTRO
                            If Not filtroDescrizione = "" Then
                                ' InStr with CompareMethod.Text matches without regard to case, so
                                ' the filter "ros" keeps a description such as "Rossi". An empty
                                ' filter keeps every row.
                                If InStr(1, descrizione, filtroDescrizione, CompareMethod.Text) > 0 Then
                                    filterActive = True
                                Else
                                    filterActive = False
                                End If
                            Else
                                filterActive = True
                            End If
                            ' A row is kept only if its description is not the free-record marker,
                            ' it passes the text filter and its code is not blank.
                            If Not Trim(descrizione) = Trim(Resources2.StringTable.GetString2(127722)) And filterActive And Not Trim(Selidcodice) = "" Then
                                If direzione < 0 Then
                                    ' Backward reading meets records in reverse order, so each one
                                    ' is inserted at the front and the list stays in ascending
                                    ' order.
                                    vettore.Insert(0, rigaRecord)
                                Else
                                    vettore.Add(rigaRecord)
                                End If
                                Counter = Counter + 1
                                bCicli = bCicli + 1
                            End If
                        End If
                    End If
                End If
                If direzione = 1 Then
                    ' bCicli starts at 1 and grows only for kept rows, so a forward call
                    ' (direzione = 1) stops after 80 kept rows, when bCicli reaches 81, or at EOF.
                    ' Skipped records do not count toward the page.
                    If bCicli - 80 >= System.Math.Abs(direzione) Or ReachedLast Then
                        Exit Do
                    End If
                Else
                    ' Backward paging stops when bCicli reaches Abs(direzione). For example,
                    ' direzione = -30 stops after 29 kept rows, and direzione = -1 stops after the
                    ' first record examined.
                    If bCicli >= System.Math.Abs(direzione) Or ReachedFirst Then
                        Exit Do
                    End If
                End If
            Loop
            If vettore.Count > 0 Then
                ' Auto-sizing is turned off before the batch is added, and this method does not
                ' turn it back on.
                flexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                flexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                ' SelMaxRow serve al caricamento periodico dei dati nel grid
                Dim SelMaxRow As Integer = flexConti.RowCount

                ' When loading backward into a grid that already has rows, index 0 is passed so
                ' the earlier rows go ahead of the existing ones. Otherwise -1 is passed.
                If direzione < 0 And SelMaxRow > 0 Then
                    flexConti.AddItems(vettore, 0)
                Else
                    flexConti.AddItems(vettore, -1)
                End If
            End If
        End If
        ' Each work area must be selected before sx_Close, because the close acts on the current
        ' selection. Both areas are closed here, even when the seek failed.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportOutputTextArea)
        Apollo.ApolloAPI.sx_Close()
    End Sub


End Class
End Namespace
