' Builds report grid rows for one agent's documents. It finds the agent of the document at
' documentKey, scans every document of that agent in a second ordering, and, for each document
' whose linked item record has description productDesc, gathers totals into the docRows buffer.
' Records of one document merge into one buffer row, and each further customer of that document
' gets a sub-row with a rising counter; a document that ends with exactly one sub-row has it
' folded back into the document row. The buffer is then turned into separator-joined text lines
' appended to the grid, and the database areas opened at the start are closed on every exit path.
Namespace CertificationGrids
Partial Module GridReportHelpers


#Region "provvigione agenti"
    ''' <summary>
    ''' Adds rows to grid for the documents of the agent of documentKey, using only item lines whose
    ''' description equals productDesc. Each document gets one row, plus one per extra customer; a
    ''' document with exactly two customers is folded back into one row. Returns the number of
    ''' documents added, -1 when documentKey is not found or nothing matches, or -5 when a registro
    ''' value is missing from FifthFolderPathArea. lineIndex is ByRef and is left as the last document's row
    ''' counter.
    ''' </summary>
    Public Function LoadItemRows(ByRef grid As UC_FLEXGRID.UC_DataGridView, ByVal productDesc As String, ByVal documentKey As String, ByRef lineIndex As Short) As Short

        Dim xdeltaClode, desAgente, aCapAddr, aCitAddr, aTelNumb, aFaxNumb, aCellNumb, aEMail, aMunic, aProv, aCfis As String
        Dim xAgCOde_old, plcCode_old, xdeltaClodeExp As String
        Dim tipo, Serdoc, numdoc, datadoc, deltaClode, TOTPROD, TOTNONPROD, TOTSERV, TOTBOLL, TOTINC, TOTRIT,
            totcass, totimpon, totIVA, totivarit, iTotImponFatturato, iTotImponImponibile, iTotImponIVA,
            iTotImponIVAAzienda, codscad, agent1, imp_agent, enasarco, agent2, impagent2, enasarco2, codCliente As String
        Dim codprod, desprod, udm, Imponibile, IVA, AZ, oms, OMA, codcatprod, Imponibile1, IVA1 As String
        Dim registro, hcategoryprodotto, TOTQUANTPEZZI As Integer
        Dim quant1, quant2, scontinormal, xTOTPROD, xTOTSERV, xTOTNONPROD As Decimal
        ' seconda_stampa ends up as the number of buffer rows to print; newRow, lastRow and
        ' targetRow are buffer row indexes used while grouping.
        Dim i, k, jk, colIndex, nStep, newRow, lastRow, targetRow, seconda_stampa As Integer
        Dim amt3, amt4, amt5, amt10, amt11, amt12, amt13, amt14, amt16, amt17 As Decimal
        Dim extraAmt1, extraAmt2, extraAmt3, extraAmt4, extraAmt5, extraAmt6, extraAmt7, extraAmt8,
            extraAmt9, extraAmt10, extraAmt11, extraAmt12 As Decimal
        Dim txt3, txt4, txt5, txt12, txt14, txt16, txt17 As String
        Dim extraTxt1, extraTxt2, extraTxt3, extraTxt4, extraTxt5, extraTxt6, extraTxt7, extraTxt8,
            extraTxt9, extraTxt10, extraTxt11, extraTxt12 As String
        Dim roundValue As Double
        Dim fmtValue, rowFlag, docNumber, rowMunic, xCRLFNOTE, oprline1, blankField As String

        'conta record selezionati ed aggiunti in griglia
        Dim addedRows As Short = 0

        ' The grid keeps any extra columns it already has; only a count below 25 is raised. This
        ' happens before any seek, so even a -1 return can leave the column count changed.
        With grid
            If .Cols < 25 Then
                .Cols = 25
            End If
        End With

        Dim selCount, gridRow, addCount As Integer
        ' The buffer is indexed (column, row), with columns 0 to 25 and rows 0 to 100. Row 0 and
        ' column 0 hold no data, so at most 100 document and sub-rows fit. A blank column 1 marks
        ' a free row.
        Dim docRows(,) As Object = New Object(25, 100) {}

        selCount = 0
        gridRow = 1
        addCount = 0

        ' All three areas stay open for the whole call and are released only by sx_CloseAll, which
        ' each of the three exits calls before returning.
        Data.BatchRunner.OpenSecondFolderPathTable("", True)
        Data.BatchRunner.OpenSecondaryTablePathTable("", True)
        Data.BatchRunner.OpenFifthFolderPathTable("", True)

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
        ' The first ordering serves only to locate documentKey. The scan below switches the same
        ' cursor to another ordering.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(CStr(Resources2.StringTable.GetString2(46454))))
        'imposta l'ordinamento del file principale
        Apollo.ApolloAPI.sx_SetSoftSeek(CShort(0))
        'disattivo softseek
        If Apollo.ApolloAPI.sx_Seek(documentKey) = 0 Then
            ' With softseek off, a missing key gives 0 instead of landing on the next key. Nothing
            ' has been added to the grid at this point.
            Apollo.ApolloAPI.sx_CloseAll()
            LoadItemRows = -1
            GoTo uscita1
        End If

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)

        Dim recordCount As Integer = Apollo.ApolloAPI.sx_RecCount()
        Dim percentage As Integer = 0
        Dim conta As Integer = 0
        Dim lastfattura As Integer = 0
        Dim deleted As Integer = 0


        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
        ' The cursor still sits on the record found for documentKey, so this reads that document's
        ' agent code.
        xdeltaClode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463068)).Trim
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
        ' A non-zero seek result counts as found. The agent code is then replaced by the code
        ' stored in the agent record itself, trimmed, and that value drives both the filtering and
        ' the second field of every grid line.
        If Apollo.ApolloAPI.sx_Seek(xdeltaClode) Then
            xdeltaClode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
            desAgente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
            aCapAddr = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31608))
            aCitAddr = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31624))
            aTelNumb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31632))
            aFaxNumb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31616))
            aCellNumb = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94174))
            aEMail = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
            aMunic = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94182))
            aProv = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31582))
            aCfis = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(299542))
        Else
            ' When the agent is not in SecondFolderPathArea, the agent fields get fixed-width
            ' blanks or resource texts. Of these, only aMunic reaches the buffer, as column 15.
            aCfis = Space(10)
            aProv = Space(20)
            desAgente = Space(11)
            aMunic = Space(16)
            aCapAddr = Space(30)
            aCitAddr = Space(15)
            aTelNumb = Resources2.StringTable.GetString2(45662)
            aFaxNumb = Space(5)
            aCellNumb = Resources2.StringTable.GetString2(480)
            aEMail = Resources2.StringTable.GetString2(480)
        End If

        ' plcCode_old keeps the agent code for the grid lines. xdeltaClode is reused below for
        ' each scanned record's code.
        xAgCOde_old = xdeltaClode
        plcCode_old = xdeltaClode
        ' Every data cell, including row 0, starts as an empty string. This lets Trim and Val work
        ' on unused cells, and a blank column 1 is how the free-row searches find the next slot.
        For jk = 0 To 100
            For colIndex = 1 To 25
                docRows(colIndex, jk) = ""
            Next
        Next
        ' nStep is the buffer row of the document currently being filled; 0 means no row yet.
        jk = 0
        nStep = 0
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
        ' After GoTop the loop reads the whole table in this ordering, not just from documentKey
        ' onward. Grouping compares each record only with the current document row, so the records
        ' of one document must be adjacent in this ordering to be merged.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(CStr(Resources2.StringTable.GetString2(265860))))
        'imposta l'ordinamento ragione sociale
        Apollo.ApolloAPI.sx_GoTop()


        ' Both sides of the agent comparison are uppercased and trimmed, so case and padding
        ' differences do not exclude a record.
        xdeltaClodeExp = Trim(UCase(xAgCOde_old))
        Do

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
            ' Each pass reselects the secondary cursor, because the body leaves other areas
            ' selected.
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do

            tipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463048))
            Serdoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463058))
            xdeltaClode = UCase(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463068)).Trim)

            If xdeltaClodeExp = xdeltaClode Then

                ' Only the first two characters of the number field, trimmed, identify a document.
                ' Records whose number fields begin with the same two characters are treated as
                ' one document.
                numdoc = Trim(Mid(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463078)), 1, 2))
                datadoc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463088))
                deltaClode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463098))

                ' The totals stored later as amounts go through NormalizeDecimalText. Some are
                ' then converted with CDec, and the others are summed with Val.
                TOTPROD = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463108)))
                TOTNONPROD = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463118)))

                TOTSERV = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463128)))
                TOTBOLL = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463138)))
                TOTINC = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463148)))

                TOTRIT = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463160)))
                totcass = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463172)))
                totimpon = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463196)))
                totIVA = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463208)))

                totivarit = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(593296))

                iTotImponFatturato = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(593308))
                iTotImponImponibile = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(593320))
                iTotImponIVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(593332))
                iTotImponIVAAzienda = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(593344))

                ' registro links this document record to its item record in FifthFolderPathArea
                ' through the seek below.
                registro = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(463608))

                codscad = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463656))

                agent1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463680))
                imp_agent = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463696)))
                enasarco = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463720))
                agent2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463744))

                impagent2 = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463220)))
                enasarco2 = Formatting.AmountFormatter.NormalizeDecimalText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463244)))

                codCliente = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(463268)).Trim

                ' Only records whose type begins with the resource character go on to the item
                ' lookup and can produce rows.
                If Mid(tipo, 1, 1) = Resources2.StringTable.GetString2(384) And
                xdeltaClodeExp = xdeltaClode Then

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthFolderPathArea)
                    ' The order is set on every pass, since the loop keeps switching between
                    ' areas.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(CStr(Resources2.StringTable.GetString2(30080))))

                    ' Str of a positive Integer has a leading space, e.g. Str(12) = " 12", hence
                    ' the Trim before seeking. A registro value missing from FifthFolderPathArea ends the
                    ' whole call with -5 and no grid rows, and lineIndex may already have changed.
                    If Apollo.ApolloAPI.sx_Seek(Str(registro).Trim) = 0 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        LoadItemRows = -5
                        GoTo uscita1
                    End If

                    'codice prodotto
                    codprod = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538074))

                    'descrizione prodotto
                    desprod = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538084))

                    'quant 1
                    quant1 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538094)))

                    'quant 2
                    quant2 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538104)))

                    'udm
                    udm = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538114))

                    ' These item fields come from the single record the registro seek lands on.
                    ' Only that record's description decides whether the document matches.
                    Imponibile = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538124))

                    IVA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538134))
                    AZ = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538144))

                    scontinormal = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538154)))

                    oms = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538164))

                    OMA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538176))
                    codcatprod = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538188))
                    hcategoryprodotto = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(538200))

                    Imponibile1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538212))
                    IVA1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(538236))

                    ' TOTQUANTPEZZI serves as a 0/1 flag meaning the item description matched.
                    TOTQUANTPEZZI = 0

                    ' The match is an exact, case-sensitive string comparison with no trimming, so
                    ' any padding in the stored description must also be in productDesc.
                    If productDesc = desprod Then
                        'controllo se gia' si trova
                        jk = jk + 1
                        TOTQUANTPEZZI = 1
                    End If

                    If TOTQUANTPEZZI = 1 Then
                        ' Columns 4 and 6 both take the document's taxable total totimpon, while
                        ' column 2 takes TOTPROD.
                        xTOTNONPROD = CDec(totimpon)
                        xTOTSERV = CDec(totimpon)
                        xTOTPROD = CDec(TOTPROD)

                        ' There are three cases. With an empty buffer or the same document number
                        ' as the current row, the record either opens row 1 or merges into the
                        ' current row. Any other number starts a new document row in the else
                        ' branch.
                        If (Trim(docRows(1, 1)) = "" Or numdoc = docRows(1, nStep)) Then
                            If nStep = 0 Then

                                ' First matching record of the whole scan: row 1 is opened, and
                                ' the counter starts at 1 to mark a document row.
                                nStep = 1
                                lineIndex = 1

                                docRows(1, nStep) = numdoc ' codice documento

                                docRows(2, nStep) = xTOTPROD   'imponibile merci

                                docRows(3, nStep) = TOTRIT

                                docRows(4, nStep) = xTOTSERV

                                docRows(5, nStep) = totIVA

                                docRows(6, nStep) = xTOTNONPROD

                                docRows(7, nStep) = TOTNONPROD

                                docRows(8, nStep) = deltaClode

                                docRows(9, nStep) = Serdoc

                                docRows(12, nStep) = imp_agent

                                docRows(10, nStep) = codscad

                                docRows(11, nStep) = agent1

                                docRows(13, nStep) = enasarco

                                docRows(14, nStep) = agent2

                                docRows(15, nStep) = aMunic

                                docRows(16, nStep) = Imponibile1

                                docRows(17, nStep) = IVA1
                                docRows(18, nStep) = codCliente     'codice cliente
                                ' Str of a non-negative number has a leading space, for example
                                ' Str(1) = " 1". Val reads it back as 1, which is how document
                                ' rows (1) are told from sub-rows (2, 3, …) when grouping and
                                ' printing.
                                docRows(19, nStep) = Str(lineIndex)     ' scrivo riga nella stampa ok
                            Else

                                ' A further record of the same document adds its amounts into the
                                ' current row. Str and Val both use a period as decimal separator
                                ' whatever the culture, so the round trip keeps decimals; for
                                ' example " 10.5" plus 4 gives " 14.5".
                                docRows(2, nStep) = Str(Val(docRows(2, nStep)) + Val(xTOTPROD))
                                docRows(4, nStep) = Str(Val(docRows(4, nStep)) + Val(xTOTSERV))
                                docRows(5, nStep) = Str(Val(docRows(5, nStep)) + Val(totIVA))
                                docRows(6, nStep) = Str(Val(docRows(6, nStep)) + Val(xTOTNONPROD))
                                docRows(7, nStep) = Str(Val(docRows(7, nStep)) + Val(TOTNONPROD))
                                docRows(10, nStep) = Str(Val(docRows(10, nStep)) + Val(codscad))
                                docRows(11, nStep) = Str(Val(docRows(11, nStep)) + Val(agent1))
                                docRows(12, nStep) = Str(Val(docRows(12, nStep)) + Val(imp_agent))
                                docRows(13, nStep) = Str(Val(docRows(13, nStep)) + Val(enasarco))
                                docRows(14, nStep) = Str(Val(docRows(14, nStep)) + Val(agent2))
                                docRows(16, nStep) = Str(Val(docRows(16, nStep)) + Val(Imponibile1))
                                docRows(17, nStep) = Str(Val(docRows(17, nStep)) + Val(IVA1))

                                ' The customer is always compared with the document row's
                                ' customer, not with earlier sub-rows. Customers C1, C2, C2 on one
                                ' document therefore give two sub-rows, counted 2 and 3.
                                If Trim(docRows(18, nStep)) = Trim(codCliente) Then
                                    docRows(3, nStep) = Str(Val(docRows(3, nStep)) + Val(TOTRIT))
                                Else
                                    'completa riga con nuove informazioni
                                    If Trim(codCliente) <> "" Then
                                        ' The sub-row takes the first free buffer row, which after
                                        ' consecutive filling is the one just past the last used
                                        ' row. nStep stays on the document row, so later records
                                        ' of this document still merge there.
                                        For k = 1 To UBound(docRows, 2)
                                            If Trim(docRows(1, k)) = "" Then
                                                newRow = k
                                                Exit For
                                            End If
                                        Next k
                                        lineIndex = lineIndex + 1

                                        ' A sub-row holds only document number, TOTRIT,
                                        ' municipality, customer and counter. Its other columns
                                        ' stay blank, and Val reads them as 0 when the row is
                                        ' folded or printed.
                                        docRows(1, newRow) = docRows(1, nStep)
                                        docRows(3, newRow) = TOTRIT
                                        docRows(15, newRow) = docRows(15, nStep)
                                        docRows(18, newRow) = codCliente
                                        docRows(19, newRow) = Str(lineIndex) 'scrivo riga nella stampa ok

                                    End If

                                End If
                            End If
                        Else
                            'nuova riga
                            targetRow = nStep
                            ' A different document number closes the previous document; targetRow
                            ' keeps that document's row, and the counter restarts at 1 for the new
                            ' one.
                            lineIndex = 1
                            For k = 1 To UBound(docRows, 2)
                                If Trim(docRows(1, k)) = "" Then
                                    nStep = k
                                    Exit For
                                End If
                            Next k
                            ' lastRow is the last filled row, which is either the previous
                            ' document's row or its last sub-row.
                            lastRow = nStep - 1
                            'è un documento ultimo
                            If Val(docRows(19, lastRow)) = 2 Then

                                ' Counter 2 means the previous document had exactly one extra
                                ' customer. For example, rows A1 " 1" with C1 and A1 " 2" with C2
                                ' become a single row A1 that shows C2 and C2's TOTRIT. The sums
                                ' add only zeros from the sub-row's blank columns.
                                docRows(2, targetRow) = Str(Val(docRows(2, targetRow)) + Val(docRows(2, lastRow)))
                                docRows(4, targetRow) = Str(Val(docRows(4, targetRow)) + Val(docRows(4, lastRow)))
                                docRows(5, targetRow) = Str(Val(docRows(5, targetRow)) + Val(docRows(5, lastRow)))
                                docRows(6, targetRow) = Str(Val(docRows(6, targetRow)) + Val(docRows(6, lastRow)))
                                docRows(7, targetRow) = Str(Val(docRows(7, targetRow)) + Val(docRows(7, lastRow)))
                                docRows(10, targetRow) = Str(Val(docRows(10, targetRow)) + Val(docRows(10, lastRow)))
                                docRows(11, targetRow) = Str(Val(docRows(11, targetRow)) + Val(docRows(11, lastRow)))
                                docRows(12, targetRow) = Str(Val(docRows(12, targetRow)) + Val(docRows(12, lastRow)))
                                docRows(13, targetRow) = Str(Val(docRows(13, targetRow)) + Val(docRows(13, lastRow)))
                                docRows(14, targetRow) = Str(Val(docRows(14, targetRow)) + Val(docRows(14, lastRow)))
                                docRows(16, targetRow) = Str(Val(docRows(16, targetRow)) + Val(docRows(16, lastRow)))
                                docRows(17, targetRow) = Str(Val(docRows(17, targetRow)) + Val(docRows(17, lastRow)))
                                ' Column 3 and the customer are overwritten, not added, so the
                                ' folded row shows the extra customer's retention total and code
                                ' in place of the first customer's.
                                docRows(3, targetRow) = docRows(3, lastRow)
                                docRows(18, targetRow) = docRows(18, lastRow)
                                ' The folded sub-row's slot is reused for the new document, so it
                                ' does not survive into the printed rows.
                                nStep = lastRow
                            End If

                            ' The new document row is filled the same way as the first one, with
                            ' counter 1 from lineIndex.
                            docRows(1, nStep) = numdoc 'codice documento

                            docRows(2, nStep) = xTOTPROD   'imponibile merci

                            docRows(3, nStep) = TOTRIT

                            docRows(4, nStep) = xTOTSERV

                            docRows(5, nStep) = totIVA

                            docRows(6, nStep) = xTOTNONPROD

                            docRows(7, nStep) = TOTNONPROD

                            docRows(8, nStep) = deltaClode

                            docRows(9, nStep) = Serdoc

                            docRows(10, nStep) = codscad
                            docRows(11, nStep) = agent1
                            docRows(12, nStep) = imp_agent
                            docRows(13, nStep) = enasarco
                            docRows(14, nStep) = agent2
                            docRows(15, nStep) = aMunic
                            docRows(16, nStep) = Imponibile1
                            docRows(17, nStep) = IVA1
                            docRows(18, nStep) = codCliente   'codice cliente
                            docRows(19, nStep) = Str(lineIndex)  ' scrivo riga nella stampa ok
                        End If

                    End If

                End If

            End If
            ' The body may have left FifthFolderPathArea selected, so the skip must be done on the secondary
            ' cursor.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondaryCursor)
            Apollo.ApolloAPI.sx_Skip(1)

        Loop
        'e ora eseguo il discorso di sopra per l ultima riga di un documento

        seconda_stampa = UBound(docRows, 2)

        ' seconda_stampa becomes the number of filled rows. With no matching line it is 0:
        ' docRows(19, 0) is blank, nothing is folded and the grid loop adds no row. If all 100
        ' rows are used, it stays 100.
        For k = 1 To UBound(docRows, 2)
            ' The loop stops at the first blank column 1, which is the first unused row.
            If Trim(docRows(1, k)) = "" Then
                seconda_stampa = k - 1
                Exit For
            End If
        Next k
        lastRow = seconda_stampa
        'ora controllo se lultima è un documento ultimo

        If Val(docRows(19, lastRow)) = 2 Then
            'prima devo vedere se in stampa ce ne sono altre uguali per sommarle con le altre
            targetRow = lastRow - 1
            ' The scan only folds a document when the next one arrives, so the last document in
            ' the buffer gets the same check here. Its single sub-row is merged into the row just
            ' above it.
            docRows(2, targetRow) = Str(Val(docRows(2, targetRow)) + Val(docRows(2, lastRow)))
            docRows(4, targetRow) = Str(Val(docRows(4, targetRow)) + Val(docRows(4, lastRow)))
            docRows(5, targetRow) = Str(Val(docRows(5, targetRow)) + Val(docRows(5, lastRow)))
            docRows(6, targetRow) = Str(Val(docRows(6, targetRow)) + Val(docRows(6, lastRow)))
            docRows(7, targetRow) = Str(Val(docRows(7, targetRow)) + Val(docRows(7, lastRow)))
            docRows(10, targetRow) = Str(Val(docRows(10, targetRow)) + Val(docRows(10, lastRow)))
            docRows(11, targetRow) = Str(Val(docRows(11, targetRow)) + Val(docRows(11, lastRow)))
            docRows(12, targetRow) = Str(Val(docRows(12, targetRow)) + Val(docRows(12, lastRow)))
            docRows(13, targetRow) = Str(Val(docRows(13, targetRow)) + Val(docRows(13, lastRow)))
            docRows(14, targetRow) = Str(Val(docRows(14, targetRow)) + Val(docRows(14, lastRow)))
            docRows(16, targetRow) = Str(Val(docRows(16, targetRow)) + Val(docRows(16, lastRow)))
            docRows(17, targetRow) = Str(Val(docRows(17, targetRow)) + Val(docRows(17, lastRow)))
            docRows(3, targetRow) = docRows(3, lastRow)
            docRows(18, targetRow) = docRows(18, lastRow)

            ' Lowering the count drops the folded sub-row from the rows sent to the grid.
            seconda_stampa = targetRow
        End If
        addedRows = 0

        'riempio la griglia

        For i = 1 To seconda_stampa

            ' Only document rows (counter 1) are counted toward the return value. Sub-rows still
            ' produce grid lines but do not raise the count.
            rowFlag = docRows(19, i)
            If Val(rowFlag) = 1 Then addedRows = addedRows + 1

            ' Every amount is reset per row, so a value from the previous buffer row cannot carry
            ' over into this line.
            amt10 = 0
            amt11 = 0
            amt12 = 0
            amt13 = 0
            amt3 = 0
            amt4 = 0
            amt5 = 0
            amt14 = 0
            extraAmt1 = 0
            extraAmt2 = 0
            extraAmt3 = 0
            extraAmt4 = 0
            extraAmt8 = 0
            extraAmt11 = 0
            extraAmt12 = 0
            amt16 = 0
            amt17 = 0
            extraAmt9 = 0
            extraAmt10 = 0
            ' Val parses the Str-built or copied texts; a blank cell gives 0.
            amt10 = Val(docRows(10, i))
            amt11 = Val(docRows(11, i))
            amt12 = Val(docRows(12, i))
            amt13 = Val(docRows(13, i))
            amt3 = Val(docRows(3, i))
            amt4 = Val(docRows(4, i))
            amt5 = Val(docRows(5, i))
            amt14 = Val(docRows(14, i))
            amt16 = Val(docRows(16, i))
            amt17 = Val(docRows(17, i))


            ' A zero amount becomes an empty field, not a formatted zero, so blank columns in the
            ' grid line mean zero.
            txt4 = ""
            If amt4 <> 0 Then
                roundValue = amt4
                ' FormatDecimalPlaces with 2 produces the text placed in the line.
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt4 = roundValue
                txt4 = fmtValue
            End If
            txt5 = ""
            If amt5 <> 0 Then
                roundValue = amt5
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt5 = roundValue
                txt5 = fmtValue
            End If
            txt12 = ""
            If amt12 <> 0 Then
                roundValue = amt12
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt12 = roundValue
                txt12 = fmtValue
            End If
            txt14 = ""
            If amt14 <> 0 Then
                roundValue = amt14
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt14 = roundValue
                txt14 = fmtValue
            End If
            extraTxt1 = ""
            If extraAmt1 <> 0 Then
                roundValue = extraAmt1
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt1 = roundValue
                extraTxt1 = fmtValue
            End If
            extraTxt2 = ""
            If extraAmt2 <> 0 Then
                roundValue = extraAmt2
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt2 = roundValue
                extraTxt2 = fmtValue
            End If
            extraTxt3 = ""
            If extraAmt3 <> 0 Then
                roundValue = extraAmt3
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt3 = roundValue
                extraTxt3 = fmtValue
            End If
            extraTxt4 = ""
            If extraAmt4 <> 0 Then
                roundValue = extraAmt4
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt4 = roundValue
                extraTxt4 = fmtValue
            End If
            extraTxt5 = ""
            If extraAmt5 <> 0 Then
                roundValue = extraAmt5
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt5 = roundValue
                extraTxt5 = fmtValue
            End If
            extraTxt6 = ""
            If extraAmt6 <> 0 Then
                roundValue = extraAmt6
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt6 = roundValue
                extraTxt6 = fmtValue
            End If
            extraTxt7 = ""
            If extraAmt7 <> 0 Then
                roundValue = extraAmt7
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt7 = roundValue
                extraTxt7 = fmtValue
            End If
            extraTxt8 = ""
            If extraAmt8 <> 0 Then
                roundValue = extraAmt8
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt8 = roundValue
                extraTxt8 = fmtValue
            End If
            txt16 = ""
            If amt16 <> 0 Then
                roundValue = amt16
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt16 = roundValue
                txt16 = fmtValue
            End If
            txt17 = ""
            If amt17 <> 0 Then
                roundValue = amt17
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt17 = roundValue
                txt17 = fmtValue
            End If
            extraTxt9 = ""
            If extraAmt9 <> 0 Then
                roundValue = extraAmt9
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt9 = roundValue
                extraTxt9 = fmtValue
            End If
            extraTxt10 = ""
            If extraAmt10 <> 0 Then
                roundValue = extraAmt10
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt10 = roundValue
                extraTxt10 = fmtValue
            End If
            txt3 = ""
            If amt3 <> 0 Then
                roundValue = amt3
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                amt3 = roundValue
                txt3 = fmtValue
            End If
            extraTxt11 = ""
            If extraAmt11 <> 0 Then
                roundValue = extraAmt11
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt11 = roundValue
                extraTxt11 = fmtValue
            End If
            extraTxt12 = ""
            If extraAmt12 <> 0 Then
                roundValue = extraAmt12
                fmtValue = Formatting.AmountFormatter.FormatDecimalPlaces(roundValue, 2)
                extraAmt12 = roundValue
                extraTxt12 = fmtValue
            End If


            ' The descriptive fields are read again from the buffer row. codCliente is overwritten
            ' here, but the scan that used it has already finished.
            docNumber = docRows(1, i)
            rowMunic = docRows(15, i)
            codCliente = docRows(18, i)
            rowFlag = docRows(19, i)
            xCRLFNOTE = productDesc


            ' Sub-rows print with an empty document number, so only document rows show it.
            If Not (Val(rowFlag) = 1) Then
                docNumber = ""
            End If
            ' The fields are joined with the separator from resource 11550. The line starts with
            ' the counter, the agent code, the municipality and productDesc, then the document
            ' number and productDesc again, followed by the amount texts. The field order must
            ' match the grid's column order.
            oprline1 = rowFlag & Resources2.StringTable.GetString2(11550) & plcCode_old & Resources2.StringTable.GetString2(11550) &
                rowMunic & Resources2.StringTable.GetString2(11550) & xCRLFNOTE & Resources2.StringTable.GetString2(11550) &
                docNumber & Resources2.StringTable.GetString2(11550) & xCRLFNOTE & Resources2.StringTable.GetString2(11550) &
                blankField & Resources2.StringTable.GetString2(11550) & txt14 & Resources2.StringTable.GetString2(11550) &
                extraTxt1 & Resources2.StringTable.GetString2(11550) & codCliente & Resources2.StringTable.GetString2(11550) &
                txt3 & Resources2.StringTable.GetString2(11550) & txt4 & Resources2.StringTable.GetString2(11550) &
                txt5 & Resources2.StringTable.GetString2(11550) & txt12 & Resources2.StringTable.GetString2(11550) &
                extraTxt2 & Resources2.StringTable.GetString2(11550) & extraTxt3 & Resources2.StringTable.GetString2(11550) &
                extraTxt4 & Resources2.StringTable.GetString2(11550) & extraTxt8 & Resources2.StringTable.GetString2(11550) &
                extraTxt6 & Resources2.StringTable.GetString2(11550) & extraTxt7 & Resources2.StringTable.GetString2(11550) &
                extraTxt8 & Resources2.StringTable.GetString2(11550) & extraTxt11 & Resources2.StringTable.GetString2(11550) &
                extraTxt12 & Resources2.StringTable.GetString2(11550) & txt16 & Resources2.StringTable.GetString2(11550) &
                txt17 & Resources2.StringTable.GetString2(11550) & extraTxt9 & Resources2.StringTable.GetString2(11550) &
                extraTxt10

            ' Each buffer row becomes one appended grid line, including sub-rows.
            grid.AddItem(oprline1, -1)

        Next i

        ' This closes the areas on the normal exit; the two early exits closed them before
        ' jumping.
        Apollo.ApolloAPI.sx_CloseAll()

        ' No document row means no match for this agent and description, and that case is reported
        ' as -1, the same code as a missing documentKey.
        If addedRows = 0 Then
            LoadItemRows = -1
        Else
            LoadItemRows = addedRows
        End If
' All three exits arrive here with LoadItemRows already set, and the function returns that value.
uscita1:
        Return LoadItemRows
    End Function


#End Region


End Module
End Namespace
