' Walks the file paths in ListBoxImportFTE after a confirmation and loads each one with
' InvoiceLoader.LoadInvoice. It checks each invoice's sender identifier, its VAT/tax code and its
' issue date against values read from AppState. A file that passes, and whose upper-cased file
' name is not found on the "doceemis" order, is removed from the list and copied into a folder
' under AppState.CityName. Each of its lines then becomes one appended Apollo record. Rejected
' files stay in the list and are counted, and a summary message ends the run. The Apollo calls
' work on a current order and record, so the order is set again before each seek or append.
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO.Compression
Imports FiscalDocuments
Imports SessionState
Imports ApolloFormatting
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

#Region "IMPORT FATTURE ELETTRONICHE RICEVUTE"

    ''' <summary>
    ''' Returns True only when at least one file was imported; declining the prompt or getting zero
    ''' from AcquireTertiaryHandle returns False without any message.
    ''' </summary>
    Private Function ImportFteFiles() As Boolean
        ImportFteFiles = False

        If MsgBoxOverrides.MsgBox(GetStringUILang(31), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, GetStringUILang(32)) = MsgBoxResult.Yes Then
            If Global.Data.BatchRunner.AcquireTertiaryHandle(StringTable.GetString2(70)) <> 0 Then

                Dim iLastRowCprev As String
                Dim DataFromSh As Date
                Dim DataToSh As Date
                Dim iLRow As Integer

                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Sc_CPrev"))
                ' Going to the last record of the Sc_CPrev order gives the highest existing row
                ' number; Val turns a blank or non-numeric field into 0, so on an empty table
                ' numbering starts at 1.
                Apollo.ApolloAPI.sx_GoBottom()
                iLRow = CInt(Val(Apollo.ApolloAPI.sx_GetString("ide_2409")))

                ' Both range bounds are read as fixed-position text: characters 0-1 are the day,
                ' 3-4 the month and 6-9 the year; text with any other layout throws here, before
                ' any file is processed.
                DataFromSh = New Date(CInt(AppState.CurrencyCode.Substring(6, 4)), CInt(AppState.CurrencyCode.Substring(3, 2)), CInt(AppState.CurrencyCode.Substring(0, 2)))
                DataToSh = New Date(CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2)))

                iLastRowCprev = StringTable.GetString2(103462)

                Dim CodiceRegistroIVA As String = StringTable.GetString2(16796)

                ' The last checked radio button wins; with none of RB_REG2 to RB_REG4 checked, the
                ' default register code stays.
                If RB_REG2.Checked Then CodiceRegistroIVA = StringTable.GetString2(16802)
                If RB_REG3.Checked Then CodiceRegistroIVA = StringTable.GetString2(46092)
                If RB_REG4.Checked Then CodiceRegistroIVA = StringTable.GetString2(44972)

                ' Both codes come from the clock once per run; CodiceContropartita is shared by
                ' every record appended in this run, while CodiceCausale is replaced by each
                ' imported invoice's issue date.
                Dim CodiceCausale As String = Now.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Now.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Now.Year.ToString(StringTable.GetString2(486))
                Dim CodiceContropartita As String = Now.Hour.ToString(StringTable.GetString2(498)) & StringTable.GetString2(1202) & Now.Minute.ToString(StringTable.GetString2(498))

                Dim iFTEImported As Integer
                Dim iFTENotImportedCount As Integer
                Dim iFileXml As Integer
                iFTEImported = 0
                iFTENotImportedCount = 0
                iFileXml = 0

                Dim FTE As InvoiceLoader.InvoiceDocument
                ' iFileXml only advances past files that stay in the list; an imported file is
                ' removed, so the next file slides into the same index, and the loop ends when the
                ' index reaches the list count.
                Do While Not (ListBoxImportFTE.Items.Count = 0 Or ListBoxImportFTE.Items.Count <= iFileXml)

                    Dim MyFile As String
                    MyFile = ListBoxImportFTE.Items.Item(iFileXml)

                    Dim DelListBoxRow As Boolean
                    DelListBoxRow = False

                    FTE = New InvoiceLoader.InvoiceDocument

                    Dim CodiceUnivoco As String
                    ' The upper-cased file name is the key for the duplicate check, the name of
                    ' the archived copy and a field of every record written for this file.
                    CodiceUnivoco = System.IO.Path.GetFileName(MyFile).ToUpper
                    Dim DescrErr As String
                    DescrErr = ""

                    ' A missing file leaves DelListBoxRow False, so it stays in the list and is
                    ' counted as not imported.
                    If System.IO.File.Exists(MyFile) = True Then

                        Dim DataFattura As Date
                        FTE = InvoiceLoader.LoadInvoice(MyFile)
                        DataFattura = FTE.DataEmissione

                        Dim NomeFileXml As String
                        NomeFileXml = System.IO.Path.GetFileName(MyFile)

                        Dim iSkipRow As Boolean
                        iSkipRow = False


