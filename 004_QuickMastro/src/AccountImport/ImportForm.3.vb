' Imports a semicolon-separated file of subjects into a grid, checks each row, and reconciles it
' against three indexed data areas opened through BatchRunner, matching existing subjects by
' fiscal code or by name and creating new ones under generated codes. All the work runs inside
' Importazione: it reads option values from the first record of the options table, loads and
' cleans the grid, then walks the rows in order, switching the current area with sx_Select before
' each seek or write. Each row's resolved code goes into an extra last grid column, and
' ImportInvoices runs only after every row has been handled. The aborts inside the row loop close
' all areas before leaving, so one bad row stops the whole import rather than being skipped.
Imports Apollo
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports QuickMastro
Imports Resources2

Namespace AccountImport
Partial Class ImportForm
    Inherits Form

    ''' <summary>
    ''' Reads the options, loads and checks the file, then processes the rows in order. Each row is
    ''' committed as it is processed, so an abort partway through leaves the rows already written in
    ''' place.
    ''' </summary>
    Private Sub Importazione()
        Dim i As Integer
        ' Opens the options table and moves to its first record, so the option fields below are
        ' read from record 1.
        BatchRunner.OpenReportAmountColumnTable("", True)
        Call sx_Go(1)
        ' These option values go into form fields shared with other members of the form; every
        ' value except the first is trimmed.
        _emptyValue = sx_GetString("opzioni.Unita_attuale")
        _textValue14 = sx_GetString("opzioni.Nome_di_esercizio").Trim
        _textValue13 = sx_GetString("opzioni.struttura").Trim
        Dim wsRiferimento As String

        ' Option names are built by appending the loop number, so the options record must hold
        ' four numbered path fields and four numbered numerator fields; Trim(i) turns the Integer
        ' into "1".."4" without the leading space that Str would add.
        For i = 1 To 4
            Dim wsI As String = "opzioni.NOME_APPOGGIO" & Trim(i)
            _pathHeaders(i) = sx_GetString(wsI).Trim
            Dim wsN As String = "opzioni.Num_numeratore" & Trim(i)
            _columnHeaders(i) = sx_GetString(wsN).Trim
        Next
        ' Closes the options area before the grid is loaded; the row loop uses the other areas,
        ' which are opened later.
        sx_Close()
        _rowsImported = 0
        ' Fixed rows and columns are set to zero before loading, so row 0 and column 0 hold file
        ' data; the row loop starts at index 0 and treats every row as data.
        flexConti.FixedRows = 0
        flexConti.FixedCols = 0
        flexConti.Clear()
        ' Loads the file named in the path box, using ';' as the field separator.
        CsvSupport.ExcelExport.LoadFileIntoGrid(txtPercorsoConti.Text, flexConti, True, ";"c)

        ' Removes rows whose first cell is blank. Restarting from 0 after each removal means rows
        ' that shift up are checked again, so the loop ends only after a full pass finds no blank
        ' code.
        i = 0
        Do While i <= flexConti.RowCount - 1
            If Trim(flexConti.TextMatrix(i, 0)) = "" Then
                flexConti.RemoveItem(i)
                i = 0
            Else
                i = i + 1
            End If
        Loop
        ' After this cleanup, a file made only of blank-coded lines has zero rows and is rejected
        ' here.
        If flexConti.RowCount - 1 < 0 Then
            MsgBox("Il file da importare : " & txtPercorsoConti.Text & " è vuoto", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Spesometro")
            Exit Sub
        End If
        ' At least 42 columns (indexes 0 to 41) are required, because the detail write below reads
        ' column 41 without checking; columns 42 to 44 are optional.
        If flexConti.Cols - 1 < 41 Then
            MsgBox("Il file da importare : " & txtPercorsoConti.Text & " ha un numero di colonne errato" & vbCrLf &
                "Il file da importare deve avere un numero di colonne > 42", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Spesometro")
            Exit Sub
        End If
        Dim wsUltimaRiga As Integer = flexConti.RowCount - 1
        Dim wsUltimaColonna As Integer = flexConti.Cols - 1
        flexConti.Cols = flexConti.Cols + 1
        ' Opens the three areas the row loop selects between. The same three calls are repeated
        ' after an existing record is updated, because that path closes every area.
        Call BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
        Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        Call BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
        labeltop.Text = "Verifica del file importato"
        Me.Text = "Verifica del file importato"
        ' Shows the bar's current percentage before the row loop takes over the label text.
        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + "%"
        ProgressBar.Refresh()
        FrameBarraDiStato.Visible = True
        Dim wsRigheElaborate As Integer = 0
        Dim wsTotaleRighe As Integer = flexConti.RowCount - 1
        Dim wpercivecch As Integer = 0
        Dim iApperciv As Integer = 0

        For i = 0 To flexConti.RowCount - 1
            ' The percentage is processed rows divided by total rows (last index + 1), times 100,
            ' clamped to 1–100. The labels are redrawn only when it goes more than 5 above the
            ' last value shown. With 200 rows, 13 processed rows give Int(6.5) = 6 and show 6%;
            ' the next redraw needs 24 rows, because 23 rows give 11, which is not above 6 + 5.
            If wsRigheElaborate > 1 Or wpercivecch <> iApperciv Then
                wpercivecch = Int(wsRigheElaborate / (wsTotaleRighe + 1) * 100)
                If wpercivecch = 0 Then wpercivecch = 1
                If wpercivecch > 100 Then wpercivecch = 100
                If wpercivecch > iApperciv + 5 Then
                    labeltop.Text = "Verifica del file importato"
                    labelfondo.Text = Str(wpercivecch) + "%"
                    iApperciv = wpercivecch
                    Me.Refresh()
                End If
            End If
            Dim wsErrore As Boolean = False
            Dim wsCodiceRiga As String
            Dim wsTipoAnagrafica As String
            Dim wsNominativo As String
            Dim iswSOC As String
            Dim wsPiva As String
            Dim wsNuovoSoggetto As Boolean = False
            ' The code in column 0 is trimmed, uppercased and written back, so the grid holds the
            ' cleaned value.
            wsCodiceRiga = flexConti.TextMatrix(i, 0)
            wsCodiceRiga = UCase(Trim(wsCodiceRiga))
            flexConti.TextMatrix(i, 0) = wsCodiceRiga

            ' Columns 1 to 5 hold the name, subject type, registry type, a code used later as the
            ' three-character key for new subjects, and the fiscal code. All except column 4 are
            ' uppercased.
            wsNominativo = UCase(Trim(flexConti.TextMatrix(i, 1)))
            iswSOC = UCase(Trim(flexConti.TextMatrix(i, 2)))
            wsTipoAnagrafica = UCase(Trim(flexConti.TextMatrix(i, 3)))
            wsPiva = Trim(flexConti.TextMatrix(i, 4))
            Dim wsCodiceFiscale As String = UCase(Trim(flexConti.TextMatrix(i, 5)))
            Dim wAnagragraficaConPartitaIva As Boolean = False

            ' And binds tighter than Or, so the row is rejected when the subject type is blank or
            ' is none of the four accepted values. The rejection ends the whole import, not just
            ' this row.
            If iswSOC = "" Or iswSOC <> StringTable.GetString2(46) And iswSOC <> "F" And iswSOC <> "S" And iswSOC <> StringTable.GetString2(58) Then
                ApolloAPI.sx_CloseAll()
                MsgBox("Errore alla riga : " & iswSOC & vbCrLf &
                   "Nominativo: " & wsNominativo & vbCrLf &
                   "Il tipo di soggetto non è corretto (deve essere D o F o S o I)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Spesometro")
                Exit Sub
            End If


            ' A mismatch between registry type and subject type only warns. OK continues with the
            ' file's values; Cancel aborts the import.
            If wsTipoAnagrafica = StringTable.GetString2(58) And iswSOC <> StringTable.GetString2(46) Then
                If MsgBox("Il soggetto : " & wsNominativo & " è indicato come Societa', ma il tipo di soggetto/anagrafica è  " & iswSOC & StringTable.GetString2(130448) & wsTipoAnagrafica, MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Spesometro") = MsgBoxResult.Cancel Then
                    ApolloAPI.sx_CloseAll()
                    MsgBox("Importazione annullata.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Spesometro")
                    Exit Sub
                End If
            End If

            ' This flag decides both the title written for a new subject and whether the full
            ' detail record is written further down.
            If wsTipoAnagrafica = StringTable.GetString2(58) Then wAnagragraficaConPartitaIva = True

            Dim wsImporta As Boolean = True
            Dim wsCodiceNuovo As String = ""
            Dim wsCodiceTrovato As String = ""
            Dim WsNoteEstere As String = ""
            Dim WsCodiceStatoEstero As String = ""
            Dim wsPartitaIva As String = ""
            ' Lookup by fiscal code runs only when a code is given and the registry type is one of
            ' the two checked table values; other rows go straight to the name search below.
            If wsCodiceFiscale <> "" And (wsTipoAnagrafica = StringTable.GetString2(58) Or wsTipoAnagrafica = StringTable.GetString2(330)) Then
                Dim wtcodicefiscaleCompleto As String
                ' The search key is the fiscal code behind a prefix that depends on the registry
                ' type.
                If wsTipoAnagrafica = StringTable.GetString2(58) Then wtcodicefiscaleCompleto = "A8" & wsCodiceFiscale Else wtcodicefiscaleCompleto = StringTable.GetString2(16802) & wsCodiceFiscale
                ' A code shorter than 11 characters only raises a notice; the row is still
                ' processed.
                If Len(wsCodiceFiscale) < 11 Then MsgBox("Il codice fiscale: " & wsCodiceFiscale &
                                                     " relativo al soggetto: " & wsNominativo, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Spesometro")

                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                sx_SetOrder(sx_TagArea("CodiceFiscale"))
                ' On a match the stored code and name are read. Names are compared on their first
                ' 45 characters after padding with spaces, so a shorter name compares as if
                ' blank-filled to that width.
                If sx_Seek(wtcodicefiscaleCompleto) <> 0 Then
                    wsCodiceTrovato = sx_GetString(StringTable.GetString2(103644)).Trim
                    Dim wsrecapitostampa2 As String = sx_GetString("NominativoDest").Trim
                    If (Len(wsCodiceFiscale) > 10) And (Mid(wsrecapitostampa2 & Space(50), 1, 45) <> Mid(wsNominativo & Space(50), 1, 45)) Then
                        Dim wstitolo As String
                        If wsTipoAnagrafica = StringTable.GetString2(58) Then wstitolo = "SOCIETA'" Else wstitolo = "PERSONA FISICA"
                        ' Answering No clears wsImporta, which skips only the detail write at the
                        ' end of the row; the tertiary record is still rewritten below.
                        If MsgBox(StringTable.GetString2(130742) & wstitolo & StringTable.GetString2(1866) & wsNominativo &
                                    StringTable.GetString2(130752) & wsrecapitostampa2 & StringTable.GetString2(130886), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Spesometro") = MsgBoxResult.Yes Then
                            wsImporta = True
                        Else
                            wsImporta = False
                        End If
                    Else
                        wsImporta = True
                    End If
                Else
                    ' No match by fiscal code: wsErrore skips the name search, and wsNuovoSoggetto
                    ' sends the row to new-code creation, which needs a three-character key in
                    ' column 4.
                    wsCodiceTrovato = ""
                    wsErrore = True
                    wsNuovoSoggetto = True
                End If
            End If

            If wsCodiceTrovato <> "" Then
                wsNuovoSoggetto = True
                wsCodiceNuovo = wsCodiceTrovato
                WsNoteEstere = ""
                WsCodiceStatoEstero = ""
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                ' A code missing from either area only shows a notice, and the row continues.
                If sx_Seek(wsCodiceNuovo) = 0 Then
                    MsgBox("Il codice: " & wsCodiceNuovo & StringTable.GetString2(131100), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Spesometro")
                Else
                    WsNoteEstere = sx_GetString("note").Trim
                    WsCodiceStatoEstero = sx_GetString("CodiceStato").Trim
                End If
                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                If sx_Seek(wsCodiceNuovo) = 0 Then
                    MsgBox("Il codice: " & wsCodiceNuovo & StringTable.GetString2(131160), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Spesometro")
                End If
            Else
                ' Reached only when no fiscal-code lookup ran, because a failed lookup sets
                ' wsErrore.
                If wsErrore = False Then
                    wsNuovoSoggetto = False
                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                    sx_SetOrder(sx_TagArea("NomeDestinatario"))
                    ' Seeks the name, padded or cut to 45 characters, in the tertiary area's name
                    ' order, then walks forward from the first hit.
                    If sx_Seek(Mid(wsNominativo & Space(45), 1, 45)) <> 0 Then
                        Do
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            wsCodiceNuovo = sx_GetString("codicefiscale").Trim
                            Dim wsDenominazione As String
                            Dim wsTitoloTrovato As String
                            wsDenominazione = UCase(sx_GetString(StringTable.GetString2(44606)).Trim)
                            wsTitoloTrovato = UCase(sx_GetString("TitoloAnagrafica").Trim)
                            ' Names must agree on their first 50 padded characters. When the
                            ' file's registry type is one of the two checked values, the stored
                            ' title must also match it.
                            If Mid(wsDenominazione & Space(50), 1, 50) = Mid(wsNominativo & Space(50), 1, 50) Then
                                If (wsTipoAnagrafica = StringTable.GetString2(58) And wsTitoloTrovato = StringTable.GetString2(58)) Or (wsTipoAnagrafica = StringTable.GetString2(330) And wsTitoloTrovato = StringTable.GetString2(330)) Then
                                    ' For a matching subject, the file's fiscal code and VAT
                                    ' number are compared with those stored in the primary area.
                                    ' Each check runs only when both sides are non-empty, and
                                    ' answering No to either warning aborts the entire import.
                                    wsCodiceFiscale = Trim(flexConti.TextMatrix(i, 5))
                                    wsPartitaIva = Trim(flexConti.TextMatrix(i, 6))
                                    ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                    If sx_Seek(wsCodiceNuovo) <> 0 Then
                                        Dim wstitolostampa As String = (sx_GetString("PartitaIva").Trim)
                                        Dim wsrecapitostampa As String = (sx_GetString("CodiceFiscale").Trim)
                                        If Trim(wsPartitaIva) <> "" And wstitolostampa <> "" Then
                                            If Trim(wsPartitaIva) <> wstitolostampa Then
                                                If MsgBox("YATTENZIONEY Il soggetto : " & Chr(34) & wsCodiceNuovo & Chr(34) & "  " & Chr(34) & wsDenominazione & Chr(34) & vbCrLf & vbCrLf & "YPartita ivaY es:'" & wsPartitaIva & "'" & vbCrLf & "Yvariato in:Y" & Space(7) & Chr(34) & "  " & Chr(34) & wsNominativo & Chr(34) & vbCrLf & vbCrLf & "YPartita ivaY es:'" & wstitolostampa & "'" & vbCrLf & vbCrLf & "Si vuole effettuare ugualmente l'importazione ?" & vbCrLf & vbCrLf & "Se si sceglie >> SI << il soggetto verrà comunque importato" _
                                                    , MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Spesometro") = MsgBoxResult.No Then
                                                    ApolloAPI.sx_CloseAll()
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                        If wsCodiceFiscale <> "" And wsrecapitostampa <> "" Then
                                            If Trim(wsCodiceFiscale) <> wsrecapitostampa Then
                                                If MsgBox("Il soggetto : " & Chr(34) & wsCodiceNuovo & Chr(34) & "  " & Chr(34) & wsDenominazione & Chr(34) & vbCrLf & vbCrLf & "YCodice fiscaleY es:'" & wsCodiceFiscale & "'" & vbCrLf & "Yvariato in:Y" & Space(7) & Chr(34) & "  " & Chr(34) & wsNominativo & Chr(34) & vbCrLf & vbCrLf & "YCodice fiscaleY es:'" & wsrecapitostampa & "'" & vbCrLf & vbCrLf & "Si vuole effettuare ugualmente l'importazione ?" & vbCrLf & vbCrLf & "Se si sceglie >> SI << il soggetto verrà comunque importato" _
                                                    , MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Spesometro") = MsgBoxResult.No Then
                                                    ApolloAPI.sx_CloseAll()
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The matched subject is kept as it is: it is not marked new,
                                    ' so the tertiary record is not rewritten.
                                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    wsNuovoSoggetto = False
                                    Exit Do
                                Else
                                    ' When the file's registry type is neither checked value, a
                                    ' name match alone is enough to accept the existing subject.
                                    If wsTipoAnagrafica <> StringTable.GetString2(330) And wsTipoAnagrafica <> StringTable.GetString2(58) Then
                                        wsNuovoSoggetto = False
                                        Exit Do
                                    End If
                                End If
                            End If
                            If wsDenominazione <> wsNominativo Then
                                wsNuovoSoggetto = True
                                Exit Do
                            End If
                            sx_Skip(1)
                            If sx_Eof() <> 0 Then
                                wsNuovoSoggetto = True
                                Exit Do
                            End If
                        Loop
                    Else
                        wsNuovoSoggetto = True
                    End If
                End If
                If wsNuovoSoggetto = True Then
                    ' A new subject needs a code of exactly three characters in column 4. It is
                    ' looked up in the output-text area under that area's current order, and its
                    ' note and state are copied to the new subject.
                    If wsPiva <> "" And Len(wsPiva) = 3 Then
                        ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                        If sx_Seek(wsPiva) <> 0 Then
                            WsNoteEstere = sx_GetString("note").Trim
                            WsCodiceStatoEstero = sx_GetString("CodiceStato").Trim
                            ' Candidate codes are the three-character key followed by a suffix,
                            ' starting with "NC". The loop tries codes in the tertiary area until
                            ' one is free or reusable.
                            wsCodiceNuovo = wsPiva & "NC"

                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                            Do
                                If Not sx_Seek(wsCodiceNuovo) Then
                                    ApolloAPI.sx_AppendBlank()
                                    sx_Replace("codicefiscale", 1024, ByteConverter.ToDefaultBytes(wsCodiceNuovo))
                                    Exit Do
                                End If
                                Dim wsNomeEsistente As String = sx_GetString(StringTable.GetString2(44606)).Trim

                                ' A record carrying this placeholder name is reused as it is,
                                ' under its existing code.
                                If wsNomeEsistente = "WEB CONTABILITA' ELIMINABILE" Then
                                    Exit Do
                                End If
                                ' The suffix is characters 4 to 7 of the current code, so "XYZNC"
                                ' gives "NC". IncrementNumber advances it, and a result of -1
                                ' aborts the import.
                                Dim cmp0 As String = Mid(wsCodiceNuovo, 4, 4)
                                Dim wsProgressivo As String
                                wsProgressivo = Formatting.AmountFormatter.IncrementNumber(cmp0, False)
                                If Val(wsProgressivo) = -1 Then
                                    ApolloAPI.sx_CloseAll()
                                    Exit Sub
                                Else
                                    wsCodiceNuovo = wsPiva & wsProgressivo
                                End If
                            Loop
                        Else
                            'messaggio area inesistente
                            ApolloAPI.sx_CloseAll()
                            ' An unknown three-character key aborts the import after all areas are
                            ' closed.
                            MsgBox("Il codice stato estero indicato nel paramtro file di importazione:" & Chr(34) & wsPiva & Chr(34) & " è errato, deve essere un codice formato da tre caratteri ed essere presente su WebContabilità." & vbCrLf & "Il codice deve essere contenuto nella prima colonna dopo il nome del soggetto", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Spesometro")
                            Exit Sub
                        End If
                    Else
                        ' A missing key, or one that is not three characters long, also aborts,
                        ' because a new subject cannot be coded without it.
                        ApolloAPI.sx_CloseAll()
                        MsgBox("E' presente un soggetto non residente al quale non è stato associato un codice nella prima colonna dopo il nome" & vbCrLf & "Soggetto es:" & vbCrLf & " " & Chr(34) & wsNominativo & Chr(34) & vbCrLf & vbCrLf & "Il codice stato estero viene recuperato dalla lista codici stato presente su WebContabilità e deve essere formata da tre caratteri." & vbCrLf & "Impossibile procedere con l'importazione", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Spesometro")
                        Exit Sub
                    End If
                End If
            End If
            ' The tertiary area is selected again because the branches above may have left another
            ' area current; the resolved code goes into the extra column added before the loop.
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            flexConti.TextMatrix(i, flexConti.Cols - 1) = wsCodiceNuovo
            ' For new or fiscal-code-matched subjects, the current tertiary record is overwritten
            ' with the uppercased name, zeroed numeric fields, title, note, state and code, and
            ' committed at once.
            If wsNuovoSoggetto = True Then
                sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(UCase(wsNominativo)))
                sx_PutDouble("codiceAttivita", 0)
                sx_PutDouble("PersonaDelegata", 0)
                sx_PutDouble("CASSA", 0)
                sx_PutDouble("PersonaFisica", 0)

                ' The title first takes the subject type, then is replaced by a table value when
                ' the registry flag is set.
                sx_Replace("TitoloAnagrafica", 1024, ByteConverter.ToDefaultBytes(iswSOC))
                If wAnagragraficaConPartitaIva = True Then
                    sx_Replace("TitoloAnagrafica", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(58)))
                End If

                sx_PutDouble("TIPOCONTO", 0)
                sx_PutDouble("ConfrontoConIVA", 0)
                sx_Replace("note", 1024, ByteConverter.ToDefaultBytes(WsNoteEstere))
                sx_Replace("CodiceStato", 1024, ByteConverter.ToDefaultBytes(WsCodiceStatoEstero))

                sx_PutDouble("NumPostazione", 0)
                sx_Replace("CodiceFiscale", 1024, ByteConverter.ToDefaultBytes(wsCodiceNuovo))
                sx_Commit()
            End If
            Dim wsCampo43 As String = ""
            Dim wsIdFiscaleIva As String = ""
            ' The full detail record is written only for rows with the registry flag whose import
            ' was not declined at the name-mismatch question.
            If wAnagragraficaConPartitaIva = True And wsImporta = True Then
                ' The fiscal code is read again here and uppercased, because the name-search
                ' branch may have replaced it with a copy that was not uppercased.
                wsCodiceFiscale = UCase(Trim(flexConti.TextMatrix(i, 5)))
                wsPartitaIva = Trim(flexConti.TextMatrix(i, 6))
                Dim wsCampo7 As String = Trim(flexConti.TextMatrix(i, 7))
                Dim wsComune As String = Trim(flexConti.TextMatrix(i, 8))
                Dim WsStato As String = Trim(flexConti.TextMatrix(i, 9))
                Dim wsProvincia As String = Trim(flexConti.TextMatrix(i, 10))
                Dim wsCap As String = Trim(flexConti.TextMatrix(i, 11))
                Dim wsNcab As String = Trim(flexConti.TextMatrix(i, 12))
                Dim wsEmail As String = Trim(flexConti.TextMatrix(i, 13))
                Dim WscognomeRappresentanteLegale As String = Trim(flexConti.TextMatrix(i, 14))
                Dim wsEmailCert As String = Trim(flexConti.TextMatrix(i, 15))
                Dim wsCampo16 As String = Trim(flexConti.TextMatrix(i, 16))
                Dim wsIban As String = Trim(flexConti.TextMatrix(i, 17))
                Dim wsIban1 As String = Trim(flexConti.TextMatrix(i, 18))
                Dim wsFrazione As String = Trim(flexConti.TextMatrix(i, 19))
                Dim wsTelefonoAbitazione As String = Trim(flexConti.TextMatrix(i, 20))
                Dim wsTelefonoCasaFamiliare As String = Trim(flexConti.TextMatrix(i, 21))
                Dim wsStampaCopieFattura As String = Trim(flexConti.TextMatrix(i, 22))
                Dim wsprovinciaNascita As String = Trim(flexConti.TextMatrix(i, 23))
                Dim wsComuneNascita As String = Trim(flexConti.TextMatrix(i, 24))
                Dim wsTelefono1 As String = Trim(flexConti.TextMatrix(i, 25))
                Dim wsStatoNascita As String = Trim(flexConti.TextMatrix(i, 26))
                Dim WsNumerooBancario As String = Trim(flexConti.TextMatrix(i, 27))
                Dim WsPagoDovuto As String = Trim(flexConti.TextMatrix(i, 28))
                Dim WsCRUPNcodice As String = Trim(flexConti.TextMatrix(i, 29))
                Dim WsCRUPNCUP As String = Trim(flexConti.TextMatrix(i, 30))
                Dim wsTitoloDest As String = Trim(flexConti.TextMatrix(i, 31))
                Dim wsptivecchia As String = Trim(flexConti.TextMatrix(i, 32))
                Dim wscognomeVecchio As String = Trim(flexConti.TextMatrix(i, 33))
                Dim wsnomevecchio As String = Trim(flexConti.TextMatrix(i, 34))
                Dim wsTitoloAnagrafica As String = Trim(flexConti.TextMatrix(i, 35))
                Dim wsTelematico As String = Trim(flexConti.TextMatrix(i, 36))
                Dim wsIndirizzo As String = Trim(flexConti.TextMatrix(i, 37))
                Dim wsNome As String = Trim(flexConti.TextMatrix(i, 38))
                Dim wsDataNascita As String = Trim(flexConti.TextMatrix(i, 39))
                Dim wsLibVarchar30 As String = Trim(flexConti.TextMatrix(i, 40))
                Dim wstipodichi As String = Trim(flexConti.TextMatrix(i, 41))
                Dim ffs1 As String = StringTable.GetString2(16802)
                ' Because the grid has one extra column, Cols - 1 >= 43 means the file itself had
                ' at least 43 columns. For example, a 43-column file gives 44 grid columns, so
                ' column 42 is read but column 43, the added code column, is not. A blank value,
                ' or one whose Val exceeds 8, becomes "D"; non-numeric text has Val 0 and is kept.
                If flexConti.Cols - 1 >= 43 Then
                    ffs1 = Trim(flexConti.TextMatrix(i, 42))
                    If ffs1 = "" Or Val(ffs1) > 8 Then ffs1 = "D"
                End If
                If flexConti.Cols > 44 Then wsCampo43 = Trim(flexConti.TextMatrix(i, 43))
                If flexConti.Cols > 45 Then wsIdFiscaleIva = Trim(flexConti.TextMatrix(i, 44))
                ' An existing primary record is updated in place with its indexes closed;
                ' otherwise a blank record is appended for the code.
                Dim wsEsistente As Boolean = False
                ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                If sx_Seek(wsCodiceNuovo) = 0 Then
                    ApolloAPI.sx_AppendBlank()
                Else
                    wsEsistente = True
                    ApolloAPI.sx_CloseIndexes()
                End If
                ' Every mapped column overwrites its field even when blank, except the three
                ' optional fields written only when non-empty, so those keep their stored values
                ' on update.
                sx_Replace(StringTable.GetString2(103644), 1024, ByteConverter.ToDefaultBytes(wsCodiceNuovo))
                sx_Replace("NominativoDest", 1024, ByteConverter.ToDefaultBytes(wsNominativo))
                sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(wsPartitaIva))
                sx_Replace("Comune", 1024, ByteConverter.ToDefaultBytes(wsComune))
                sx_Replace("Stato", 1024, ByteConverter.ToDefaultBytes(WsStato))
                sx_Replace("Provincia", 1024, ByteConverter.ToDefaultBytes(wsProvincia))
                sx_Replace("Cap", 1024, ByteConverter.ToDefaultBytes(wsCap))
                sx_Replace(StringTable.GetString2(94174), 1024, ByteConverter.ToDefaultBytes(ffs1))
                sx_Replace("CodiceFiscale", 1024, ByteConverter.ToDefaultBytes(wsCodiceFiscale))
                sx_Replace("NCAB", 1024, ByteConverter.ToDefaultBytes(UCase(wsNcab)))
                sx_Replace(StringTable.GetString2(31566), 1024, ByteConverter.ToDefaultBytes(wsRiferimento))
                sx_Replace(StringTable.GetString2(31582), 1024, ByteConverter.ToDefaultBytes(UCase(wsCampo7)))
                sx_Replace("iban1", 1024, ByteConverter.ToDefaultBytes(UCase(wsIban1)))
                sx_Replace("TelefonoCel", 1024, ByteConverter.ToDefaultBytes(UCase(wsFrazione)))
                If WscognomeRappresentanteLegale.Trim <> "" Then sx_Replace("NomePrenomeRappresentanteLegale", 1024, ByteConverter.ToDefaultBytes(WscognomeRappresentanteLegale))
                sx_Replace("EmailCert", 1024, ByteConverter.ToDefaultBytes(wsEmailCert))
                sx_Replace(StringTable.GetString2(132142), 1024, ByteConverter.ToDefaultBytes(wsCampo16))
                sx_Replace("iban", 1024, ByteConverter.ToDefaultBytes(wsIban))
                sx_Replace("Email", 1024, ByteConverter.ToDefaultBytes(wsEmail))
                ' This field is stored through EncodeField rather than as the raw column text.
                sx_Replace("TelefonoAbitazione", 1024, ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeField(wsTelefonoAbitazione)))
                sx_Replace("TelefonoCasaFamiliare", 1024, ByteConverter.ToDefaultBytes(wsTelefonoCasaFamiliare))
                sx_Replace("StampaCopieFattura", 1024, ByteConverter.ToDefaultBytes(wsStampaCopieFattura))
                sx_Replace("Us-Qualifiche", 1024, ByteConverter.ToDefaultBytes(wsprovinciaNascita))
                sx_Replace("Its-Telefono2", 1024, ByteConverter.ToDefaultBytes(wsComuneNascita))
                sx_Replace("Its-Telefono1", 1024, ByteConverter.ToDefaultBytes(wsTelefono1))
                sx_Replace("us-telefono", 1024, ByteConverter.ToDefaultBytes(wsStatoNascita))
                sx_Replace("NumeroConto", 1024, ByteConverter.ToDefaultBytes(WsNumerooBancario))
                sx_Replace("Us-NOI", 1024, ByteConverter.ToDefaultBytes(WsPagoDovuto))
                sx_Replace("CRUPCodice", 1024, ByteConverter.ToDefaultBytes(WsCRUPNcodice))
                ' This field is always cleared, whatever the file holds.
                sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(""))
                sx_Replace("CRUPdescrizione", 1024, ByteConverter.ToDefaultBytes(WsCRUPNCUP))
                sx_Replace("TitoloDest", 1024, ByteConverter.ToDefaultBytes(wsTitoloDest))
                sx_Replace("LibVarchar15", 1024, ByteConverter.ToDefaultBytes(wsptivecchia))
                sx_Replace("denominazione", 1024, ByteConverter.ToDefaultBytes(wscognomeVecchio))
                sx_Replace("AliasProfessione", 1024, ByteConverter.ToDefaultBytes(wsnomevecchio))
                sx_Replace("TitoloAnagrafica", 1024, ByteConverter.ToDefaultBytes(wsTitoloAnagrafica))
                sx_Replace("Its-Telematico", 1024, ByteConverter.ToDefaultBytes(wsTelematico))
                sx_Replace("Us-NOME", 1024, ByteConverter.ToDefaultBytes(UCase(wsNome)))
                sx_Replace("DATANASCITA", 1024, ByteConverter.ToDefaultBytes(wsDataNascita))
                sx_Replace("LibVarchar30", 1024, ByteConverter.ToDefaultBytes(wsLibVarchar30))
                sx_Replace(StringTable.GetString2(9280), 1024, ByteConverter.ToDefaultBytes(wstipodichi))
                sx_Replace("Indirizzo", 1024, ByteConverter.ToDefaultBytes(UCase(wsIndirizzo)))
                If wsIdFiscaleIva.Trim <> "" Then sx_Replace("IdFiscaleIVA", 1024, ByteConverter.ToDefaultBytes(wsIdFiscaleIva))
                If Trim(wsCampo43) <> "" Then sx_Replace("Us-Cellulare", 1024, ByteConverter.ToDefaultBytes(wsCampo43))
                sx_Commit()
                ' After an existing record is updated, every area is closed and a process is run
                ' with the application's website URL setting. The three row areas are then
                ' reopened, so the next row's selects find them open with their indexes.
                If wsEsistente = True Then
                    ApolloAPI.sx_CloseAll()
                    Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, False, False, False)
                    Call BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True)
                    Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                    Call BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
                End If
            End If
            ' Selects the tertiary area again and counts the row for the progress percentage.
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            wsRigheElaborate = wsRigheElaborate + 1
        Next i
        ' Invoice import runs only after every row has been processed without an abort.
        sx_CloseAll()
        Call ImportInvoices()
        FrameBarraDiStato.Visible = False
    End Sub
End Class
End Namespace
