' Builds an electronic-invoice supply from the rows checked in the dgwLISTA grid and records it in
' the Apollo data files. ExportSupplierFiles checks the optional supply name, then collects each
' checked row into a list of cls_ZIP.strctFiles. While collecting, it warns about late dates and
' sums the row values, and it refuses the batch when that sum is over 3700. A single invoice is
' copied unchanged to SessionState.AppState.BillToAddress, while several are zipped into one file
' named after the series code. It then appends a header record (plus one record per file when
' zipped), stamps the progressive number on the matching main records and appends a closing
' record, and returns True only after reaching that end.
Imports System.Data.SqlClient
Imports System.IO
Imports Apollo
Imports ApolloFormatting

Namespace QuickMastro

    Partial Public Class frm_FTE_GeneraFornitura
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Returns True only after the supply file exists and every record is written; each earlier
        ''' exit returns False and leaves a message box explaining why.
        ''' </summary>
        Private Function ExportSupplierFiles() As Boolean
            ' Stays empty unless txtNomeFornitura is enabled and passes the check below; a
            ' non-empty value later overrides the series code used to name a multi-invoice zip.
            Dim strIDSDIPrefix As String = ""


            If txtNomeFornitura.Enabled = True Then
                txtNomeFornitura.Text = txtNomeFornitura.Text.ToUpper.Trim
                strIDSDIPrefix = txtNomeFornitura.Text
                ' The upper-cased, trimmed name must contain gFatturaB2B_NomePF and be at least 17
                ' characters long; a 16-character name is refused even if it contains the marker.
                If Not (strIDSDIPrefix.Contains(gFatturaB2B_NomePF) And (strIDSDIPrefix.Length() >= 17)) Then
                    MsgBox("Nome Fornitura " & strIDSDIPrefix, MsgBoxStyle.Critical, gDittaNome)
                    ExportSupplierFiles = False
                    Exit Function
                End If
            End If

            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)
            ' Setting the result to False here means that every plain Exit Function further down
            ' returns False.
            ExportSupplierFiles = False
            ' Only appears in the size-limit message; the comparison below uses the literal 3700.
            Const lunghezzamassima As Double = 3700

            Dim PAdirectory As String = gdittaCOD & Format(pubNUMREGISTRO, Resources2.StringTable.GetString2(1580))


            Dim PAdirectoryINA As String = SessionState.AppState.ShipToAddress & PAdirectory & "_INA"

            Dim strTipoFornitura As String = Resources2.StringTable.GetString2(26292)

            ' Collects one entry per checked row, in grid order; this list drives the copy-or-zip
            ' choice, the per-file records and the progressive stamping.
            Dim sFattureFiles As New List(Of cls_ZIP.strctFiles)


            'CONTROLLO CHE CE NE SIANO ALCUNE SELEZIONATE
            Dim idx As Long
            Dim countselected As Long = 0
            Dim sizeFiles As Long = 0
            ' The date and time strings are taken once here, so every record written later shares
            ' the same stamp unless the deadline prompt below replaces the date.
            Dim strDataServer As String = (Now().Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Now().Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & Now().Year.ToString(Resources2.StringTable.GetString2(486)))
            Dim strORAServer As String = (Now().Hour.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(1202) & Now().Minute.ToString(Resources2.StringTable.GetString2(498)))
            For idx = 0 To dgwLISTA.RowCount - 1
                ' Column 0 holds the selection flag, and only rows whose flag is true are
                ' exported.
                If CType(dgwLISTA, DataGridView).Rows(CInt(idx)).Cells(0).Value Then

                    Dim sFATTURAP12File As New cls_ZIP.strctFiles
                    ' The emission date is parsed from the text in column 4 of the row.
                    Dim sFattura_PAInputFileName As String = dgwLISTA.TextMatrix(idx, 4).Trim
                    Dim sDataEmisFatt As Date = Nothing
                    Try
                        sDataEmisFatt = AmountTools.AppHelpers.ParseDate(sFattura_PAInputFileName, False)
                        ' The deadline is built from a fixed string plus the four characters
                        ' starting at index 6 of SessionState.AppState.CurrencySymbol, so that
                        ' value must be at least 10 characters long.
                        Dim sDataScadenza As String = Resources2.StringTable.GetString2(265356) & SessionState.AppState.CurrencySymbol.Substring(6, 4)
                        If CDate(Now.Date) > AmountTools.AppHelpers.ParseDate(sDataScadenza, False) Then
                            ' The check runs inside the row loop, so the prompt repeats for each
                            ' checked row; answering No abandons the whole supply, not just that
                            ' row.
                            If MsgBox("ATTENZIONE la Data " & Now().ToShortDateString & " supera Il Termine ultimo per inviare Fatture relative all'Anno contabile " & sDataScadenza & vbCrLf & "Confermi COMUNQUE L'Elaborazione della Fornitura ?", vbYesNo + vbCritical, gDittaNome) = vbNo Then
                                ExportSupplierFiles = False
                                Exit Function
                            Else
                                ' After confirmation, the stored date becomes the deadline string
                                ' rather than today, and the time is recomputed.
                                strDataServer = (Resources2.StringTable.GetString2(265356) & SessionState.AppState.CurrencySymbol.Substring(6, 4))
                                strORAServer = (Now().Hour.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(1202) & Now().Minute.ToString(Resources2.StringTable.GetString2(498)))
                            End If
                        End If
                        ' A row whose date is more than 12 days before today asks for
                        ' confirmation: one issued 13 days ago prompts, while one issued 12 days
                        ' ago does not.
                        If CDate(Now.Date) > sDataEmisFatt.AddDays(12) Then
                            If MsgBox("ATTENZIONE perchè la Fattura è stata emessa il " _
                                      & "il termine ultimo di trasferimento al Sistema di Interscambio SDI è superato." & vbCrLf _
                                      & "Forse verrà RIFIUTATA" & vbCrLf & vbCrLf _
                                      & "Confermi COMUNQUE L'Elaborazione della Fornitura ?", vbYesNo + vbCritical, gDittaNome) = vbNo Then
                                ExportSupplierFiles = False
                                Exit Function
                            End If
                        End If


                    Catch ex As Exception
                        ' A date that cannot be parsed only shows the error; the row is still
                        ' added to the supply and counted.
                        MsgBox(ex.Message, vbCritical, "ERRORE Nei FORMATI DATA" & vbCrLf & vbCrLf)
                    End Try

                    ' Columns used: 12 document number, 16 source file path, 1 progressive used
                    ' later to find the main record, and 14 an existing supply ID.
                    sFATTURAP12File.sNumDoc = dgwLISTA.TextMatrix(idx, 12).Trim
                    sFATTURAP12File.sSrcFileName = dgwLISTA.TextMatrix(idx, 16).Trim
                    sFATTURAP12File.sNprogUni = dgwLISTA.TextMatrix(idx, 1).Trim


                    sFATTURAP12File.sIDFORNI = dgwLISTA.TextMatrix(idx, 14).Trim

                    ' Thousands points are stripped and the decimal comma becomes a point before
                    ' Val, so "1.234,56" becomes 1234.56. The sum is the value compared with the
                    ' size limit below.
                    Dim strValoreFattura As String = dgwLISTA.TextMatrix(idx, 13).Trim
                    strValoreFattura = strValoreFattura.Replace(Resources2.StringTable.GetString2(948518), "")
                    strValoreFattura = strValoreFattura.Replace(".", "")
                    strValoreFattura = strValoreFattura.Replace(",", ".")
                    sizeFiles = sizeFiles + Val(strValoreFattura)

                    ' The row is added whether or not it already has a supply ID.
                    sFattureFiles.Add(sFATTURAP12File)


                    ' A non-empty supply ID only triggers a warning here; the copy and zip stages
                    ' below abort the whole procedure when they meet such a row.
                    If sFATTURAP12File.sIDFORNI.Trim <> "" Then
                        MsgBox(Resources2.StringTable.GetString2(948526) & sFATTURAP12File.sNumDoc & vbCrLf _
                             & "Nro Progressivo " & sFATTURAP12File.sNprogUni _
                             & Resources2.StringTable.GetString2(948600) _
                             & sFATTURAP12File.sIDFORNI,
                                     vbCritical, gDittaNome)


                    End If

                    ' Counts the exported rows; the count is written into the header record.
                    countselected = countselected + 1

                End If
            Next
            ' Multiplying both sides by 1024 leaves the test as sum > 3700: rows worth 2000 and
            ' 1800 add to 3800 and the supply is refused.
            If sizeFiles * 1024 > 3700 * 1024 Then
                MsgBox("La Dimensione delle fatture supera il limite consentito" & vbCrLf _
                       & "Fornitura Non Inviabile" & vbCrLf _
                       & "Aumentare il Valore della costante lungh Max Fornitura in file " & lunghezzamassima.ToString & Resources2.StringTable.GetString2(905770), vbCritical, gDittaNome)
                Exit Function
            End If
            ' Starts empty; the series code it receives below supplies the KeyCode written into
            ' every record and the FullCode used for naming and in the final message.
            Dim SerieClientiFornit As New ElectronicInvoiceImport.InvoiceUtilities.CodeInfo
            ' With nothing checked, the list is empty and control goes straight to the closing
            ' message, returning False.
            If sFattureFiles.Count > 0 Then
                Dim nomefilefornitura As String = ""
                ' A return value of 0 means the file could not be opened, and all Apollo areas are
                ' closed before leaving.
                If Data.BatchRunner.OpenFileWithRetry(Resources2.StringTable.GetString2(70)) = 0 Then
                    MsgBox(Resources2.StringTable.GetString2(849010), vbCritical, gDittaNome)
                    ApolloAPI.sx_CloseAll()
                    Return (False)
                Else
                    'GESTIONE SERIE CONTATORE FATTURE ACCODAMENTO IN CSTNOMEPR03
                    SerieClientiFornit = ElectronicInvoiceImport.InvoiceUtilities.BuildCodeInfo("", False)
                End If
                ' A blank KeyCode means no series code is available, so the supply cannot be
                ' labelled and the procedure stops.
                If SerieClientiFornit.KeyCode.Trim = "" Then
                    ApolloAPI.sx_CloseAll()
                    MsgBox(Resources2.StringTable.GetString2(948946), vbCritical, gDittaNome)
                    Return (False)
                End If
                ' Moves back to the main work area and its ordering tag before branching on how
                ' many invoices there are.
                ApolloAPI.sx_Select(CShort(Data.BatchRunner.MainUseStatus))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                Dim pathZip As String = ""

                ' One invoice is delivered as its own file under its own name, with no zip.
                If sFattureFiles.Count = 1 Then
                    If sFattureFiles(0).sIDFORNI <> "" Then
                        ApolloAPI.sx_CloseAll()
                        MsgBox(Resources2.StringTable.GetString2(949068) & sFattureFiles(0).sSrcFileName _
                                      & Resources2.StringTable.GetString2(949096) _
                                      & sFattureFiles(0).sIDFORNI & vbCrLf & "PROCEDURA INTERROTTA NON ESEGUITA",
                                         vbCritical, gDittaNome)
                        Exit Function
                    End If
                    ' Only the file name part of the source path is kept, so the copy lands
                    ' directly in the BillToAddress folder.
                    sFattureFiles(0).sEntityName = System.IO.Path.GetFileName(sFattureFiles(0).sSrcFileName)
                    pathZip = SessionState.AppState.BillToAddress & sFattureFiles(0).sEntityName

                    ' An existing destination file stops the procedure, so a previous supply is
                    ' never overwritten.
                    If File.Exists(pathZip) Then
                        MsgBox(Resources2.StringTable.GetString2(949162) _
                               & pathZip & vbCrLf _
                               & " Verificare processo precedente, Procedura USCITA senza fare nulla", vbExclamation, gDittaNome)
                        ApolloAPI.sx_CloseAll()
                        Exit Function
                    End If

                    If Not File.Exists(sFattureFiles(0).sSrcFileName) Then 'CONTROLLO SE ESISTE IL FILE
                        MsgBox(Resources2.StringTable.GetString2(949162) _
                               & sFattureFiles(0).sSrcFileName & Resources2.StringTable.GetString2(949270) _
                               , vbExclamation, gDittaNome)
                        ApolloAPI.sx_CloseAll()
                        Exit Function
                    End If
                    ' Both existence checks have already passed when the copy runs, so the
                    ' overwrite flag has no effect here.
                    File.Copy(sFattureFiles(0).sSrcFileName, pathZip, True)

                    ' An empty marker distinguishes a single-file supply from a zipped one ("02_")
                    ' in the header record's pathfor field.
                    nomefilefornitura = ""
                Else
                    Dim nomestupidfile As String

                    nomestupidfile = ""

                    ' The validated supply name, when present, replaces the series FullCode and so
                    ' also changes the ID shown in the final message.
                    If strIDSDIPrefix <> "" Then
                        SerieClientiFornit.FullCode = strIDSDIPrefix
                    End If


                    ' With FullCode ABC the zip becomes ABC_02.zip in the BillToAddress folder.
                    nomestupidfile = SerieClientiFornit.FullCode & "_02.zip"

                    pathZip = SessionState.AppState.BillToAddress & nomestupidfile
                    Dim idxfiles As Integer
                    ' Each entry is checked for an existing supply ID before any zip is created,
                    ' so an aborted run leaves no partial archive.
                    For idxfiles = 0 To sFattureFiles.Count - 1
                        If sFattureFiles(idxfiles).sIDFORNI <> "" Then
                            ApolloAPI.sx_CloseAll()
                            MsgBox(Resources2.StringTable.GetString2(949068) & sFattureFiles(idxfiles).sSrcFileName _
                                      & Resources2.StringTable.GetString2(949096) _
                                      & sFattureFiles(idxfiles).sIDFORNI & vbCrLf & "PROCEDURA INTERROTTA NON ESEGUITA",
                                         vbCritical, gDittaNome)
                            Exit Function
                        End If
                        ' Entries are stored in the archive under the file name only, without
                        ' folders.
                        sFattureFiles(idxfiles).sEntityName = System.IO.Path.GetFileName(sFattureFiles(idxfiles).sSrcFileName)

                    Next
                    Dim objzip As New cls_ZIP
                    objzip.CreateZip(pathZip, sFattureFiles)
                    ' Marks the header as a zipped supply; each per-file record is stamped with
                    ' the same marker.
                    nomefilefornitura = "02_"

                End If

                ' The file name alone is what the header record, the closing record and the final
                ' message refer to.
                Dim nomefornitura As String = System.IO.Path.GetFileName(pathZip)

                ' By this point the output file is already on disk, so it is removed before
                ' returning here, leaving no file without a record.
                If Data.BatchRunner.OpenAltFileWithRetry(Resources2.StringTable.GetString2(70)) = 0 Then
                    MsgBox(Resources2.StringTable.GetString2(849010), vbCritical, gDittaNome)
                    ApolloAPI.sx_CloseAll()
                    If File.Exists(pathZip) Then File.Delete(pathZip)
                    Return (False)
                End If

                ' The next progressive is read from the last record under tag 02 and increased by
                ' one; an empty file, or a field that Val reads as 0, gives 1.
                Dim maxnumfiles As Long = 1
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("02"))   'GESTIONE STRUMENTO

                'VERSIONE SEMPLIFICATA
                ApolloAPI.sx_GoBottom()
                If ApolloAPI.sx_Eof() = 0 Then   'ESISTONO ELEMENTI NEL FILE DELLA FORNITURA
                    maxnumfiles = Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113424)))   'legge numero del progressivo
                    maxnumfiles = maxnumfiles + 1

                End If

                ' Padded to five digits, so 42 is written as 00042; the same string ties the
                ' header, the per-file records and the main records together.
                Dim sPRMaxNumFiles As String = maxnumfiles.ToString("00000")

                'GESTIONALE
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(sPRMaxNumFiles))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134974), 1024, ByteConverter.ToDefaultBytes(pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))))
                ApolloAPI.sx_Replace("79", 1024, ByteConverter.ToDefaultBytes(SerieClientiFornit.KeyCode))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(850150), 1024, ByteConverter.ToDefaultBytes(nomefornitura))
                'IMPOSTO IL CAMPO DATA DI SISTEMA
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949372), 1024, ByteConverter.ToDefaultBytes(strDataServer))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949390), 1024, ByteConverter.ToDefaultBytes(countselected.ToString))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949406), 1024, ByteConverter.ToDefaultBytes(strTipoFornitura))

                ApolloAPI.sx_Replace("pathfor", 1024, ByteConverter.ToDefaultBytes(nomefilefornitura))
                ' A zipped supply also gets one record per contained file, each carrying the same
                ' progressive and key plus that file's name.
                If sFattureFiles.Count > 1 Then

                    Dim fileP7mpath As String
                    For Each filezip In sFattureFiles
                        ApolloAPI.sx_AppendBlank()
                        fileP7mpath = Path.GetFileName(filezip.sSrcFileName)
                        'GESTIONE STRUMENTO --->PER CORRETTO FUNZ.
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113424), 1024, ByteConverter.ToDefaultBytes(sPRMaxNumFiles))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(490636), 1024, ByteConverter.ToDefaultBytes(pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))))
                        ApolloAPI.sx_Replace("79", 1024, ByteConverter.ToDefaultBytes(SerieClientiFornit.KeyCode))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949428), 1024, ByteConverter.ToDefaultBytes(fileP7mpath))

                        'IMPOSTO IL CAMPO DATA DI SISTEMA
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949448), 1024, ByteConverter.ToDefaultBytes(strDataServer))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949466), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))

                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(949406), 1024, ByteConverter.ToDefaultBytes("02_"))
                        ApolloAPI.sx_Replace("pathfor", 1024, ByteConverter.ToDefaultBytes(""))


                    Next
                End If
                ' The new records are committed before the area is closed, and only then are the
                ' main records updated.
                ApolloAPI.sx_Commit()

                ApolloAPI.sx_Close()

                'AGGIORNAMENTO ROWCOUNT
                ApolloAPI.sx_Select(CShort(Data.BatchRunner.MainUseStatus))
                ApolloAPI.sx_CloseIndexes()
                ' The single and multiple branches do the same lookup; the first handles only the
                ' first list entry.
                If sFattureFiles.Count = 1 Then
                    Dim appquery As String = "*.NPROGUNI = '" & sFattureFiles(0).sNprogUni & "'"
                    Dim numrowcond As Long = ApolloAPI.sx_Query(appquery)
                    Dim rowcount As Long = ApolloAPI.sx_QueryRecCount()
                    If rowcount > 0 Then
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(885526), 1024, ByteConverter.ToDefaultBytes(sPRMaxNumFiles))
                    End If
                Else
                    For Each fileappend In sFattureFiles
                        Dim appquery As String = "*.NPROGUNI = '" & fileappend.sNprogUni & "'"
                        Dim numrowcond As Long = ApolloAPI.sx_Query(appquery)
                        Dim rowcount As Long = ApolloAPI.sx_QueryRecCount()
                        If rowcount > 0 Then
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(885526), 1024, ByteConverter.ToDefaultBytes(sPRMaxNumFiles))
                        End If
                    Next
                End If


                ' Appends a closing record that repeats the series key, register number and
                ' progressive, together with the file name behind a fixed prefix, plus the date
                ' and time stamps.
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace("79", 1024, ByteConverter.ToDefaultBytes(SerieClientiFornit.KeyCode))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134974), 1024, ByteConverter.ToDefaultBytes(pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))))

                'BILANCIO SYSTEMA CHIUSO
                ApolloAPI.sx_Replace("housekeeping", 1024, ByteConverter.ToDefaultBytes(gDIRSEPARATOR))

                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(394102), 1024, ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(949530) & nomefornitura))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(903276), 1024, ByteConverter.ToDefaultBytes(strDataServer))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(903296), 1024, ByteConverter.ToDefaultBytes(strORAServer))
                ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(885526), 1024, ByteConverter.ToDefaultBytes(sPRMaxNumFiles))
                'END SE VERSIONE SINGOLA FATTURA SDI

                ApolloAPI.sx_CloseAll()


                ' The same call as at the start is repeated once all records are written and every
                ' area is closed.
                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ItemCategory, False, False, False)

                ' This is the only place where the result becomes True.
                ExportSupplierFiles = True
                MsgBox("Creata la fornitura " & vbCrLf _
                      & nomefornitura & vbCrLf _
                      & "da trasmettere al Sistema di Interscambio (SDI) " & vbCrLf _
                      & "Con ID " & SerieClientiFornit.FullCode _
                      , vbInformation, gDittaNome)

            Else
                ' Reached when no row was checked, and the function returns the False set earlier.
                MsgBox("Non Sono state selezionate Fatture DA INVIARE", vbCritical, gDittaNome)
            End If



        End Function
    End Class
End Namespace
