Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState
Imports ApolloFormatting
Imports ElectronicInvoiceImport
Imports Data

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' Asks for confirmation, then imports each listed XML file into the register. Returns True
    ''' only when at least one file was recorded.
    ''' </summary>
    Private Function ImportXmlInvoices() As Boolean
        Dim bExit As Boolean = False
        If MsgBox(StringTable.GetString2(1023662), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            ' A zero result means the table was not opened: nothing is imported and the function
            ' returns False.
            If BatchRunner.AcquireTertiaryHandle(StringTable.GetString2(70)) <> 0 Then
                'Set INDEX to a TAG
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                ' With this tag active, the bottom record holds the highest progressive number.
                ' Val gives 0 for an empty table, so numbering then starts at 1.
                sx_GoBottom()

                Dim iProgressivo As Integer = Val(sx_GetString(StringTable.GetString2(227144)))
                ' The string is read by position: day at 0-1, month at 3-4, year at 6-9. A shorter
                ' string throws.
                Dim DataInizio As New DateTime(AppState.CurrencyCode.Substring(6, 4), AppState.CurrencyCode.Substring(3, 2), AppState.CurrencyCode.Substring(0, 2))
                Dim DataFine As New DateTime(AppState.CurrencySymbol.Substring(6, 4), AppState.CurrencySymbol.Substring(3, 2), AppState.CurrencySymbol.Substring(0, 2))

                Dim sRegistro As String = StringTable.GetString2(103462)
                Dim sOcc As String = StringTable.GetString2(16796)
                If (RB_REG2.Checked) Then sOcc = StringTable.GetString2(16802)
                If (RB_REG3.Checked) Then sOcc = StringTable.GetString2(46092)
                If (RB_REG4.Checked) Then sOcc = StringTable.GetString2(44972)
                Dim sData As String = Now.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Now.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Now.Year.ToString(StringTable.GetString2(486))
                ' Built once before the loop, so every record from one run gets the same time.
                ' sData is replaced per file with the document date.
                Dim sOra As String = Now.Hour.ToString(StringTable.GetString2(498)) & StringTable.GetString2(1202) & Now.Minute.ToString(StringTable.GetString2(498))


                Dim iNumImportatiOK As Integer = 0
                Dim iNumScartati As Integer = 0
                Dim iItem As Integer = 0
                ' Imported files are removed from the list, so the index only advances past files
                ' that stay.
                Do While ListBoxImportFTE.Items.Count <> 0 And ListBoxImportFTE.Items.Count > iItem
                    Dim sFileXML As String = ListBoxImportFTE.Items.Item(iItem)
                    Dim bScartato As Boolean = False
                    Dim oControlloRec As strctControlloCO_XML = New strctControlloCO_XML()
                    Dim sNomeFileXMLoriginale As String = System.IO.Path.GetFileName(sFileXML).ToUpper
                    Dim sNumDocumento As String = ""
                    If System.IO.File.Exists(sFileXML) Then
                        oControlloRec = ControllaCORRI_XML(sFileXML)


                        'Controllo CORRISPONDENZA LE DATE (INTERVALLO) e le PARTITE IVA delle AZIENDE
                        Dim xmlFileName As String = System.IO.Path.GetFileName(sFileXML)
                        Dim bErroriCoRI = False
                        If oControlloRec.sFormato.StartsWith(StringTable.GetString2(294356)) = False Then
                            MsgBox(StringTable.GetString2(1013690) & sFileXML & StringTable.GetString2(1013756), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                            bErroriCoRI = True
                        Else
                            If Not oControlloRec.sDataDoc Is Nothing Then oControlloRec.sDataDoc = InvoiceUtilities.FormatDateString(oControlloRec.sDataDoc)
                            Dim DataFatt As New DateTime(oControlloRec.sDataDoc.Substring(6, 4), oControlloRec.sDataDoc.Substring(3, 2), oControlloRec.sDataDoc.Substring(0, 2))
                            Dim sPIVA As String = oControlloRec.sPartitaIVA.Trim
                            Dim sCFISCALE As String = oControlloRec.sCodFiscale.Trim
                            If bErroriCoRI = False Then
                                ' And binds tighter than Or. The test is a VAT number mismatch, or
                                ' a fiscal code that is non-empty and different. An empty fiscal
                                ' code never prompts on its own.
                                If sPIVA <> AppState.ImportPath Or sCFISCALE <> AppState.ImportNote.Trim And sCFISCALE <> "" Then
                                    If MsgBox(StringTable.GetString2(1023748) & sCFISCALE & StringTable.GetString2(208798) & AppState.ImportNote & StringTable.GetString2(1014272) & sPIVA & StringTable.GetString2(208798) & AppState.ImportPath & StringTable.GetString2(801458), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1023910)) = MsgBoxResult.No Then
                                        bErroriCoRI = True
                                    End If
                                End If
                            End If
                            If bErroriCoRI = False Then
                                ' Both bounds are inclusive. Answering Yes keeps the file despite
                                ' the out-of-range date.
                                If DataFatt < DataInizio Or DataFatt > DataFine Then
                                    If MsgBox(StringTable.GetString2(1014432) & DataFatt.ToShortDateString & StringTable.GetString2(1014468) & sNomeFileXMLoriginale & StringTable.GetString2(1014550), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1023984)) = MsgBoxResult.No Then
                                        bErroriCoRI = True
                                    End If
                                End If
                            End If
                        End If


                        If bErroriCoRI = False And oControlloRec.sFormato <> "" And sNomeFileXMLoriginale <> "" Then
                            'LO RICERCO SUL DB SE TROVATO LO SCARTO SE NON LO TROVO LO IMPORTO
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                            If sx_Seek(sNomeFileXMLoriginale) <> 0 Then
                                Dim sNumDocXML As String = sx_GetString(StringTable.GetString2(490636)).Trim
                                MsgBox(StringTable.GetString2(1014598) & sNomeFileXMLoriginale & StringTable.GetString2(1024060) & oControlloRec.sDataDoc & StringTable.GetString2(1024178) & oControlloRec.Progressivo & StringTable.GetString2(1024200) & sNumDocXML & StringTable.GetString2(1014750) & oControlloRec.sPartitaIVA & StringTable.GetString2(104234) & oControlloRec.sCodFiscale, MsgBoxStyle.Critical, StringTable.GetString2(1023984))
                            Else
                                ' bScartato is set only when the name is not found, and it drives
                                ' the import branch below.
                                bScartato = True
                            End If 'if sx_Seek
                        End If
                    End If
                    If bScartato Then
                        ' The current file is the item at iItem. Removing it keeps iItem pointing
                        ' at the next file.
                        ListBoxImportFTE.SelectedIndex = iItem
                        ListBoxImportFTE.Items.Remove(ListBoxImportFTE.SelectedItem)
                        iNumImportatiOK += 1
                        sData = oControlloRec.sDataDoc
                        Dim sPathFile As String = AppState.CityName & StringTable.GetString2(37208)
                        Try
                            If Not (System.IO.Directory.Exists(sPathFile)) Then System.IO.Directory.CreateDirectory(sPathFile)
                            Dim sPathAndFile As String = sPathFile & sNomeFileXMLoriginale
                            ' The copy is skipped when the source is already the archive file. An
                            ' existing archive file with that name is overwritten.
                            If sFileXML.ToUpper.Trim <> sPathAndFile.ToUpper.Trim Then System.IO.File.Copy(sFileXML, sPathAndFile, True)
                            Dim sNumDocToWrite As String = oControlloRec.Progressivo
                            sNumDocToWrite = sNumDocToWrite.Replace(StringTable.GetString2(1016796), StringTable.GetString2(666))
                            sNumDocToWrite = sNumDocToWrite.Replace(StringTable.GetString2(793072), StringTable.GetString2(684))
                            sNumDocToWrite = sNumDocToWrite.Replace(StringTable.GetString2(177726), StringTable.GetString2(37208))
                            Dim sNomeProgrammaGeneratore As String = oControlloRec.sFormato
                            Dim sTotaleDocCalcolato As String = Str(oControlloRec.dTotale)
                            sRegistro = (Val(sRegistro) + 1).ToString(StringTable.GetString2(103462))
                            ' The order was switched to the name tag for the seek. It must be set
                            ' back before appending, so the progressive numbering continues from
                            ' the same tag.
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                            iProgressivo += 1
                            sx_AppendBlank()
                            sx_Replace(StringTable.GetString2(227144), 1024, ByteConverter.ToDefaultBytes(iProgressivo.ToString(StringTable.GetString2(103462))))
                            sx_Replace(StringTable.GetString2(490636), 1024, ByteConverter.ToDefaultBytes(sOcc))
                            sx_Replace(StringTable.GetString2(949428), 1024, ByteConverter.ToDefaultBytes(sNomeFileXMLoriginale))
                            sx_Replace(StringTable.GetString2(1023516), 1024, ByteConverter.ToDefaultBytes(sData))
                            sx_Replace(StringTable.GetString2(1024230), 1024, ByteConverter.ToDefaultBytes(sOra))
                            sx_Replace(StringTable.GetString2(1023534), 1024, ByteConverter.ToDefaultBytes(sNumDocToWrite))
                            sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(sNomeProgrammaGeneratore))
                            sx_Replace(StringTable.GetString2(110704), 1024, ByteConverter.ToDefaultBytes(sTotaleDocCalcolato))
                            ' Each record is committed on its own, so records written before a
                            ' later failure remain.
                            sx_Commit()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        End Try
                    Else
                        iItem += 1
                        ' Files that fail a check, are declined, are missing or are already
                        ' registered all stay in the list and count as skipped.
                        iNumScartati += 1
                    End If
                Loop
                sx_Close()
                MsgBox(StringTable.GetString2(1016844) & iNumImportatiOK.ToString & StringTable.GetString2(1016880) & iNumScartati.ToString, MsgBoxStyle.Information, StringTable.GetString2(1023910))
                If iNumImportatiOK > 0 Then bExit = True
            End If
        End If 'MsgBox
        Return bExit
    End Function

End Class
End Namespace
