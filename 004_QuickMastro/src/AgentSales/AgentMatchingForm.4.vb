' Builds an agent commission report in FlexVendite from four report tables read through ApolloAPI,
' then recomputes each row's commission base and amount. GenerateReport walks each table, merges
' consecutive records that share one key into a single sales row, and works out the commission
' from the agent grid's rate or a per-record override. It keeps only rows that pass the agent and
' month filters, and ends with a totals row. A second pass reads the detail rows back by column
' position and fills the base and commission columns. In automatic mode that data comes from due
' entries that InvoiceSearchForm loads into workGrid; in manual mode it comes only from flagged
' rows. The _isCalculating flag stops overlapping runs, and any runtime error skips the failing
' statement and carries on.
Imports Apollo
Imports UC_FLEXGRID
Imports QuickMastro
Imports Resources2
Imports Data
Imports Formatting
Imports SessionState

Namespace AgentSales
    Partial Friend Class AgentMatchingForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Produces two passes over FlexVendite. The first appends one row per record group with
        ''' fields in columns 0 to 16, in the order joined at the row-building step. The second
        ''' reads columns 7, 8, 11 and 16 back and writes columns 13 and 14. Any change to the row
        ''' layout must be matched in both passes.
        ''' </summary>
        Private Sub GenerateReport()
            ' Every runtime error jumps to L0, which resumes at the statement after the failing
            ' one. A bad value therefore leaves that variable unchanged instead of stopping the
            ' report, and the final reset of _isCalculating is still reached.
            On Error GoTo L0
            Dim rw1 As Object
            Dim scodpag As String
            Dim sCodFaCli As String
            Dim difapp As Integer
            Dim saveCPag As String
            Dim MJoinover As Decimal
            Dim sProbPartita As String
            Dim NFatt As String
            Dim cgIncassato As String
            Dim Ccf As String
            Dim Bpro As String
            Dim TipoPagamento As String
            Dim cImpS As String
            Dim cOdfazione As String
            Dim segno As Object
            Dim ivaFatt As Boolean
            Dim sData As String
            Dim sTotFatt As String
            Dim ssTot As String
            Dim sCodCliente As String
            Dim denoCliente As String
            Dim sitb As String
            Dim NumRata As Integer
            Dim sAgente As String
            Dim rw As Integer
            Dim ix As Integer
            Dim StrRiga As String
            Dim ImpostaCassa As Decimal
            Dim itass As Decimal
            Dim itot As Decimal
            Dim iiva As Decimal
            Dim itb1 As Decimal
            Dim sProvNonImpon As String
            Dim sAgPartita As String
            Dim desagpart As String
            Dim sImpProv As String
            Dim ProvRiga As Decimal
            Dim ProvPagato As Decimal
            Dim rigaflex As Integer
            Dim percAgente As Decimal
            Dim sTotProv As String
            Dim itbp As String
            Dim iivap As String
            Dim ok As Boolean
            Dim sTipoRiga As String
            Dim sImpS As String
            Dim sInterm As String
            Dim rigaComple As String
            Dim rigaAdd As String
            Dim sAzT As Decimal
            Dim sIvaT As Decimal
            Dim sProvT As Decimal
            Dim zitas As Decimal
            Dim zitot As Decimal
            Dim iTipoRic As Integer
            Dim totitb As Decimal
            Dim totProvvig As Decimal
            Dim sDa As String
            Dim sA As String
            Dim Mesi As Boolean
            Dim sData1 As Date
            Dim sData2 As Date
            Dim Scad As String
            Dim sDataRiga As String
            Dim CodPag As String
            Dim scadVen As String
            Dim sData_Gest As String
            Dim rwScad As Object
            Dim sletta As String
            Dim Age As String
            Dim sCodPagScad As String
            Dim sImpScad As String
            Dim sNettoScad As String
            Dim sIvaScad As String
            Dim impScad As Decimal
            Dim nettoScad As Decimal
            Dim ivaScad As Decimal
            Dim baseProv As Decimal
            Dim provScad As Decimal
            ' Each group only ever fills indices 1 to 16 of these arrays, because ix is recomputed
            ' from rw minus difapp.
            Dim qta(3000) As String
            Dim Descr(3000) As String
            Dim ivaBene(3000) As Object
            Dim Cod(3000) As String
            Dim Prezzo(3000) As Decimal

            ' A call made while a run is still in progress returns at once, so two runs never
            ' append to FlexVendite together.
            If _isCalculating = True Then
                Exit Sub
            End If
            _isCalculating = True

            ConfigureSalesGrid()

            ' The agent filter is the first seven characters of the combo text. The two month
            ' filters are the numeric value of the first two characters, so a non-numeric prefix
            ' gives 0, which turns that filter off.
            Dim sAgenteLetto As String = Trim(Mid$(comboAgenteVendite.Text, 1, 7))
            Dim MeseDa As Short = Val(Mid$(ComboMese.Text, 1, 2))
            Dim MeseScad As Short = Val(Mid$(ComboMeseScad.Text, 1, 2))

            sAzT = 0
            sIvaT = 0
            sProvT = 0
            zitas = 0
            zitot = 0

            ' Passes 1 to 4 open one report table each through BatchRunner. The pass number is
            ' stored in column 15 of every row added from that table.
            For iTipoRic = 1 To 4
                Select Case iTipoRic
                    Case 1
                        BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select

                ' Each table is read from its first record. Totals from earlier tables carry over,
                ' because sAzT, sIvaT and sProvT are cleared only once, before this loop.
                ApolloAPI.sx_GoTop()

                Do While ApolloAPI.sx_Eof() = 0
                    ' The group key is read before the inner loop, so the first record always
                    ' matches and every group has at least one record.
                    scodpag = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                    sCodFaCli = scodpag

                    difapp = 1
                    saveCPag = ""
                    MJoinover = 0
                    sAgente = ""

                    ' Reads consecutive records with the same key as one group. Each record
                    ' overwrites the invoice fields, so the amounts used afterwards come from the
                    ' group's last record. The agent fields are the exception and come from
                    ' installment 1.
                    Do
                        scodpag = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                        ' On a key change the loop exits without skipping. The record already
                        ' positioned becomes the first record of the next group in the outer loop.
                        If scodpag = sCodFaCli Then
                            sProbPartita = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim()
                            NFatt = ApolloAPI.sx_GetString(StringTable.GetString2(29926)).Trim()
                            cgIncassato = ApolloAPI.sx_GetString(StringTable.GetString2(91086)).Trim()
                            Ccf = ApolloAPI.sx_GetString(StringTable.GetString2(91106)).Trim()
                            Bpro = ApolloAPI.sx_GetString(StringTable.GetString2(91130)).Trim()
                            TipoPagamento = ApolloAPI.sx_GetString(StringTable.GetString2(91154)).Trim()
                            cImpS = ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim()
                            cOdfazione = ApolloAPI.sx_GetString(StringTable.GetString2(94650)).Trim()
                            segno = 1
                            ' The sign makes amounts negative when this field does not equal the
                            ' fixed value. A record total of 200 then becomes itot = -200, and its
                            ' commission is negative as well.
                            If ApolloAPI.sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54278) Then
                                ivaFatt = True
                                segno = 1
                            Else
                                ivaFatt = False
                                segno = -1
                            End If
                            sData = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                            sTotFatt = ApolloAPI.sx_GetString(StringTable.GetString2(29694)).Trim()
                            ssTot = ApolloAPI.sx_GetString(StringTable.GetString2(91306)).Trim()
                            sCodCliente = ApolloAPI.sx_GetString(StringTable.GetString2(29946)).Trim()
                            denoCliente = ApolloAPI.sx_GetString(StringTable.GetString2(29970)).Trim()
                            sitb = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(94822)))
                            NumRata = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(29632))))
                            ' Agent, rate override and payment marker are read only from the
                            ' installment-1 record. MJoinover, saveCPag and sAgente are reset for
                            ' each invoice before its group is read, so a group without
                            ' installment 1 has no agent.
                            If NumRata = 1 Then
                                sAgente = ApolloAPI.sx_GetString(StringTable.GetString2(91320)).Trim()
                                MJoinover = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(189148)))
                                saveCPag = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(189172)))
                            End If

                            ' difapp rises by 15 per record, but ix = 1 + (rw - difapp) always
                            ' runs from 1 to 16. The same 16 line fields are parsed on every
                            ' record.
                            For rw = difapp To difapp + 15
                                ix = 1 + (rw - difapp)
                                StrRiga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & ix.ToString(StringTable.GetString2(498)))
                                ' Each line string is fixed-width: characters 1 to 13 hold the
                                ' code, 14 to 83 the description, 84 to 99 the quantity and 161 to
                                ' 167 the VAT value. A blank code clears that slot instead of
                                ' reading a price.
                                Cod(ix) = Trim(Mid(StrRiga, 1, 13))
                                Descr(ix) = Trim(Mid(StrRiga, 14, 70))

                                If Trim(Cod(ix)) = "" Then
                                    qta(ix) = ""
                                    ivaBene(ix) = ""
                                    Prezzo(ix) = 0
                                Else
                                    Prezzo(ix) = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & ix))
                                    qta(ix) = AmountFormatter.FormatDecimal(CDec(Val(Mid$(StrRiga, 84, 16))), 2)
                                    ivaBene(ix) = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid$(StrRiga, 161, 7))))
                                End If
                            Next

                            ' Every amount is multiplied by the sign. itot is the commission base
                            ' and ImpostaCassa is the optional addition, and both go into the
                            ' totals.
                            ImpostaCassa = ApolloAPI.sx_GetDouble(StringTable.GetString2(30010)) * segno
                            itass = ApolloAPI.sx_GetDouble(StringTable.GetString2(28908)) * segno
                            itot = ApolloAPI.sx_GetDouble(StringTable.GetString2(30032)) * segno
                            iiva = ApolloAPI.sx_GetDouble(StringTable.GetString2(30056)) * segno
                            itb1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(91574)) * segno

                            sProvNonImpon = ApolloAPI.sx_GetString(StringTable.GetString2(59848))
                        Else
                            Exit Do
                        End If

                        ' The record is advanced only after a match. Reaching end of table ends
                        ' both this group and the outer loop.
                        ApolloAPI.sx_Skip(1)

                        If ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If

                        difapp = difapp + 15
                    Loop

                    sAgPartita = ""
                    desagpart = ""
                    sImpProv = ""

                    ProvRiga = 0
                    ' The base is the group's total, and it includes ImpostaCassa only when the
                    ' check box is checked. With itot 1000 and ImpostaCassa 40, checking the box
                    ' gives a base of 1040.
                    ProvPagato = itot
                    If chkProvSuNonImpon.CheckState = CheckState.Checked Then
                        ProvPagato = itot + ImpostaCassa
                    End If
                    ' Only an agent value whose first 13 characters equal the fixed prefix is
                    ' given an agent. The 7-character agent code is then taken from position 13.
                    If Mid$(sAgente, 1, 13) = StringTable.GetString2(97962) Then
                        sAgPartita = Mid$(sAgente, 13, 7)
                        ' When the code is missing from FlexAgenti, the row keeps sAgPartita but
                        ' has no description or rate, and its commission is 0.
                        rigaflex = FlexAgenti.FindRow(sAgPartita, -1, 1, False, False)
                        If rigaflex >= 0 Then
                            desagpart = Trim(FlexAgenti.TextMatrix(rigaflex, 2))
                            sImpProv = Trim(FlexAgenti.TextMatrix(rigaflex, 6))
                            percAgente = CDec(Val(sImpProv))
                            ' A positive override from installment 1 replaces the grid rate, and
                            ' sImpProv shows the override instead.
                            If MJoinover > 0 Then
                                percAgente = MJoinover
                                sImpProv = Str(MJoinover)
                            End If
                            ' The rate is a percentage rounded to cents. Rate 5 on base 1040 gives
                            ' 52.00.
                            ProvRiga = Math.Round((percAgente * ProvPagato) / 100, 2)
                        End If
                    End If
                    sTotProv = AmountFormatter.FormatDecimal(ProvRiga, 2)
                    itbp = AmountFormatter.FormatDecimal(itot, 2)
                    iivap = AmountFormatter.FormatDecimal(ImpostaCassa, 2)

                    'se è stato scelto un agente in ricerca e risponde allora carica il dettaglio dell'incassato sul flex
                    ok = True
                    ' A row is dropped when the selection's first three characters differ from the
                    ' fixed marker and the selected code differs from the row's agent. So the
                    ' marker lets every agent through. The month filter that follows compares
                    ' MeseDa with characters 4 and 5 of the record date.
                    If Mid$(sAgenteLetto, 1, 3) <> StringTable.GetString2(189192) And sAgenteLetto <> sAgPartita Then ok = False

                    'Stampa solo incassati nei mesi di liquidazione prestabiliti
                    If MeseDa <> 0 And MeseDa <> Val(Mid$(sData, 4, 2)) Then ok = False

                    ' Rows whose installment-1 marker equals the fixed value get a different type
                    ' in column 16. Only those rows are recomputed in manual mode.
                    sTipoRiga = StringTable.GetString2(1580)
                    If saveCPag = StringTable.GetString2(106) Then
                        sTipoRiga = StringTable.GetString2(8578)
                    End If
                    If ok Then
                        sImpS = ""
                        sInterm = ""
                        ' The fields are joined with the grid separator in column order 0 to 16:
                        ' date, month, key, column 3 code, invoice number, customer, name, base,
                        ' addition, agent, description, rate, commission, two blanks, pass number
                        ' and row type.
                        rigaAdd = sData & StringTable.GetString2(11550) & Mid$(sData, 4, 2) & StringTable.GetString2(11550) & sCodFaCli _
                            & StringTable.GetString2(11550) & sProbPartita & StringTable.GetString2(11550) & NFatt _
                            & StringTable.GetString2(11550) & sCodCliente & StringTable.GetString2(11550) & denoCliente _
                            & StringTable.GetString2(11550) & itbp & StringTable.GetString2(11550) & iivap _
                            & StringTable.GetString2(11550) & sAgPartita & StringTable.GetString2(11550) & desagpart _
                            & StringTable.GetString2(11550) & sImpProv & StringTable.GetString2(11550) & sTotProv _
                            & StringTable.GetString2(11550) & sImpS & StringTable.GetString2(11550) & sInterm _
                            & StringTable.GetString2(11550) & Str(iTipoRic) & StringTable.GetString2(11550) & sTipoRiga
                        FlexVendite.AddItem(rigaAdd, -1)
                        ' Only rows that pass both filters count toward the totals row.
                        sAzT = sAzT + itot
                        sIvaT = sIvaT + ImpostaCassa
                        sProvT = sProvT + ProvRiga
                    End If
                Loop

                ' Selects the work area for this pass so that sx_Close closes this table before
                ' the next pass opens another one.
                Select Case iTipoRic
                    Case 1
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                    Case 2
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                    Case 3
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                    Case 4
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                End Select
                ApolloAPI.sx_Close()
            Next

            ' These totals cover the kept rows of all four tables.
            sTotProv = AmountFormatter.FormatDecimal(sProvT, 2)
            itbp = AmountFormatter.FormatDecimal(sAzT, 2)
            iivap = AmountFormatter.FormatDecimal(sIvaT, 2)

            sImpS = ""
            rigaComple = ""

            'TOTALI DOC. VENDITA
            rigaAdd = StringTable.GetString2(189202) & StringTable.GetString2(11550) & itbp & StringTable.GetString2(11550) & iivap _
                & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) _
                & StringTable.GetString2(11550) & sTotProv & StringTable.GetString2(11550) & sImpS _
                & StringTable.GetString2(11550) & rigaComple
            ' The totals row is appended last, so it is always at RowCount - 1, where the final
            ' base and commission totals are written.
            FlexVendite.AddItem(rigaAdd, -1)

            totitb = 0
            totProvvig = 0

            With FlexVendite
                ' Automatic mode matches each sales row with a due entry. Manual mode recomputes
                ' only the rows typed by the installment-1 marker.
                If Not chkIncassiManuale.Checked Then
                    ' A due month of 0 passes the whole AppState.CurrencyCode to
                    ' AppState.CurrencySymbol range to the search. Any other month limits the
                    ' search to that month.
                    If MeseScad = 0 Then
                        sDa = AppState.CurrencyCode
                        sA = AppState.CurrencySymbol
                        Mesi = False
                    Else
                        sData2 = Date.MinValue
                        ' The year is characters 7 to 10 of AppState.CurrencyCode. Month MeseScad
                        ' + 1 then one day back gives the month's last day; for 12, DateSerial
                        ' rolls over to January of the next year and the day before is the 31st.
                        sData1 = DateSerial(CShort(Mid$(AppState.CurrencyCode, 7, 4)), MeseScad + 1, 1)
                        'Va sull'ultimo giorno del mese
                        sData2 = DateAdd(DateInterval.Day, -1, sData1)
                        ' sDa is the fixed prefix, the two-digit month and the year. sA is the
                        ' last day, the month and the year, with the same separator.
                        sDa = StringTable.GetString2(189230) & MeseScad.ToString(StringTable.GetString2(498)) _
                            & StringTable.GetString2(666) & Mid$(AppState.CurrencyCode, 7, 4)
                        sA = sData2.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) _
                            & MeseScad.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) _
                            & Mid$(AppState.CurrencyCode, 7, 4)
                        Mesi = True
                    End If

                    ' The search fills workGrid, which the due-entry lookup below scans.
                    My.Forms.InvoiceSearchForm.ShowForPeriod(sDa, sA, workGrid, Mesi)
                    If workGrid.RowCount > 0 Then
                        ' Reads back columns 0, 2, 3, 5 and 6 of each FlexVendite row. These hold
                        ' the record date, group key, column 3 code, customer and name from the
                        ' first pass.
                        For rw1 = 0 To .RowCount - 1
                            Scad = .TextMatrix(rw1, 2)
                            sDataRiga = .TextMatrix(rw1, 0)
                            CodPag = .TextMatrix(rw1, 3)
                            scadVen = .TextMatrix(rw1, 5)
                            denoCliente = .TextMatrix(rw1, 6)

                            ' Turns a date such as 15/03/2024 into 15, 03 and 24 joined by the
                            ' separator, with a two-digit year, to compare with column 2 of
                            ' workGrid.
                            sData_Gest = Mid$(sDataRiga, 1, 2) & StringTable.GetString2(666) & Mid$(sDataRiga, 4, 2) _
                                & StringTable.GetString2(666) & Mid$(sDataRiga, 9, 2)
                            ' The scan starts at workGrid row 2. It stops at the first row whose
                            ' date, code in column 11 and key in column 3 all match. It gives -1
                            ' when none match, and that FlexVendite row is then left unchanged.
                            rwScad = 2
                            Do
                                sletta = workGrid.TextMatrix(rwScad, 2)
                                Age = workGrid.TextMatrix(rwScad, 3)
                                sCodPagScad = workGrid.TextMatrix(rwScad, 11)
                                If sletta = sData_Gest And CodPag = sCodPagScad And Age = Scad Then Exit Do
                                rwScad = rwScad + 1
                                If rwScad > (workGrid.RowCount - 1) Then
                                    rwScad = -1
                                    Exit Do
                                End If
                            Loop

                            ' Columns 21, 22 and 23 hold the due entry's amounts. A blank cell
                            ' counts as 0, and only the VAT in column 23 feeds the commission
                            ' base.
                            If rwScad >= 0 Then
                                sletta = workGrid.TextMatrix(rwScad, 2)
                                Age = workGrid.TextMatrix(rwScad, 3)
                                sCodPagScad = workGrid.TextMatrix(rwScad, 11)
                                sImpScad = workGrid.TextMatrix(rwScad, 21)
                                sNettoScad = workGrid.TextMatrix(rwScad, 22)
                                sIvaScad = workGrid.TextMatrix(rwScad, 23)

                                ivaScad = 0
                                impScad = 0
                                nettoScad = 0
                                If Trim(sNettoScad) <> "" Then
                                    nettoScad = CDec(CDbl(sNettoScad))
                                End If
                                If Trim(sIvaScad) <> "" Then
                                    ivaScad = CDec(CDbl(sIvaScad))
                                End If
                                If Trim(sImpScad) <> "" Then
                                    impScad = CDec(CDbl(sImpScad))
                                End If

                                If sletta <> sData_Gest Or CodPag <> sCodPagScad Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(189240) & Scad & StringTable.GetString2(480) & sDataRiga, MsgBoxStyle.OkOnly, "")
                                Else
                                    ProvPagato = CDec(Val(FlexVendite.TextMatrix(rw1, 7)))
                                    ' Column 7 value 1000 plus due-entry VAT 220 gives base 1220.
                                    ' At rate 5, provScad is 61.00.
                                    baseProv = ProvPagato + ivaScad
                                    ' The rate comes from column 11, so it is the grid rate or the
                                    ' override saved in the first pass.
                                    sImpProv = .TextMatrix(rw1, 11)
                                    percAgente = CDec(Val(sImpProv))
                                    provScad = Math.Round((percAgente * baseProv) / 100, 2)
                                    .TextMatrix(rw1, 13) = AmountFormatter.FormatDecimal(baseProv, 2)
                                    .TextMatrix(rw1, 14) = AmountFormatter.FormatDecimal(provScad, 2)
                                    ' Only matched rows add to the new totals.
                                    totitb = totitb + baseProv
                                    totProvvig = totProvvig + provScad
                                End If
                            End If
                        Next rw1
                    End If
                Else
                    ' Manual mode skips the due search. The base is column 7 alone, or column 7
                    ' plus column 8 when the check box state equals the fixed value.
                    For rw1 = 0 To .RowCount - 1
                        saveCPag = .TextMatrix(rw1, 16)
                        If saveCPag = StringTable.GetString2(8578) Then
                            ProvPagato = CDec(Val(FlexVendite.TextMatrix(rw1, 7)))
                            ivaScad = CDec(Val(FlexVendite.TextMatrix(rw1, 8)))
                            baseProv = ProvPagato
                            If chkProvSuNonImpon.CheckState = StringTable.GetString2(16796) Then
                                baseProv = ProvPagato + ivaScad
                            End If
                            sImpProv = .TextMatrix(rw1, 11)
                            percAgente = CDec(Val(sImpProv))
                            ' Same percentage rule as the first pass. Rate 5 on base 1000 gives
                            ' 50.00, stored in column 14 with the base in column 13.
                            provScad = Math.Round((percAgente * baseProv) / 100, 2)
                            .TextMatrix(rw1, 13) = AmountFormatter.FormatDecimal(baseProv, 2)
                            .TextMatrix(rw1, 14) = AmountFormatter.FormatDecimal(provScad, 2)
                            totitb = totitb + baseProv
                            totProvvig = totProvvig + provScad
                        End If
                    Next rw1
                End If

                ' The last row is the totals row, so its columns 13 and 14 get the recomputed sums
                ' instead of the first-pass values.
                .TextMatrix(.RowCount - 1, 13) = AmountFormatter.FormatDecimal(totitb, 2)
                .TextMatrix(.RowCount - 1, 14) = AmountFormatter.FormatDecimal(totProvvig, 2)

                If .RowCount > 0 Then
                    ' Colours the agent and rate columns for every row except the last, leaving
                    ' the totals row unmarked.
                    .CellBack(0, 9, .RowCount - 2, 9) = _highlightColor
                    .CellBack(0, 11, .RowCount - 2, 11) = _highlightColor
                End If
            End With

            ' Clears the guard so that the next call can run again.
            _isCalculating = False
            Exit Sub
' Error target for the On Error statement. Resume Next continues with the statement after the one
' that failed.
L0:
            Resume Next

        End Sub
    End Class
End Namespace
