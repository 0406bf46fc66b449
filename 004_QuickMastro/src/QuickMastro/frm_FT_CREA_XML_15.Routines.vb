' The e-invoice creation screen's routines and names lost from the first commit, written from their callers
' (this form's own files, the VAT-register export screen, the reverse-charge screen, the main menu's manual
' invoice entry) and from the fields they read and write.
Imports System.IO
Imports Apollo.ApolloAPI
Imports ApolloFormatting

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    ' Values of the e-invoice format (the simplified builder writes the same ones as literals).
    Private Const FORMATO_6_5 As String = "FPA12", FORMATO_1_2 As String = "FPR12"
    Private Const FORMATO_TD_SI As String = "SI", FORMATO_TV_IS As String = "0.00"
    Private Const FORMATO_TD_I As String = "I", FORMATO_TD_D As String = "D", FORMATO_TD_S As String = "S"
    Private Const FORMATO_SL As String = "LN", FORMATO_SM As String = "LS", FORMATO_CC As String = "CC", FORMATO_TZ As String = "TZ"
    Private Const FORMATO_MP_SU As String = "MP01", BeneficiarioNew As String = FORMATO_MP_SU
    Private Const FORMATO_TV_IT As String = "FORMATO_TV_IT", FORMATO_TV_INT As String = "FORMATO_TV_INT"
    Private Const Formato_ALG_ZIP As String = "ZIP", Formato_ALG_GZ As String = "GZ", Formato_ALG_RAR As String = "RAR", Formato_ALG_7Z As String = "7Z"
    Private Const Formato_ALG_TAR As String = "TAR", Formato_ALG_TAR_GZ As String = "TGZ", Formato_ALG_TAR_BZ2 As String = "TBZ2"
    Private Const cts0998NAT_Esente As String = "N4", cts0998NAT_NonImponibile As String = "N3"
    ' Names of codes, fields and titles whose text the first commit does not hold: each stands for itself.
    Private Const cts0998NAZIONE_RSM_CODICE As String = "cts0998NAZIONE_RSM_CODICE", cts0998NAZIONE_SMT_CODICE As String = "cts0998NAZIONE_SMT_CODICE"
    Private Const cts0998TIPO_ENTE_PA_CODICE_INFO_PA_SECDY As String = "cts0998TIPO_ENTE_PA_CODICE_INFO_PA_SECDY"
    Private Const MASTRO_IVA As String = "MASTRO_IVA", ANAGRAFICA_IVA_ALI_NUMERO As String = "ANAGRAFICA_IVA_ALI_NUMERO", ANAGRAFICA_IVA_ALI_NATURA As String = "ANAGRAFICA_IVA_ALI_NATURA"
    Private Const cETICHETTA As String = "cETICHETTA", cCampoNUMDECIMALIPREZZO As String = "cCampoNUMDECIMALIPREZZO"
    Private Const MSG_TITLE_ERROR As String = "MSG_TITLE_ERROR", MSG_TITLE_INFO As String = "MSG_TITLE_INFO"
    Private Const StringC2 As String = "", StringC07FillC2 As String = "0", NO_SOGGETTO_IVA As String = "0.00"
    Private Const DEF_STR_SINGLE_NUM_FORMAT As String = "00", DEF_STR_LONG_YEAR_FORMAT As String = "0000", DEF_STR_DATE_FORMAT As String = CLN_DATA
    Private ReadOnly Property PubTitolo As String = Activation.LicenseChecks.AppName
    ' Field names of the register of written e-invoice files (the cumulative writer uses the same).
    Private Const F_REG As String = "NUM_REGISTRO", F_NUM As String = "NUM_FATT", F_PROG As String = "--PiuFtXML--", F_FILE As String = "--NomeFileFTXML--"

    Private Class ClsMascheraConti
        Public Const cContoFungibile As String = "cContoFungibile"
    End Class

    ''' <summary>The dialog holding the cessionario's permanent establishment and fiscal representative.</summary>
    Private ReadOnly frm_FT_EXTRACESS_XML As New ExtracessModels.FiscalRepresentativeForm

    Private Shared Function CleanString(ByVal text As String) As String
        Return AmountTools.AppHelpers.CleanString(text)
    End Function

    ''' <summary>Text for a Causale element: XML-safe, at most the 200 characters the element takes.</summary>
    Private Shared Function CAST_CDATA(ByVal text As String) As String
        Dim s As String = CleanString(text)
        Return If(s.Length > 200, s.Substring(0, 200), s)
    End Function

    ''' <summary>The extension of fileName without its dot ("" when it has none).</summary>
    Private Shared Function GetFileExtension(ByVal fileName As String) As String
        Return Path.GetExtension(Trim(fileName)).TrimStart("."c)
    End Function

    Private Shared Function ConvertFileToBase64(ByVal bytes As Byte()) As String
        Return If(bytes Is Nothing, "", Convert.ToBase64String(bytes))
    End Function

    ' Hidden texts looked up by code: placeholders naming the code, as for the string table.
    Private Shared Function sys0998DVZ(ByVal code As String) As String
        Return "#" & code
    End Function
    Private Shared Function sys10087DVZ(ByVal code As String) As String
        Return "#" & code
    End Function
    Private Shared Function sys11045DVZ(ByVal code As String) As String
        Return "#" & code
    End Function

    ''' <summary>The folder the e-invoices of the current register are written to (as GenerateXml builds it).</summary>
    Private Function RegisterFolder() As String
        Return SessionState.AppState.ShipToAddress & Resources2.StringTable.GetString2(113250) & pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(37208)
    End Function

    ''' <summary>Empties the screen and the working state of the last document; the caller's settings
    ''' (register, invoice number, simplified/reverse-charge flags, the cumulative lists) stay.</summary>
    Public Sub ResetForm()
        If Publst_NumUnivFTXML Is Nothing Then Publst_NumUnivFTXML = New List(Of String)
        If Publst_NumFattura Is Nothing Then Publst_NumFattura = New List(Of String)
        If Publst_DataFattura Is Nothing Then Publst_DataFattura = New List(Of String)
        If Publst_Semplificata Is Nothing Then Publst_Semplificata = New List(Of String)
        If _registerCodes Is Nothing Then ReDim _registerCodes(4) : ReDim _columnIndexes(4)
        ReDim _gridObjects(30, 4) : ReDim _gridValues(1000, 2) : _elementCount = 0
        If _textArray1 Is Nothing Then _textArray1 = New String() {}
        ClearControls(Me)
        pubIsCumulativa = False : pubNomeFileXML = "" : pubIsNotaCredito = False : _fileBytes = Nothing
    End Sub

    Private Shared Sub ClearControls(parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is UC_FLEXGRID.UC_DataGridView Then
                DirectCast(c, UC_FLEXGRID.UC_DataGridView).RowCount = 0
            ElseIf TypeOf c Is ComboBox Then
                DirectCast(c, ComboBox).SelectedIndex = -1 : c.Text = ""
            ElseIf TypeOf c Is TextBox Then
                c.Text = ""
            ElseIf TypeOf c Is CheckBox Then
                DirectCast(c, CheckBox).Checked = False
            End If
            ClearControls(c)
        Next
    End Sub

    Private Sub ClearAfterSave()
        _fileBytes = Nothing
        txt_Allegato_NomeFile.Text = ""
        txt_Allegato_Descrizione.Text = ""
    End Sub

    Private Sub RefreshForm(sender As Object, e As EventArgs)
        UpdateFrameVisibility()
        Refresh()
    End Sub

    ''' <summary>Finds in the register of written e-invoices the file of invoice PubNumFattura of register
    ''' pubNUMREGISTRO: its path goes to txtURLFile and its progressive to the transmission data; found tells
    ''' whether the file is on disk.</summary>
    Public Sub SeekFattura(ByRef found As Boolean)
        found = False
        Dim fileName As String = "", progressive As String = ""
        If Data.BatchRunner.OpenFileWithRetry("") <> 0 Then
            sx_GoTop()
            Do While Not sx_Eof()
                If Val(sx_GetString(F_REG)) = pubNUMREGISTRO AndAlso Trim(sx_GetString(F_NUM)) = Trim(PubNumFattura) Then
                    fileName = Trim(sx_GetString(F_FILE)) : progressive = Trim(sx_GetString(F_PROG))
                End If
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        If fileName = "" Then Exit Sub
        txtURLFile.Text = If(Path.IsPathRooted(fileName), fileName, RegisterFolder() & fileName)
        txt_DatiTrasm_Progressivo.Text = progressive
        found = File.Exists(txtURLFile.Text)
    End Sub

    ''' <summary>Loads the register settings, with loadCompany the company data, and the e-invoice already
    ''' written for PubNumFattura when there is one; with showMessages a missing file is told.</summary>
    Public Sub LoadFattura(ByVal showMessages As Boolean, ByVal loadCompany As Boolean)
        Dim massiva As Boolean = pubMassiva
        LoadRegisters()
        pubMassiva = massiva
        If loadCompany Then LoadFormData(pubNUMREGISTRO)
        LoadParsedLines()
        Dim found As Boolean
        SeekFattura(found)
        If found Then
            pubNomeFileXML = txtURLFile.Text
            If Not pubIsSemplificata Then ReadXML(pubNomeFileXML)
            If pubIsSemplificata Then ReadXML_SEMP(pubNomeFileXML)
        ElseIf showMessages Then
            MsgBoxOverrides.MsgBox("File XML della fattura " & PubNumFattura & " non trovato.", MsgBoxStyle.Information, MSG_TITLE_INFO)
        End If
    End Sub

    ''' <summary>Writes the document to folder &amp; nomeFile (the simplified one when pubIsSemplificata); unless
    ''' exportOnly, the file is entered in the register of written e-invoices. True when the file exists.</summary>
    Private Function ScriveXML(folder As String, nomeFile As String, ordinaria As clsFatturaXML_Ordinaria_Write, semplificata As clsFatturaXML_Semplificata_Write, exportOnly As Boolean) As Boolean
        Dim fullPath As String = folder & nomeFile
        If pubIsSemplificata Then
            AmountTools.AppHelpers.SaveSimplifiedInvoice(semplificata, fullPath, semplificata.versione)
        Else
            AmountTools.AppHelpers.SaveOrdinaryInvoice(ordinaria, fullPath, ordinaria.versione)
        End If
        If Not File.Exists(fullPath) Then Return False
        If Not exportOnly AndAlso Data.BatchRunner.OpenFileWithRetry("") <> 0 Then
            sx_AppendBlank()
            sx_Replace(F_REG, 1024, ByteConverter.ToDefaultBytes(pubNUMREGISTRO.ToString("00")))
            sx_Replace(F_NUM, 1024, ByteConverter.ToDefaultBytes(Trim(PubNumFattura)))
            sx_Replace(F_PROG, 1024, ByteConverter.ToDefaultBytes(txt_DatiTrasm_Progressivo.Text))
            sx_Replace(F_FILE, 1024, ByteConverter.ToDefaultBytes(Path.GetFileName(fullPath)))
            sx_Replace("DATA_TXT", 1024, ByteConverter.ToDefaultBytes(txt_DatiGen_DataDoc.Text))
            sx_Commit()
            sx_Close()
        End If
        Return True
    End Function

    ''' <summary>The job of the "generate and create supply" button: the file at percorso goes into an
    ''' SDI supply through the supply screen, opened on this register from the document's date.</summary>
    Private Sub CreaFornitura(percorso As String, progressivo As String, numDoc As String)
        If Not File.Exists(percorso) Then
            MsgBoxOverrides.MsgBox("File XML " & progressivo & " del documento " & numDoc & " non trovato.", MsgBoxStyle.Critical, MSG_TITLE_ERROR)
            Exit Sub
        End If
        Dim frmGenera As New frm_FTE_GeneraFornitura
        frmGenera.pubNUMREGISTRO = pubNUMREGISTRO
        frmGenera.pubDataIni = txt_DatiGen_DataDoc.Text
        frmGenera.pubDataEnd = txt_DatiGen_DataDoc.Text
        frmGenera.ShowDialog(Me)
    End Sub

    ''' <summary>Batch creation of the e-invoice of PubNumFattura without questions; returns the messages
    ''' gathered, one per line.</summary>
    Public Function CreazioneMassiva(ByVal action As String) As String
        pubMassiva = True
        pubMessagiMassivi = ""
        LoadFattura(False, True)
        pubMassiva = True
        GenerateXml(action)
        pubMassiva = False
        Return pubMessagiMassivi & Resources2.StringTable.GetString2(2238)
    End Function

    ''' <summary>One e-invoice file holding a body for each invoice listed in Publst_NumFattura; returns its
    ''' path, or "" when none was written.</summary>
    Public Function CreazioneCumulativa(ByVal action As String) As String
        If Publst_NumFattura Is Nothing OrElse Publst_NumFattura.Count = 0 Then Return ""
        Dim ordinaria As New clsFatturaXML_Ordinaria_Write, semplificata As New clsFatturaXML_Semplificata_Write
        pubMassiva = True : pubMessagiMassivi = ""
        Dim simplified As Boolean = Publst_Semplificata(0) = Resources2.StringTable.GetString2(106)
        For i As Integer = 0 To Publst_NumFattura.Count - 1
            PubNumFattura = Publst_NumFattura(i) : PubNumUnivFTXML = Publst_NumUnivFTXML(i)
            pubIsSemplificata = simplified
            LoadFattura(False, True)
            pubMassiva = True
            If ValidateInvoiceData() Then
                If simplified Then CreaXML_SEMPLIFICATA(semplificata) Else CreaXML(ordinaria)
            End If
        Next
        pubMassiva = False
        If ordinaria.FatturaElettronicaBody.Count + semplificata.FatturaElettronicaBody.Count = 0 Then
            If pubMessagiMassivi <> "" Then MsgBoxOverrides.MsgBox(pubMessagiMassivi, MsgBoxStyle.Exclamation, MSG_TITLE_ERROR)
            Return ""
        End If
        txt_DatiTrasm_Progressivo.Text = ElectronicInvoiceImport.InvoiceUtilities.ConvertToKeyCode(AmountTools.AppHelpers.NextProgressiveNumber())
        Dim folder As String = RegisterFolder()
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        Dim nomeFile As String = Trim(txt_DatiTrasm_CodicePaese.Text) & Trim(txt_DatiTrasm_IdUni.Text) & Resources2.StringTable.GetString2(1308) & txt_DatiTrasm_Progressivo.Text & Resources2.StringTable.GetString2(246420)
        If simplified Then Return ScriveXMLCumulativoSemplificato(folder, nomeFile, semplificata)
        Return If(ScriveXML(folder, nomeFile, ordinaria, semplificata, False), folder & nomeFile, "")
    End Function

    ''' <summary>Deletes the e-invoice file written for PubNumFattura and its entry in the register; returns
    ''' what was done, one line.</summary>
    Public Function CancellazioneMassivaXML() As String
        Dim found As Boolean
        SeekFattura(found)
        Dim sep As String = Resources2.StringTable.GetString2(2238)
        If txtURLFile.Text = "" Then Return "Fattura " & PubNumFattura & ": nessun file XML registrato." & sep
        If found Then File.Delete(txtURLFile.Text)
        If Data.BatchRunner.OpenFileWithRetry("") <> 0 Then
            sx_GoTop()
            Do While Not sx_Eof()
                If Val(sx_GetString(F_REG)) = pubNUMREGISTRO AndAlso Trim(sx_GetString(F_NUM)) = Trim(PubNumFattura) Then sx_Delete()
                sx_Skip(1)
            Loop
            sx_Pack()
            sx_Commit()
            sx_Close()
        End If
        Return "Fattura " & PubNumFattura & ": file XML " & Path.GetFileName(txtURLFile.Text) & " eliminato." & sep
    End Function

    ''' <summary>Prepares a credit note (TD04) for invoice numFTRettificata on date dataNota from that
    ''' invoice's e-invoice; False when the invoice's file was not found.</summary>
    Public Function CreaNotaCredito(ByVal numFTRettificata As String, ByVal dataNota As String) As Boolean
        LoadFattura(True, True)
        If pubNomeFileXML = "" Then Return False
        Dim dataFT As String = txt_DatiGen_DataDoc.Text
        pubIsNotaCredito = True
        For i As Integer = 0 To cmb_TipoDocumento.Items.Count - 1
            If cmb_TipoDocumento.Items(i).ToString.StartsWith("TD04") Then cmb_TipoDocumento.SelectedIndex = i
        Next
        txt_DatiTrasm_Progressivo.Text = ""
        txt_DatiGen_NumDoc.Text = ""
        txt_DatiGen_DataDoc.Text = dataNota
        If Not pubIsSemplificata Then FlexCollegate.AddItem(vbTab & numFTRettificata & vbTab & dataFT, -1)
        Return True
    End Function

    ''' <summary>Prepares the screen for an e-invoice typed by hand: register settings and company data,
    ''' with the document number open to input.</summary>
    Public Sub CreaFatturaManuale()
        If pubNUMREGISTRO = 0 Then pubNUMREGISTRO = 1
        LoadFattura(False, True)
        txt_DatiGen_NumDoc.Enabled = True
    End Sub
End Class
End Namespace
