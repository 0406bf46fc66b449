' Checks the declarant details typed on the form, then every marked party row in the selected
' grids, before a fiscal data flow is sent, and lists any problems in a control dialog. The header
' checks run first. They end the method with 99 when a required value is missing or the user
' chooses to abort; a plain warning lets it go on. Each party is then looked up by code in the
' cursor BatchRunner.ThirdCursor2, and its stored name and address are checked. Provinces are
' matched against flexProv, which is loaded from a file at the start. The dialog appears only when
' at least one problem was counted in ClientiPX.
Imports AmountTools
Imports CsvSupport
Imports Data
Imports MessageLists
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace App.Forms.FiscalRepresentative
Partial Class ContributorForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns 99 when a header check stops the submission and MException, which stays 0, when all
    ''' checks run to the end. Problems found in the grid rows are shown to the user but do not
    ''' change the return value.
    ''' </summary>
    Private Function ValidateAndSubmit() As Integer
        ' Empties flexProv before the file is loaded into it, so that later province lookups see
        ' only rows from this load.
        flexProv.FixedCols = 0
        flexProv.FixedRows = 0
        flexProv.RowCount = 0
        flexProv.Clear()
        Dim MException As Integer
        Dim ProvinciaRif As String
        Dim CodFiscalGG As String
        Dim PaeseFor As String
        Dim TipoSoggetto As String
        Dim Cap As String
        Dim Provincia As String
        Dim Indirizzo As String
        Dim Civico As String
        Dim Citta As String
        Dim CodFiscale As String
        Dim ComNoteEsito As String
        Dim Esito_Controllo As String
        Dim iPos As Integer
        Dim MessErrorNV As String
        Dim RagSoc As String
        Dim rigaFor As Integer
        Dim Mystring As String
        Dim codSoggCC As String
        Dim RispKY As Short
        Dim ComNoteEsitoCFContr As String
        Dim chIesima As String
        Dim i As Integer
        Dim lunCodEsito As Integer
        Dim CodEsito As String
        ' Builds the file name from the client code, the client region, the default page label and
        ' a fixed table string, so each client and page reads its own file.
        Dim NomeFileProv As String = AppState.ClientCode & AppState.ClientRegion & AppState.DefaultPageLabel & StringTable.GetString2(389498)
        Dim daModif As Boolean
        Dim FrmdiControllo1 As frmControlloPreWrite1
        Dim ClientiPX As Integer
        Dim giaScritto As Boolean

        ' Loads the semicolon-separated file into flexProv. Column 4 of that grid is where every
        ' later province lookup searches.
        ExcelExport.LoadFileIntoGrid(NomeFileProv, flexProv, True, ";"c)
        ' RowCount - 1 < 10 holds for 10 rows or fewer. This only warns, and the checks continue
        ' even when the grid is empty.
        If (Me.flexProv.RowCount - 1) < 10 Then MsgBox("Popolare la pagina Fornitori !", vbExclamation, StringTable.GetString2(1720))

        ' The declarant fiscal code is trimmed and upper-cased once here. That lets the letter
        ' scan below test only for A to Z.
        CodEsito = UCase(Trim(txtCodFiscaleContrib.Text))
        ' Writes the normalized country code back into the text box, so the comparisons with "IT"
        ' below and at the VAT check see the upper-case value.
        txt_CodicePaeseContrib.Text = Trim(UCase(txt_CodicePaeseContrib.Text))
        ' An empty country code is the only country case that aborts. Any other non-IT value just
        ' warns and goes on, and the code checks in the next block are then skipped because the
        ' condition there needs "IT".
        If Trim(txt_CodicePaeseContrib.Text) = "" Then
            MsgBox("Specificare un codice Paese per il Cedente/Committente", MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return 99
        ElseIf Trim(txt_CodicePaeseContrib.Text) <> "IT" Then
            MsgBox("Specificare il codice Paese italiano per il Cedente/Committente", MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If
        If ((UCase(txt_CodicePaeseContrib.Text) = "IT" Or (Trim(txt_CodicePaeseContrib.Text) = "")) And CodEsito <> "") Then
            ' Only warns when the code passes AppHelpers.IsFormattedCode but no fiscal code was
            ' given for the responsible person.
            If AppHelpers.IsFormattedCode(CodEsito) AndAlso Trim(txtCodFiscaleSoggCom.Text) = "" Then MsgBox("Specificare il Codice fiscale del Soggetto in carica per trasmettere il flusso", vbCritical, StringTable.GetString2(1720))
            lunCodEsito = Len(CodEsito)
            daModif = False
            ' Looks for any character with ASCII code 65 to 90. Because CodEsito is already upper
            ' case, any letter sets daModif. An all-digit code leaves it False and takes the Else
            ' branch.
            For i = 1 To lunCodEsito
                chIesima = Mid(CodEsito, i, 1)
                If Asc(chIesima) >= 65 And Asc(chIesima) <= 90 Then
                    daModif = True
                    Exit For
                End If
            Next

            If daModif = True Then
                ' A non-empty result from AppHelpers.CheckFiscalCode is treated as an error text
                ' and shown together with the code.
                ComNoteEsitoCFContr = AppHelpers.CheckFiscalCode(CodEsito)
                If ComNoteEsitoCFContr <> "" Then
                    ' DefaultButton2 makes Cancel the default, so pressing Enter aborts with 99.
                    ' Choosing OK accepts the code as it is.
                    RispKY = MsgBox(ComNoteEsitoCFContr & StringTable.GetString2(1866) & CodEsito, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                    If RispKY = MsgBoxResult.Cancel Then Return 99
                End If
            Else
                ' A code with no letters is only questioned for these three period values. For any
                ' other period it passes without a message.
                If _selectedPeriod = StringTable.GetString2(44972) Or _selectedPeriod = StringTable.GetString2(45954) Or _selectedPeriod = StringTable.GetString2(45960) Then
                    RispKY = MsgBox("Il codice Fiscale risulta non valido '" & CodEsito & "' " & vbCrLf & vbCrLf & "Prevederne la sostituzione prima di confermare l'invio del flusso", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                    If RispKY = MsgBoxResult.Cancel Then Return 99
                End If
            End If


        End If
        ' The VAT code check below is skipped only when the period equals table entry 45960 and no
        ' VAT code was typed.
        codSoggCC = Trim(txtPartitaIVAContrib.Text)
        If (UCase(txt_CodicePaeseContrib.Text) = "IT" Or Trim(txt_CodicePaeseContrib.Text) = "") Then
            If _selectedPeriod <> StringTable.GetString2(45960) Or codSoggCC <> "" Then
                Mystring = ""
                If codSoggCC = "" Then
                    Mystring = "Specificare il Codice Identificativo Fiscale Cedente/Committente per il flusso."
                Else
                    ' A non-zero result from AppHelpers.ControllaPIVACF with "IT" counts as
                    ' invalid. The user may still choose OK and go on.
                    If AppHelpers.ControllaPIVACF(codSoggCC, "IT") <> 0 Then
                        Mystring = "Specificare un Codice Identificativo Fiscale Cedente/Committente italiano."
                    End If
                End If
                If Mystring <> "" Then
                    RispKY = MsgBox(Mystring & StringTable.GetString2(1866) & codSoggCC, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
                    If RispKY = MsgBoxResult.Cancel Then Return 99
                End If
            End If
        End If

        MException = 0
        ' Val reads the leading number of the year text, so an empty or non-numeric year gives 0
        ' and is rejected like "2015". A year of 2016 or later passes.
        If Val(txtAnnoRiferimento.Text) < 2016 Then
            MsgBox("IL FLUSSO è stato introdotto per le fatture emesse o ricevute a partire dal 1/1/2017 e relativi al periodo Fiscale richiesto !!", vbCritical, StringTable.GetString2(1720))
            Return 99
        End If
        ' In annulment mode an Id must be given, because that mode refers to an existing
        ' transmission.
        If _annulmentMode Then
            If Trim(txtIdFile.Text) = "" Then
                MsgBox("Specificare l'Id del Devizio per il flusso.", vbCritical, StringTable.GetString2(1720))
                Return 99
            End If
        End If
        ' Any code shorter than 11 characters after trimming is treated like a missing one. Here
        ' Yes aborts with 99 and No goes on, which is the opposite of the OkCancel prompts above.
        If Trim(txtCodFiscaleContrib.Text) = "" Or Len(Trim(txtCodFiscaleContrib.Text)) < 11 Then
            If MsgBox("Il Codice fiscale del Cedente/Committente dichiarante risulta *OMESSO* o ERRATO." & vbCrLf & vbCrLf & "Annullare la trasmissione del flusso ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, StringTable.GetString2(2244)) = vbYes Then
                Return 99
            End If
        End If
        If Trim(txtPartitaIVAContrib.Text) = "" Or Len(Trim(txtPartitaIVAContrib.Text)) < 11 Then
            If MsgBox("Il codice IVA del Cedente/Committente dichiarante risulta *OMESSO* o ERRATO." & vbCrLf & vbCrLf & "Annullare la trasmissione del flusso ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, StringTable.GetString2(2244)) = vbYes Then
                Return 99
            End If
        End If
        ' Which name fields are needed depends on the period value. This check only warns and
        ' never aborts.
        If _selectedPeriod = StringTable.GetString2(44972) Or _selectedPeriod = StringTable.GetString2(45960) Then        'FISICA
            If Trim(txtNomeContrib.Text) = "" Then MsgBox("Il soggetto Cedente/Committente dichiarante risulta ESSERE 'PERSONA NON FISICA'.  Seguire la procedura Soggetti con Nome/Cognome del singolo fisico.  Occorre selezionare la persona fisica anche il fornitore fisico contabile corrispondente", vbExclamation, StringTable.GetString2(53912))
            If Trim(txtCognomeContrib.Text) = "" Then MsgBox("Il soggetto Cedente/Committente dichiarante risulta ESSERE 'PERSONA NON FISICA'.  Seguire la procedura Soggetti con Nome/Cognome del singolo fisico.  Occorre selezionare la persona fisica anche il fornitore fisico contabile corrispondente", vbExclamation, StringTable.GetString2(53912))
        Else                                                                'GIURIDICA
            If Trim(txtDenominazioneContrib.Text) = "" Then MsgBox("Il soggetto Cedente/Committente dichiarante risulta ESSERE 'PERSONA FISICA'.  Seguire la procedura Soggetti con solo Denominazione del SOGGETTO.  Occorre selezionare la persona fisica anche il fornitore fisico contabile corrispondente", vbExclamation, StringTable.GetString2(53912))
        End If
        If Trim(txtCodFiscaleSoggCom.Text) <> "" Then
            ' Val returns 0 for text that is not a number, so a role code such as "A" is rejected
            ' just like an empty one.
            If Trim(txtCodCaricaSoggCom.Text) = "" Or Val(txtCodCaricaSoggCom.Text) = 0 Then
                MsgBox("E' richiesta la specifica per l' obbligatorietà del Codice carica del Cedente/Committente dichiarante risulta  *OMESSO* o non definito.", vbCritical, StringTable.GetString2(1720))
                Return 99
            End If
        End If

        ' A new control dialog is made for each call. Its grid collects one row per problem
        ' through AddGridRow.
        FrmdiControllo1 = New frmControlloPreWrite1
        With FrmdiControllo1.FlexGrid
            .Clear()
            .RowCount = 0
            ' Column 0 holds a Boolean tick box 50 wide and column 1 the message text.
            ' ExtendLastCol lets the text column fill the rest of the width.
            .Cols = 2
            .ColWidth(0) = 50 : .ColWidth(1) = 1300
            .ColDataType(0) = GetType(Boolean)
            .ExtendLastCol = True
            .Font = New Drawing.Font(StringTable.GetString2(76988), 8)
            FrmdiControllo1.Text = "Sono stati trovati errori di Sintassi !!"
        End With
        ' ClientiPX counts every problem row added to the dialog. It decides at the end whether
        ' the dialog is shown.
        ClientiPX = 0
        ' Runs the page batch before the row loops. Those loops select and seek in
        ' BatchRunner.ThirdCursor2.
        BatchRunner.RunOrderedPageBatch("", True)

        ' The Finally block closes every Apollo cursor even when a grid loop throws. The code
        ' after End Try then still decides on the dialog.
        Try
        giaScritto = False

        ' For the DTE option, every row of FlexSource is checked. The columns used are 4 for the
        ' party code, 6 for the VAT code, 7 for the fiscal code, 17 and 20 for country values, and
        ' 27 for the code without country.
        If OptionDTE.Checked Then
            With Me.FlexSource
                For rigaFor = 0 To (.RowCount - 1)
                    Dim xCodPaeseSoggContrib = Trim(.TextMatrix(rigaFor, 12))
                    Dim xCodFiscalePassive = Trim(.TextMatrix(rigaFor, 26))
                    Dim xCodFiscaleAssociato = Trim(.TextMatrix(rigaFor, 7))
                    Dim xCodIvaAssociato = Trim(.TextMatrix(rigaFor, 6))
                    Dim xCodSottoConto = Trim(.TextMatrix(rigaFor, 5))
                    Dim codClie = .TextMatrix(rigaFor, 1)    ' codCliente_0
                    Dim RagSocCli = .TextMatrix(rigaFor, 2) '   ragSoc/denom
                    Dim nomeCC = .TextMatrix(rigaFor, 3)
                    Dim indirizzoCC = .TextMatrix(rigaFor, 8)
                    Dim CapCC = Trim(.TextMatrix(rigaFor, 9))
                    Dim CittadinanzaCC = Trim(.TextMatrix(rigaFor, 16))
                    Dim CodFiscalCC = Trim(.TextMatrix(rigaFor, 4))
                    Dim codPaeseCC = Trim(.TextMatrix(rigaFor, 17))
                    Dim codPaeseCFscCC = Trim(.TextMatrix(rigaFor, 18))
                    Dim codiceCC = Trim(.TextMatrix(rigaFor, 20))
                    Dim CodFiscSenzaPaese = Trim(.TextMatrix(rigaFor, 27))
                    Dim SWDTESiDTR = Trim(.TextMatrix(rigaFor, 0))  ' tipo movimento 
                    ' Only rows whose type column 0 equals table entry 8578 are checked. All other
                    ' rows are skipped entirely.
                    If SWDTESiDTR = StringTable.GetString2(8578) Then
                        ' iPos is negative when column 1 of the dialog grid has no row for this
                        ' party code. Only then do the detailed checks below run.
                        iPos = FrmdiControllo1.FlexGrid.FindRow(CodFiscalCC, -1, 1, True, False)
                        ' A missing country in column 17 is reported even when the party's
                        ' detailed checks are skipped.
                        If codPaeseCC = "" Then
                            ClientiPX = ClientiPX + 1
                            MessErrorNV = StringTable.GetString2(391410) & codClie & StringTable.GetString2(59918) & CodFiscalCC & StringTable.GetString2(59918) & Mid(xCodSottoConto & Space(30), 1, 30) & StringTable.GetString2(391432)
                            FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                        End If
                        If iPos < 0 Then
                            Mystring = ""
                            Esito_Controllo = ""
                            If codiceCC <> "" And Not Len(codiceCC) = 2 Then Esito_Controllo = StringTable.GetString2(391486) & codiceCC & StringTable.GetString2(391522)
                            If xCodFiscaleAssociato = "" And xCodIvaAssociato = "" Then
                                Esito_Controllo = StringTable.GetString2(391556)
                            Else
                                If codiceCC = "IT" Or codiceCC = "" Then
                                    If Trim(xCodFiscaleAssociato) = "" Then
                                        Esito_Controllo = StringTable.GetString2(391636)
                                    Else
                                        ' The text returned by CheckCodeFormat, comparing the
                                        ' fiscal code with the code without country, becomes the
                                        ' row message.
                                        Esito_Controllo = CheckCodeFormat(xCodFiscaleAssociato, CodFiscSenzaPaese)
                                    End If
                                    ' In VB, And binds tighter than Or. The test therefore reads:
                                    ' (first character matches entry 336 and the code is neither
                                    ' entry 391684 nor 391692) or a VAT code exists.
                                    If Mid(CodFiscSenzaPaese, 1, 1) = StringTable.GetString2(336) And CodFiscSenzaPaese <> StringTable.GetString2(391684) And CodFiscSenzaPaese <> StringTable.GetString2(391692) Or xCodIvaAssociato <> "" Then
                                        If xCodIvaAssociato = "" Then
                                            Mystring = StringTable.GetString2(391700)
                                        Else
                                            ' The VAT code is checked only in this domestic
                                            ' branch. An empty VAT code gets its own message
                                            ' instead.
                                            If AppHelpers.ControllaPIVACF(xCodIvaAssociato, "IT") <> 0 Then Mystring = StringTable.GetString2(391740)
                                        End If
                                    End If
                                Else
                                    If Trim(xCodFiscaleAssociato) <> "" And xCodIvaAssociato = "" Then Esito_Controllo = StringTable.GetString2(391780)
                                End If
                            End If
                            ComNoteEsito = ""
                            CodFiscale = CodFiscalCC
                            ' Every party is sought in BatchRunner.ThirdCursor2, whichever grid
                            ' it came from.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            ' A failed seek only shows a warning. The field reads below still run,
                            ' and their values are checked like any other.
                            If Apollo.ApolloAPI.sx_Seek(CodFiscale) = 0 Then MsgBox(StringTable.GetString2(207642) & CodFiscale, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            ' The second argument of NormalizeText differs per field: 60 for city
                            ' and address, 8 for street number, 2 for province, 5 for postal code,
                            ' and -1 for name and country.
                            RagSoc = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)), -1)
                            Citta = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)), 60)
                            Civico = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)), 8)
                            Indirizzo = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)), 60)
                            Provincia = UCase(NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)), 2))
                            Cap = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)), 5)
                            TipoSoggetto = UCase(Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))))
                            PaeseFor = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)), -1)
                            CodFiscalGG = CodFiscSenzaPaese
                            ' ControllaDenominazione compares the code without country with the
                            ' stored name and subject type. Its text opens the list of address
                            ' notes.
                            ComNoteEsito &= ControllaDenominazione(CodFiscalGG, RagSoc, TipoSoggetto)
                            ' For a country other than "IT" the province and postal code are
                            ' cleared, so neither is checked.
                            If PaeseFor <> "IT" Then
                                Provincia = ""
                                Cap = ""
                            Else
                                ' A province is flagged when it is not exactly 2 characters long
                                ' or when AppHelpers.IsFormattedCode accepts it. Only this
                                ' FlexSource loop uses the second test.
                                If Not Len(Provincia) = 2 Or AppHelpers.IsFormattedCode(Provincia) Then
                                    ComNoteEsito &= StringTable.GetString2(391826)
                                Else
                                    ProvinciaRif = flexProv.TextMatrix(66, 4)
                                    ' The province must match a cell in column 4 of flexProv. When
                                    ' it does not, the note includes the province itself.
                                    If flexProv.FindRow(Provincia, -1, 4, False, True) < 0 Then ComNoteEsito = ComNoteEsito & StringTable.GetString2(391882) & Provincia & StringTable.GetString2(391912)
                                End If
                                ' Not binds tighter than And, so an empty postal code passes while
                                ' "2010" or any other length other than 5 is flagged.
                                If Not Len(Cap) = 5 And Cap <> "" Then ComNoteEsito &= StringTable.GetString2(391948)
                            End If
                            ' With chkDatoAssente ticked, a short or empty address and city are
                            ' both accepted.
                            If Len(Indirizzo) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(391992)
                            If Len(Citta) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(392042)
                            ' All address notes for one party are joined into a single dialog row,
                            ' and that row counts once in ClientiPX.
                            If ComNoteEsito <> "" Then
                                ClientiPX = ClientiPX + 1
                                MessErrorNV = StringTable.GetString2(392098) & CodFiscalCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392108) & ComNoteEsito
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                            ' Used only in the code-check message below to append the running
                            ' ClientiPX count, formatted with table entry 392180. The other three
                            ' loops leave this counter out of their messages.
                            Dim cod As New DateFormatter
                            If Esito_Controllo <> "" Or Mystring <> "" Then
                                ClientiPX = ClientiPX + 1
                                ' Name, fiscal code and VAT code are padded or cut to 30, 16 and
                                ' 11 characters so the parts line up in the dialog.
                                MessErrorNV = StringTable.GetString2(392098) & CodFiscalCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392122) & Mid(xCodFiscaleAssociato & Space(16), 1, 16) & StringTable.GetString2(392154) & Mid(xCodIvaAssociato & Space(11), 1, 11) & Esito_Controllo & Mystring & StringTable.GetString2(45662) & cod.Format(ClientiPX, StringTable.GetString2(392180))
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                        End If
                    End If
                Next
            End With
        End If
        giaScritto = False
        ' For the DTR option, FlexPassive is read with the same column layout as FlexSource, but
        ' the code rules differ as noted below.
        If OptionDTR.Checked Then
            With Me.FlexPassive
                For rigaFor = 0 To (.RowCount - 1)
                    Dim xCodFiscaleAssociato = Trim(.TextMatrix(rigaFor, 7))
                    Dim xCodIvaAssociato = Trim(.TextMatrix(rigaFor, 6))
                    Dim xCodSottoConto = Trim(.TextMatrix(rigaFor, 5))
                    Dim codClie = .TextMatrix(rigaFor, 1)    ' codCliente_0
                    Dim RagSocCli = .TextMatrix(rigaFor, 2) '   ragSoc/denom
                    Dim nomeCC = .TextMatrix(rigaFor, 3)
                    Dim indirizzoCC = .TextMatrix(rigaFor, 8)
                    Dim CapCC = Trim(.TextMatrix(rigaFor, 9))
                    Dim CittadinanzaCC = Trim(.TextMatrix(rigaFor, 16))
                    Dim CodFiscalCC = Trim(.TextMatrix(rigaFor, 4))
                    Dim codPaeseCC = Trim(.TextMatrix(rigaFor, 17))
                    Dim codPaeseCFscCC = Trim(.TextMatrix(rigaFor, 18))
                    Dim codiceCC = Trim(.TextMatrix(rigaFor, 20))
                    Dim CodFiscSenzaPaese = Trim(.TextMatrix(rigaFor, 27))
                    Dim SWDTESiDTR = Trim(.TextMatrix(rigaFor, 0))  ' tipo movimento 
                    If SWDTESiDTR = StringTable.GetString2(8578) Then
                        iPos = FrmdiControllo1.FlexGrid.FindRow(CodFiscalCC, -1, 1, True, False)
                        If codPaeseCC = "" Then
                            ClientiPX = ClientiPX + 1
                            MessErrorNV = StringTable.GetString2(391410) & codClie & StringTable.GetString2(59918) & CodFiscalCC & StringTable.GetString2(59918) & Mid(xCodSottoConto & Space(30), 1, 30) & StringTable.GetString2(391432)
                            FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                        End If
                        If iPos < 0 Then
                            Mystring = ""
                            Esito_Controllo = ""
                            If xCodFiscaleAssociato = "" And xCodIvaAssociato = "" Then
                                ' When both codes are missing, the row is flagged only if its
                                ' country code is "IT" or empty. A foreign party with no codes
                                ' passes.
                                If codiceCC = "IT" Or Trim(codiceCC) = "" Then Esito_Controllo = StringTable.GetString2(391556)
                            Else
                                If codiceCC = "IT" Or codiceCC = "" Then
                                    ' Unlike the FlexSource loop, an empty fiscal code for a
                                    ' domestic party adds no message here.
                                    If Trim(xCodFiscaleAssociato) = "" Then
                                    Else
                                        Esito_Controllo = CheckCodeFormat(xCodFiscaleAssociato, CodFiscSenzaPaese)
                                    End If
                                Else
                                    If Trim(xCodFiscaleAssociato) <> "" And xCodIvaAssociato = "" Then Esito_Controllo = StringTable.GetString2(391780)
                                End If
                                ' This test sits outside the country branch. As a result, any row
                                ' that reaches it with an empty VAT code gets message 391700,
                                ' either here or at the Else branch below, whatever its country.
                                If Mid(CodFiscSenzaPaese, 1, 1) = StringTable.GetString2(336) Or xCodIvaAssociato <> "" Then
                                    If xCodIvaAssociato = "" Then
                                        Mystring = StringTable.GetString2(391700)
                                    Else
                                        ' The VAT format is checked only for domestic or empty
                                        ' country codes. A foreign VAT code is accepted as it is.
                                        If codiceCC = "IT" Or codiceCC = "" Then
                                            If AppHelpers.ControllaPIVACF(xCodIvaAssociato, "IT") <> 0 Then Mystring = StringTable.GetString2(391740)
                                        End If
                                    End If
                                Else
                                    If xCodIvaAssociato = "" Then Mystring = StringTable.GetString2(391700)
                                End If
                            End If
                            ComNoteEsito = ""
                            CodFiscale = CodFiscalCC
                            Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            If Apollo.ApolloAPI.sx_Seek(CodFiscale) = 0 Then MsgBox(StringTable.GetString2(207642) & CodFiscale, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            RagSoc = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)), -1)
                            Citta = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)), 60)
                            Civico = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)), 8)
                            Indirizzo = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)), 60)
                            Provincia = UCase(NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)), 2))
                            Cap = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)), 5)
                            TipoSoggetto = UCase(Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))))
                            PaeseFor = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)), -1)
                            CodFiscalGG = CodFiscSenzaPaese
                            ComNoteEsito &= ControllaDenominazione(CodFiscalGG, RagSoc, TipoSoggetto)
                            If PaeseFor <> "IT" Then
                                Provincia = ""
                                Cap = ""
                            Else
                                ' In this loop a province is checked only for its length, followed
                                ' by the flexProv lookup.
                                If Not Len(Provincia) = 2 Then
                                    ComNoteEsito &= StringTable.GetString2(391826)
                                Else
                                    If flexProv.FindRow(Provincia, -1, 4, False, True) < 0 Then ComNoteEsito = ComNoteEsito & StringTable.GetString2(391882) & Provincia & StringTable.GetString2(391912)
                                End If
                                If Not Len(Cap) = 5 And Cap <> "" Then ComNoteEsito &= StringTable.GetString2(391948)
                            End If
                            If Len(Indirizzo) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(391992)
                            If Len(Citta) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(392042)
                            If ComNoteEsito <> "" Then
                                ClientiPX = ClientiPX + 1
                                MessErrorNV = StringTable.GetString2(392098) & CodFiscalCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392108) & ComNoteEsito
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                            If Esito_Controllo <> "" Or Mystring <> "" Then
                                ClientiPX = ClientiPX + 1
                                MessErrorNV = StringTable.GetString2(392098) & CodFiscalCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392122) & Mid(xCodFiscaleAssociato & Space(16), 1, 16) & StringTable.GetString2(392154) & Mid(xCodIvaAssociato & Space(11), 1, 11) & Esito_Controllo & Mystring
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                        End If
                    End If
                Next
            End With

        End If
        ' For DTE, FlexVariazioni is checked too. Here the party code is in column 4, the country
        ' in 24 and the code without country in 32, so column meanings differ from the loops
        ' above.
        If OptionDTE.Checked Then
            With FlexVariazioni
                ' The loop runs only when the grid has at least one row.
                If Not (.RowCount - 1) < 0 Then
                    For rigaFor = 0 To (.RowCount - 1)
                        Dim xSWDTESiDTR As String = Trim(.TextMatrix(rigaFor, 0))  ' tipo movimento 
                        Dim codiceCC = Trim(.TextMatrix(rigaFor, 4))
                        Dim xCodFiscalePassive = Trim(.TextMatrix(rigaFor, 5))
                        Dim xCodFiscaleAssociato = Trim(.TextMatrix(rigaFor, 7))
                        Dim xCodIvaAssociato = Trim(.TextMatrix(rigaFor, 6))
                        Dim AliqIva = Trim(.TextMatrix(rigaFor, 17))
                        Dim xImpoImposta = Trim(.TextMatrix(rigaFor, 19))
                        Dim xImporTotaFinale = Trim(.TextMatrix(rigaFor, 20))
                        Dim CodSottoStringa = Trim(.TextMatrix(rigaFor, 32))
                        Dim xCodDocum = Trim(.TextMatrix(rigaFor, 24))
                        Dim codClie = .TextMatrix(rigaFor, 1)    ' codCliente_0
                        Dim xRagSocCli = Trim(.TextMatrix(rigaFor, 22)) '   ragSoc/denom
                        ' Takes up to 10 characters starting at position 4 of column 5. A value of
                        ' 3 characters or fewer, such as "ABC", gives "" and is reported as
                        ' missing.
                        Dim ImpostaRed = Trim(Mid(xCodFiscalePassive, 4, 10))
                        If xSWDTESiDTR = StringTable.GetString2(8578) Then
                            ' In this loop the dialog search and the cursor seek both use column
                            ' 4, not column 4 of the earlier grids' layout.
                            iPos = FrmdiControllo1.FlexGrid.FindRow(codiceCC, -1, 1, True, False)
                            If ImpostaRed = "" Then
                                ClientiPX = ClientiPX + 1
                                MessErrorNV = StringTable.GetString2(391410) & codClie & StringTable.GetString2(59918) & codiceCC & StringTable.GetString2(59918) & Mid(xCodFiscalePassive & Space(30), 1, 30) & StringTable.GetString2(391432)
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                            If iPos < 0 Then
                                Mystring = ""
                                Esito_Controllo = ""
                                If xCodFiscaleAssociato = "" And xCodIvaAssociato = "" Then
                                    Esito_Controllo = StringTable.GetString2(391556)
                                Else
                                    ' The country decision here uses column 24 (xCodDocum), while
                                    ' the FlexSource loop uses codiceCC.
                                    If xCodDocum = "IT" Or xCodDocum = "" Then
                                        If Trim(xCodFiscaleAssociato) = "" Then
                                            Esito_Controllo = StringTable.GetString2(391636)
                                        Else
                                            Esito_Controllo = CheckCodeFormat(xCodFiscaleAssociato, CodSottoStringa)
                                        End If
                                        If Mid(CodSottoStringa, 1, 1) = StringTable.GetString2(336) Or xCodIvaAssociato <> "" Then
                                            If xCodIvaAssociato = "" Then
                                                Mystring = StringTable.GetString2(391700)
                                            Else
                                                If AppHelpers.ControllaPIVACF(xCodIvaAssociato, "IT") <> 0 Then Mystring = StringTable.GetString2(391740)
                                            End If
                                        End If
                                    Else
                                        If Trim(xCodFiscaleAssociato) <> "" And xCodIvaAssociato = "" Then Esito_Controllo = StringTable.GetString2(391780)
                                    End If
                                End If
                                ComNoteEsito = ""
                                CodFiscale = codiceCC
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                If Apollo.ApolloAPI.sx_Seek(CodFiscale) = 0 Then MsgBox(StringTable.GetString2(207642) & CodFiscale, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                RagSoc = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)), -1)
                                Citta = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)), 60)
                                Civico = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)), 8)
                                Indirizzo = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)), 60)
                                Provincia = UCase(NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)), 2))
                                Cap = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)), 5)
                                TipoSoggetto = UCase(Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))))
                                PaeseFor = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)), -1)
                                CodFiscalGG = CodSottoStringa
                                ComNoteEsito &= ControllaDenominazione(CodFiscalGG, RagSoc, TipoSoggetto)
                                If PaeseFor <> "IT" Then
                                    Provincia = ""
                                    Cap = ""
                                Else
                                    If Not Len(Provincia) = 2 Then
                                        ComNoteEsito &= StringTable.GetString2(391826)
                                    Else
                                        If flexProv.FindRow(Provincia, -1, 4, False, True) < 0 Then ComNoteEsito = ComNoteEsito & StringTable.GetString2(391882) & Provincia & StringTable.GetString2(391912)
                                    End If
                                    If Not Len(Cap) = 5 And Cap <> "" Then ComNoteEsito &= StringTable.GetString2(391948)
                                End If
                                If Len(Indirizzo) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(391992)
                                If Len(Citta) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(392042)
                                If ComNoteEsito <> "" Then
                                    ClientiPX = ClientiPX + 1
                                    MessErrorNV = StringTable.GetString2(392098) & codiceCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392108) & ComNoteEsito
                                    FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                                End If
                                If Esito_Controllo <> "" Or Mystring <> "" Then
                                    ClientiPX = ClientiPX + 1
                                    MessErrorNV = StringTable.GetString2(392098) & codiceCC & StringTable.GetString2(59918) & Mid(RagSoc & Space(30), 1, 30) & StringTable.GetString2(392122) & Mid(xCodFiscaleAssociato & Space(16), 1, 16) & StringTable.GetString2(392154) & Mid(xCodIvaAssociato & Space(11), 1, 11) & Esito_Controllo & Mystring
                                    FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                                End If
                            End If
                        End If
                    Next
                End If
            End With
        End If
        ' For DTR, Flex_NV_Passive is checked with the FlexVariazioni column layout and the
        ' FlexPassive rules for missing codes.
        If OptionDTR.Checked Then
            With Flex_NV_Passive
                If Not (.RowCount - 1) < 0 Then
                    For rigaFor = 0 To (.RowCount - 1)
                        Dim xSWDTESiDTR As String = Trim(.TextMatrix(rigaFor, 0))  ' tipo movimento 
                        Dim codiceCC = Trim(.TextMatrix(rigaFor, 4))
                        Dim xCodFiscalePassive = Trim(.TextMatrix(rigaFor, 5))
                        Dim xCodFiscaleAssociato = Trim(.TextMatrix(rigaFor, 7))
                        Dim xCodIvaAssociato = Trim(.TextMatrix(rigaFor, 6))
                        Dim AliqIva = Trim(.TextMatrix(rigaFor, 17))
                        Dim xImpoImposta = Trim(.TextMatrix(rigaFor, 19))
                        Dim xImporTotaFinale = Trim(.TextMatrix(rigaFor, 20))
                        Dim CodSottoStringa = Trim(.TextMatrix(rigaFor, 32))
                        Dim xCodDocum = Trim(.TextMatrix(rigaFor, 24))
                        Dim codClie = .TextMatrix(rigaFor, 1)    ' codCliente_0
                        Dim xRagSocCli = Trim(.TextMatrix(rigaFor, 22)) '   ragSoc/denom
                        Dim ImpostaRed = Trim(Mid(xCodFiscalePassive, 4, 10))
                        If xSWDTESiDTR = StringTable.GetString2(8578) Then
                            iPos = FrmdiControllo1.FlexGrid.FindRow(codiceCC, -1, 1, True, False)
                            If ImpostaRed = "" Then
                                ClientiPX = ClientiPX + 1
                                MessErrorNV = StringTable.GetString2(391410) & codClie & StringTable.GetString2(59918) & codiceCC & StringTable.GetString2(59918) & Mid(xCodFiscalePassive & Space(30), 1, 30) & StringTable.GetString2(391432)
                                FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                            End If
                            If iPos < 0 Then
                                Mystring = ""
                                Esito_Controllo = ""
                                If xCodFiscaleAssociato = "" And xCodIvaAssociato = "" Then
                                    ' As in the FlexPassive loop, a row with neither code is
                                    ' flagged only for a domestic or empty country.
                                    If xCodDocum = "IT" Or Trim(xCodDocum) = "" Then Esito_Controllo = StringTable.GetString2(391556)
                                Else
                                    If xCodDocum = "IT" Or xCodDocum = "" Then
                                        ' An empty fiscal code adds no message here, and
                                        ' CheckCodeFormat runs only when a code is present.
                                        If Trim(xCodFiscaleAssociato) <> "" Then
                                            Esito_Controllo = CheckCodeFormat(xCodFiscaleAssociato, CodSottoStringa)
                                        Else
                                        End If
                                        If Mid(CodSottoStringa, 1, 1) = StringTable.GetString2(336) Or xCodIvaAssociato <> "" Then
                                            If xCodIvaAssociato = "" Then
                                                Mystring = StringTable.GetString2(391700)
                                            Else
                                                If AppHelpers.ControllaPIVACF(xCodIvaAssociato, "IT") <> 0 Then Mystring = StringTable.GetString2(391740)
                                            End If
                                        End If
                                    Else
                                        If Trim(xCodFiscaleAssociato) <> "" And xCodIvaAssociato = "" Then Esito_Controllo = StringTable.GetString2(391780)
                                    End If
                                End If
                                ComNoteEsito = ""
                                CodFiscale = codiceCC
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                If Apollo.ApolloAPI.sx_Seek(CodFiscale) = 0 Then MsgBox(StringTable.GetString2(207642) & CodFiscale, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                RagSoc = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)), -1)
                                Citta = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608)), 60)
                                Civico = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)), 8)
                                Indirizzo = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624)), 60)
                                Provincia = UCase(NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31632)), 2))
                                Cap = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31616)), 5)
                                TipoSoggetto = UCase(Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))))
                                PaeseFor = NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)), -1)
                                CodFiscalGG = CodSottoStringa
                                ComNoteEsito &= ControllaDenominazione(CodFiscalGG, RagSoc, TipoSoggetto)
                                If PaeseFor <> "IT" Then
                                    Provincia = ""
                                    Cap = ""
                                Else
                                    If Not Len(Provincia) = 2 Then
                                        ComNoteEsito &= StringTable.GetString2(391826)
                                    Else
                                        If flexProv.FindRow(Provincia, -1, 4, False, True) < 0 Then ComNoteEsito = ComNoteEsito & StringTable.GetString2(391882) & Provincia & StringTable.GetString2(391912)
                                    End If
                                    If Not Len(Cap) = 5 And Cap <> "" Then ComNoteEsito &= StringTable.GetString2(391948)
                                End If
                                If Len(Indirizzo) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(391992)
                                If Len(Citta) < 2 And Not chkDatoAssente.CheckState = CheckState.Checked Then ComNoteEsito &= StringTable.GetString2(392042)
                                If ComNoteEsito <> "" Then
                                    ClientiPX = ClientiPX + 1
                                    ' This loop writes column 5, padded to 30, in place of the
                                    ' name read from the cursor.
                                    MessErrorNV = StringTable.GetString2(392098) & codiceCC & StringTable.GetString2(59918) & Mid(xCodFiscalePassive & Space(30), 1, 30) & StringTable.GetString2(392108) & ComNoteEsito
                                    FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                                End If
                                If Esito_Controllo <> "" Or Mystring <> "" Then
                                    ClientiPX = ClientiPX + 1
                                    MessErrorNV = StringTable.GetString2(392098) & codiceCC & StringTable.GetString2(59918) & Mid(xCodFiscalePassive & Space(30), 1, 30) & StringTable.GetString2(392122) & Mid(xCodFiscaleAssociato & Space(16), 1, 16) & StringTable.GetString2(392154) & Mid(xCodIvaAssociato & Space(11), 1, 11) & Esito_Controllo & Mystring
                                    FrmdiControllo1.AddGridRow(MessErrorNV, "", False)
                                End If
                            End If
                        End If
                    Next
                End If
            End With
        End If
        Finally
        ' Closes every Apollo cursor, including BatchRunner.ThirdCursor2, before the dialog is
        ' shown or the method returns.
        Apollo.ApolloAPI.sx_CloseAll()
        End Try

        ' The dialog opens modally only when at least one problem was counted, with the
        ' customer-group button shown. With no problems the user sees nothing.
        If ClientiPX > 0 Then
            FrmdiControllo1.cmdCreaGruppoClienti.Visible = True
            FrmdiControllo1.ShowDialog()
        End If
        ' The dialog is closed and disposed whether or not it was shown, because a new one is made
        ' on each call.
        FrmdiControllo1.Close()
        FrmdiControllo1.Dispose()

        ' MException is never changed after being set to 0, so 0 means the checks ran through and
        ' does not mean no problems were found.
        Return MException
    End Function

End Class


End Namespace