#Region "check dati qualitativi XML"

                        ' Only identifiers starting with "IT" are accepted; any other is reported
                        ' and skipped without a question.
                        If Not FTE.GetIdentifier().StartsWith("IT") Then
                            MsgBoxOverrides.MsgBox(GetStringUILang(560) & MyFile & GetStringUILang(561), MsgBoxStyle.Critical, GetStringUILang(32))
                            iSkipRow = True

                        Else

                            Dim CodAnnoFTE As String
                            CodAnnoFTE = FTE.DataEmissione.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & FTE.DataEmissione.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & FTE.DataEmissione.Year.ToString(StringTable.GetString2(486))

                            If iSkipRow = False Then
                                ' The check passes if the VAT/tax code contains either of the two
                                ' AppState values; otherwise the user decides, and No skips the
                                ' file.
                                If Not FTE.IvaIdCodice.Contains(AppState.ImportPath) And Not FTE.IvaIdCodice.Contains(AppState.ImportNote) Then
                                    If MsgBoxOverrides.MsgBox("La partita IVA/Codice Fiscale del Cliente/Fornitore digitata sulla fattura elettornica " & NomeFileXml & StringTable.GetString2(208798) & AppState.ImportNote & StringTable.GetString2(1014272) & NomeFileXml & StringTable.GetString2(208798) & AppState.ImportPath & StringTable.GetString2(801458), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, GetStringUILang(2465)) = MsgBoxResult.No Then iSkipRow = True
                                End If
                            End If

                            If iSkipRow = False Then
                                ' Dates outside the inclusive range DataFromSh to DataToSh need
                                ' confirmation, and the default button is No.
                                If DataFattura < DataFromSh Or DataFattura > DataToSh Then
                                    If MsgBoxOverrides.MsgBox("ATTENZIONE! La Data della Fattura Elettronica " & DataFattura.ToShortDateString & StringTable.GetString2(1014468) & CodiceUnivoco & StringTable.GetString2(1014550), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, GetStringUILang(2465)) = MsgBoxResult.No Then iSkipRow = True
                                End If
                            End If

                        End If
#End Region

#Region "Controllo se il file è già stato importato"

                        ' An empty identifier or file name skips the duplicate check, so
                        ' DelListBoxRow stays False and the file is not imported.
                        If iSkipRow = False And FTE.GetIdentifier().TrimEnd <> "" And CodiceUnivoco <> "" Then

                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("doceemis"))

                            ' A hit on the doceemis order means this file name is already stored;
                            ' the file is reported and left in the list.
                            If Apollo.ApolloAPI.sx_Seek(CodiceUnivoco) <> 0 Then

                                Dim DescNumero As String
                                DescNumero = Apollo.ApolloAPI.sx_GetString("ide_0631").Trim
                                MsgBoxOverrides.MsgBox(GetStringUILang(562) & CodiceUnivoco & GetStringUILang(563) & DataFattura.ToShortDateString & GetStringUILang(564) & DescNumero & GetStringUILang(565) & CodiceUnivoco, MsgBoxStyle.Critical, GetStringUILang(566))
                            Else
                                DelListBoxRow = True
                            End If

                        End If
