' Prepares the loaded source grid FlexSource for import when the apply button is clicked. It
' locates columns by comparing header text with string-table entries, normalizes number
' separators, drops rows whose date falls outside the two filter boxes, and keeps or removes rows
' according to the include and exclude criteria grids. Which steps run depends on whether
' optPrimaNota, optPDC or optFV/optFA is checked. Each branch saves the header row and both
' criteria grids through ExcelExport to files named from AppState's client code and region. The
' FV/FA path also builds a combo list of distinct values and fills flexCodIVA with a row for each
' _detailRows entry. Every path that passes its checks ends in RestorePreviousMappings, and any
' runtime error is routed to the L0 handler.
Imports AmountTools.AppHelpers
Imports Calculations.DateChecks
Imports CsvSupport
Imports QuickMastro
Imports Resources2.StringTable
Imports SessionState

Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits Form
#Disable Warning BC42105, BC42106, BC42107
    ''' <summary>
    ''' A failed check shows a message and leaves at once, but changes already made to FlexSource
    ''' stay in place: rewritten dates, stripped separators and removed rows. A second click
    ''' therefore works on the altered grid, not on the file as loaded.
    ''' </summary>
    Private Sub RunImportClick(sender As Object, e As EventArgs) Handles cmdApplicaFiltro.Click
        'Si gestiscono intanto le selezioni e deselezioni
        'del foglio sorgente
        '
        On Error GoTo L0

        ' r is an Integer, so row indexes are not limited to 16 bits.
        Dim r As Integer, Cols As Integer, i As Integer, TestoColonna As String
        Dim TmpChars As String, CrDec As String, DataDaCercare As String, HeaderText As String
        Dim ValoreCampoCur As String, ValoreCampoDes As String, ValoreApp As String, CodiceIVADaFile As String, ImportoDaFile As String
        ' modale is the result that Calculations.DateChecks.IsDatePartsInRange writes back. A
        ' value of 1 keeps the row, and any other value removes it.
        Dim LLcampo As Integer, DataMovimento As String, DataDocumento As String, modale As Integer
        ' In both date filters, meseProtocollo receives the day, AnnoProtocollo the month and
        ' AnnoProtocolloIVA the four-digit year of the row's date, whatever the names suggest.
        Dim meseProtocollo As Integer, AnnoProtocollo As Integer, AnnoProtocolloIVA As Integer

        ' Each lColumn variable holds a zero-based column index found by matching header text, and
        ' -1 means no header matched. A branch resets its variables to -1 before scanning, so a
        ' lookup from an earlier click never carries over.
        Dim lColumnNumeroRegistro As Integer, lColumnDataRegistrazione As Integer, lColumnPDCAvere As Integer, lColumnPDCDare As Integer
        Dim lColumnSospeso As Integer, lColumnPROTOCOLLO_FINANZIARIO As Integer, lColumnRagsoc As Integer, lColumnPRIMANOTA_CodID As Integer
        Dim lColumnPRIMANOTA_NUMERAZIONE_SEZIONALE As Integer, lColumnPRIMANOTA_componibile As Integer, lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE As Integer
        Dim lColumnPRIMANOTA_Movimentacassa As Integer, lColumnPRIMANOTA_PDC_AVERE As Integer, lColumnPRIMANOTA_PDC_DARE As Integer
        Dim lColumnPRIMANOTA_DataMovimento As Integer, lColumnPRIMANOTA_BanCass As Integer, lColumnPRIMANOTA_PROTOCOLLO_IVA As Integer
        Dim lColumnPRIMANOTA_Chiusura As Integer, lColumnPRIMANOTA_Provvisorio As Integer, lColumnPROTOCOLLO_IVA As Integer

        Dim lColumnCODICE_PROTOCOLLO_IVA As Integer, lColumnFatturaAcquistoNumero As Integer, lColumnTotImpo As Integer
        Dim lColumnImponibile As Integer, lColumnImporto As Integer, lColumnNumDOCFOR As Integer, lColumnDATAFOR As Integer
        Dim lColumnRifDOCNon As Integer, lColumnCodiRitenuta As Integer, lColumnBancRitenute As Integer
        Dim lColumnCodiIrpef As Integer, lColumnImportoIRP As Integer, lColumnImponibileritenuta As Integer

        ' Each array is indexed as (criterion row, source column). The bounds 0..200 and 0..1000
        ' fit a criteria grid of up to 201 rows and 1001 columns; a larger grid raises an error
        ' that ends at L0.
        Dim MyArrayImpInclusi(200, 1000) As String 'Array per le inclusioni
        Dim MyArrayImpEsclusi(200, 1000) As String 'Per le esclusioni
        ' These counters advance only for criteria-grid rows with at least one non-empty cell, so
        ' stored criteria are packed with no blank rows between them.
        Dim lArrayInclusioniCount As Short
        Dim lArrayEsclusioniCount As Short
        ' ImportatoRiveduta is reused as the per-row flag in every pass. In the include pass it
        ' means matched, and in the exclude pass it means the row must go.
        Dim ContRiveduta As Integer, ContEsclusioniRiveduta As Short, ImportatoRiveduta As Boolean
        Dim RigGrid As Integer, RigTmp As Integer
        ' These flags are set once any criterion cell is non-empty. When a flag stays False, the
        ' matching pass for that grid is skipped completely.
        Dim SololInclusioniRecensite As Boolean = False
        Dim EsclusiRecensiti As Boolean = False

        lArrayInclusioniCount = 0
        lArrayEsclusioniCount = 0
        ' The decimal separator typed by the user, trimmed. It only decides which separator CrDec
        ' strips below.
        TmpChars = CStr(Trim(txtSeparatoreDeci.Text))



        'Estraggo le date solo se settate

        Dim TmpData1 As String, TmpData2 As String
        Dim GGa As Integer, MMa As Integer, AAa As Integer, GGb As Integer, MMb As Integer, AAb As Integer

        ' Both filter boxes are read by fixed position: characters 1-2 give the day, 4-5 the month
        ' and 7-10 the year. For example, "15/06/2023" gives 15, 6 and 2023. Val of an empty piece
        ' is 0, so an empty box gives three zeros, and how zeros are treated is decided inside
        ' IsDatePartsInRange.
        TmpData1 = Trim(Me.txtDataFiltro1.Text)
        TmpData2 = Trim(Me.txtDataFiltro2.Text)
        'Potrebbero essere settate o meno
        '
        GGa = Val(Mid(TmpData1, 1, 2))
        MMa = Val(Mid(TmpData1, 4, 2))
        AAa = Val(Mid(TmpData1, 7, 4))

        GGb = Val(Mid(TmpData2, 1, 2))
        MMb = Val(Mid(TmpData2, 4, 2))
        AAb = Val(Mid(TmpData2, 7, 4))


        ' Prima nota branch, in this order: save the template, locate columns, reject column
        ' combinations that do not fit together, normalize amounts, filter by date, then reject
        ' rows that carry an amount on both sides. All of this runs before the include and exclude
        ' passes.
        If optPrimaNota.Checked Then

            ' flexTmp is cleared and given only the header row of flexSourceHeader. The first
            ' export therefore stores just the column layout, while the next two store the include
            ' and exclude grids in full.
            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(575656))
            flexTmp.Clear()
            flexTmp.RowCount = 1
            flexTmp.FixedCols = 0
            flexTmp.FixedRows = 0
            flexTmp.Cols = flexSourceHeader.Cols

            For i = 0 To flexSourceHeader.Cols - 1
                flexTmp.TextMatrix(0, i) = flexSourceHeader.TextMatrix(0, i)
            Next i

            ExcelExport.ExportGridToFile(DataDaCercare, flexTmp, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            ' Each of the three exports uses a different string-table suffix, so header, include
            ' and exclude data go to separate files for the same client and region.
            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(575686))
            ExcelExport.ExportGridToFile(DataDaCercare, FlexInclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(575720))
            ExcelExport.ExportGridToFile(DataDaCercare, FlexEsclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            lColumnNumeroRegistro = -1
            lColumnDataRegistrazione = -1
            lColumnPDCAvere = -1
            lColumnPDCDare = -1
            lColumnSospeso = -1
            lColumnPROTOCOLLO_FINANZIARIO = -1
            lColumnRagsoc = -1
            lColumnPRIMANOTA_CodID = -1
            lColumnPRIMANOTA_NUMERAZIONE_SEZIONALE = -1
            lColumnPRIMANOTA_componibile = -1
            lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE = -1
            lColumnPRIMANOTA_Movimentacassa = -1
            lColumnPRIMANOTA_PDC_AVERE = -1
            lColumnPRIMANOTA_PDC_DARE = -1
            lColumnPRIMANOTA_DataMovimento = -1
            lColumnPRIMANOTA_BanCass = -1
            lColumnPRIMANOTA_PROTOCOLLO_IVA = -1
            lColumnPRIMANOTA_Chiusura = -1
            lColumnPRIMANOTA_Provvisorio = -1
            lColumnPROTOCOLLO_IVA = -1

            ' Headers are compared after trimming both sides and must otherwise match exactly. No
            ' test exits the loop early, so if two columns carry the same header, the rightmost
            ' one wins.
            For i = 0 To flexSourceHeader.Cols - 1

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576426)) Then
                    lColumnNumeroRegistro = i
                End If


                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576452)) Then
                    lColumnDataRegistrazione = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576476)) Then
                    lColumnPDCAvere = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576506)) Then
                    lColumnPDCDare = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576538)) Then
                    lColumnRagsoc = i
                End If


                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576574)) Then
                    lColumnSospeso = i
                End If


                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576644)) Then
                    lColumnPROTOCOLLO_FINANZIARIO = i
                End If

                ' This is the same header entry as lColumnPDCAvere, so the two variables always
                ' end up with the same index. The same holds for the Dare pair just below.
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576476)) Then
                    lColumnPRIMANOTA_PDC_AVERE = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576506)) Then
                    lColumnPRIMANOTA_PDC_DARE = i
                End If


                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576726)) Then
                    lColumnPRIMANOTA_NUMERAZIONE_SEZIONALE = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576770)) Then
                    lColumnPRIMANOTA_componibile = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576826)) Then
                    lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576858)) Then
                    lColumnPRIMANOTA_Movimentacassa = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576910)) Then
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576946)) Then
                    lColumnPRIMANOTA_Provvisorio = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576984)) Then
                    lColumnPROTOCOLLO_IVA = i
                End If

            Next i


            ' The register column is required, because the date filter below reads each row's date
            ' from it.
            If lColumnNumeroRegistro = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(577024), vbInformation, GetString2(1720))
                Exit Sub

            End If

            If lColumnPROTOCOLLO_FINANZIARIO = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(577104), vbInformation, GetString2(1720))
                Exit Sub

            End If

            ' The two amount layouts exclude each other. A file with Avere/Dare account columns
            ' cannot also have the competenze or movimentacassa column.
            If lColumnPRIMANOTA_PDC_AVERE <> -1 Or lColumnPRIMANOTA_PDC_DARE <> -1 Then
                If lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE <> -1 Or lColumnPRIMANOTA_Movimentacassa <> -1 Then
                    MsgBoxOverrides.MsgBox(GetString2(577194), vbInformation, GetString2(1720))
                    Exit Sub
                End If
            End If

            'Controllo se IVA Scorporata
            _filterByCode = False
            ' _filterByCode is a form field that is True exactly when the competenze column
            ' exists. It later switches off the check for amounts on both sides.
            If lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE <> -1 Then
                _filterByCode = True
            End If


            If _filterByCode Then
                If lColumnPRIMANOTA_DataMovimento <> -1 Or lColumnPRIMANOTA_BanCass <> -1 Then
                    MsgBoxOverrides.MsgBox(GetString2(577680), vbInformation, GetString2(1720))
                    Exit Sub
                End If

            End If

            ' Because _filterByCode equals the presence of competenze, this stops a file that has
            ' competenze but lacks movimentacassa. The message is built around both expected
            ' header texts.
            If _filterByCode And lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE > -1 And lColumnPRIMANOTA_Movimentacassa = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(577882) & Trim(GetString2(576826)) & GetString2(577948) & Trim(GetString2(576858)) & GetString2(1978), vbInformation, GetString2(1720))
                Exit Sub

                'Mi fermo non è previsto dal programma
            End If

            ' CrDec is the separator to strip. Entries 584 and 17202 are the two candidate
            ' separators, and CrDec becomes the one the user did not type; any other input leaves
            ' entry 17202. If 17202 was typed, every 584 is removed and then each 17202 becomes
            ' 584. If 584 was typed, every 17202 is removed and the conversion finds nothing left.
            ' Either way, entry 584 ends up as the only separator.
            CrDec = GetString2(17202)
            If Trim(TmpChars) = GetString2(584) Then
                CrDec = GetString2(17202)
            End If
            If Trim(TmpChars) = GetString2(17202) Then
                CrDec = GetString2(584)
            End If

            '
            'Cancello a questo punto i decimali per la ricerca
            '
            With FlexSource
                'Aggiorno i Decimali del deducting
                If lColumnPDCAvere > -1 And lColumnPDCDare > -1 Or lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE > -1 Then

                    ' This normalization loop removes no rows, so the bound guard inside it never
                    ' fires.
                    If .RowCount > 0 Then
                        For r = 0 To .RowCount - 1
                            If r > .RowCount - 1 Then Exit For
                            If lColumnPDCAvere > -1 And lColumnPDCDare > -1 Then
                                ValoreCampoCur = Trim(.TextMatrix(r, lColumnPDCAvere))
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPDCDare))
                                ' With Start omitted and Count -1, Replace removes every
                                ' occurrence of CrDec. Reading the cell again picks up the
                                ' stripped text for the next step.
                                .TextMatrix(r, lColumnPDCAvere) = Replace(ValoreCampoCur, CrDec, "",  , -1, CompareMethod.Binary)
                                .TextMatrix(r, lColumnPDCDare) = Replace(ValoreCampoDes, CrDec, "",  , -1, CompareMethod.Binary)

                                ValoreCampoCur = Trim(.TextMatrix(r, lColumnPDCAvere))
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPDCDare))
                                '
                                .TextMatrix(r, lColumnPDCAvere) = Replace(ValoreCampoCur, GetString2(17202), GetString2(584), 1,  , CompareMethod.Binary)
                                ' Start 1 with Count left at its default of -1 turns every
                                ' occurrence of entry 17202 into entry 584, not just the first.
                                .TextMatrix(r, lColumnPDCDare) = Replace(ValoreCampoDes, GetString2(17202), GetString2(584), 1,  , CompareMethod.Binary)

                            End If

                            If lColumnPRIMANOTA_DataMovimento > -1 Then
                                ValoreCampoCur = Trim(.TextMatrix(r, lColumnPRIMANOTA_DataMovimento))
                                .TextMatrix(r, lColumnPRIMANOTA_DataMovimento) = Replace(ValoreCampoCur, CrDec, "",  , -1, CompareMethod.Binary)
                                ValoreCampoCur = Trim(.TextMatrix(r, lColumnPRIMANOTA_DataMovimento))
                                .TextMatrix(r, lColumnPRIMANOTA_DataMovimento) = Replace(ValoreCampoCur, GetString2(17202), GetString2(584), 1,  , CompareMethod.Binary)

                            End If

                            If lColumnPRIMANOTA_BanCass > -1 Then
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPRIMANOTA_BanCass))
                                .TextMatrix(r, lColumnPRIMANOTA_BanCass) = Replace(ValoreCampoDes, CrDec, "",  , -1, CompareMethod.Binary)
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPRIMANOTA_BanCass))
                                .TextMatrix(r, lColumnPRIMANOTA_BanCass) = Replace(ValoreCampoDes, GetString2(17202), GetString2(584), 1,  , CompareMethod.Binary)

                            End If
                            ' The competenze column goes through the same two steps, so either
                            ' accepted amount layout reaches the checks below in normalized form.
                            If lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE > -1 Then
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE))
                                .TextMatrix(r, lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE) = Replace(ValoreCampoDes, CrDec, "",  , -1, CompareMethod.Binary)
                                ValoreCampoDes = Trim(.TextMatrix(r, lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE))
                                .TextMatrix(r, lColumnPRIMANOTA_NUMERAZIONE_COMPETENZE) = Replace(ValoreCampoDes, GetString2(17202), GetString2(584), 1,  , CompareMethod.Binary)

                            End If
                        Next
                    End If
                Else
                    ' The If above fails and this message shows when no amount column can be
                    ' normalized. VB's And binds more tightly than Or, so the test needs both the
                    ' Avere and Dare columns, or the competenze column on its own.
                    MsgBoxOverrides.MsgBox(GetString2(578008), vbInformation, GetString2(1720))
                    Exit Sub

                End If

                If lColumnNumeroRegistro = -1 Then
                    MsgBoxOverrides.MsgBox(GetString2(578084), vbInformation, GetString2(1720))
                    Exit Sub
                End If

                ' DateFormatter rewrites dates with a two-digit year into the layout given by
                ' entry 1090.
                Dim ClsDte As New DateFormatter

                If .RowCount > 0 Then
                    ' For evaluates RowCount - 1 only once, at the start. After rows are removed,
                    ' the guard below stops r from running past the shortened grid.
                    For r = 0 To .RowCount - 1

                        If r > .RowCount - 1 Then Exit For
                        ImportatoRiveduta = False
                        ' The date comes from the register column. Cells that are empty or that
                        ' IsDate rejects skip the date filter, so such rows are always kept.
                        DataMovimento = Trim(FlexSource.TextMatrix(r, lColumnNumeroRegistro))
                        DataDocumento = DataMovimento

                        If DataMovimento <> "" And IsDate(DataMovimento) Then

                            ' The day and month come from characters 1-2 and 4-5. An 8-character
                            ' date is taken as having a two-digit year, so the year is 2000 plus
                            ' its last two digits: "05/03/24" gives 5, 3 and 2024, and the cell is
                            ' rewritten with format 1090. Any other length takes the year from
                            ' characters 7-10 and leaves the cell as it is.
                            meseProtocollo = Val(Mid(DataMovimento, 1, 2))              'giorno
                            AnnoProtocollo = Val(Mid(DataMovimento, 4, 2))              'Mese
                            If Len(DataMovimento.Trim()) = 8 Then
                                AnnoProtocolloIVA = 2000 + Val(DateFormatter.Right(DataMovimento, 2))   'Anno
                                FlexSource.TextMatrix(r, lColumnNumeroRegistro) = ClsDte.Format(DataMovimento, GetString2(1090))
                            Else
                                AnnoProtocolloIVA = Val(Mid(DataMovimento, 7, 4))   'Anno
                            End If

                            If lColumnDataRegistrazione > -1 Then
                                DataDocumento = Trim(FlexSource.TextMatrix(r, lColumnDataRegistrazione))
                                ' The registration date is only reformatted when it has 8
                                ' characters. It plays no part in the filter decision.
                                If DataDocumento <> "" And IsDate(DataDocumento) Then
                                    If Len(DataDocumento.Trim()) = 8 Then

                                        FlexSource.TextMatrix(r, lColumnDataRegistrazione) = ClsDte.Format(DataDocumento,
                                                              GetString2(1090))
                                    End If

                                End If
                            End If

                            ' modale is reset before every call so that the previous row's result
                            ' cannot leak into this one. The call compares this row's year, month
                            ' and day against both filter dates.
                            modale = 0

                            'Verifico la prima data
                            Calculations.DateChecks.IsDatePartsInRange(modale, AnnoProtocolloIVA, AnnoProtocollo, meseProtocollo, AAa, MMa, GGa,
                                                       AAb, MMb, GGb)
                            ' RemoveItem moves the following rows up by one. Setting r to r - 1
                            ' makes Next come back to the same index, which now holds the row that
                            ' followed.
                            If modale <> 1 Then
                                i = r - 1
                                FlexSource.RemoveItem(r)
                                r = i
                            End If
                        End If
                    Next 'r
                End If

                ' This runs only when there is no sezionale column. With _filterByCode False, the
                ' amount check above has already guaranteed that both account columns exist, so
                ' their indexes are valid here.
                If lColumnPRIMANOTA_NUMERAZIONE_SEZIONALE = -1 Then

                    For r = 0 To .RowCount - 1
                        If _filterByCode = False Then
                            Dim nn1 As Decimal
                            Dim nn2 As Decimal
                            ' Val reads the normalized text. Text it cannot parse counts as 0, so
                            ' such a cell never triggers the both-sides rejection.
                            nn1 = Val(Trim(.TextMatrix(r, lColumnPDCAvere)))
                            nn2 = Val(Trim(.TextMatrix(r, lColumnPDCDare)))

                            ' A row with nonzero values in both Avere and Dare stops the import.
                            ' The message shows the zero-based row index r.
                            If nn1 <> 0 And nn2 <> 0 Then
                                MsgBoxOverrides.MsgBox(GetString2(161450) & CInt(r) & GetString2(578176), vbExclamation, GetString2(1720))
                                Exit Sub
                            End If
                        End If
                    Next r
                End If
            End With 'flexsource

        End If


        'Inserisco i campi inclusi
        With FlexInclusione

            ' This packs the criteria. Each grid row with a non-empty cell is copied into the next
            ' free array row, and blank grid rows leave no gap. Cells are tested trimmed but
            ' stored untrimmed. For example, if grid row 0 is blank and row 1 has "X" in column 2,
            ' the result is MyArrayImpInclusi(0, 2) = "X" with a count of 1.
            For RigGrid = 0 To .RowCount - 1

                ImportatoRiveduta = False

                For Cols = 0 To .Cols - 1
                    ' The cleared slot RigGrid is never below the packing index, so this clear
                    ' cannot wipe a criterion that is already stored.
                    MyArrayImpInclusi(RigGrid, Cols) = ""
                    If Trim(.TextMatrix(RigGrid, Cols)) <> "" Then
                        MyArrayImpInclusi(lArrayInclusioniCount, Cols) = .TextMatrix(RigGrid, Cols)
                        ImportatoRiveduta = True
                        SololInclusioniRecensite = True
                    End If
                Next Cols

                If ImportatoRiveduta Then
                    lArrayInclusioniCount = lArrayInclusioniCount + 1
                End If

            Next

        End With

        ' ContRiveduta holds the number of stored include rows. The matching loops run from 0 to
        ' this value inclusive; the extra row is empty and gets skipped.
        ContRiveduta = lArrayInclusioniCount
        lArrayInclusioniCount = 0
        'Inserisco gli esclusi
        With FlexEsclusione
            ' Exclusions are packed the same way into MyArrayImpEsclusi, using
            ' lArrayEsclusioniCount.
            For RigGrid = 0 To .RowCount - 1
                ImportatoRiveduta = False
                For Cols = 0 To .Cols - 1
                    MyArrayImpEsclusi(RigGrid, Cols) = ""
                    If Trim(.TextMatrix(RigGrid, Cols)) <> "" Then
                        MyArrayImpEsclusi(lArrayEsclusioniCount, Cols) = .TextMatrix(RigGrid, Cols)
                        ImportatoRiveduta = True
                        EsclusiRecensiti = True
                    End If
                Next Cols
                If ImportatoRiveduta Then
                    lArrayEsclusioniCount = lArrayEsclusioniCount + 1
                End If
            Next 'rig

        End With

        ContEsclusioniRiveduta = lArrayEsclusioniCount

        ' Include pass: a row survives only if at least one of its cells matches a criterion
        ' stored for that same column.
        If SololInclusioniRecensite Then

            'Elimino le righe senza vincoli
            With FlexSource
                If .RowCount > 0 Then
                    ' Every data row is tested, row 0 included. A row is kept when
                    ' any column matches any stored include criterion for that column.
                    For r = 0 To .RowCount - 1
                        If r > .RowCount - 1 Then Exit For
                        ImportatoRiveduta = False
                        For Cols = 0 To .Cols - 1
                            'Questo è il campo
                            TestoColonna = .TextMatrix(r, Cols)
                            For RigTmp = 0 To ContRiveduta
                                If MyArrayImpInclusi(RigTmp, Cols) <> "" Then
                                    ValoreCampoCur = MyArrayImpInclusi(RigTmp, Cols)
                                    LLcampo = Len(ValoreCampoCur)
                                    ' A criterion that starts with entry 1458 matches when the
                                    ' rest of it appears anywhere in the cell (InStr). Any other
                                    ' criterion is a prefix test, described just below.
                                    If Mid(MyArrayImpInclusi(RigTmp, Cols), 1, 1) = GetString2(1458) Then
                                        ValoreCampoCur = Mid(MyArrayImpInclusi(RigTmp, Cols), 2, LLcampo - 1)
                                        If InStr(1, TestoColonna, ValoreCampoCur) > 0 Then
                                            ImportatoRiveduta = True
                                            ' Exit For only leaves the criterion loop. The
                                            ' remaining columns are still scanned, but nothing
                                            ' clears the flag once it is set.
                                            Exit For
                                        End If
                                    Else
                                        ' The cell is padded with spaces to the criterion's length
                                        ' and its first LLcampo characters are compared. Criterion
                                        ' "AB" matches "AB" and "ABC", but not "A", which pads to
                                        ' "A ".
                                        If Mid((TestoColonna & Space(LLcampo)), 1, LLcampo) = ValoreCampoCur Then
                                            ImportatoRiveduta = True
                                            Exit For
                                        End If       'Ok Import
                                    End If
                                End If
                            Next RigTmp
                        Next Cols
                        ' Rows with no match in any column are removed, with the same index
                        ' step-back as in the date filter.
                        If ImportatoRiveduta = False Then
                            i = r - 1
                            .RemoveItem(r)
                            r = i
                        End If
                    Next 'r
                End If

            End With
        End If

        'Controllo gli esclusi
        If EsclusiRecensiti Then
            ' Exclude pass: it uses the same prefix and contains tests as the include pass, but a
            ' match removes the row instead of keeping it.
            With FlexSource
                If .RowCount > 0 Then
                    ' As with inclusion, every data row is tested. A row is removed when any column
                    ' matches any stored exclude criterion.
                    For r = 0 To .RowCount - 1
                        If r > .RowCount - 1 Then Exit For                      'Se gli escludi hanno tolto delle righe
                        ImportatoRiveduta = False                               'Oltre l'ultima riga dico stop
                        For Cols = 0 To .Cols - 1
                            'Questo è il campo
                            TestoColonna = .TextMatrix(r, Cols)
                            ' The bound ContEsclusioniRiveduta is a Short holding the count of
                            ' packed exclusion rows. Its last index is an empty row and is
                            ' skipped.
                            For RigTmp = 0 To ContEsclusioniRiveduta
                                If Trim(MyArrayImpEsclusi(RigTmp, Cols)) <> "" Then
                                    ValoreCampoCur = MyArrayImpEsclusi(RigTmp, Cols)
                                    LLcampo = Len(ValoreCampoCur)
                                    If Mid(MyArrayImpEsclusi(RigTmp, Cols), 1, 1) = GetString2(1458) Then
                                        ValoreCampoCur = Mid(MyArrayImpEsclusi(RigTmp, Cols), 2, LLcampo - 1)
                                        If InStr(1, TestoColonna, ValoreCampoCur) > 0 Then
                                            ImportatoRiveduta = True
                                            Exit For
                                        End If
                                    Else
                                        If Mid((TestoColonna & Space(LLcampo)), 1, LLcampo) = ValoreCampoCur Then
                                            ImportatoRiveduta = True
                                            Exit For

                                        End If

                                    End If
                                End If
                            Next RigTmp
                        Next Cols
                        ' Here a match removes the row. The step-back on r lets the next row,
                        ' which has moved into this index, be tested too.
                        If ImportatoRiveduta Then
                            i = r - 1
                            .RemoveItem(r)
                            r = i
                        End If
                    Next 'r
                End If

            End With
            ' The second tab is enabled as soon as exclusions were applied. The branches below
            ' enable it again.
            SSTab.TabPages(1).Enabled = True
        End If


        ' The optPDC path only saves the template and criteria and switches the UI. FlexSource
        ' gets no column checks, no number normalization and no date filter, only the include and
        ' exclude passes above.
        If optPDC.Checked = True Then

            ' Al solo scopo di azzerare il tutto
            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(576394))
            flexTmp.FixedCols = 0
            flexTmp.FixedRows = 0
            flexTmp.Clear()
            flexTmp.RowCount = 1
            flexTmp.Cols = flexSourceHeader.Cols

            For i = 0 To flexSourceHeader.Cols - 1
                flexTmp.TextMatrix(0, i) = flexSourceHeader.TextMatrix(0, i)
            Next i

            ExcelExport.ExportGridToFile(DataDaCercare, flexTmp, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(578324))
            ExcelExport.ExportGridToFile(DataDaCercare, FlexInclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(578360))
            ExcelExport.ExportGridToFile(DataDaCercare, FlexEsclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            ' The VAT code widgets are hidden and FrameImporta is moved to the top. The second tab
            ' then becomes active.
            SecondaryLabel2.Visible = False
            SecondaryLabel3.Visible = False
            flexCodIVA.Visible = False
            lblDescriveCodIVA.Visible = False
            FrameImporta.Top = 0
            FrameImporta.Visible = True
            cmdClear.Visible = False
            SSTab.TabPages(1).Enabled = True
            SSTab.SelectedIndex = 1
        End If


        ' Prima nota has already been filtered in its own branch, so only the UI is switched here,
        ' with the code grid hidden.
        If optPrimaNota.Checked = True Then
            '
            SecondaryLabel2.Visible = False
            SecondaryLabel3.Visible = False
            cmdClear.Visible = False
            flexCodIVA.Visible = False
            lblDescriveCodIVA.Visible = False
            SSTab.TabPages(1).Enabled = True
            SSTab.SelectedIndex = 1
        End If

        ' FV/FA branch: it locates columns through its own header entries. The code-protocol,
        ' invoice-number and total columns are required; the others are optional but some come in
        ' pairs.
        If optFV.Checked = True Or optFA.Checked = True Then
            lColumnCODICE_PROTOCOLLO_IVA = -1
            lColumnFatturaAcquistoNumero = -1
            lColumnTotImpo = -1
            lColumnImponibile = -1
            lColumnImporto = -1
            lColumnNumeroRegistro = -1
            lColumnDataRegistrazione = -1
            lColumnNumDOCFOR = -1
            lColumnDATAFOR = -1
            lColumnRifDOCNon = -1
            lColumnCodiRitenuta = -1
            lColumnBancRitenute = -1
            lColumnCodiIrpef = -1
            lColumnImportoIRP = -1
            lColumnImponibileritenuta = -1

            For i = 0 To flexSourceHeader.Cols - 1
                HeaderText = Trim(flexSourceHeader.TextMatrix(0, i))
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576426)) Then
                    lColumnNumeroRegistro = i
                End If
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578396)) Then
                    lColumnCODICE_PROTOCOLLO_IVA = i
                End If

                '
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578432)) Then
                    lColumnFatturaAcquistoNumero = i
                End If
                '
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578454)) Then
                    lColumnTotImpo = i
                End If

                ' Mi torna utile con il cliente
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578476)) Then
                    lColumnImponibile = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578518)) Then
                    lColumnImporto = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(576452)) Then
                    lColumnDataRegistrazione = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578576)) Then
                    lColumnNumDOCFOR = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578612)) Then
                    lColumnDATAFOR = i
                End If


                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578648)) Then
                    lColumnRifDOCNon = i
                End If

                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578684)) Then
                    lColumnCodiRitenuta = i
                End If
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578720)) Then
                    lColumnBancRitenute = i
                End If
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578762)) Then
                    lColumnCodiIrpef = i
                End If
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578804)) Then
                    lColumnImportoIRP = i
                End If
                If Trim(flexSourceHeader.TextMatrix(0, i)) = Trim(GetString2(578846)) Then
                    lColumnImponibileritenuta = i
                End If


            Next

            ' A missing required column stops the import before FlexSource is changed by this
            ' branch.
            If lColumnCODICE_PROTOCOLLO_IVA = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(578888), vbInformation, GetString2(1720))
                Exit Sub
            End If

            If lColumnFatturaAcquistoNumero = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(578976), vbInformation, GetString2(1720))
                Exit Sub
            End If

            If lColumnTotImpo = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(579050), vbInformation, GetString2(1720))
                Exit Sub
            End If


            'Definisco il carattere
            CrDec = GetString2(17202)
            ' The choice of CrDec works just as in the prima nota branch. Whichever of entries 584
            ' and 17202 was not typed gets stripped.
            If Trim(TmpChars) = GetString2(584) Then
                CrDec = GetString2(17202)
            End If
            If Trim(TmpChars) = GetString2(17202) Then
                CrDec = GetString2(584)
            End If

            With FlexSource
                'Aggiorno i Decimali del deducting
                '
                If .RowCount > 0 Then

                    ' Each row is normalized in two blocks. The required columns and
                    ' Imponibile/Importo have CrDec stripped first and entry 17202 converted in
                    ' the second block. The withholding-related columns get both steps at once.
                    ' The end result is the same for every column.
                    For r = 0 To .RowCount - 1

                        If r > .RowCount - 1 Then Exit For

                        ValoreCampoCur = Trim(.TextMatrix(r, lColumnCODICE_PROTOCOLLO_IVA))
                        ValoreCampoDes = Trim(.TextMatrix(r, lColumnFatturaAcquistoNumero))
                        ValoreApp = Trim(.TextMatrix(r, lColumnTotImpo))

                        .TextMatrix(r, lColumnCODICE_PROTOCOLLO_IVA) = Replace(ValoreCampoCur, CrDec, "",  , -1, CompareMethod.Binary)
                        .TextMatrix(r, lColumnFatturaAcquistoNumero) = Replace(ValoreCampoDes, CrDec, "",  , -1, CompareMethod.Binary)
                        .TextMatrix(r, lColumnTotImpo) = Replace(ValoreApp, CrDec, "",  , -1, CompareMethod.Binary)

                        'Nel caso sia richiesto
                        If lColumnImponibile > -1 Then
                            CodiceIVADaFile = Trim(.TextMatrix(r, lColumnImponibile))
                            .TextMatrix(r, lColumnImponibile) = Replace(CodiceIVADaFile, CrDec, "",  , -1, CompareMethod.Binary)
                        End If

                        If lColumnImporto > -1 Then
                            ImportoDaFile = Trim(.TextMatrix(r, lColumnImporto))
                            .TextMatrix(r, lColumnImporto) = Replace(ImportoDaFile, CrDec, "",  , -1, CompareMethod.Binary)
                        End If

                        If lColumnBancRitenute > -1 Then
                            ValoreCampoCur = Trim(.TextMatrix(r, lColumnBancRitenute))
                            .TextMatrix(r, lColumnBancRitenute) = Replace(ValoreCampoCur, CrDec, "",  , -1, CompareMethod.Binary)
                            ValoreCampoCur = Trim(.TextMatrix(r, lColumnBancRitenute))
                            .TextMatrix(r, lColumnBancRitenute) = Replace(ValoreCampoCur, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If

                        If lColumnCodiIrpef > -1 Then
                            ValoreCampoDes = Trim(.TextMatrix(r, lColumnCodiIrpef))
                            .TextMatrix(r, lColumnCodiIrpef) = Replace(ValoreCampoDes, CrDec, "",  , -1, CompareMethod.Binary)
                            ValoreCampoDes = Trim(.TextMatrix(r, lColumnCodiIrpef))
                            .TextMatrix(r, lColumnCodiIrpef) = Replace(ValoreCampoDes, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If

                        If lColumnImportoIRP > -1 Then
                            ValoreApp = Trim(.TextMatrix(r, lColumnImportoIRP))
                            .TextMatrix(r, lColumnImportoIRP) = Replace(ValoreApp, CrDec, "",  , -1, CompareMethod.Binary)
                            ValoreApp = Trim(.TextMatrix(r, lColumnImportoIRP))
                            .TextMatrix(r, lColumnImportoIRP) = Replace(ValoreApp, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If

                        If lColumnImponibileritenuta > -1 Then
                            CodiceIVADaFile = Trim(.TextMatrix(r, lColumnImponibileritenuta))
                            .TextMatrix(r, lColumnImponibileritenuta) = Replace(CodiceIVADaFile, CrDec, "",  , -1, CompareMethod.Binary)
                            CodiceIVADaFile = Trim(.TextMatrix(r, lColumnImponibileritenuta))
                            .TextMatrix(r, lColumnImponibileritenuta) = Replace(CodiceIVADaFile, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If

                        ''altra equivalenza
                        ValoreCampoCur = Trim(.TextMatrix(r, lColumnCODICE_PROTOCOLLO_IVA))
                        ' This second block picks up the stripped text of each cell and turns
                        ' every entry 17202 into entry 584.
                        ValoreCampoDes = Trim(.TextMatrix(r, lColumnFatturaAcquistoNumero))
                        ValoreApp = Trim(.TextMatrix(r, lColumnTotImpo))

                        .TextMatrix(r, lColumnCODICE_PROTOCOLLO_IVA) = Replace(ValoreCampoCur, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        .TextMatrix(r, lColumnFatturaAcquistoNumero) = Replace(ValoreCampoDes, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        .TextMatrix(r, lColumnTotImpo) = Replace(ValoreApp, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)

                        'Nel caso sia richiesto
                        If lColumnImponibile > -1 Then
                            CodiceIVADaFile = Trim(.TextMatrix(r, lColumnImponibile))
                            .TextMatrix(r, lColumnImponibile) = Replace(CodiceIVADaFile, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If

                        'Nel caso sia richiesto
                        If lColumnImporto > -1 Then
                            ImportoDaFile = Trim(.TextMatrix(r, lColumnImporto))
                            .TextMatrix(r, lColumnImporto) = Replace(ImportoDaFile, GetString2(17202), GetString2(584), 1,   , CompareMethod.Binary)
                        End If


                    Next r

                End If

            End With

            ' Some optional columns need a partner: each of the four tests stops the import when
            ' the second column is present but the first is missing. These checks come after
            ' normalization, so an exit here leaves FlexSource already changed.
            If lColumnNumDOCFOR = -1 And Not (lColumnBancRitenute = -1) Then
                MsgBoxOverrides.MsgBox(GetString2(579124), vbInformation, GetString2(1720))
                Exit Sub
            End If

            If lColumnDATAFOR = -1 And Not (lColumnCodiIrpef = -1) Then
                MsgBoxOverrides.MsgBox(GetString2(579302), vbInformation, GetString2(1720))
                Exit Sub
            End If


            If lColumnRifDOCNon = -1 And Not (lColumnImportoIRP = -1) Then
                MsgBoxOverrides.MsgBox(GetString2(579480), vbInformation, GetString2(1720))
                Exit Sub
            End If

            If lColumnCodiRitenuta = -1 And Not (lColumnImponibileritenuta = -1) Then
                MsgBoxOverrides.MsgBox(GetString2(579658), vbInformation, GetString2(1720))
                Exit Sub
            End If


            ' The register column is required. A missing registration column falls back to the
            ' same index, so both reads below always use a valid column.
            If lColumnNumeroRegistro = -1 Then
                MsgBoxOverrides.MsgBox(GetString2(578084), vbInformation, GetString2(1720))
                Exit Sub
            End If

            If lColumnDataRegistrazione = -1 Then
                lColumnDataRegistrazione = lColumnNumeroRegistro
            End If

            'To Correct in the matix date
            Dim ClsDte As New DateFormatter

            With FlexSource
                '
                If .RowCount > 0 Then
                    ' Unlike prima nota, the FV/FA date filter runs after the include and exclude
                    ' passes. It reads the date from the register column; empty or invalid cells
                    ' keep the row.
                    For r = 0 To .RowCount - 1

                        If r > .RowCount - 1 Then Exit For

                        ImportatoRiveduta = False
                        ValoreCampoCur = Trim(.TextMatrix(r, lColumnNumeroRegistro))

                        ValoreCampoDes = Trim(.TextMatrix(r, lColumnDataRegistrazione))
                        '
                        If ValoreCampoCur <> "" And IsDate(ValoreCampoCur) Then
                            If lColumnDataRegistrazione > -1 Then

                                ' The registration cell is rewritten with format 1090, and day,
                                ' month and year are read from characters 1-2, 4-5 and 7-10 of the
                                ' formatted text.
                                ValoreCampoDes = ClsDte.Format(Trim(.TextMatrix(r, lColumnDataRegistrazione)), GetString2(1090))
                                .TextMatrix(r, lColumnDataRegistrazione) = ValoreCampoDes

                                meseProtocollo = Val(Mid(ValoreCampoDes, 1, 2))                    'giorno
                                AnnoProtocollo = Val(Mid(ValoreCampoDes, 4, 2))                    'Mese
                                AnnoProtocolloIVA = Val(Mid(ValoreCampoDes, 7, 4))                 'Anno
                            End If

                            ' These parts overwrite the ones just taken from the registration
                            ' column. Only the register-column date decides whether the row is
                            ' kept.
                            ValoreCampoCur = ClsDte.Format(Trim(ValoreCampoCur), GetString2(1090))
                            meseProtocollo = Val(Mid(ValoreCampoCur, 1, 2))                       'giorno
                            AnnoProtocollo = Val(Mid(ValoreCampoCur, 4, 2))                       'Mese
                            AnnoProtocolloIVA = Val(Mid(ValoreCampoCur, 7, 4))                    'Anno
                            .TextMatrix(r, lColumnNumeroRegistro) = ValoreCampoCur
                            modale = 0
                            Calculations.DateChecks.IsDatePartsInRange(modale, AnnoProtocolloIVA, AnnoProtocollo, meseProtocollo, AAa, MMa, GGa,
                                                       AAb, MMb, GGb)

                            ' Rows outside the range are removed with the same index step-back
                            ' used elsewhere.
                            If modale <> 1 Then
                                i = r - 1
                                .RemoveItem(r)
                                r = i
                            End If
                        End If
                    Next
                End If
            End With

        End If
        If optFV.Checked = True Or optFA.Checked = True Then
            ' ValidateHeaderColumns can stop the import here, after filtering but before anything
            ' for FV/FA is exported.
            If ValidateHeaderColumns() = False Then
                Exit Sub
            End If

            ' FV and FA each save their header and criteria under their own string-table suffixes,
            ' so the two templates are kept apart.
            If optFV.Checked = True Then
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574728))
            Else
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574758))
            End If

            flexTmp.FixedCols = 0
            flexTmp.FixedRows = 0
            flexTmp.Clear()
            flexTmp.RowCount = 1
            flexTmp.Cols = flexSourceHeader.Cols

            For i = 0 To flexSourceHeader.Cols - 1
                flexTmp.TextMatrix(0, i) = flexSourceHeader.TextMatrix(0, i)
            Next i

            ExcelExport.ExportGridToFile(DataDaCercare, flexTmp, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            'Inserisco i campi inclusi

            If optFV.Checked = True Then
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574788))
            Else
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574822))
            End If

            ExcelExport.ExportGridToFile(DataDaCercare, FlexInclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            'Inserisco gli esclusi
            If optFV.Checked = True Then
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574856))
            Else
                DataDaCercare = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & GetString2(574890))

            End If

            ExcelExport.ExportGridToFile(DataDaCercare, FlexEsclusione, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
        End If

        If optFV.Checked = True Or optFA.Checked = True Then
            ' Only slots 1 to 100 are used, so at most 100 distinct values are remembered. Slot 0
            ' stays unused.
            Dim ArrayDistinctCliFor(100) As String
            Dim idx As Integer
            Dim ColonnaOK As Boolean

            FrameCEE.Text = GetString2(579836)

            ' _matchColumn is a form field: -1 means no header equals entry 579900. This lookup
            ' compares the raw header text without trimming, unlike the other lookups.
            _matchColumn = -1

            'Cerco la colonna corrispondente
            With flexSourceHeader
                For i = 0 To .Cols - 1
                    idx = 0
                    If (.TextMatrix(0, i)) = GetString2(579900) Then
                        _matchColumn = CShort(i)
                        Exit For
                    End If
                Next
            End With

            With FlexSource
                If _matchColumn >= 0 Then
                    For idx = 1 To UBound(ArrayDistinctCliFor)
                        ArrayDistinctCliFor(idx) = ""
                    Next idx
                    'concatena all'array tutti i cliente fornitore presenti
                    _periodStart = ""

                    ' Each trimmed, non-empty value is searched for in the slots, and the first
                    ' empty slot takes a new value. Each new value is appended to _periodStart
                    ' with entry 31402 in front of it, so the list starts with that separator: the
                    ' values A, B, A give separator, A, separator, B. Once all 100 slots are full,
                    ' a value that is not found is neither stored nor recognized, so it is
                    ' appended every time it occurs.
                    For i = 0 To .RowCount - 1
                        ValoreCampoCur = Trim(.TextMatrix(i, _matchColumn))
                        ColonnaOK = False
                        If ValoreCampoCur <> "" And ValoreCampoCur <> "" Then  '
                            'Se esiste precedentemente lo salto
                            For idx = 1 To UBound(ArrayDistinctCliFor)
                                If ArrayDistinctCliFor(idx) <> "" Then
                                    If ArrayDistinctCliFor(idx) = ValoreCampoCur Then
                                        ColonnaOK = True                        'Sono gli stessi
                                        Exit For
                                    End If
                                Else
                                    ArrayDistinctCliFor(idx) = ValoreCampoCur
                                    Exit For
                                End If
                            Next
                            If ColonnaOK = False Then
                                _periodStart = _periodStart & GetString2(31402) & ValoreCampoCur
                            End If
                        End If
                    Next
                End If

            End With

            If _matchColumn >= 0 Then

                ' flexCodIVA is restyled with one column and one fixed column. Every existing row
                ' header is set to _lookupNotes(0) before new rows are added.
                ApplyGridStyle(flexCodIVA)
                Dim newRow As Integer

                With flexCodIVA
                    .Cols = 1
                    .FixedCols = 1

                    For idx = 0 To .RowCount - 1
                        flexCodIVA.Rows(idx).HeaderCell.Value = _lookupNotes(0)
                    Next

                    ' Imposto il valore delle colonne
                    ' 
                    For idx = 0 To .Cols - 1
                        ' Each column becomes a combo whose item list is _periodStart. The
                        ' following CType expects the grid column to be a
                        ' DataGridViewComboBoxColumn by then; if it is not, the cast fails and the
                        ' error ends at L0.
                        .ColDataType(idx) = GetType(ComboBox)
                        .ColComboList(idx) = _periodStart

                        Dim tmpCombo As DataGridViewComboBoxColumn
                        tmpCombo = CType(flexCodIVA.Columns(idx), DataGridViewComboBoxColumn)
                        tmpCombo.FlatStyle = FlatStyle.Flat

                        tmpCombo.Width = 100
                    Next

                End With

                If optFA.Checked = True Or optFV.Checked = True Then
                    ' One row is added for each _detailRows entry. LineNumber links the entry to
                    ' its new row, and the row header combines the account code, entry 480 and the
                    ' description.
                    For cnt As Integer = 0 To _detailRows.Count - 1
                        newRow = flexCodIVA.AddItem(GetString2(480), -1)
                        ' LineNumber records which flexCodIVA row belongs to each detail entry, so
                        ' later code can map back to it.
                        _detailRows.Item(cnt).LineNumber = newRow


                        flexCodIVA.Rows(newRow).HeaderCell.Value =
                            CStr(_detailRows.Item(cnt).AccountCode & GetString2(480) & _detailRows.Item(cnt).Description)
                    Next

                    ' newRow is the first of nine blank rows (one plus eight more). Each increment
                    ' below moves to the next of them, and each gets its own string-table label.
                    newRow = flexCodIVA.AddItem("", -1)
                    flexCodIVA.EnableHeadersVisualStyles = False

                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)

                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)
                    flexCodIVA.AddItem("", -1)


                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(386244)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579926)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579936)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(534804)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(318414)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579946)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579956)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579966)
                    newRow = newRow + 1
                    flexCodIVA.Rows(newRow).HeaderCell.Value = GetString2(579976)
                End If

            End If


            ' If filtering removed every row, the import stops before the mapping tab is shown.
            If FlexSource.RowCount < 1 Then
                MsgBoxOverrides.MsgBox(GetString2(579986), vbInformation, GetString2(1720))
                Exit Sub
            End If

            cmdClear.Visible = True
            SSTab.TabPages(1).Enabled = True
            SSTab.SelectedIndex = 1

            ' The code grid and its labels are shown only when the column for distinct values was
            ' found, because only then does the combo list exist.
            If _matchColumn >= 0 Then
                flexCodIVA.Visible = True
                lblDescriveCodIVA.Visible = True
                SecondaryLabel2.Visible = True
            Else
                flexCodIVA.Visible = False
                lblDescriveCodIVA.Visible = False
                SecondaryLabel2.Visible = False

            End If
        End If

        ' RestorePreviousMappings runs for every import type that gets past the checks above.
        RestorePreviousMappings()

        ' The row header widths are set after all branches have filled their grids.
        flexAbbinamento.RowHeadersWidth = 300
        flexCodIVA.RowHeadersWidth = 180

        FrameAbbinamento.Visible = True
        ' This exit keeps normal flow out of the L0 handler.
        Exit Sub
L0:
        ' The handler only reports Err.Description and leaves. Nothing done before the error is
        ' undone.
        MsgBoxOverrides.MsgBox(Err.Description, vbCritical, GetString2(1720))
        Exit Sub

    End Sub

End Class
End Namespace
