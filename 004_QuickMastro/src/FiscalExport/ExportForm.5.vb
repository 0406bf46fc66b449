' Fills the flexRegistro grid with one row per source record, read from one of four tables chosen
' by CurrentStep, then validates and saves the result. Records are walked with a shared table
' cursor. Consecutive records that share a client code form one group. Each record's fixed-width
' detail fields are parsed into _records, and its header totals are combined into a row of
' separator-joined values, followed by extra columns. The row's status and highlight depend on the
' type, the trimmed tax-id value and the amount. Counters collected during the walk drive the
' warning boxes shown after the tables are closed.
Namespace FiscalExport
Partial Class ExportForm
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Calls LoadFormData before any table is opened, so whatever it prepares is ready before rows
    ''' are built.
    ''' </summary>
    Public Sub ImportRecords()

        LoadFormData()

        Dim pagine As Integer
        Dim riga, colonna16, colonna15, stato, prefisso, tipoDoc, importo, natura, tipoDocumento, causale, flagData, codiceRiga, codiceCompleto, dataRiferimento, flagFisso, modalita, riferimento, codiceDescrizione, totaleNetto, datoA, datoB, datoC, datoD As String
        Dim importoB, importoA, importoC, arrotondamentoFmt, arrotondamento As Decimal
        Dim importoCStr, importoBStr, importoAStr, totaleDocumentoStr As String
        Dim totaleDocumento As Decimal
        Dim totaleImponibileStr As String
        Dim totaleImposta As Decimal
        Dim totaleImpostaStr, totaleMerceStr, descrizioneSospesa, descrizioneRiga As String
        Dim righeValide As Integer
        Dim aliquotaDettaglio As String
        Dim importoDettaglio As Decimal
        Dim aliquotaTesto As String
        Dim ultimaRiga As Integer
        Dim rigaDettaglio As String
        Dim n, progressivo As Integer
        Dim codicePagamento As String
        Dim importoRigaValore As Decimal
        Dim importoRiga, descr5, descr4, pagamentoRiga, tipoCalcolo, descr2, descr1, quantita, codiceCorrente, primoPagamento, primaNatura, primaAliquota As String
        Dim indice, inizio As Integer
        Dim tipo, ftelA, prov, violino, RAGSOC, WData, CODCLI, WNum As String
        Dim numrecord, contaPartitaIva As Integer
        ' Counts rows whose type field is blank, while contaPartitaIva counts rows with a
        ' non-blank violino value; each count above zero raises its own message box at the end.
        Dim contaSenzaTipo As Integer = 0

        contaPartitaIva = 0

        ' Any CurrentStep value other than 1 to 4 opens no table here, so the record count and the
        ' cursor calls below act on whatever table is already current.
        Select Case CurrentStep
            Case 1
                Call Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Call Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Call Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Call Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        numrecord = Apollo.ApolloAPI.sx_RecCount()

        ' An empty table still gets one grid row, holding the message text from entry 250790, and
        ' no validation or save is attempted.
        If numrecord = 0 Then

            Apollo.ApolloAPI.sx_CloseAll()

            Call flexRegistro.AddItem(Resources2.StringTable.GetString2(250790), -1)

        Else
            Apollo.ApolloAPI.sx_GoTop()

            ' The outer loop starts one client group per pass; the inner loop below consumes every
            ' consecutive record of that group, so this loop never skips past a record that began
            ' a new group.
            Do

                WNum = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim
                CODCLI = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
                WData = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                RAGSOC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926))
                violino = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29970)))

                ' Records with a blank client code or number are stepped over without adding any
                ' grid row.
                If CODCLI = "" Or WNum = "" Then

                    Apollo.ApolloAPI.sx_Skip(1)

                Else

                    ' Values shorter than eight characters are dropped entirely. Longer values
                    ' lose their first two characters when those are not entry 498 and Val reads
                    ' them as 0. For example, a ten-character value starting with two letters
                    ' keeps only its last eight characters, while one starting with "01" is kept
                    ' whole because Val gives 1.
                    If Len(violino) < 8 Then
                        violino = ""
                    Else
                        prov = Mid(violino, 1, 2)

                        If prov <> Resources2.StringTable.GetString2(498) And Val(prov) = 0 Then
                            ftelA = Mid(violino, 3, Len(violino) - 2)
                            violino = ftelA
                        End If

                    End If


                    tipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29946)).Trim

                    ' These per-group values are reset once per client group. They are not reset
                    ' per record, so the first rate, nature and payment found carry over to every
                    ' later record of the same group.
                    Dim flagTipoDiverso As Boolean = False
                    inizio = 1
                    indice = 0
                    primaAliquota = ""
                    primaNatura = ""
                    primoPagamento = ""

                    Do

                        codiceCorrente = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))

                        ' A record whose client code differs ends the inner loop without moving
                        ' the cursor, so the outer loop starts the next group on that same record.
                        ' The inizio limit caps how far the slot counter can advance within one
                        ' group.
                        If codiceCorrente = CODCLI And inizio < 4985 Then

                            quantita = Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(56436)))
                            ' Str of 0 gives " 0", which Val reads as zero, so a missing quantity
                            ' is replaced by entry 16796.
                            If Val(quantita) = 0 Then quantita = Resources2.StringTable.GetString2(16796)

                            descr1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97938)).Trim
                            descr2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94630)).Trim
                            tipoCalcolo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)).Trim
                            pagamentoRiga = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90406)).Trim
                            descr4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90428)).Trim
                            descr5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94650)).Trim
                            importoRiga = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91512))))
                            importoRigaValore = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91512)))
                            codicePagamento = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(90406))

                            ' Once any record in the group has a value other than entry 54278 in
                            ' this field, the flag stays set for the rest of the group and
                            ' switches causale and tipoDoc for every row after it.
                            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138)) <> Resources2.StringTable.GetString2(54278) Then flagTipoDiverso = True

                            progressivo = 0

                            Dim dataDocumento, dataEffettiva As Date
                            Dim dataAlternativa As String
                            Dim nuovaRiga As Integer
                            Dim coloreSfondo As Color
                            Dim cella As Object

                            ' Each record supplies 16 detail fields, numbered 1 to 16 through
                            ' progressivo. indice keeps growing across the whole group, so
                            ' _records must have room for all slots the group uses.
                            For n = inizio To inizio + 15

                                indice = indice + 1
                                progressivo = progressivo + 1

                                ' The field name is entry 29806 followed by progressivo formatted
                                ' with entry 498.
                                rigaDettaglio = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & progressivo.ToString(Resources2.StringTable.GetString2(498)))

                                ' The detail string is fixed-width. Positions 1-13 hold the code,
                                ' 14-83 the description, 84-99 Field3, 100-109 the rate text,
                                ' 115-119 Field6, 120 a flag, 121-136 Field8, 137-152 Field9,
                                ' 153-159 Field10, 160 a second flag and 161-167 Field5.
                                _records(indice).Field1 = Trim(Mid(rigaDettaglio, 1, 13))
                                _records(indice).Field2 = Trim(Mid(rigaDettaglio, 14, 70))

                                ' A slot with a blank code is blanked out, except Field7 and
                                ' Field11, which get entry 1580.
                                If Trim(_records(indice).Field1) = "" Then
                                    _records(indice).Field3 = ""
                                    _records(indice).Field4 = ""
                                    _records(indice).Field5 = ""
                                    _records(indice).Field6 = ""
                                    _records(indice).Field7 = Resources2.StringTable.GetString2(1580)
                                    _records(indice).Field8 = ""
                                    _records(indice).Field9 = ""
                                    _records(indice).Field10 = ""
                                    _records(indice).Field11 = Resources2.StringTable.GetString2(1580)
                                Else
                                    ultimaRiga = indice
                                    _records(indice).Field3 = FormatCode(Mid(rigaDettaglio, 84, 16))
                                    aliquotaTesto = Mid(rigaDettaglio, 100, 10)

                                    ' A numeric rate is reformatted with two decimals, and Field9
                                    ' then goes through FormatCode. A rate that reads as zero is
                                    ' kept as trimmed text, and Field9 is then stored raw.
                                    If Val(aliquotaTesto) <> 0 Then
                                        _records(indice).Field4 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(aliquotaTesto)), 2)
                                        _records(indice).Field9 = FormatCode(Mid(rigaDettaglio, 137, 16))
                                    Else
                                        _records(indice).Field4 = Trim(aliquotaTesto)
                                        _records(indice).Field9 = Mid(rigaDettaglio, 137, 16)
                                    End If

                                    _records(indice).Field5 = FormatCode(Mid(rigaDettaglio, 161, 7))
                                    _records(indice).Field6 = Trim(Mid(rigaDettaglio, 115, 5))

                                    If Mid(rigaDettaglio, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                        _records(indice).Field7 = Resources2.StringTable.GetString2(360)
                                    Else
                                        _records(indice).Field7 = Resources2.StringTable.GetString2(106)
                                    End If

                                    _records(indice).Field8 = FormatCode(Mid(rigaDettaglio, 121, 16))
                                    _records(indice).Field10 = Trim(Mid(rigaDettaglio, 153, 7))

                                    If Mid(rigaDettaglio, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                                        _records(indice).Field11 = Resources2.StringTable.GetString2(1580)
                                    Else
                                        _records(indice).Field11 = Resources2.StringTable.GetString2(16796)
                                    End If

                                    If primaNatura = "" And Trim(_records(indice).Field10) <> "" Then primaNatura = _records(indice).Field10
                                    If primoPagamento = "" And Trim(codicePagamento) <> "" Then primoPagamento = Trim(codicePagamento)
                                End If

                                ' This check runs for blank slots too, but those have an empty
                                ' Field4, so only a filled slot can supply the first rate.
                                If primaAliquota = "" And _records(indice).Field4 <> "" Then primaAliquota = Trim(_records(indice).Field4)

                                importoDettaglio = CDec(Val(_records(indice).Field3))
                                aliquotaDettaglio = Trim(_records(indice).Field4)

                                ' And binds tighter than Or, so a slot counts when its amount is
                                ' non-zero, or when its rate is neither entry 1580 nor empty.
                                If importoDettaglio <> 0 Or aliquotaDettaglio <> Resources2.StringTable.GetString2(1580) And aliquotaDettaglio <> "" Then
                                    ' The code must also be non-blank and differ from the trimmed
                                    ' entry 30530 before righeValide is increased. Any pending
                                    ' descrizioneSospesa is then prefixed to the description,
                                    ' joined by entry 480, and cleared.
                                    If Trim(_records(indice).Field1) <> "" And Trim(_records(indice).Field1) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                                        righeValide = righeValide + 1
                                        descrizioneRiga = RTrim(_records(indice).Field2)

                                        If descrizioneSospesa <> "" Then
                                            descrizioneRiga = RTrim(descrizioneSospesa) & Resources2.StringTable.GetString2(480) & descrizioneRiga
                                            descrizioneSospesa = ""
                                        End If
                                    End If
                                End If

                            Next

                            ' The header totals are read after the detail loop, from the same
                            ' record, since the cursor has not moved.
                            totaleMerceStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30010))))
                            totaleImpostaStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28908))))
                            totaleImposta = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28908)))
                            totaleImponibileStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30032))))
                            totaleDocumento = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056)))
                            totaleDocumentoStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056))))
                            importoAStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91512))))
                            importoBStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91532))))
                            importoCStr = FormatCode(Str(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91556))))
                            arrotondamento = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91574)))
                            ' The rounding amount goes through Str and FormatCode and back to
                            ' Decimal, so arrotondamentoFmt holds the value as FormatCode renders
                            ' it.
                            arrotondamentoFmt = CDec(FormatCode(Str(arrotondamento)))
                            importoC = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91556)))
                            importoA = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91512)))
                            importoB = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91532)))
                            datoD = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91588)).Trim
                            datoC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91606)).Trim
                            datoB = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91624)).Trim
                            datoA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91646)).Trim
                            dataAlternativa = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94670)).Trim

                            ' The net amount is the document total minus importoA. When
                            ' tipoCalcolo equals entry 106, the tax is subtracted too. For
                            ' example, with a total of 122, importoA of 0 and tax of 22, the
                            ' result is 100 instead of 122.
                            totaleNetto = FormatCode(Str(totaleDocumento - importoA))
                            If tipoCalcolo = Resources2.StringTable.GetString2(106) Then totaleNetto = FormatCode(Str(totaleDocumento - (totaleImposta + importoA)))

                            codiceDescrizione = ""

                            ' The search starts at index 1, so _codes2(0) is never used. It stops
                            ' at the first code that equals the first rate as text, or that has
                            ' the same positive numeric value. For example, "22" matches "22.00",
                            ' because Val reads both as 22.
                            For progressivo = 1 To UBound(_codes2)
                                ' Codes whose value is zero or negative can match only by exact
                                ' text.
                                If Trim(_codes2(progressivo)) <> "" And (_codes2(progressivo) = primaAliquota Or Val(_codes2(progressivo)) = Val(primaAliquota) And Val(_codes2(progressivo)) > 0) Then
                                    codiceDescrizione = _codes2(progressivo) & Resources2.StringTable.GetString2(480) & _descriptions(progressivo)
                                    Exit For
                                End If
                            Next

                            riferimento = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848))
                            modalita = Resources2.StringTable.GetString2(1580)
                            flagFisso = Resources2.StringTable.GetString2(16796)
                            dataRiferimento = WData

                            ' The reference date falls back to WData unless the alternative field
                            ' holds a non-blank, valid date.
                            If dataAlternativa.Trim <> "" AndAlso IsDate(dataAlternativa) Then dataRiferimento = dataAlternativa

                            ' All occurrences of entry 480 are removed from the client code joined
                            ' with LeadingCode.
                            codiceCompleto = Trim(CODCLI) & Trim(LeadingCode)
                            codiceRiga = Replace(codiceCompleto, Resources2.StringTable.GetString2(480), "")
                            flagData = ""
                            causale = Resources2.StringTable.GetString2(162524)
                            tipoDocumento = Resources2.StringTable.GetString2(162256)
                            natura = ""
                            importo = totaleNetto
                            tipoDoc = Resources2.StringTable.GetString2(54278)

                            If flagTipoDiverso Then
                                causale = Resources2.StringTable.GetString2(162594)
                                tipoDoc = Resources2.StringTable.GetString2(110500)
                            End If

                            ' Both values go through CDate, so WData must parse as a date.
                            ' flagData is set only when the document date is later than the
                            ' reference date.
                            dataDocumento = CDate(WData)
                            dataEffettiva = CDate(dataRiferimento)

                            If dataDocumento > dataEffettiva Then flagData = Resources2.StringTable.GetString2(16796)

                            prefisso = Mid(tipoDocumento, 1, 2)

                            ' The nature is chosen from the first two characters of tipoDocumento.
                            ' The second rule also requires modalita, set above to entry 1580, to
                            ' equal entry 8578.
                            If prefisso = Resources2.StringTable.GetString2(161676) Then natura = Resources2.StringTable.GetString2(250860)
                            If prefisso = Resources2.StringTable.GetString2(161724) And modalita = Resources2.StringTable.GetString2(8578) Then natura = Resources2.StringTable.GetString2(250894)

                            ' A blank type, a non-blank violino value or a zero amount each set
                            ' the status to entry 1580. That status marks the row for
                            ' highlighting, and the first two cases also feed the warning
                            ' counters.
                            If Trim(tipo) = "" Then
                                stato = Resources2.StringTable.GetString2(1580)
                                contaSenzaTipo = contaSenzaTipo + 1
                            Else
                                stato = Resources2.StringTable.GetString2(8578)
                            End If

                            If Trim(violino) <> "" Then
                                stato = Resources2.StringTable.GetString2(1580)
                                contaPartitaIva = contaPartitaIva + 1
                            End If

                            If Val(importo) = 0 Then stato = Resources2.StringTable.GetString2(1580)

                            colonna15 = ""
                            colonna16 = ""

                            ' The row text joins 17 values with separator entry 11550, in grid
                            ' column order, so adding or moving a value shifts every later column.
                            riga = stato & Resources2.StringTable.GetString2(11550) & codiceRiga & Resources2.StringTable.GetString2(11550) & WData & Resources2.StringTable.GetString2(11550) & RAGSOC & Resources2.StringTable.GetString2(11550) & modalita
                            riga = riga & Resources2.StringTable.GetString2(11550) & violino & Resources2.StringTable.GetString2(11550) & dataRiferimento & Resources2.StringTable.GetString2(11550) & flagData & Resources2.StringTable.GetString2(11550) & causale & Resources2.StringTable.GetString2(11550) & tipo
                            riga = riga & Resources2.StringTable.GetString2(11550) & tipoDocumento & Resources2.StringTable.GetString2(11550) & natura & Resources2.StringTable.GetString2(11550) & importo & Resources2.StringTable.GetString2(11550) & tipoDoc & Resources2.StringTable.GetString2(11550) & flagFisso & Resources2.StringTable.GetString2(11550) & colonna15 & Resources2.StringTable.GetString2(11550) & colonna16

                            nuovaRiga = flexRegistro.AddItem(riga, -1)

                            ' Columns 17 to 23 are set after AddItem, using the row index AddItem
                            ' returns. Column 17 shows that index formatted with entry 894.
                            flexRegistro.TextMatrix(nuovaRiga, 17) = nuovaRiga.ToString(Resources2.StringTable.GetString2(894))
                            flexRegistro.TextMatrix(nuovaRiga, 18) = Resources2.StringTable.GetString2(30576)

                            ' Column 19 depends on whether the form is in import mode.
                            If IsImportMode Then
                                flexRegistro.TextMatrix(nuovaRiga, 19) = Resources2.StringTable.GetString2(64)
                            Else
                                flexRegistro.TextMatrix(nuovaRiga, 19) = Resources2.StringTable.GetString2(330)
                            End If

                            flexRegistro.TextMatrix(nuovaRiga, 20) = Resources2.StringTable.GetString2(1580)
                            ' Columns 21 to 23 receive the rate code and description, the first
                            ' nature and the first payment found in the group.
                            flexRegistro.TextMatrix(nuovaRiga, 21) = codiceDescrizione
                            flexRegistro.TextMatrix(nuovaRiga, 22) = primaNatura
                            flexRegistro.TextMatrix(nuovaRiga, 23) = primoPagamento

                            ' Only columns 1 to 3 of flagged rows get _highlightColor.
                            If stato = Resources2.StringTable.GetString2(1580) Then flexRegistro.CellBack(nuovaRiga, 1, nuovaRiga, 3) = _highlightColor

                            ' The background of column 4 is read after the highlight step, and
                            ' every combo cell below is set to that same color.
                            coloreSfondo = DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(4).Style.BackColor

                            ' Each of columns 8, 10, 11, 18, 19, 20 and 21 is cast to
                            ' DataGridViewComboBoxCell, so those cells must be combo-box cells.
                            ' The property named by entry 250928 is then set to FlatStyle.Flat
                            ' through late binding.
                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(8), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(8).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(10), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(10).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(11), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(11).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(18), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(18).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(19), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(19).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(20), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(20).Style.BackColor = coloreSfondo

                            cella = CType(DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(21), DataGridViewComboBoxCell)
                            CallByName(cella, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
                            DirectCast(flexRegistro, DataGridView).Rows(nuovaRiga).Cells(21).Style.BackColor = coloreSfondo

                        Else
                            Exit Do
                        End If

                        ' The cursor moves only after a record that belongs to the group. Reaching
                        ' end of file here ends both loops, because the outer check below sees the
                        ' same flag.
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                        ' inizio advances by 15 per record, while each record fills 16 slots.
                        inizio = inizio + 15
                        pagine = pagine + 1

                    Loop

                End If

                If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

            Loop

            ' All tables are closed before any message box appears, so the warnings do not keep
            ' the tables open.
            Apollo.ApolloAPI.sx_CloseAll()

            If contaSenzaTipo > 0 Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(250950), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            ' Str puts a leading space before the positive count when it is inserted between
            ' entries 251150 and 251224.
            If contaPartitaIva > 0 Then QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251150) & Str(contaPartitaIva) & Resources2.StringTable.GetString2(251224), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))

            ' When ValidateAndSaveRecords(False) reports failure, the whole grid is cleared, which
            ' discards every row built above.
            If ValidateAndSaveRecords(False) = False Then flexRegistro.Clear()

        End If

    End Sub




End Class
End Namespace
