' Imports a batch of electronic invoice files listed in the form's list box into the archive
' opened as "ARCHIVIO", after the operator confirms. It then links XML receipts to records already
' in that archive. Each listed file goes through ControllaFTXML and then through type, date,
' customer tax-code and duplicate checks, and most of these let the operator override with Yes. A
' file that passes is copied into a subfolder of AppState.PostalCode and written as a new NRODESK
' record, numbered on from the last NROESPDI. Entries containing ".XML" are set aside first and
' handled in a second pass keyed on the IDSDI order.
Imports System.IO
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports ElectronicInvoiceImport
Imports SessionState

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

#Region " Import Buste A4 "

    ''' <summary>
    ''' Returns True only when at least one file was imported. Declining the prompt, a
    ''' folder-creation error or a failed archive open all leave it False.
    ''' </summary>
    Private Function ImportFteXmlBatch() As Boolean
        ImportFteXmlBatch = False
        If MsgBoxOverrides.MsgBox("Confermi l'importazione dei documenti presenti nella directory Inviato ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
            Try
                ' The folders are created up front so the later copies into AppState.PostalCode
                ' have a root. Any IO error here ends the function before the archive is opened.
                If Not Directory.Exists(AppState.WarehouseCode) Then Directory.CreateDirectory(AppState.WarehouseCode)
                If Not Directory.Exists(AppState.ShipToAddress) Then Directory.CreateDirectory(AppState.ShipToAddress)
                If Not Directory.Exists(AppState.PostalCode) Then Directory.CreateDirectory(AppState.PostalCode)
            Catch ex As Exception
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "QuickMastro")
                Exit Function
            End Try

            ' A non-zero handle means the archive opened. Every sx_ call below works on its
            ' current order and current record.
            If BatchRunner.AcquirePrimaryHandle("ARCHIVIO") <> 0 Then
                Try
                Dim sDtDa As Date
                Dim sDtA As Date

                ' Both range bounds must be dd/MM/yyyy, e.g. "05/03/2024" gives 5 March 2024. Any
                ' other shape throws here; the archive is closed before the exception leaves.
                sDtDa = New Date(CInt(AppState.CurrencyCode.Substring(6, 4)), CInt(AppState.CurrencyCode.Substring(3, 2)), CInt(AppState.CurrencyCode.Substring(0, 2)))
                sDtA = New Date(CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2)))

                ' Running export number for new records. It stays "0" on an empty archive, so the
                ' first import is numbered "1".
                Dim LNExpFTE As String = "0"

                ' Site code taken from the radio buttons. If several are checked, the later test
                ' wins; with none checked it stays "0". It is written to SEDEPROD and also filters
                ' the fallback query in the second pass.
                Dim XCodSredeFiscale As String = "0"
                If RB_REG2.Checked = True Then XCodSredeFiscale = "2"
                If RB_REG3.Checked = True Then XCodSredeFiscale = "3"
                If RB_REG4.Checked = True Then XCodSredeFiscale = "4"

                Dim XDataMov As String = Now.Day.ToString("00") + "/" + Now.Month.ToString("00") + "/" + Now.Year.ToString("0000")
                Dim XOraMov As String = Now.Hour.ToString("00") + ":" + Now.Minute.ToString("00")

                ' Reading NROESPDI from the last record in the current order continues the
                ' numbering. An sx_Eof result of 0 means a record exists.
                sx_GoBottom()
                If sx_Eof() = 0 Then
                    LNExpFTE = sx_GetString("NROESPDI")
                End If

                Dim XElaborati As Int32 = 0
                Dim XBustePDF As Int32 = 0
                Dim n As Int32 = 0
                Dim XElenco As New List(Of String)

                ' Entries containing ".XML" (a case-sensitive match) are copied to XElenco and
                ' blanked in place rather than removed. This keeps the indexes stable, and the
                ' main loop passes over them as empty strings.
                For Cnt = 0 To ListBoxImportFTE.Items.Count - 1
                    Dim sItem = ListBoxImportFTE.Items(Cnt).ToString
                    If sItem.Contains(".XML") Then
                        XElenco.Add(sItem)
                        ListBoxImportFTE.Items(Cnt) = ""
                    End If
                Next

                ' n advances only when an entry is skipped, because an imported entry is removed
                ' and the next one shifts into slot n. With items A, B, C: importing A leaves n at
                ' 0, skipping B and C takes n to 2, and 2 equals the remaining count, so the loop
                ' ends.
                While 0 = 0
                    If ListBoxImportFTE.Items.Count = 0 Or ListBoxImportFTE.Items.Count <= n Then Exit While

                    Dim XFileOriginale As String = ListBoxImportFTE.Items(n)
                    ' Despite its name, FileScartato turns True only for a file that passed every
                    ' check and is to be imported.
                    Dim FileScartato As Boolean = False
                    Dim XNomeNewFile As String = ""
                    Dim strctControllo As New strctControlloXML
                    Dim xCreaPath As String = ""
                    Dim sDtDocumento As Date

                    If XFileOriginale <> "" Then
                        ' The file type, document date and number, and the customer and supplier
                        ' tax codes all come from this check. vTestaEsito turns True as soon as
                        ' any check rejects the file.
                        strctControllo = ControllaFTXML(XFileOriginale)
                        XNomeNewFile = Path.GetFileName(XFileOriginale)
                        Dim vTestaEsito As Boolean = False
                        'VERIFICA CODICE FILE
                        If strctControllo.sTipoFile.StartsWith("FT") = False And strctControllo.sTipoFile.StartsWith("FR") = False And strctControllo.sTipoFile.StartsWith("FA") = False Then
                            ' Only type codes beginning FT, FR or FA go on; any other code is
                            ' rejected without offering an override.
                            MsgBoxOverrides.MsgBox("Errore codice identificativo file XML." & vbCrLf & "il file """ & XFileOriginale & """ non può essere essere correttamente" & vbCrLf & "convertito da formato XML in Formato FTELE!", MsgBoxStyle.Critical, "QuickMastro")
                            vTestaEsito = True
                        Else
                            'VERIFICA DATA DOCUMENTI
                            If strctControllo.sDataDoc IsNot Nothing AndAlso strctControllo.sDataDoc.Trim <> "" Then
                                ' The date is normalised and then read as dd/MM/yyyy. A result in
                                ' another shape throws, and the outer handler then closes the
                                ' archive and rethrows.
                                strctControllo.sDataDoc = InvoiceUtilities.FormatDateString(strctControllo.sDataDoc)
                                sDtDocumento = New Date(CInt(strctControllo.sDataDoc.Substring(6, 4)), CInt(strctControllo.sDataDoc.Substring(3, 2)), CInt(strctControllo.sDataDoc.Substring(0, 2)))
                            Else
                                MsgBoxOverrides.MsgBox("Errore lettura Data Documento nel file XML." & vbCrLf & "il file : " & XFileOriginale, MsgBoxStyle.Critical, "QuickMastro")
                                vTestaEsito = True
                            End If

                            'VERIFICA CODICE FISCALE PARTITA IVA CESSIONARIO
                            If strctControllo.sCessionarioPartivaIVA = "" And Trim(AppState.ImportPath) <> "" Then
                                ' Applies when the file carries no customer VAT number but a local
                                ' one is configured in AppState.ImportPath. The operator decides,
                                ' and No, the default button, rejects the file.
                                If MsgBoxOverrides.MsgBox("Sembra che l'Ultima Ricevuta non si pdf non possiede" & vbCrLf & "inidicazioni fiscali del cliente..." & vbCrLf &
                                       "è da convertire il file : " & XFileOriginale, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.No Then vTestaEsito = True
                            End If

                            If vTestaEsito = False Then

                                ' And binds tighter than Or here. The prompt therefore appears
                                ' when the VAT number differs from AppState.ImportPath, or when
                                ' the fiscal code is non-blank and differs from
                                ' AppState.ImportNote. Answering No rejects the file.
                                If strctControllo.sCessionarioPartivaIVA <> AppState.ImportPath Or strctControllo.sCessionarioCodFiscale <> AppState.ImportNote And strctControllo.sCessionarioCodFiscale.Trim <> "" Then
                                    If MsgBoxOverrides.MsgBox("I dati fiscali del cliente del Ultima Ricevuta non conrrisponde alla P.Iva o CodFis Cliente dell'UR" & vbCrLf &
                                       "Dati  FT... : " & strctControllo.sCessionarioCodFiscale & " - " & AppState.ImportNote & vbCrLf &
                                       "Dati File XML : " & strctControllo.sCessionarioPartivaIVA & " - " & AppState.ImportPath & vbCrLf &
                                       "Percorso file xml : " & XFileOriginale & vbCrLf &
                                       "Il file, comunque, è da convertire?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Importazione FTELE") = MsgBoxResult.No Then vTestaEsito = True
                                End If

                                'VERIFICA DATA DOCUMENTO
                                If vTestaEsito = False Then
                                    ' Both bounds are inclusive. With a range of 01/03/2024 to
                                    ' 31/03/2024, a document dated 31/03/2024 passes silently and
                                    ' one dated 01/04/2024 raises the prompt.
                                    If sDtDocumento < sDtDa Or sDtDocumento > sDtA Then
                                        If MsgBoxOverrides.MsgBox("La Data File XML : " & sDtDocumento.ToShortDateString & " è esterna " & vbCrLf &
                                            "All'intervallo di Date della UR da Convertire" & vbCrLf & "Del file :" & vbCrLf &
                                            XNomeNewFile & vbCrLf & "Percorso file xml : " & XFileOriginale & vbCrLf &
                                            "Il file è da comunque da convertire in formato A4 FT...", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Importazione FTELE") = MsgBoxResult.No Then
                                            vTestaEsito = True
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        If vTestaEsito = False And strctControllo.sTipoFile <> "" And XNomeNewFile <> "" Then
                            ' A True result is treated as the document already being in the
                            ' database, and the file is blocked. Only a False result marks the
                            ' file for import, with xCreaPath, as the call leaves it, naming the
                            ' destination subfolder and NOMEBUSTAA4.
                            If InvoiceUtilities.TryGetNextNumber(XNomeNewFile, xCreaPath) = True Then
                                MsgBoxOverrides.MsgBox("Il Documento : " & XNomeNewFile & " è Esitente in DB" & vbCrLf &
                                        "Data XML : " & strctControllo.sDataDoc & " " & vbCrLf &
                                        "Numero Doc : " & strctControllo.sNumDoc & " " & vbCrLf &
                                        "Cognome e Nome Cedente : " & strctControllo.sCognomeCedente & " - " & strctControllo.sNomeCedente & " " & vbCrLf &
                                        "Codice Fisc/PIVA : " & strctControllo.sCedentePartitaIVA & " - " & strctControllo.sCedenteCodFiscale & " " & vbCrLf &
                                        "Verificare il caricamento Precedente e/o rifare la comparazione del PDF/XML già convertiti" & vbCrLf &
                                        "Non può essere essere importato il file : " & XFileOriginale, MsgBoxStyle.Critical, "Importazione FTELE")
                            Else
                                FileScartato = True
                            End If
                        End If
                    End If
                    'IMPORTAZIONE DOCUMENTO

                    sx_SetOrder(sx_TagArea("NRODESK"))
                    If FileScartato = True Then
                        ' A file name containing the configured VAT number (longer than 10
                        ' characters) is taken as carrying the local VAT number. Unless the issuer
                        ' is ServiziCittadino, answering No skips the file exactly like a rejected
                        ' one.
                        If XNomeNewFile.Contains(AppState.ImportPath) And AppState.ImportPath.Length > 10 And strctControllo.sSoggettoEmittente.Trim <> "ServiziCittadino" Then
                            If MsgBoxOverrides.MsgBox("nel XML/PDF " & XNomeNewFile & " è presente la P.Iva Locale." & vbCrLf &
                                      "Si desidera renderlo comunque utilizzabile?" & vbCrLf, MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "QuickMastro") = MsgBoxResult.No Then
                                n += 1
                                XBustePDF += 1
                                FileScartato = False
                            End If
                        End If

                        If FileScartato = True Then

                            ' The record's movement date and time come from the file's creation
                            ' time, not the clock. The "00" year format still prints every digit,
                            ' so 2024 becomes "2024".
                            Dim DataFileDaImportareStampa As Date = File.GetCreationTime(XFileOriginale)
                            Dim YData As String = DataFileDaImportareStampa.Day.ToString("00") + "/" + DataFileDaImportareStampa.Month.ToString("00") + "/" + DataFileDaImportareStampa.Year.ToString("00")
                            Dim YOra As String = DataFileDaImportareStampa.Hour.ToString("00") + ":" + DataFileDaImportareStampa.Minute.ToString("00")

                            Dim spos As Integer
                            spos = n

                            ' Removing the entry at n, rather than advancing n, is what moves the
                            ' loop to the next entry. XElaborati is incremented before the copy
                            ' and the record write, so an error inside the Try still counts the
                            ' file.
                            ListBoxImportFTE.SelectedIndex = spos
                            ListBoxImportFTE.Items.RemoveAt(spos)

                            XElaborati += 1

                            Dim NewFileCopiato = AppState.PostalCode & xCreaPath & XNomeNewFile
                            Try
                                ' The copy overwrites an existing target. It is skipped when
                                ' source and destination are the same path, ignoring case and
                                ' outer spaces.
                                If XFileOriginale.ToUpper.Trim <> NewFileCopiato.ToUpper.Trim Then File.Copy(XFileOriginale, NewFileCopiato, True)

                                ' Val reads a non-numeric NROESPDI as 0. For example, "41" becomes
                                ' "42".
                                LNExpFTE = (Val(LNExpFTE) + 1).ToString("0")

                                sx_SetOrder(sx_TagArea("NRODESK"))
                                ' Each import appends a blank record in NRODESK order and fills
                                ' its fields before sx_Commit. PERCORSO always starts as "DA
                                ' SPEDIRE".
                                sx_AppendBlank()
                                sx_Replace("NROESPDI", 1024, ByteConverter.ToDefaultBytes(LNExpFTE))
                                sx_Replace("SEDEPROD", 1024, ByteConverter.ToDefaultBytes(XCodSredeFiscale))
                                sx_Replace("TIPODOC", 1024, ByteConverter.ToDefaultBytes(XNomeNewFile))
                                sx_Replace("DTMOVIMEN", 1024, ByteConverter.ToDefaultBytes(YData))
                                sx_Replace("ORAMOVIMEN", 1024, ByteConverter.ToDefaultBytes(YOra))

                                sx_Replace("NRODOCSOC", 1024, ByteConverter.ToDefaultBytes(strctControllo.sNumDoc))
                                sx_Replace("DTDOCSOC", 1024, ByteConverter.ToDefaultBytes(strctControllo.sDataDoc))

                                sx_Replace("PERCORSO", 1024, ByteConverter.ToDefaultBytes("DA SPEDIRE"))
                                sx_Replace("NOMEBUSTAA4", 1024, ByteConverter.ToDefaultBytes(xCreaPath))
                                ' ALLEGATI is set to "*" only when the check found attachments;
                                ' otherwise it keeps the blank record's value.
                                If strctControllo.bAllegati = True Then sx_Replace("ALLEGATI", 1024, ByteConverter.ToDefaultBytes("*"))
                                sx_Commit()
                            Catch ex As Exception
                                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "QuickMastro")
                            End Try
                        End If
                    Else
                        ' Rejected, declined and blanked entries stay in the list and are counted
                        ' in XBustePDF.
                        n += 1
                        XBustePDF += 1
                    End If
                End While


                If XElenco.Count > 0 Then
                        'SE SONO PRESENTI ANCHE EVENTUALI ULTIME RICEVUTA NEL PDF COPIA ANCHE LE SUE UR NEL RISPETTIVO ARCHIVIO
                        sx_SetOrder(sx_TagArea("IDSDI"))
                        For Each XFile In XElenco
                            Dim NomeFile = Path.GetFileName(XFile)

                            Dim XObjMetadati As New clsMetaFile
                            Dim XMess = XObjMetadati.ReadXML(XFile)
                            Dim XNumDoc As String = XObjMetadati.XML_IDSDI
                            ' A blank IDSDI is reported to the operator and the file is left
                            ' untouched.
                            If XNumDoc.Trim <> "" Then
                                Dim xDataFat As String = XObjMetadati.DATACREAZIONEFILE
                                Dim xOraFat As String = XObjMetadati.ORACREAZIONEFILE
                                Dim MyFileXML As String = XObjMetadati.XML_NOMEFILE

                                Dim ImpostaValore As Boolean = False
                                ' A non-zero sx_Seek result means a record with this IDSDI exists.
                                ' Otherwise the query looks for an FT record of the same site
                                ' whose NOMEPDFT equals the metadata file name in upper case.
                                ' Single quotes in that name are doubled so they stay inside the
                                ' SQL literal.
                                If sx_Seek(XNumDoc) <> 0 Then
                                    ImpostaValore = True
                                Else
                                    Dim xQry As String = "Select * From NRODESK Where TIPODOC='FT' And SEDEPROD='" & XCodSredeFiscale & "' And NOMEPDFT='" & MyFileXML.ToUpper.Trim.Replace("'", "''") & "'"
                                    Dim YCnt As Int32 = sx_Query(xQry)
                                    Dim numRec As Int32 = sx_QueryRecCount()
                                    If numRec > 0 Then
                                        ImpostaValore = True
                                    End If
                                End If

                                ' The current record receives the XML file name and the metadata
                                ' creation date and time. The XML is then copied into the
                                ' subfolder named by that record's NOMEBUSTAA4, which the first
                                ' pass fills from xCreaPath.
                                If ImpostaValore = True Then
                                    sx_Replace("FILEXML", 1024, ByteConverter.ToDefaultBytes(NomeFile))
                                    sx_Replace("DTMOVIMEN", 1024, ByteConverter.ToDefaultBytes(xDataFat))
                                    sx_Replace("ORAMOVIMEN", 1024, ByteConverter.ToDefaultBytes(xOraFat))
                                    Dim XRicevuta As String = sx_GetString("NOMEBUSTAA4").Trim
                                    Try
                                        Dim NewFileCopiato = AppState.PostalCode & XRicevuta & NomeFile
                                        If XFile.ToUpper.Trim <> NewFileCopiato.ToUpper.Trim Then File.Copy(XFile, NewFileCopiato, True)
                                    Catch ex As Exception
                                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "QuickMastro")
                                    End Try
                                End If

                            Else
                                MsgBoxOverrides.MsgBox("ID documento identificativo : """ & XNumDoc & """ non valido, il File XML" & vbCrLf &
                                 "non può essere sottoposto a conservazione" & vbCrLf &
                                 "Presso l'impresa certificata Archivi Digitali Esempio spa" & vbCrLf & "File XML : " & XFile, MsgBoxStyle.Critical, "QuickMastro")
                            End If
                        Next
                    End If

                    ' The close and the summary run on the normal path. The count shown is
                    ' XElaborati, the number of entries taken out of the list for import.
                    sx_Close()
                    MsgBoxOverrides.MsgBox("Processo di Importazione Revisioni di Fatture Elettroniche completato." & vbCrLf &
                           "File importati con successo : " & XElaborati.ToString, MsgBoxStyle.Information, "Importazione FTELE")
                    ' The True result depends only on XElaborati, so a run that imported nothing
                    ' returns False even if the second pass updated records.
                    If XElaborati > 0 Then ImportFteXmlBatch = True
                Catch
                    sx_Close()
                    Throw
                End Try

            End If
        End If
    End Function


#End Region

End Class
End Namespace
