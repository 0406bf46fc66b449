' Puts the invoice entry form into edit-and-delete mode for an existing document and handles its
' field-level events. SetModCancella sets the navigation buttons around CurrentNumber, resets the
' mode flags, loads the document and validates it. For quotes ("PRE") with saving enabled, it then
' posts entries and may export three record entries. LostFocus handlers keep the last typed text
' or grid cell value in LastCode. The Validating handlers either open the account lookup for a VAT
' code and write the result back, or splice a document number into a description field, and all of
' them do nothing while SkipValidation is set.
Imports SessionState
Imports DataFileTools
Imports AccountLookup

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order matters: the mode flags are set before ConfigureGrids and LoadInvoice run.
    ''' SkipValidation and IsLoading are set False only after LoadInvoice, so the Validating
    ''' handlers below react only from that point on.
    ''' </summary>
    Public Sub SetModCancella(ByVal arrHexNumOperaz() As String)
        Me.frameAvantiDietro.Visible = True
        Me.btnPrecNum.Text = "<<"
        ' Neighbour numbers come from Val(CurrentNumber): "5" gives 4 and 6, formatted with
        ' VarFormatTotDoc. When the value is 1 or less, the previous button keeps "<<".
        ' Non-numeric text counts as 0, so it shows "<<" and a next number of 1.
        If Val(CurrentNumber) > 1 Then
            Me.btnPrecNum.Text = (Val(CurrentNumber) - 1).ToString(AppState.VarFormatTotDoc)
        End If
        Me.btnNextNum.Text = (Val(CurrentNumber) + 1).ToString(AppState.VarFormatTotDoc)
        AppState.ExportPath = ""
        Me.Text = "MODIFICA CANCELLA FATTURA"
        Me.cmdCancella.Visible = True
        IsNew = False
        _readOnlyMode = False
        AllowOverwrite = False
        ' With SkipValidation2 True, FormatMskNumValidating does not call ValidateTagCode while
        ' the form is in this mode.
        SkipValidation2 = True
        HasFailed = False
        Me.StatusBar1.Items(8).AutoSize = True
        ' These checks replace the invoice title set above when OperationMode is "PRE" or "ORD".
        If OperationMode = "PRE" Then
            Me.Text = "MODIFICA CANCELLA PREVENTIVO VEICOLI"
        End If
        If OperationMode = "ORD" Then
            Me.Text = "MODIFICA CANCELLA ORDINE VEICOLI"
        End If
        Call ConfigureGrids()
        Call LoadInvoice(arrHexNumOperaz)
        SkipValidation = False
        IsLoading = False
        Call ValidateEntries(False, -1)
        _attachmentPath = ""
        ' The attachment buttons appear only when AttachmentName holds something other than
        ' blanks.
        If Trim(AttachmentName) = "" Then
            Me.cmdEraseAllegato.Visible = False
            Me.cmdShowAllegato.Visible = False
        Else
            Me.cmdEraseAllegato.Visible = True
            Me.cmdShowAllegato.Visible = True
        End If
        Me.txtTypeDoc.Text = DocumentType
        ' Export happens only for a "PRE" document with saving enabled, only when
        ' PostEntries(True) returns True, and only when AppState.IsReadOnly is set. It writes one
        ' entry for each of ItemCodes(0) to ItemCodes(2), so ItemCodes needs at least three
        ' elements. Each entry gets Detail "S" and the archive document type as its Note.
        If IsSaveEnabled = True And OperationMode = "PRE" Then
            If PostEntries(True) = True Then
                If AppState.IsReadOnly Then
                    Dim strParent As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                    Dim arrayList As New List(Of FileHelper.RecordEntry)()
                    Dim parama As New FileHelper.RecordEntry
                    parama.Title = ItemCodes(0)
                    parama.Detail = "S"
                    parama.Note = AppState.ArchiveDocumentType
                    arrayList.Add(parama)
                    parama = New FileHelper.RecordEntry
                    parama.Title = ItemCodes(1)
                    parama.Detail = "S"
                    parama.Note = AppState.ArchiveDocumentType
                    arrayList.Add(parama)
                    parama = New FileHelper.RecordEntry
                    parama.Title = ItemCodes(2)
                    parama.Detail = "S"
                    parama.Note = AppState.ArchiveDocumentType
                    arrayList.Add(parama)
                    FileHelper.ExportRecords(CStr(strParent), arrayList)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' This runs on LostFocus despite its name. It, and the handlers after it, record the control's
    ''' current text in LastCode.
    ''' </summary>
    Private Sub CodeContoTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCodConto.LostFocus
        LastCode = txtCodConto.Text
    End Sub
    Private Sub CodeDoganaTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCodDogana.LostFocus
        LastCode = txtCodDogana.Text
    End Sub
    Private Sub CodeSpedizioniereTextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCodSpedizioniere.LostFocus
        LastCode = txtCodSpedizioniere.Text
    End Sub
    Private Sub FlexGridCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexFA.LostFocus
        ' Any exception is swallowed, for example when there is no current cell or its value is
        ' Nothing. In that case LastCode keeps its previous value.
        Try
            LastCode = FlexFA.CurrentCell.Value.ToString().Trim()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FlexDoganaCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexFA_DOGANA.LostFocus
        Try
            LastCode = FlexFA_DOGANA.CurrentCell.Value.ToString().Trim()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FlexSpedizioniCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexFA_SPEDIZ.LostFocus
        Try
            LastCode = FlexFA_SPEDIZ.CurrentCell.Value.ToString().Trim()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub IvaAcqOneValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodIVAACQ.Validating
        ' Each VAT code box passes its own slot ("A", "A2", "A3") so the lookup result goes back
        ' to the matching code and description boxes.
        If Not SkipValidation Then Call ShowIvaCodeDialog("A")
    End Sub
    Private Sub IvaAcqTwoValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodIVAACQ2.Validating
        If Not SkipValidation Then Call ShowIvaCodeDialog("A2")
    End Sub
    Private Sub IvaAcqThreeValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodIVAACQ3.Validating
        If Not SkipValidation Then Call ShowIvaCodeDialog("A3")
    End Sub
    ''' <summary>
    ''' The typed code travels to the lookup through AppState.CurrentCode, with dots turned into
    ''' commas ("22.5" becomes "22,5"). CurrentDescription is preset to "S". The dialog opens only
    ''' if LookupItemCode("X") returns "" and CurrentDescription is still "S". Afterwards, whatever
    ''' CurrentCode and CurrentDescription hold is copied into the slot's boxes, whether or not the
    ''' dialog was shown.
    ''' </summary>
    Private Sub ShowIvaCodeDialog(ByVal Fornitore As String)
        Dim TotiDati_Fornitore As String = ""
        Dim APINTEGRA As String
        If Fornitore = "A" Then APINTEGRA = Trim(txtCodIVAACQ.Text)
        If Fornitore = "A2" Then APINTEGRA = Trim(txtCodIVAACQ2.Text)
        If Fornitore = "A3" Then APINTEGRA = Trim(txtCodIVAACQ3.Text)
        APINTEGRA = Replace(APINTEGRA, ".", ",")
        Dim X As New AccountLookupForm
        Call X.ClearFilters()
        AppState.PuntoIva = "A"
        AppState.TipoFattura = "A2"
        X.ActionCode = ""
        AppState.UscitaModificaInvoiced = False
        AppState.CurrentCode = APINTEGRA
        AppState.CurrentDescription = "S"
        X._allowEdit = False
        X._showColumn3 = False
        X._showColumn9 = False
        X._showColumn11 = False
        If X.LookupItemCode("X") = "" Then
            If AppState.CurrentDescription = "S" Then
                X.ShowDialog(Me)
            End If
        End If
        X.Close()
        If Fornitore = "A" Then
            txtCodIVAACQ.Text = AppState.CurrentCode
            txtDeskIVAACQ.Text = AppState.CurrentDescription
        End If
        If Fornitore = "A2" Then
            txtCodIVAACQ2.Text = AppState.CurrentCode
            txtDeskIVAACQ2.Text = AppState.CurrentDescription
        End If
        If Fornitore = "A3" Then
            txtCodIVAACQ3.Text = AppState.CurrentCode
            txtDeskIVAACQ3.Text = AppState.CurrentDescription
        End If
    End Sub
    ''' <summary>
    ''' This handler is intentionally empty. The field is processed in FormatDocSpedValidating.
    ''' </summary>
    Private Sub NoActionOne(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumDocSped.TextChanged
    End Sub
    ''' <summary>
    ''' Only the first three characters of the clicked label are used, uppercased and trimmed; the
    ''' padding with spaces lets shorter text work. "[D]" passes string table entry 87714 to
    ''' VFdwtuu3WNk. A prefix that starts with "(" and has a positive number after it is passed
    ''' wrapped in brackets, so "(12" becomes "[(12]" and "(3)" becomes "[(3)]".
    ''' </summary>
    Private Sub StatusLabelClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim clsAppoggio As Object
        Dim LabelPrefix As Object
        Dim controlObject As ToolStripStatusLabel
        controlObject = eventSender
        clsAppoggio = CreateObject("ShellExecute.clsZoomDocumenti")
        LabelPrefix = UCase(Mid(controlObject.Text.Trim() & Space(3), 1, 3)).Trim()
        If LabelPrefix = "[D]" Then
            clsAppoggio.VFdwtuu3WNk(Resources2.StringTable.GetString2(87714))
        End If
        If (Mid((LabelPrefix), 1, 1) = "(") And (Val(Mid((LabelPrefix), 2, 2)) > 0) Then
            clsAppoggio.VFdwtuu3WNk("[" & Trim((LabelPrefix)) & "]")
        End If
    End Sub
    Private Sub NoActionTwo(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskDataReg.TextChanged
    End Sub
    ''' <summary>
    ''' The number is spliced into the description at fixed positions. Characters 1–3 are kept,
    ''' characters 4–14 are replaced by the number padded or cut to 10 characters plus a comma, and
    ''' the rest from character 15 is kept. For example, "XYZ" with number "ab12" becomes "XYZAB12
    ''' ,". TrimEnd removes only the trailing padding.
    ''' </summary>
    Private Sub FormatBollaNumberValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtNumBolla.Validating
        If Not SkipValidation Then
            txtNumBolla.Text = UCase(txtNumBolla.Text)
            Dim AppoggioStrBoll As String
            Dim AppStr1 As String
            Dim RitStr As String
            AppoggioStrBoll = txtDeskFT_Dogana.Text & Space(50)
            AppStr1 = Mid(Trim(txtNumBolla.Text) & Space(10), 1, 10) & ","
            RitStr = Mid((AppoggioStrBoll), 1, 3) & AppStr1 & Mid((AppoggioStrBoll), 15, Len(AppoggioStrBoll) - 14)
            txtDeskFT_Dogana.Text = RitStr.TrimEnd()
        End If
    End Sub
    ''' <summary>
    ''' This uses the same fixed-position splice as FormatBollaNumberValidating, here on the
    ''' shipping description.
    ''' </summary>
    Private Sub FormatDocSpedValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtNumDocSped.Validating
        If Not SkipValidation Then
            txtNumDocSped.Text = UCase(txtNumDocSped.Text)
            Dim AppoggioStrBoll As String
            Dim AppStr1 As String
            Dim RitStr As String
            AppoggioStrBoll = txtDescrizioneSpedizione.Text & Space(50)
            AppStr1 = Mid(Trim(txtNumDocSped.Text) & Space(10), 1, 10) & ","
            RitStr = Mid((AppoggioStrBoll), 1, 3) & AppStr1 & Mid((AppoggioStrBoll), 15, Len(AppoggioStrBoll) - 14)
            txtDescrizioneSpedizione.Text = RitStr.TrimEnd()
        End If
    End Sub
    ''' <summary>
    ''' This uses the same splice, on mskDeskOp.
    ''' </summary>
    Private Sub FormatMskNumValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating
        If Not SkipValidation Then
            mskNumFT.Text = UCase(mskNumFT.Text)
            Dim AppoggioStrBoll As String
            Dim AppStr1 As String
            Dim RitStr As String
            AppoggioStrBoll = mskDeskOp.Text & Space(50)
            AppStr1 = Mid(Trim(mskNumFT.Text) & Space(10), 1, 10) & ","
            RitStr = Mid((AppoggioStrBoll), 1, 3) & AppStr1 & Mid((AppoggioStrBoll), 15, Len(AppoggioStrBoll) - 14)
            mskDeskOp.Text = RitStr.TrimEnd()
            ' The tag check runs only when SkipValidation2 is False, and SetModCancella sets it
            ' True.
            If Not SkipValidation2 Then
                ValidateTagCode(txtCodConto.Text, DocumentType, mskNumFT.Text)
            End If
        End If
    End Sub

End Class
End Namespace
