' Reads a JSON export from the file path in txtPercorsoJSON and spreads each entry of its
' "documento" array over three grids of the form: flexConti gets a row of party data per document,
' flexArticoli gets a row per article code not seen before, and flexOrdini gets one or more rows
' per document holding its lines fifteen at a time. Two lists built during the pass,
' aTotAllegatiRighe and aTotAllegatiTestata, carry state across documents, so a repeated party
' reuses the first document's number and a repeated article code is added once. After the document
' loop, flexConti rows whose number has no match in flexOrdini are removed. When
' chkSoloArtInOrdini is checked, flexArticoli keeps only codes that appear in order rows. The
' grids are cleared first, so each call replaces the previous import, and nPosizione tracks the
' stage so the error message can show where reading stopped.
Imports QuickMastro
Imports AmountTools.AppHelpers
Imports ControlTheming
Imports Newtonsoft.Json.Linq
Imports System.IO

Namespace AccountImport4
Partial Friend Class ImportForm
    Inherits Form

    ''' <summary>
    ''' Expects the root object to hold a "documento" array of objects, each with an "anagrafiche"
    ''' object and a "righe" array. The items of "righe" must carry codice, destinazione_prod,
    ''' riferimento_riga, quantita, prezzo, des_articolo, descr_aggiuntiva and totimporto. Those
    ''' line keys are read without a presence check, so a missing one raises a
    ''' NullReferenceException that ends the import.
    ''' </summary>
    Private Function LoadOrdersFromJson() As Boolean

        ' Stage marker shown as the title of the error box: 0 while the file is read, parsed and
        ' the grids are cleared, then raised step by step as each document moves from header
        ' fields to party data, articles and order rows.
        Dim nPosizione As Integer = 0

        Try

            labeltop.Text = "Importazione Ordini da Arca Json"
            ProgressBar.Value = 10
            ' With a Maximum of 100 this shows " 10 %": Int drops any fraction of the percentage,
            ' and Str puts a leading space before a non-negative number.
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
            Refresh()
            ' Refresh repaints the labels now, and DoEvents lets the form process pending
            ' messages, because the whole import runs on the UI thread; the same pair is repeated
            ' at each stage of every document.
            Application.DoEvents()


            ' Article codes already written to flexArticoli, shared by all documents so each
            ' nonempty code gets one article row for the whole file.
            Dim aTotAllegatiTestata As New List(Of classConti)
            ' Parties already written to flexConti, matched on Code, Description and
            ' ProgramNumber; dImporto holds the counter of the first document that used the party,
            ' which later documents reuse as their number.
            Dim aTotAllegatiRighe As New List(Of classConti)

            Dim aListArticoliTestata As New List(Of AppUtilities.GridRecord)



            Dim sPercorsoJSON As String = txtPercorsoJSON.Text.Trim

            ' An empty or missing path makes ReadAllText throw, which lands in the Catch with
            ' stage 0 before any grid is touched.
            Dim sContentJSON As String = File.ReadAllText(sPercorsoJSON)
            'faccio l'accesso al nodo

            Dim objJSON As JObject = JObject.Parse(sContentJSON)

            Dim lContaDocumento As Integer = 0
            ' Declared outside the document loop, so a document whose databollacum is missing or
            ' blank keeps the date of the previous document, and a first document without it
            ' carries Date's default value into order column 4.
            Dim dtDateDocumento As DateTime

            With flexOrdini
                ' Columns 0 to 4 of an order row hold the document header, the following columns
                ' hold up to fifteen line slots in parallel blocks, and columns 105 to 112 hold
                ' dates and fields from anagrafiche; the layout is detailed where the rows are
                ' written.
                .Cols = 113
                ' No fixed rows, so row 0 is data; the cleanup loops at the end rely on this by
                ' starting at row 0.
                .FixedRows = 0
                .FixedCols = 0
                .RowCount = 0
                .Clear()
            End With

            ' Svuoto la Grid degli Articoli

            With flexArticoli
                .FixedRows = 0
                .FixedCols = 0
                .Cols = 11
                .RowCount = 0
                .Clear()

            End With

            With flexConti
                ' 47 columns match the indices 0 to 46 written for each party row.
                .Cols = 47
                .FixedRows = 0
                .FixedCols = 0
                .RowCount = 0
                .Clear()
            End With

            nPosizione = 1

            ' If the key is absent the array is Nothing and the For Each throws, ending the import
            ' with stage 1; an element that is not an object fails the JObject cast the same way.
            Dim ArrDocumento As JArray = objJSON.SelectToken("documento")

            For Each ObjJTokenDocumento As JObject In ArrDocumento
                ' Reset for each document, so dates reformatted from one document's anagrafiche
                ' never leak into the order rows of the next.
                Dim d_SD1, d_SL1, d_SC1, d_EC1 As String

                d_SD1 = ""
                d_SL1 = ""
                d_SC1 = ""
                d_EC1 = ""

                ' Counts every document reached, so documents are numbered by their position in
                ' the file, starting at 1.
                lContaDocumento += 1

                nPosizione = 2

                ' Kept as the raw trimmed JSON text, not as a number, and copied to order column 1
                ' and flexConti column 46.
                Dim dTotaleImponibile As String = ""
                If ObjJTokenDocumento.SelectToken("totimponibile") IsNot Nothing Then
                    dTotaleImponibile = ObjJTokenDocumento.SelectToken("totimponibile").ToString.Trim
                End If

                If ObjJTokenDocumento.SelectToken("databollacum") IsNot Nothing Then
                    If ObjJTokenDocumento.SelectToken("databollacum").ToString.Trim <> "" Then
                        ' With a Nothing provider the current culture is used for the pattern. A
                        ' value that does not match throws and ends the import with stage 2,
                        ' unlike data_nascita below, which has its own Try.
                        dtDateDocumento = Date.ParseExact(ObjJTokenDocumento.SelectToken("databollacum").ToString, "dd/MM/yyyy", Nothing)
                    End If
                End If

                Dim TDoc01 As String = ""
                If ObjJTokenDocumento.SelectToken("tipodocumento") IsNot Nothing Then
                    TDoc01 = ObjJTokenDocumento.SelectToken("tipodocumento")?.ToString.Trim
                End If

                ' Convert.ToDecimal throws when totimponibile holds text that is not a number,
                ' which stops the whole import with stage 2 even though the text form above
                ' accepts any value.
                Dim Num01 As Decimal = Nothing
                If ObjJTokenDocumento.SelectToken("totimponibile") IsNot Nothing Then
                    Num01 = Convert.ToDecimal(ObjJTokenDocumento.SelectToken("totimponibile"))
                End If

                Dim Num02 As Decimal = Nothing
                If ObjJTokenDocumento.SelectToken("totfattura") IsNot Nothing Then
                    Num02 = Convert.ToDecimal(ObjJTokenDocumento.SelectToken("totfattura"))
                End If

                nPosizione = 3

                ' This variable starts as Nothing for every document. If a document lacks
                ' "anagrafiche", the next lookup throws and the import stops with stage 3.
                Dim objAnagraficheCli_For As JObject = Nothing
                If ObjJTokenDocumento.SelectToken("anagrafiche") IsNot Nothing Then
                    objAnagraficheCli_For = ObjJTokenDocumento.SelectToken("anagrafiche")
                End If

                ' Code is part of the party key, the value tested for the SIGLA classification,
                ' and the content of flexConti column 1; each lookup below reads one optional key
                ' of anagrafiche and falls back to an empty string.
                Dim Code As String = ""
                If objAnagraficheCli_For.SelectToken("codice") IsNot Nothing Then
                    Code = AmountTools.AppHelpers.SanitizeUpperText(objAnagraficheCli_For.SelectToken("codice").ToString.Trim)
                End If

                ' Unlike Code, Description and ProgramNumber, this and most fields below are only
                ' trimmed here and go through SanitizeUpperText when written to flexConti; n0_Des
                ' lands in column 13.
                Dim n0_Des As String = ""
                If objAnagraficheCli_For.SelectToken("descrizione") IsNot Nothing Then
                    n0_Des = objAnagraficheCli_For.SelectToken("descrizione").ToString.Trim
                End If

                ' Description and ProgramNumber drive the validation and the TIPO classification
                ' below and, with Code, identify a repeated party.
                Dim Description As String = ""
                If objAnagraficheCli_For.SelectToken("indirizzo") IsNot Nothing Then
                    Description = AmountTools.AppHelpers.SanitizeUpperText(objAnagraficheCli_For.SelectToken("indirizzo").ToString.Trim)
                End If

                Dim ProgramNumber As String = ""
                If objAnagraficheCli_For.SelectToken("citta") IsNot Nothing Then
                    ProgramNumber = AmountTools.AppHelpers.SanitizeUpperText(objAnagraficheCli_For.SelectToken("citta").ToString.Trim)
                End If

                Dim n0_Nce As String = ""
                If objAnagraficheCli_For.SelectToken("cap") IsNot Nothing Then
                    n0_Nce = objAnagraficheCli_For.SelectToken("cap").ToString.Trim
                End If

                Dim n0_Prf As String = ""
                If objAnagraficheCli_For.SelectToken("provincia") IsNot Nothing Then
                    n0_Prf = objAnagraficheCli_For.SelectToken("provincia").ToString.Trim
                End If

                Dim n0_Naz As String = ""
                If objAnagraficheCli_For.SelectToken("nazione") IsNot Nothing Then
                    n0_Naz = objAnagraficheCli_For.SelectToken("nazione").ToString.Trim
                End If

                Dim n0_Cpi As String = ""
                If objAnagraficheCli_For.SelectToken("codfiscale") IsNot Nothing Then
                    n0_Cpi = objAnagraficheCli_For.SelectToken("codfiscale").ToString.Trim
                End If

                Dim n0_Cdf As String = ""
                If objAnagraficheCli_For.SelectToken("piva") IsNot Nothing Then
                    n0_Cdf = objAnagraficheCli_For.SelectToken("piva").ToString.Trim
                End If

                Dim n0_Tel As String = ""
                If objAnagraficheCli_For.SelectToken("telefono") IsNot Nothing Then
                    n0_Tel = objAnagraficheCli_For.SelectToken("telefono").ToString.Trim
                End If

                Dim n0_Tlx As String = ""
                If objAnagraficheCli_For.SelectToken("fax") IsNot Nothing Then
                    n0_Tlx = objAnagraficheCli_For.SelectToken("fax").ToString.Trim
                End If

                Dim n0_Rif As String = ""
                If objAnagraficheCli_For.SelectToken("rifpers") IsNot Nothing Then
                    n0_Rif = objAnagraficheCli_For.SelectToken("rifpers").ToString.Trim
                End If

                Dim n0_Ema As String = ""
                If objAnagraficheCli_For.SelectToken("email") IsNot Nothing Then
                    n0_Ema = objAnagraficheCli_For.SelectToken("email").ToString.Trim
                End If

                Dim n0_Cif As String = ""
                If objAnagraficheCli_For.SelectToken("cond_pagamento") IsNot Nothing Then
                    n0_Cif = objAnagraficheCli_For.SelectToken("cond_pagamento").ToString.Trim
                End If

                Dim n0_Ccf As String = ""
                If objAnagraficheCli_For.SelectToken("cod_pagamento") IsNot Nothing Then
                    n0_Ccf = objAnagraficheCli_For.SelectToken("cod_pagamento").ToString.Trim
                End If

                ' This holds Date's default value when "data_nascita" is missing, empty or
                ' unparsable. A parse error only shows a message and the import goes on.
                Dim dnasc1 As Date = Nothing
                If objAnagraficheCli_For.SelectToken("data_nascita") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("data_nascita").ToString.Trim <> "" Then
                        Try
                            dnasc1 = Date.ParseExact(objAnagraficheCli_For.SelectToken("data_nascita").ToString, "dd/MM/yyyy", Nothing)
                        Catch exData As Exception
                            MsgBox(exData.Message & " - " & objAnagraficheCli_For.SelectToken("data_nascita").ToString, vbCritical, "Errore Data")
                        End Try
                    End If
                End If

                Dim snasc1 As String = ""
                If objAnagraficheCli_For.SelectToken("luogo_nascita") IsNot Nothing Then
                    snasc1 = objAnagraficheCli_For.SelectToken("luogo_nascita").ToString.Trim
                End If

                Dim sCampo01 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_01") IsNot Nothing Then
                    sCampo01 = objAnagraficheCli_For.SelectToken("campo_01").ToString.Trim
                End If

                Dim sCampo02 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_02") IsNot Nothing Then
                    sCampo02 = objAnagraficheCli_For.SelectToken("campo_02").ToString.Trim
                End If

                Dim sCampo03 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_03") IsNot Nothing Then
                    sCampo03 = objAnagraficheCli_For.SelectToken("campo_03").ToString.Trim
                End If

                Dim sCampo04 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_04") IsNot Nothing Then
                    sCampo04 = objAnagraficheCli_For.SelectToken("campo_04").ToString.Trim
                End If

                Dim sCampo05 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_05") IsNot Nothing Then
                    sCampo05 = objAnagraficheCli_For.SelectToken("campo_05").ToString.Trim
                End If

                Dim sCampo06 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_06") IsNot Nothing Then
                    sCampo06 = objAnagraficheCli_For.SelectToken("campo_06").ToString.Trim
                End If

                Dim sCampo07 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_07") IsNot Nothing Then
                    sCampo07 = objAnagraficheCli_For.SelectToken("campo_07").ToString.Trim
                End If

                Dim n0_Abi As String = ""
                If objAnagraficheCli_For.SelectToken("abi") IsNot Nothing Then
                    n0_Abi = objAnagraficheCli_For.SelectToken("abi").ToString.Trim
                End If

                Dim n0_Cab As String = ""
                If objAnagraficheCli_For.SelectToken("cab") IsNot Nothing Then
                    n0_Cab = objAnagraficheCli_For.SelectToken("cab").ToString.Trim
                End If

                Dim sCampo08 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_08") IsNot Nothing Then
                    sCampo08 = objAnagraficheCli_For.SelectToken("campo_08").ToString.Trim
                End If

                ' data_01 to data_04 have no local Try, so a value not in dd/MM/yyyy form ends the
                ' import with stage 3. A parsed value is rebuilt as zero-padded day and month and
                ' a four-digit year joined by slashes: day 5 and month 3 give "05" and "03", and
                ' year 987 gives "0987", whatever the culture.
                Dim dData01 As Date = Nothing
                If objAnagraficheCli_For.SelectToken("data_01") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("data_01").ToString.Trim <> "" Then
                        dData01 = Date.ParseExact(objAnagraficheCli_For.SelectToken("data_01").ToString, "dd/MM/yyyy", Nothing)
                        ' This text goes to order column 105; d_SL1, d_SC1 and d_EC1 from the next
                        ' three dates go to columns 106 to 108.
                        d_SD1 = dData01.Day.ToString("00") & "/" & dData01.Month.ToString("00") & "/" & dData01.Year.ToString("0000")
                    End If
                End If

                Dim dData02 As Date = Nothing
                If objAnagraficheCli_For.SelectToken("data_02") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("data_02").ToString.Trim <> "" Then
                        dData02 = Date.ParseExact(objAnagraficheCli_For.SelectToken("data_02").ToString, "dd/MM/yyyy", Nothing)
                        d_SL1 = dData02.Day.ToString("00") & "/" & dData02.Month.ToString("00") & "/" & dData02.Year.ToString("0000")
                    End If
                End If

                Dim dData03 As Date = Nothing
                If objAnagraficheCli_For.SelectToken("data_03") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("data_03").ToString.Trim <> "" Then
                        dData03 = Date.ParseExact(objAnagraficheCli_For.SelectToken("data_03").ToString, "dd/MM/yyyy", Nothing)
                        d_SC1 = dData03.Day.ToString("00") & "/" & dData03.Month.ToString("00") & "/" & dData03.Year.ToString("0000")
                    End If
                End If

                Dim dData04 As Date = Nothing
                If objAnagraficheCli_For.SelectToken("data_04") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("data_04").ToString.Trim <> "" Then
                        dData04 = Date.ParseExact(objAnagraficheCli_For.SelectToken("data_04").ToString, "dd/MM/yyyy", Nothing)
                        d_EC1 = dData04.Day.ToString("00") & "/" & dData04.Month.ToString("00") & "/" & dData04.Year.ToString("0000")
                    End If
                End If

                ' This and the next three fields are copied to order columns 109 to 112 of every
                ' row of the document.
                Dim n0c_cli_for As String = ""
                If objAnagraficheCli_For.SelectToken("cod_listino") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("cod_listino").ToString.Trim <> "" Then
                        n0c_cli_for = objAnagraficheCli_For.SelectToken("cod_listino").ToString.Trim
                    End If
                End If

                Dim sCampo09 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_09") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("campo_09").ToString.Trim <> "" Then
                        sCampo09 = objAnagraficheCli_For.SelectToken("campo_09").ToString.Trim
                    End If
                End If

                Dim sCampo10 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_10") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("campo_10").ToString.Trim <> "" Then
                        sCampo10 = objAnagraficheCli_For.SelectToken("campo_10").ToString.Trim
                    End If
                End If

                Dim n0des_rag As String = ""
                If objAnagraficheCli_For.SelectToken("des_rag_sociale") IsNot Nothing Then
                    If objAnagraficheCli_For.SelectToken("des_rag_sociale").ToString.Trim <> "" Then
                        n0des_rag = objAnagraficheCli_For.SelectToken("des_rag_sociale").ToString.Trim
                    End If
                End If

                ' campo_11 to campo_13 fill flexConti columns 30 to 32.
                Dim sCampo11 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_11") IsNot Nothing Then
                    sCampo11 = objAnagraficheCli_For.SelectToken("campo_11").ToString.Trim
                End If

                Dim sCampo12 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_12") IsNot Nothing Then
                    sCampo12 = objAnagraficheCli_For.SelectToken("campo_12").ToString.Trim
                End If

                Dim sCampo13 As String = ""
                If objAnagraficheCli_For.SelectToken("campo_13") IsNot Nothing Then
                    sCampo13 = objAnagraficheCli_For.SelectToken("campo_13").ToString.Trim
                End If

                ' tipo_identificativo, identificativo and scad_identificativo fill flexConti
                ' columns 33 to 35; the last stays as text and is never parsed, so any format
                ' passes through.
                Dim sTipoIdentificativo As String = ""
                If objAnagraficheCli_For.SelectToken("tipo_identificativo") IsNot Nothing Then
                    sTipoIdentificativo = objAnagraficheCli_For.SelectToken("tipo_identificativo").ToString.Trim
                End If

                Dim sIdentificativo As String = ""
                If objAnagraficheCli_For.SelectToken("identificativo") IsNot Nothing Then
                    sIdentificativo = objAnagraficheCli_For.SelectToken("identificativo").ToString.Trim
                End If

                Dim dScadenza As String = ""
                If objAnagraficheCli_For.SelectToken("scad_identificativo") IsNot Nothing Then
                    dScadenza = objAnagraficheCli_For.SelectToken("scad_identificativo").ToString.Trim
                End If

                Dim sTelefonoInt As String = ""
                If objAnagraficheCli_For.SelectToken("inttelefono") IsNot Nothing Then
                    sTelefonoInt = objAnagraficheCli_For.SelectToken("inttelefono").ToString.Trim
                End If


                ' Exit Try leaves the whole Try block, not just this document. Later documents and
                ' the cleanup passes are skipped, rows already added from earlier documents stay
                ' in the grids, and the function still returns True. Past this test, Description
                ' and ProgramNumber are never both empty, which the classification below relies
                ' on.
                If Description = "" And ProgramNumber = "" Then
                    MsgBox("Attenzione Righe Valorizzate Senza Codice E Senza Descrizione", vbCritical, "QuickMastro")
                    Exit Try
                End If

                ' Checked only after the first test, so a document missing both Description and
                ' ProgramNumber reports that message even when Code is also empty.
                If Code = "" Then
                    MsgBox("Attenzione Righe Valorizzate Senza Codice", vbCritical, "QuickMastro")
                    Exit Try
                End If

                ' Validation passed.
                nPosizione = 4
                ' Without ProgramNumber the result is TIPO_1 when Description has fewer than 16
                ' characters, else JSN. With ProgramNumber it starts as TIPO_2, a Description of
                ' length 11 gives TIPO_3, and an empty Description gives TIPO_4. A Code containing
                ' any of SIGLA_1 to SIGLA_6 gives TIPO_3 and overrides both, because it is tested
                ' last. For example, an empty ProgramNumber with a 20-character Description gives
                ' JSN.
                Dim sCodConto As String = "JSN"
                If ProgramNumber = "" Then
                    sCodConto = "JSN"
                    If Len(Description) < 16 Then sCodConto = "TIPO_1"
                Else
                    sCodConto = "TIPO_2"
                    If Len(Description) = 11 Then sCodConto = "TIPO_3"
                    If Description = "" Then sCodConto = "TIPO_4"
                    If Code.Contains("SIGLA_1") Or Code.Contains("SIGLA_2") Or Code.Contains("SIGLA_3") Or Code.Contains("SIGLA_4") Or Code.Contains("SIGLA_5") Or Code.Contains("SIGLA_6") Then sCodConto = "TIPO_3"
                End If

                ' Mid takes up to the first three characters of cmbMastroCliente.Text, so a
                ' shorter text is taken whole; the result goes to flexConti column 4.
                Dim sCampoOutput As String = Mid(cmbMastroCliente.Text, 1, 3)
                ' Six-digit document number: the seventh document gives "000007". It links the
                ' flexConti row to the document's order rows through column 0.
                Dim sNumOrig1 As String = lContaDocumento.ToString("000000")
                Dim ncontidx As Integer = 0
                Dim nirow As Integer

                nPosizione = 5

                With flexConti

                    ' A party seen before keeps the number of its first document. If documents 3
                    ' and 5 share Code, Description and ProgramNumber, both get "000003", and
                    ' their order rows share that number in column 0.
                    ncontidx = aTotAllegatiRighe.FindIndex(Function(contoCorr) contoCorr.sCodice = Code AndAlso contoCorr.sDesk = Description.Trim AndAlso contoCorr.sNumProg = ProgramNumber.Trim)
                    If ncontidx < 0 Then
                        Dim oConti As New classConti

                        oConti.sCodice = Code
                        oConti.sDesk = Description.Trim
                        oConti.sNumProg = ProgramNumber.Trim
                        ' dImporto stores the document counter here, not an amount, and the Else
                        ' branch formats it back into the number.
                        oConti.dImporto = lContaDocumento

                        aTotAllegatiRighe.Add(oConti)
                    Else
                        'contatore x riga ordine
                        sNumOrig1 = aTotAllegatiRighe(ncontidx).dImporto.ToString("000000")
                    End If

                    ' A row is added for every document, even for a repeated party, so flexConti
                    ' can hold several rows with the same number.
                    nirow = .AddItem("", -1)

                    .TextMatrix(nirow, 0) = sNumOrig1
                    .TextMatrix(nirow, 1) = Code

                    .TextMatrix(nirow, 2) = ""
                    .TextMatrix(nirow, 3) = ""

                    .TextMatrix(nirow, 4) = sCampoOutput
                    .TextMatrix(nirow, 5) = Description
                    .TextMatrix(nirow, 6) = ProgramNumber

                    .TextMatrix(nirow, 7) = AmountTools.AppHelpers.SanitizeUpperText(n0_Nce)
                    .TextMatrix(nirow, 8) = AmountTools.AppHelpers.SanitizeUpperText(n0_Prf)
                    .TextMatrix(nirow, 9) = AmountTools.AppHelpers.SanitizeUpperText(n0_Cpi)
                    .TextMatrix(nirow, 10) = AmountTools.AppHelpers.SanitizeUpperText(n0_Cdf)
                    .TextMatrix(nirow, 11) = AmountTools.AppHelpers.SanitizeUpperText(n0_Tel)
                    .TextMatrix(nirow, 12) = ""

                    .TextMatrix(nirow, 13) = AmountTools.AppHelpers.SanitizeUpperText(n0_Des)
                    .TextMatrix(nirow, 14) = AmountTools.AppHelpers.SanitizeUpperText(n0_Tlx)
                    .TextMatrix(nirow, 15) = ""
                    .TextMatrix(nirow, 16) = AmountTools.AppHelpers.SanitizeUpperText(n0_Ema)
                    .TextMatrix(nirow, 17) = AmountTools.AppHelpers.SanitizeUpperText(n0_Cif)
                    .TextMatrix(nirow, 18) = AmountTools.AppHelpers.SanitizeUpperText(n0_Ccf)
                    .TextMatrix(nirow, 19) = AmountTools.AppHelpers.SanitizeUpperText(dnasc1)
                    .TextMatrix(nirow, 20) = AmountTools.AppHelpers.SanitizeUpperText(snasc1)
                    .TextMatrix(nirow, 21) = AmountTools.AppHelpers.SanitizeUpperText(sCampo02)
                    .TextMatrix(nirow, 22) = AmountTools.AppHelpers.SanitizeUpperText(sCampo03)
                    .TextMatrix(nirow, 23) = AmountTools.AppHelpers.SanitizeUpperText(sCampo04)
                    .TextMatrix(nirow, 24) = AmountTools.AppHelpers.SanitizeUpperText(sCampo05)
                    .TextMatrix(nirow, 25) = AmountTools.AppHelpers.SanitizeUpperText(sCampo06)
                    .TextMatrix(nirow, 26) = AmountTools.AppHelpers.SanitizeUpperText(sCampo07)
                    .TextMatrix(nirow, 27) = AmountTools.AppHelpers.SanitizeUpperText(n0_Abi)
                    .TextMatrix(nirow, 28) = AmountTools.AppHelpers.SanitizeUpperText(n0_Cab)
                    .TextMatrix(nirow, 29) = AmountTools.AppHelpers.SanitizeUpperText(sCampo08)
                    .TextMatrix(nirow, 30) = AmountTools.AppHelpers.SanitizeUpperText(sCampo11)
                    .TextMatrix(nirow, 31) = AmountTools.AppHelpers.SanitizeUpperText(sCampo12)
                    .TextMatrix(nirow, 32) = AmountTools.AppHelpers.SanitizeUpperText(sCampo13)

                    .TextMatrix(nirow, 33) = AmountTools.AppHelpers.SanitizeUpperText(sTipoIdentificativo)
                    .TextMatrix(nirow, 34) = AmountTools.AppHelpers.SanitizeUpperText(sIdentificativo)
                    .TextMatrix(nirow, 35) = AmountTools.AppHelpers.SanitizeUpperText(dScadenza)

                    .TextMatrix(nirow, 36) = AmountTools.AppHelpers.SanitizeUpperText(sTelefonoInt)
                    .TextMatrix(nirow, 37) = ""


                    .TextMatrix(nirow, 38) = ""
                    .TextMatrix(nirow, 39) = ""
                    .TextMatrix(nirow, 40) = ""
                    .TextMatrix(nirow, 41) = ""
                    ' Column 42 holds the TIPO classification computed above; columns 2, 3, 12, 15
                    ' and 37 to 41 are left empty.
                    .TextMatrix(nirow, 42) = sCodConto

                    .TextMatrix(nirow, 43) = AmountTools.AppHelpers.SanitizeUpperText(sCampo01)
                    .TextMatrix(nirow, 44) = AmountTools.AppHelpers.SanitizeUpperText(n0_Rif)
                    .TextMatrix(nirow, 45) = AmountTools.AppHelpers.SanitizeUpperText(n0_Naz)
                    .TextMatrix(nirow, 46) = AmountTools.AppHelpers.SanitizeUpperText(dTotaleImponibile)

                    ' Party row written.
                    nPosizione = 6

                End With

                ' 0======================================================0
                ' trasferimento ARTICOLI
                ' 0======================================================0

                labeltop.Text = "Trasferimento articoli"
                ' Set per document, so with several documents the bar drops back from 60 to 30 at
                ' the start of each next document instead of growing steadily.
                ProgressBar.Value = 30
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
                Refresh()
                Application.DoEvents()

                ' Carica la griglia degli articoli

                With flexArticoli

                    ' Raised to twelve columns before the first write, because column 11 receives
                    ' the discount; the Cols value set when clearing is 11.
                    .ColumCount = 12

                    ' A document without "righe" makes the For Each below throw, ending the import
                    ' with stage 6 after its flexConti row was already added.
                    Dim arrArticoli As JArray = ObjJTokenDocumento.SelectToken("righe")

                    For Each objJTokenArticoli As JObject In arrArticoli


                        ' These keys are read without a presence check. A missing one throws a
                        ' NullReferenceException, reported as stage 6 on a document's first line
                        ' and as 7 on later lines, because nPosizione is set to 7 further down the
                        ' loop body.
                        Dim ArticleCode As String = objJTokenArticoli.SelectToken("codice").ToString.Trim
                        Dim n7_dpr As String = objJTokenArticoli.SelectToken("destinazione_prod").ToString.Trim
                        Dim n7_rri As String = objJTokenArticoli.SelectToken("riferimento_riga").ToString.Trim
                        ' Quantity is converted to Decimal, so a fractional quantity keeps its
                        ' fraction.
                        Dim n7_qta As Decimal = Convert.ToDecimal(objJTokenArticoli.SelectToken("quantita"))
                        Dim n7_prz As Decimal = Convert.ToDecimal(objJTokenArticoli.SelectToken("prezzo"))
                        Dim n7_des As String = objJTokenArticoli.SelectToken("des_articolo").ToString()
                        Dim n7_cdb As String = objJTokenArticoli.SelectToken("descr_aggiuntiva").ToString()
                        Dim n7_imp As Decimal = Convert.ToDecimal(objJTokenArticoli.SelectToken("totimporto"))
                        ' A missing percentuale_dto leaves the discount at 1, not 0. A present
                        ' value goes through Convert.ToInt32, and Str writes it into column 11
                        ' with its leading space.
                        Dim dot_adis As Integer = 1
                        If objJTokenArticoli.SelectToken("percentuale_dto") IsNot Nothing Then
                            dot_adis = Convert.ToInt32(objJTokenArticoli.SelectToken("percentuale_dto"))
                        End If
                        Dim q_mov As Decimal? = Nothing
                        If objJTokenArticoli.SelectToken("quantitamov") IsNot Nothing Then
                            q_mov = Convert.ToDecimal(objJTokenArticoli.SelectToken("quantitamov"))
                        End If

                        ' The line value is price times quantity, not totimporto. For prezzo 2.5
                        ' and quantita 4 it is 10, and Str writes " 10" with a period as decimal
                        ' separator, so Trim leaves "10".
                        Dim valoreRiga As Decimal = CDec(Val(n7_prz) * Val(n7_qta))
                        Dim valoreRigaStr As String = Str(valoreRiga).Trim

                        nPosizione = 7

                        ' The first occurrence wins across the whole file, so a later line with
                        ' the same code but another price or description adds nothing. An empty
                        ' code never matches, so each line without a code adds its own row.
                        Dim idxArticoli As Integer = aTotAllegatiTestata.FindIndex(Function(righe) righe.sCodice = ArticleCode AndAlso ArticleCode <> "")

                        If idxArticoli < 0 Then

                            Dim oArt As New classConti
                            oArt.sCodice = ArticleCode
                            aTotAllegatiTestata.Add(oArt)

                            Dim iRArt As Integer = .AddItem("", -1)
                            .TextMatrix(iRArt, 0) = ArticleCode
                            .TextMatrix(iRArt, 1) = ""
                            .TextMatrix(iRArt, 2) = n7_rri
                            .TextMatrix(iRArt, 3) = Str(n7_prz).Trim
                            .TextMatrix(iRArt, 4) = n7_des
                            .TextMatrix(iRArt, 5) = n7_cdb
                            .TextMatrix(iRArt, 6) = ""
                            .TextMatrix(iRArt, 7) = valoreRigaStr
                            .TextMatrix(iRArt, 8) = ""
                            .TextMatrix(iRArt, 9) = n7_dpr
                            .TextMatrix(iRArt, 10) = "JSN"
                            .TextMatrix(iRArt, 11) = Str(dot_adis)

                        End If

                    Next

                    ' Stays 8 through the order rows and the cleanup after the loop, so errors
                    ' there all show stage 8.
                    nPosizione = 8

                End With

                labeltop.Text = "Trasferimento righe in HD"
                ProgressBar.Value = 60
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " %"
                Refresh()
                Application.DoEvents()


                ' 0======================================================0
                ' trasferimento ORDINI DI VENDITA
                ' 0======================================================0

                With flexOrdini

                    '  Carica la griglia degli Ordini Cliente

                    Dim rg_loopRD As JArray = ObjJTokenDocumento.SelectToken("righe")

                    ' irgX is the line slot within the current order row, 1 to 15. The first row
                    ' is added before the loop, so a document with an empty righe array still
                    ' leaves an order row whose cells, including the number in column 0, stay
                    ' empty.
                    Dim irgX As Integer = 0
                    Dim iLastRow As Integer = 0
                    Dim AutoIncremento As Integer = 0
                    iLastRow = .AddItem("", -1)

                    For Each objJToken05 As JObject In rg_loopRD

                        irgX += 1

                        Dim rd_codice As String = objJToken05.SelectToken("codice").ToString.Trim
                        Dim rd_dpr As String = objJToken05.SelectToken("destinazione_prod").ToString.Trim
                        Dim rd_rri As String = objJToken05.SelectToken("riferimento_riga").ToString.Trim
                        Dim rd_qta As Decimal = Convert.ToDecimal(objJToken05.SelectToken("quantita"))
                        Dim rd_prz As Decimal = Convert.ToDecimal(objJToken05.SelectToken("prezzo"))
                        Dim rd_des As String = objJToken05.SelectToken("des_articolo").ToString()
                        Dim rd_cdb As String = objJToken05.SelectToken("descr_aggiuntiva").ToString()
                        Dim rd_imp As Decimal = Convert.ToDecimal(objJToken05.SelectToken("totimporto"))

                        Dim q_mov As Decimal? = Nothing
                        If objJToken05.SelectToken("quantitamov") IsNot Nothing Then
                            q_mov = Convert.ToDecimal(objJToken05.SelectToken("quantitamov"))
                        End If

                        ' Without percentuale_dto the discount cell reads "JSN"; otherwise it
                        ' holds Str of the Int16 value, whose leading space is trimmed when
                        ' written.
                        Dim rd_sconto As String = "JSN"
                        If objJToken05.SelectToken("percentuale_dto") IsNot Nothing Then
                            rd_sconto = Str(Convert.ToInt16(objJToken05.SelectToken("percentuale_dto")))
                        End If

                        Dim valoreRiga As Decimal = CDec(Val(rd_prz) * Val(rd_qta))
                        Dim valoreRigaStr As String = Str(valoreRiga).Trim
                        Dim rd_impStr As String = Str(rd_imp).Trim

                        ' The sixteenth line opens a new row and restarts at slot 1. So 20 lines
                        ' fill slots 1 to 15 of the first row and 1 to 5 of the second, and 31
                        ' lines reach slot 1 of a third row.
                        If irgX > 15 Then
                            iLastRow = .AddItem("", -1)
                            If irgX > 15 Then irgX = 1
                        End If

                        AutoIncremento += 1

                        ' Header fields are rewritten on every line, so continuation rows carry
                        ' the same number, total, type and date as the first row.
                        .TextMatrix(iLastRow, 0) = sNumOrig1
                        .TextMatrix(iLastRow, 1) = dTotaleImponibile
                        .TextMatrix(iLastRow, 2) = ""
                        .TextMatrix(iLastRow, 3) = TDoc01
                        .TextMatrix(iLastRow, 4) = dtDateDocumento

                        .TextMatrix(iLastRow, 105) = d_SD1
                        .TextMatrix(iLastRow, 106) = d_SL1
                        .TextMatrix(iLastRow, 107) = d_SC1
                        .TextMatrix(iLastRow, 108) = d_EC1

                        .TextMatrix(iLastRow, 109) = n0c_cli_for
                        .TextMatrix(iLastRow, 110) = sCampo09
                        .TextMatrix(iLastRow, 111) = sCampo10
                        .TextMatrix(iLastRow, 112) = n0des_rag

                        ' Each block is indexed by slot: code in columns 5 to 19, quantity 20 to
                        ' 34, computed value 35 to 49, description 50 to 64, totimporto 65 to 79,
                        ' quantitamov 80 to 94, and discount from 95 on. Slot 2 therefore writes
                        ' its code in column 6 and its quantity in column 21.
                        .TextMatrix(iLastRow, 4 + irgX) = rd_codice
                        .TextMatrix(iLastRow, 19 + irgX) = Str(rd_qta).Trim
                        .TextMatrix(iLastRow, 34 + irgX) = valoreRigaStr
                        .TextMatrix(iLastRow, 49 + irgX) = rd_des
                        .TextMatrix(iLastRow, 64 + irgX) = rd_impStr
                        ' An empty cell, not zero, marks a line without quantitamov.
                        .TextMatrix(iLastRow, 79 + irgX) = If(q_mov.HasValue, Str(q_mov.Value).Trim, "")
                        .TextMatrix(iLastRow, 94 + irgX) = rd_sconto.Trim

                    Next


                End With
            Next

            '------------------------------ 

            Dim aArrayIndici(300000) As Short
            For j As Integer = 0 To UBound(aArrayIndici)
                aArrayIndici(j) = -1
            Next

            Dim idxRows As Integer
            Dim ir As Integer

            ' Drops party rows whose number FindRow does not find in flexOrdini. This removes a
            ' party whose documents all had an empty righe array, since such documents leave only
            ' an unnumbered order row.
            With flexConti
                ir = 0
                Do While ir <= .RowCount - 1

                    Dim sCodCC As String = Trim(.TextMatrix(ir, 0))

                    idxRows = flexOrdini.FindRow(sCodCC, -1, 0, False, True)

                    If idxRows < 0 Then
                        ' After RemoveItem the next row slides into index ir, so the index
                        ' advances only when a row is kept; advancing after a removal would skip
                        ' the row that moved up.
                        .RemoveItem(ir)
                    Else
                        ir += 1
                    End If

                Loop
            End With

            Dim aArrayArticoliSel(300000) As String
            Dim CodArticoloIstr As String

            ' When checked, flexArticoli is trimmed to the codes that appear in order rows.
            If chkSoloArtInOrdini.Checked Then

                ' determina gli articoli distinti presenti negli ordini e cancella gli altri

                For j As Integer = 0 To UBound(aArrayArticoliSel)
                    ' Chr(161) marks an unused slot, and the search below stops at the first one,
                    ' so filled entries must stay contiguous from index 0.
                    aArrayArticoliSel(j) = Chr(161)
                Next

                With flexOrdini
                    Dim intArtCnt As Integer = 0

                    ir = 0
                    Do While ir <= .RowCount - 1

                        ' Columns 5 to 19 are the fifteen code slots of an order row.
                        For ic As Integer = 5 To 19
                            CodArticoloIstr = Trim(.TextMatrix(ir, ic))
                            If CodArticoloIstr <> "" Then

                                ' Only codes that also exist in flexArticoli are collected, and a
                                ' code is appended once per occurrence, so repeated codes are
                                ' stored more than once.
                                Dim idxcliente As Integer = flexArticoli.FindRow(CodArticoloIstr, -1, 0, False, True)

                                If Not idxcliente < 0 Then

                                    ' When the array is full it is enlarged with ReDim Preserve
                                    ' and the new part is refilled with the marker: at intArtCnt
                                    ' 300001 the upper bound becomes 600002, and slots 300001
                                    ' onward are marked.
                                    If intArtCnt > UBound(aArrayArticoliSel) Then
                                        ReDim Preserve aArrayArticoliSel(intArtCnt * 2)
                                        For k As Integer = intArtCnt To UBound(aArrayArticoliSel)
                                            aArrayArticoliSel(k) = Chr(161)
                                        Next
                                    End If
                                    aArrayArticoliSel(intArtCnt) = CodArticoloIstr

                                    intArtCnt += 1

                                End If

                            End If
                        Next

                        ir += 1
                    Loop
                End With

                With flexArticoli
                    Dim CodArticoloFlex As String
                    Dim is_cancellare As Boolean

                    ir = 0
                    Do While ir <= .RowCount - 1

                        CodArticoloFlex = Trim(.TextMatrix(ir, 0))
                        is_cancellare = False

                        If CodArticoloFlex <> "" Then

                            ' Linear scan of the collected codes, up to the first marker.
                            For iArt As Integer = 0 To UBound(aArrayArticoliSel)
                                If aArrayArticoliSel(iArt) = Chr(161) Then
                                    Exit For
                                End If
                                If aArrayArticoliSel(iArt) = CodArticoloFlex Then
                                    ' is_cancellare set to True means the row is kept; it stays
                                    ' False for codes not collected and for rows with an empty
                                    ' code.
                                    is_cancellare = True
                                    Exit For
                                End If
                            Next

                        End If

                        ' Same index rule as the flexConti pass: the index advances only when the
                        ' row stays.
                        If Not is_cancellare Then
                            .RemoveItem(ir)
                        Else
                            ir += 1
                        End If

                    Loop

                End With

            End If

        Catch ex As Exception
            ' The stage number becomes the title of the box, which is the only indication of which
            ' part failed.
            MsgBox(ex.Message, vbExclamation, nPosizione.ToString)
            Return False
        End Try

        ' The result is False when an exception was caught, and True otherwise.
        Return True

    End Function

End Class
End Namespace
