' Saves a simplified electronic invoice as XML, then records its transmission progressive in the
' local archive, refusing progressives already used and proposing the next free one. If the
' progressive is accepted, it stamps the progressive onto every listed invoice and writes the
' public-office code, reference and PEC address onto the matching recipient record. It returns the
' full XML path, or an empty string when a progressive clash stops the run. The archive calls rely
' on order: each set order, seek or query works on the file most recently opened.
Imports System.IO
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Connections
Imports ElectronicInvoiceImport
Imports SessionState
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are read at the end of the function to find the recipient record by its
    ''' identifiers and to fill its office code, reference and PEC fields.
    ''' </summary>
    Public WithEvents txtEmailPECDestinatario As mrTextbox.mrTextbox
    Public WithEvents txt_Cess_CodFiscale As mrTextbox.mrTextbox
    Public WithEvents txt_Cess_CodIdentificativo As mrTextbox.mrTextbox
    Public WithEvents txt_CedPre_RifAmministraz As mrTextbox.mrTextbox
    Public WithEvents cmb_DatiTrasm_CodUfficioAmm As System.Windows.Forms.ComboBox

#Region "Creazione del file XML"
    Function ScriveXMLCumulativoSemplificato(sPathXML As String, sNomeFile As String, ByRef ftXML As clsFatturaXML_Semplificata_Write) As String
        Dim NomeArchivio As String
        Dim xFile As String
        Dim sFILE As String

        ' The registry number is padded to two digits, so registry 3 gives "SI_NC_MASTER_03_", and
        ' the archive name is built from session paths around it.
        sFILE = "SI_NC_MASTER_" & pubNUMREGISTRO.ToString("00") & "_"
        NomeArchivio = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & "SI_NC_DETAIL_" & AppState.ClientNote & "_" & sFILE & ".MRO"

        '   copia del tracciato
        '   - se NON esiste già
        If Not File.Exists(NomeArchivio) Then
            sFILE = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.DefaultPageLabel) & "\DATI\SI_Fatture.MRO"
            xFile = NomeArchivio
            ' The template is copied only when the archive is missing, so existing records are
            ' never replaced by the empty template.
            File.Copy(sFILE, xFile, True)
        End If

        Dim NumFiscaleDatore As String = ""
        Dim NumFatt, NomeFileXMLAttuale As String
        NumFatt = ""
        NomeFileXMLAttuale = sPathXML & sNomeFile
        ' The XML is written with the version held by the invoice object before any progressive
        ' check runs.
        AppHelpers.SaveSimplifiedInvoice(ftXML, NomeFileXMLAttuale, ftXML.versione)

        ' Pads or cuts the progressive to exactly 10 characters, so "123" becomes "123" followed
        ' by seven spaces, matching the archive key width.
        Dim NumProgressiveFTXML1 As String = Mid(txt_DatiTrasm_Progressivo.Text & Space(10), 1, 10)
        ' Val("42") formatted with "0#####" gives "000042"; for a reversal the document number
        ' typed by the user is used unpadded.
        Dim xNumFattura As String = Val(PubNumFattura).ToString("0#####")
        If pubIsInversione Then xNumFattura = txt_DatiGen_NumDoc.Text.Trim()
        Dim xNumRegistro As String = pubNUMREGISTRO.ToString("00")
        Dim xNomeArchivio As String = Trim(sNomeFile)

        '   FATTURE E NOTE DI CREDITO EMESSE
        '   ********************************

        '   scrive i dati FT, NC con relativa data ed importo totale
        '   -   controlla prima se la FT esiste (numero ed anno)
        If File.Exists(AppState.ItemUnit) Then
            If BatchRunner.OpenFileWithRetry("0") Then
                Dim xFT_NUM_FATT_ORIG As String
                Dim sKEY_FT_NUM_FATT_ORIG As String
                Dim lNumRecord As Long
                Dim xStrTemp As Integer

                '   controlla il progressivo
                sx_SetOrder(sx_TagArea("2"))

                ' Looks up the progressive under order tag "2" to see whether another invoice
                ' already holds it.
                If sx_Seek(NumProgressiveFTXML1) Then
                    xFT_NUM_FATT_ORIG = Trim(sx_GetString("NUM_FATT"))
                    xNumRegistro = Trim(sx_GetString("NUM_REGISTRO"))
                    sx_Close()

                    '   Se la fatture è stata già cancellata
                    If xFT_NUM_FATT_ORIG.StartsWith("*") Then
                        MsgBox("*** PROGRESSIVO " & NumProgressiveFTXML1 & " GIA' USATO IN ELIMINATI ****", MsgBoxStyle.Critical, MSG_TITLE_ERROR)
                        Dim xValue As String = AppHelpers.NextProgressiveNumber()
                        txt_DatiTrasm_Progressivo.Text = InvoiceUtilities.ConvertToKeyCode(xValue)
                        Return ""
                    Else
                        ' The same progressive on a different invoice number is only a warning;
                        ' answering No aborts and proposes the next progressive.
                        If xFT_NUM_FATT_ORIG <> xNumFattura Then
                            If MsgBox("*** PROGRESSIVO " & NumProgressiveFTXML1 & " GIA' USATO IN FT N." & xFT_NUM_FATT_ORIG & " del " & xNumRegistro & " ****" & vbCrLf & "Vuoi continuare lo stesso?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, MSG_TITLE_ERROR) = MsgBoxResult.No Then
                                Dim xValue As String = AppHelpers.NextProgressiveNumber()
                                txt_DatiTrasm_Progressivo.Text = InvoiceUtilities.ConvertToKeyCode(xValue)
                                Return ""
                            End If
                        End If
                    End If
                    BatchRunner.OpenFileWithRetry("0")
                End If

                '   controlla la ----q--- come chiave unica
                sx_SetOrder(sx_TagArea("5"))
                sKEY_FT_NUM_FATT_ORIG = xNomeArchivio.ToUpper()
                ' Both conditions must match, so the same file name under another registry is not
                ' treated as a clash.
                Dim xQuery As String = "(NUM_REGISTRO=*" & xNumRegistro & "*).AND.(--PiuFtXML--=*" & sKEY_FT_NUM_FATT_ORIG & "*)"
                sx_Query(xQuery)
                lNumRecord = sx_QueryRecCount()
                If lNumRecord Then
                    xFT_NUM_FATT_ORIG = sx_GetString("NUM_FATT").Trim()
                    ' Any suffix after the first hyphen is dropped before comparing, so "125-A" is
                    ' compared as "125".
                    xStrTemp = InStr(1, xFT_NUM_FATT_ORIG, "-", vbBinaryCompare)
                    If xStrTemp > 0 Then
                        xFT_NUM_FATT_ORIG = Mid(xFT_NUM_FATT_ORIG, 1, xStrTemp - 1)
                    End If

                    If xFT_NUM_FATT_ORIG <> xNumFattura Then
                        sx_Close()

                        MsgBox("*** PROGRESSIVO " & xFT_NUM_FATT_ORIG & " GIA' USATO NEL REGISTRO ***", MsgBoxStyle.Critical, MSG_TITLE_ERROR)
                        Dim xValue As String = AppHelpers.NextProgressiveNumber()
                        txt_DatiTrasm_Progressivo.Text = InvoiceUtilities.ConvertToKeyCode(xValue)
                        Return ""

                    End If

                End If

                sx_CloseIndexes()

                Dim xlDataSistema1 As String
                Dim xlOraSistema As String
                Dim sNumFattura As String
                Dim sData As String

                xlDataSistema1 = Now.Day.ToString("0#") & "-" & Now.Month.ToString("0#") & "-" & Now.Year.ToString("0###")
                ' Hours and minutes are zero-padded, so 9:07 is stored as "09:07" in NUM_VALUE.
                xlOraSistema = Now.Hour.ToString("0#") & ":" & Now.Minute.ToString("0#")

                ' Only the first invoice of the list gives the number and date of the new record,
                ' and that date fills both DATA_TXT and DATA_SCAD.
                sNumFattura = Publst_NumFattura.Item(0)
                sData = Publst_DataFattura.Item(0)

                '   Inserico i riferimenti alla fattura Originale
                sx_AppendBlank()
                sx_Replace("NUM_REGISTRO", 1024, ByteConverter.ToDefaultBytes(xNumRegistro))
                sx_Replace("NUM_FATT", 1024, ByteConverter.ToDefaultBytes(sNumFattura))
                sx_Replace("--PiuFtXML--", 1024, ByteConverter.ToDefaultBytes(NumProgressiveFTXML1))
                sx_Replace("--NomeFileFTXML--", 1024, ByteConverter.ToDefaultBytes(xNomeArchivio))
                sx_Replace("DATA_TXT", 1024, ByteConverter.ToDefaultBytes(sData))
                sx_Replace("NUM_VALUE", 1024, ByteConverter.ToDefaultBytes(xlOraSistema))
                sx_Replace("DATA_SCAD", 1024, ByteConverter.ToDefaultBytes(sData))
            End If

            sx_Commit()
            sx_Close()

            '   aggiorna il numero del file se è stato inserito un file diverso dal predefinito NomeFileXML_Padre(FT)(NC).xml
            LicenseVerifier.RunProcess(AppState.ItemCategory, False, False, False)

            ' The registry number picks which table is opened for the stamping loop; values other
            ' than 1 to 4 open none.
            Select Case pubNUMREGISTRO
                Case 1
                    BatchRunner.OpenReportExtraColumnAETable("0", True)
                Case 2
                    BatchRunner.OpenReportExtraColumnAATable("0", True)
                Case 3
                    BatchRunner.OpenReportExtraColumnASTable("0", True)
                Case 4
                    BatchRunner.OpenReportExtraColumnATTable("0", True)
            End Select

            '   insrisce il numero di progressivo nelle fatture emesse
            '   Aggiorna il progressivo nelle FT
            For Each xx As String In Publst_NumFattura
                '   controlla il progressivo
                If sx_Seek(xx) Then
                    ' Each invoice number found by seek receives the same progressive; numbers not
                    ' found are skipped without notice.
                    sx_Replace("--PiuFtXML--", 1024, ByteConverter.ToDefaultBytes(NumProgressiveFTXML1))
                End If
            Next

            sx_Commit()
            sx_Close()
        End If

        sx_CloseAll()

        '   devo richiamare la procedura di assegnazione del progressivo
        If BatchRunner.RunOrderedPageBatch("0", True) Then
            ' The recipient's identifier and tax code are trimmed here and padded below to fixed
            ' widths of 18 and 20 characters.
            Dim xSoggettoEmittente As String = Trim(txt_Cess_CodIdentificativo.Text)
            Dim cFISSO_CAPACITA_REDDITUALE As String = Trim(txt_Cess_CodFiscale.Text)
            Dim cProtocollo As String


            ' The result is always 38 characters long: 18 for the identifier followed by 20 for
            ' the tax code.
            cProtocollo = Mid(xSoggettoEmittente & Space(20), 1, 18) & Mid(cFISSO_CAPACITA_REDDITUALE & Space(20), 1, 20)


            '   APPO ********************************
            Dim sSQL As String
            ' The query matches the recipient on both padded identifiers inside KEY_SEZIONALE, so
            ' both must equal what the record holds.
            sSQL =
                "(KEY_SEZIONALE=*IdFiscaleIva*" & Mid(xSoggettoEmittente & Space(20), 1, 18) & Chr(34) & ")" _
                & ".AND.(KEY_SEZIONALE=*CodiceFiscale*" & Mid(cFISSO_CAPACITA_REDDITUALE & Space(20), 1, 20) & Chr(34) & ")"

            sx_Query(sSQL)
            ' The fields are written only when a recipient record matches; otherwise the archive
            ' is closed unchanged.
            If sx_QueryRecCount > 0 Then
                sx_Replace("NUM_FATT", 1024, ByteConverter.ToDefaultBytes(UCase(txt_CedPre_RifAmministraz.Text)))
                sx_Replace("DATA_SCAD", 1024, ByteConverter.ToDefaultBytes(UCase(cmb_DatiTrasm_CodUfficioAmm.Text)))
                ' A blank PEC box leaves any stored PEC address untouched instead of clearing it.
                If Trim(txtEmailPECDestinatario.Text) <> "" Then
                    sx_Replace("RESERVED_FOR_USE", 1024, ByteConverter.ToDefaultBytes(UCase(txtEmailPECDestinatario.Text)))
                End If

            End If
            sx_Close()
        End If


        '   Emette la finestra di fine lavoro
        MsgBox("Generato il File XML => " & vbCrLf & vbCrLf & sPathXML & sNomeFile, MsgBoxStyle.Information, MSG_TITLE_INFO)
        ' The returned path is built the same way as the path given to the XML writer.
        ScriveXMLCumulativoSemplificato = sPathXML & sNomeFile

    End Function
#End Region

End Class
End Namespace