#End Region

                    End If


                    If DelListBoxRow = True Then
                        Dim Ind As Integer
                        Ind = iFileXml
                        ' Selecting the row first lets Remove take it by value; after this the
                        ' list is one shorter and iFileXml already points at the next file.
                        ListBoxImportFTE.SelectedIndex = Ind
                        ListBoxImportFTE.Items.Remove(ListBoxImportFTE.SelectedItem)

                        ' The file is counted before the copy and the record writes; an exception
                        ' in the Try below is shown but does not restore the list row or the
                        ' count.
                        iFTEImported += 1

                        CodiceCausale = CStr(FTE.DataEmissione)

                        Dim DestFolder As String
                        DestFolder = AppState.CityName & StringTable.GetString2(37208)
                        Try
                            If Not System.IO.Directory.Exists(DestFolder) Then
                                System.IO.Directory.CreateDirectory(DestFolder)
                            End If

                            Dim DestFile As String
                            DestFile = DestFolder & CodiceUnivoco

                            ' File.Copy onto its own path would throw, so a file already in the
                            ' destination folder is not copied; otherwise an existing copy is
                            ' overwritten.
                            If MyFile.ToUpper.Trim <> DestFile.ToUpper.Trim Then
                                System.IO.File.Copy(MyFile, DestFile, True) ' sovrascrive eventuale file identico
                            End If

                            Dim iLocRow As Integer
                            iLocRow = 0

                            For Each TConto In FTE.GetLines()

                                Dim ContoDare As String
                                ContoDare = ""

                                Dim ASSOC As String
                                Dim PianoContiImp As Decimal
                                PianoContiImp = 0
                                If TConto.GetVatDetail() IsNot Nothing Then
                                    PianoContiImp = TConto.GetVatDetail().Imposta
                                End If
                                ' The amount is taxable plus tax when VAT detail exists; Str puts
                                ' a leading space on non-negative numbers, so 100 + 22 becomes "
                                ' 122".
                                ASSOC = Str(TConto.ImponibileVendite + PianoContiImp)
                                Dim RawMatEtichetta As String
                                RawMatEtichetta = GetStringUILang(567)

                                iLastRowCprev = (Val(iLastRowCprev) + 1).ToString(StringTable.GetString2(103462))
                                ' The duplicate check switched the order to doceemis, so Sc_CPrev
                                ' is selected again before appending.
                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Sc_CPrev"))
                                iLRow = iLRow + 1

                                ' Each invoice line gets a continuing row number from iLRow, its
                                ' index iLocRow within the invoice starting at 0, and the run's
                                ' shared codes; Commit saves the record before the next append.
                                Apollo.ApolloAPI.sx_AppendBlank()
                                Apollo.ApolloAPI.sx_Replace("ide_2409", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(iLRow.ToString(StringTable.GetString2(103462))))
                                Apollo.ApolloAPI.sx_Replace("ide_0631", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceRegistroIVA))
                                Apollo.ApolloAPI.sx_Replace("ide_0973", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceUnivoco))
                                Apollo.ApolloAPI.sx_Replace("ide_1547", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceCausale))
                                Apollo.ApolloAPI.sx_Replace("ide_1268", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodiceContropartita))
                                Apollo.ApolloAPI.sx_Replace("ide_3581", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(iLocRow).Trim))
                                Apollo.ApolloAPI.sx_Replace("ide_2361", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RawMatEtichetta))
                                Apollo.ApolloAPI.sx_Replace("ide_0010", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ASSOC))
                                Apollo.ApolloAPI.sx_Commit()

                                iLocRow = iLocRow + 1
                            Next


                        Catch ex As Exception
                            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, GetStringUILang(32))
                        End Try


                    Else
                        iFileXml = iFileXml + 1
                        iFTENotImportedCount = iFTENotImportedCount + 1
                    End If

                Loop

                ' The Apollo area is closed once, after all files, whether or not any were
                ' imported.
                Apollo.ApolloAPI.sx_Close()

                ' The second count is the files left in the list: missing, rejected, declined or
                ' already imported.
                MsgBoxOverrides.MsgBox(GetStringUILang(568) & iFTEImported.ToString & GetStringUILang(569) & iFTENotImportedCount.ToString, MsgBoxStyle.Information, StringTable.GetString2(1024576))

                If iFTEImported > 0 Then ImportFteFiles = True
            End If
        End If
        Return ImportFteFiles
    End Function

#End Region

End Class
End Namespace
