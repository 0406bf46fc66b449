' Builds an electronic-invoice XML file from the form's fields, with two export paths that share
' the same checks. Both first pass a licence feature check and ValidateInvoiceData, require a
' 5-character progressive, and build the file name from country code, IdUni and progressive. They
' create the per-client folder chain if needed before writing through ScriveXML. ExportXmlFile
' lets the user choose a location, writes into the default folder and then copies the file to the
' choice. GenerateXml writes straight into a folder named after the register number, and can also
' handle cumulative invoices and batch runs (pubMassiva), where problems go into pubMessagiMassivi
' instead of dialogs.
Imports diCrSysPKINet

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    Public WithEvents cmb_DatiTrasm_RegimeFiscale As ComboBox
    ''' <summary>
    ''' Receives the name of the exported file: the dialog's chosen path in ExportXmlFile, or the
    ''' bare generated file name in GenerateXml.
    ''' </summary>
    Public WithEvents txtURLFile As TextBox
    Public WithEvents txt_DatiTrasm_IdUni As mrTextbox.mrTextbox
    Public WithEvents txt_DatiTrasm_CodicePaese As mrTextbox.mrTextbox
    Public WithEvents FrameBollo As GroupBox
    Public WithEvents cmb_TipoDocumento As ComboBox
    Public WithEvents txt_DatiGen_DataDoc As mrTextbox.mrTextbox
    Public WithEvents txt_DatiGen_NumDoc As mrTextbox.mrTextbox
    Public WithEvents txtDataFT_Rettificata As mrTextbox.mrTextbox

    Private Sub ExportXmlFile(sender As Object, e As MouseEventArgs)
        If Not Activation.LicenseChecks.IsFeatureEnabled(Resources2.StringTable.GetString2(907238), False) Then Exit Sub
        ' From here any runtime error jumps to L0, which shows the message and resumes at the
        ' statement after the one that failed, so the export continues rather than stopping.
        On Error GoTo L0
        If ValidateInvoiceData() Then
            txt_DatiTrasm_Progressivo.Enabled = False
            txt_DatiTrasm_Progressivo.ReadOnly = True
            If Not txt_DatiTrasm_Progressivo.Text.Trim().Length = 5 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907274), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            ' The shared progressive is overwritten only when it already holds a value; an empty
            ' one stays empty.
            If PubNumUnivFTXML <> "" Then
                PubNumUnivFTXML = txt_DatiTrasm_Progressivo.Text
            End If
            Dim progressivo As String = txt_DatiTrasm_Progressivo.Text
            Dim nomeFile As String
            ' Padding to 16 spaces and cutting at 16 caps the checked code at 16 characters. A
            ' 20-character entry is cut to 16, while an 11-character entry stays at 11.
            Dim idCodice As String = Trim(Mid(txt_DatiTrasm_IdUni.Text & Space(16), 1, 16))
            ' Codes shorter than 11 characters are refused outright. Lengths of 12 to 15 reach the
            ' next check, which lets the user decide whether to go on.
            If Len(idCodice) < 11 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907432), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            If Not Len(idCodice) = 11 And Not Len(idCodice) = 16 Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907576), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Dim codicePaese As String = Trim(txt_DatiTrasm_CodicePaese.Text)
            If codicePaese = "" Then
                codicePaese = Resources2.StringTable.GetString2(8586)
            End If
            ' The file name uses the full trimmed IdUni text, not the 16-character cut checked
            ' above.
            nomeFile = codicePaese & Trim(txt_DatiTrasm_IdUni.Text) & Resources2.StringTable.GetString2(1308) & progressivo & Resources2.StringTable.GetString2(246420)
            Dim subFolder As String = Resources2.StringTable.GetString2(806152)
            codicePaese = Trim(txt_DatiTrasm_CodicePaese.Text)
            If codicePaese = "" Then
                codicePaese = Resources2.StringTable.GetString2(8586)
            End If
            nomeFile = codicePaese & Trim(txt_DatiTrasm_IdUni.Text) & Resources2.StringTable.GetString2(1308) & progressivo & Resources2.StringTable.GetString2(246420)
            ' When the export subfolder is missing, the root and client folders are created first,
            ' in order, because MkDir makes only one level.
            If Not System.IO.Directory.Exists(SessionState.AppState.ShipToAddress & subFolder) Then
                Dim rootDir As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(246432))
                If Not System.IO.Directory.Exists(rootDir) Then
                    MkDir(rootDir)
                End If
                Dim clientDir As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(246432)) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(37208)
                If Not System.IO.Directory.Exists(clientDir) Then
                    MkDir(clientDir)
                End If
                MkDir(SessionState.AppState.ShipToAddress & subFolder)
            End If
            ' The default target folder, ending in the separator, is combined with the generated
            ' name into defaultPath. That path later serves as the reference directory.
            Dim folder As String = SessionState.AppState.ShipToAddress & subFolder & Resources2.StringTable.GetString2(37208)
            Dim defaultPath As String = folder.Trim().ToUpper() & nomeFile
            Dim dlg As New SaveFileDialog()
            dlg.Filter = Resources2.StringTable.GetString2(907764)
            dlg.Title = Resources2.StringTable.GetString2(16970)
            dlg.FileName = nomeFile
            ' Errors while setting the initial folder or showing the dialog are ignored here.
            ' Error handling is switched back to L0 once a file name is in hand.
            On Error Resume Next
            dlg.InitialDirectory = folder
            ' A cancelled dialog or a blank file name ends the export before anything is written.
            If dlg.ShowDialog() = DialogResult.Cancel Or dlg.FileName.Trim() = "" Then
                Exit Sub
            End If
            nomeFile = dlg.FileName
            ' Clearing folder makes the later existence check and ScriveXML work on nomeFile
            ' alone, which by then is a full path.
            folder = ""
            On Error GoTo L0
            txtURLFile.Text = Trim(nomeFile)
            Dim chosenPath As String = Trim(nomeFile)
            ' Paths longer than 100 characters are refused before any file is written.
            If nomeFile.Length > 100 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907804) & nomeFile & Resources2.StringTable.GetString2(907874), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Both directories are trimmed and upper-cased, so a choice that differs only in
            ' letter case counts as the default folder.
            Dim chosenDir As String = System.IO.Path.GetDirectoryName(nomeFile).Trim().ToUpper()
            Dim defaultDir As String = System.IO.Path.GetDirectoryName(defaultPath).Trim().ToUpper()
            Dim copyNeeded As Boolean = False
            ' For a folder other than the default, the file is first written into the default
            ' directory under the chosen file name. It is then copied to the chosen path
            ' afterwards.
            If chosenDir <> defaultDir Then
                nomeFile = defaultDir & Resources2.StringTable.GetString2(37208) & System.IO.Path.GetFileName(nomeFile)
                copyNeeded = True
            End If
            ' Overwriting an existing file needs an explicit Yes, and the dialog's default button
            ' is No.
            If System.IO.File.Exists(folder & nomeFile) Then
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(902724) & nomeFile & Resources2.StringTable.GetString2(907918), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Both writers are created, but only the one matching pubIsSemplificata is filled.
            ' Both are handed to ScriveXML.
            Dim ordinaria As New clsFatturaXML_Ordinaria_Write()
            Dim semplificata As New clsFatturaXML_Semplificata_Write()
            If pubIsSemplificata Then
                CreaXML_SEMPLIFICATA(semplificata)
            Else
                CreaXML(ordinaria)
            End If
            If ScriveXML(folder, nomeFile, ordinaria, semplificata, True) Then
                If copyNeeded Then
                    ' The copy overwrites any file already at the path the user chose.
                    System.IO.File.Copy(nomeFile, chosenPath, True)
                End If
            End If
            ' After the export the form is cleared and reloaded for the current register number.
            ResetForm()
            LoadFormData(_registerNumber)
            RefreshForm(Nothing, Nothing)
            If pubIsInversione Then
                Exit Sub
            End If
        End If
        Exit Sub
L0:
        ' Resume Next sends execution back to the statement after the failing one, so later steps
        ' still run after the message.
        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(246622) & Err.Description, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        Resume Next
    End Sub

    Private Sub EnableNumDoc(sender As Object, e As MouseEventArgs)
        txt_DatiGen_NumDoc.Enabled = True
    End Sub

    Private Sub NoOpHandler(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnTipoDocumentoChanged(sender As Object, e As EventArgs)
        ' Picking a document type whose first four characters match the stored code sets a fixed
        ' causale. Switching away clears the causale only if it still contains that fixed text.
        If Mid(cmb_TipoDocumento.Text, 1, 4) = Resources2.StringTable.GetString2(908000) Then
            txt_DatiGen_Causale.Text = Resources2.StringTable.GetString2(908012)
        Else
            If txt_DatiGen_Causale.Text.Contains(Resources2.StringTable.GetString2(908012)) Then txt_DatiGen_Causale.Text = ""
        End If
        ' For simplified invoices, a matching type shows the corrected-invoice group at
        ' FrameBollo's position and prefills its date with the document date.
        If pubIsSemplificata Then
            If cmb_TipoDocumento.Text.StartsWith(Resources2.StringTable.GetString2(11270)) Then
                GroupBoxDatiFTRettificata.Visible = True
                GroupBoxDatiFTRettificata.Top = FrameBollo.Top
                txtDataFT_Rettificata.Text = txt_DatiGen_DataDoc.Text
            Else
                GroupBoxDatiFTRettificata.Visible = False
            End If
        End If
    End Sub

    Private Sub OnRegimeFiscaleChanged(sender As Object, e As EventArgs)
        ' The 20-space padding guarantees Mid returns four characters even for a short combo text.
        ' The default causale is filled in only when the causale is empty.
        If Mid(cmb_DatiTrasm_RegimeFiscale.Text & Space(20), 1, 4) = Resources2.StringTable.GetString2(425776) Then
            If txt_DatiGen_Causale.Text.Trim() = "" Then txt_DatiGen_Causale.Text = Resources2.StringTable.GetString2(908126)
        End If
    End Sub

    Private Sub GenerateXml(Optional action As String = "")
        Dim progressivo As String = Nothing
        Dim nomeFile As String = Nothing
        Dim percorso As String = Nothing
        Dim folder As String = ""
        Dim clientDir As String = ""
        Dim rootDir As String = ""
        Dim codicePaese As String = ""
        Dim subFolder As String = ""
        Dim idCodice As String = ""
        Dim nextNumber As String = ""
        If Not Activation.LicenseChecks.IsFeatureEnabled(Resources2.StringTable.GetString2(907238), False) Then Exit Sub
        On Error GoTo L0
        If ValidateInvoiceData() Then
            ' A cumulative invoice that already has bodies skips the progressive and file-name
            ' setup. It only adds the current invoice to the shared cumulative object further
            ' down, without writing a file.
            If pubIsCumulativa AndAlso pubFatturaCumulativa.FatturaElettronicaBody.Count > 0 Then
            Else
                txt_DatiTrasm_Progressivo.ReadOnly = True
                ' A blank progressive is filled with the next number from AmountTools, converted
                ' by ConvertToKeyCode, before the 5-character length check.
                If Trim(txt_DatiTrasm_Progressivo.Text) = "" Then
                    nextNumber = AmountTools.AppHelpers.NextProgressiveNumber()
                    txt_DatiTrasm_Progressivo.Text = ElectronicInvoiceImport.InvoiceUtilities.ConvertToKeyCode(nextNumber)
                End If
                If Not txt_DatiTrasm_Progressivo.Text.Trim().Length = 5 Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907274), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
                If PubNumUnivFTXML <> "" Then
                    PubNumUnivFTXML = txt_DatiTrasm_Progressivo.Text
                End If
                progressivo = txt_DatiTrasm_Progressivo.Text
                idCodice = Trim(Mid(txt_DatiTrasm_IdUni.Text & Space(16), 1, 16))
                ' In a batch run an IdUni of unexpected length is logged in pubMessagiMassivi and
                ' this invoice is skipped. Interactive runs ask the user instead.
                If Not Len(idCodice) = 11 And Not Len(idCodice) = 16 Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(908216)
                        Exit Sub
                    End If
                    If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(907576), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                ' The subfolder name ends with the register number formatted with a format string,
                ' so each register gets its own folder.
                subFolder = Resources2.StringTable.GetString2(113250) & pubNUMREGISTRO.ToString(Resources2.StringTable.GetString2(1580))
                codicePaese = Trim(txt_DatiTrasm_CodicePaese.Text)
                If codicePaese = "" Then
                    codicePaese = Resources2.StringTable.GetString2(8586)
                End If
                nomeFile = codicePaese & Trim(txt_DatiTrasm_IdUni.Text) & Resources2.StringTable.GetString2(1308) & progressivo & Resources2.StringTable.GetString2(246420)
                If Not System.IO.Directory.Exists(SessionState.AppState.ShipToAddress & subFolder) Then
                    rootDir = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(246432))
                    ' Dir with the Directory attribute returns an empty string when the root
                    ' folder does not exist yet.
                    If Dir(rootDir, FileAttribute.Directory) = "" Then
                        MkDir(rootDir)
                    End If
                    clientDir = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(246432)) & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(37208)
                    If Not System.IO.Directory.Exists(clientDir) Then
                        MkDir(clientDir)
                    End If
                    MkDir(SessionState.AppState.ShipToAddress & subFolder)
                End If
                folder = SessionState.AppState.ShipToAddress & subFolder & Resources2.StringTable.GetString2(37208)
                txtURLFile.Text = Trim(nomeFile)
                ' percorso holds the full target path, which is later shown to the user or passed
                ' to CreaFornitura.
                percorso = folder & Trim(nomeFile)
                ' An existing file is overwritten without asking in batch runs, with a note added
                ' to the log. Interactive runs need a Yes, defaulting to No.
                If System.IO.File.Exists(folder & nomeFile) Then
                    If pubMassiva Then
                        pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(870316) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(908366) & nomeFile & Resources2.StringTable.GetString2(908394)
                    Else
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(902724) & nomeFile & Resources2.StringTable.GetString2(907918), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' Cumulative invoices are only added to the shared pubFatturaCumulativa or
            ' pubFatturaCumulativaSemplificata objects. Nothing is written in this branch.
            If pubIsCumulativa Then
                If pubIsSemplificata Then
                    CreaXML_SEMPLIFICATA(pubFatturaCumulativaSemplificata)
                Else
                    CreaXML(pubFatturaCumulativa)
                End If
            Else
                Dim ordinaria As New clsFatturaXML_Ordinaria_Write()
                Dim semplificata As New clsFatturaXML_Semplificata_Write()
                If pubIsSemplificata Then
                    CreaXML_SEMPLIFICATA(semplificata)
                    ' No body means there is nothing to write. Both runs stop here, and a batch
                    ' run also records a message.
                    If semplificata.FatturaElettronicaBody.Count = 0 Then
                        If pubMassiva Then
                            pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(908504) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(908580)
                            Exit Sub
                        Else
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(908622), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                    End If
                Else
                    CreaXML(ordinaria)
                    If ordinaria.FatturaElettronicaBody.Count = 0 Then
                        If pubMassiva Then
                            pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(908504) & txt_DatiGen_NumDoc.Text & Resources2.StringTable.GetString2(59918) & txt_DatiGen_DataDoc.Text & Resources2.StringTable.GetString2(908580)
                            Exit Sub
                        Else
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(908622), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            Exit Sub
                        End If
                    End If
                End If
                If ScriveXML(folder, nomeFile, ordinaria, semplificata, False) Then
                    ' The action string matches the value passed by OnGenerateAndCreateClick. In
                    ' that case the written file is also passed to CreaFornitura with the
                    ' progressive and the document number trimmed at the end.
                    If action = Resources2.StringTable.GetString2(908804) Then
                        Dim numDoc As String = txt_DatiGen_NumDoc.Text.TrimEnd()
                        CreaFornitura(percorso, progressivo, numDoc)
                    Else
                        ' Batch runs suppress the "file written" message; interactive runs show
                        ' the full path.
                        If pubMassiva Then
                        Else
                            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(903528) & percorso, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                        End If
                    End If
                End If
                ' Batch runs stop here, leaving the form as it is for the caller's next invoice.
                If pubMassiva Then
                    Exit Sub
                End If
                ' After a single interactive export the form is cleared, and unless
                ' pubIsInversione is set, the invoice is reloaded through LoadFattura.
                ClearAfterSave()
                If pubIsInversione Then
                    Exit Sub
                End If
                LoadFattura(False, True)
            End If
        End If
        Exit Sub
L0:
        ' Error number 2 ends the procedure silently with no message in either mode.
        If Err.Number = 2 Then
            Exit Sub
        End If
        ' In batch mode the error is appended to the log and the procedure ends. Interactive mode
        ' shows it and resumes at the next statement.
        If pubMassiva Then
            pubMessagiMassivi = pubMessagiMassivi & Resources2.StringTable.GetString2(908826) & Err.Description & Resources2.StringTable.GetString2(2238)
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(246622) & Err.Description, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Resume Next
        End If
    End Sub

    Private Sub OnGenerateClick(sender As Object, e As MouseEventArgs)
        GenerateXml("")
    End Sub

    Private Sub OnGenerateAndCreateClick(sender As Object, e As MouseEventArgs)
        ' Passes the same action string that GenerateXml compares against, so this button also
        ' runs CreaFornitura after a successful write.
        GenerateXml(Resources2.StringTable.GetString2(908804))
    End Sub

    ''' <summary>
    ''' Appends a row to flexScadenze that repeats the header text of the first two columns and
    ''' leaves the others empty. With four columns the row is header0, separator, header1,
    ''' separator, separator, separator.
    ''' </summary>
    Private Sub AddScadenzaHeader(sender As Object, e As MouseEventArgs)
        Dim riga As String = ""
        For col As Integer = 0 To flexScadenze.ColumCount - 1
            If Not col < 2 Then
                riga &= Resources2.StringTable.GetString2(11550)
            Else
                riga = riga & flexScadenze.TextMatrix(0, col) & Resources2.StringTable.GetString2(11550)
            End If
        Next
        flexScadenze.AddItem(riga, -1)
    End Sub
End Class
End Namespace
