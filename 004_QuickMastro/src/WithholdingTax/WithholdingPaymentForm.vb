' Collects a withholding-tax payment and saves it as a new record in the DATVRF table through the
' Apollo table API. The caller sets the public amount and name fields before the form loads;
' Form_Load calls PopulateFields to fill the text boxes from them and from the current date. Both
' confirm buttons run STO_ChekAnnoVersamento, validate the entered data, then call
' W_import_Flusso_F24_OnLine. That function appends the record under the next progressive number
' and returns that number as text. The register-and-post button then also looks up two codes with
' their descriptions and opens DeferredVatForm with a two-row entry for the paid amount.
Imports QuickMastro
Imports Formatting
Imports Data
Imports ApolloFormatting
Imports AmountTools
Imports Calculations
Imports CodeUtils
Imports SessionState
Imports AccountEntry

Namespace WithholdingTax
Partial Friend Class WithholdingPaymentForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read by PopulateFields to fill the payment and fiscal boxes, and by cmdOK_Click, where a
    ''' positive value forbids saving a zero payment.
    ''' </summary>
    Public TaxAmount As Decimal
    Public NetAmount As Decimal
    ''' <summary>
    ''' Formatted into the payer-contribution box, then decoded again and stored in DATVRF_COER when
    ''' the record is written.
    ''' </summary>
    Public PayerContribution As Decimal
    Public RecipientContribution As Decimal
    ''' <summary>
    ''' Shown in lblPercipiente, stored in PARAB1-TIPO, and appended to the description of the
    ''' automatic posting.
    ''' </summary>
    Public RecipientName As String

    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    ''' <summary>
    ''' Resets every input, including clearing notes, bank codes and tribute code, so each call
    ''' starts from the caller's amounts.
    ''' </summary>
    Public Sub PopulateFields()
        txtDataVersamento.Text = AppState.CurrentDateTimeText
        ' The fixed positions assume the dd/mm/yyyy layout the error messages ask for: characters
        ' 7 to 10 give the year and 4 to 5 the month.
        txtANNO.Text = Mid$(txtDataVersamento.Text, 7, 4)
        txtMese.Text = Mid$(txtDataVersamento.Text, 4, 2)
        txtVersato.Text = AmountFormatter.FormatDecimal(TaxAmount, 2)
        txtFiscale.Text = AmountFormatter.FormatDecimal(TaxAmount, 2)

        txtContrCaricoErogante.Text = AmountFormatter.FormatDecimal(PayerContribution, 2)
        txtContrCaricoPercipiente.Text = AmountFormatter.FormatDecimal(RecipientContribution, 2)
        txtInteressi.Text = AmountFormatter.FormatDecimal(CDec("0"), 2)
        txtNOTE.Text = ""
        txtABI.Text = ""
        txtCAB.Text = ""
        txtTRIBUTO.Text = ""
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' If the user declines the year mismatch prompt, nothing is validated or saved.
        If Not STO_ChekAnnoVersamento() Then Exit Sub
        Dim wxMese As Integer
        Dim wxGiorno As Integer
        Dim wAnnoXX As String
        Dim wAnnoVR As String
        ' Ten spaces are appended so Mid$ still returns four characters on a short date; an empty
        ' date gives a year whose Val is 0, which the 2002 floor rejects.
        wAnnoXX = Mid$(txtDataVersamento.Text & Space(10), 7, 4)
        wAnnoVR = txtANNO.Text
        '
        If Trim(txtDataVersamento.Text) = "" Or (Not IsDate(txtDataVersamento.Text)) Or Val(wAnnoXX) < 2002 Then
            ' Reached for a blank date, a text IsDate rejects, or a year below 2002.
            MsgBoxOverrides.MsgBox("La Data del Versamento non è corretta: gg/mm/aaaa ! ", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' A payment dated after the 770 year passes silently only in the following year, in month
        ' 1, before day 18. With form year Y, day 17 of month 1 of Y+1 passes, day 18 asks, and
        ' any day of Y+2 asks.
        If Val(wAnnoXX) > Val(wAnnoVR) Then
            wxMese = Val(Mid$(txtDataVersamento.Text, 4, 2))
            wxGiorno = Val(Mid$(txtDataVersamento.Text, 1, 2))
            ' The empty Then branch lets the accepted case fall through without a prompt.
            If Val(wAnnoXX) = Val(wAnnoVR) + 1 And wxMese = 1 And wxGiorno < 18 Then
            Else
                ' The default button is No, so pressing Enter cancels the save.
                If MsgBoxOverrides.MsgBox("L'Anno del Versamento e' SUPERIORE a quello indicato nel Modello 770 (" & Me.txtANNO.Text & ")" & vbCrLf &
                          "Continuo ? ", vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) = vbNo Then Exit Sub
            End If
        End If
        If Trim(txtANNO.Text) = "" Or Val(txtANNO.Text) = 0 Or Val(txtANNO.Text) < 2002 Then
            MsgBoxOverrides.MsgBox("L'Anno del Versamento non e' definito ! ", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        '
        Dim wValoreVersato As String = AmountFormatter.DecodeAmountText(txtVersato.Text)
        ' A zero payment is refused only when TaxAmount is positive; if TaxAmount is zero, a zero
        ' payment is saved.
        If Val(wValoreVersato) = 0 And TaxAmount > 0 Then
            MsgBoxOverrides.MsgBox("Non è possibile avere un versamento a 0 ! ", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        Else
            Dim wRispo As String
            ' The result stays empty until the function's last line assigns the progressive
            ' number, so the message shows only when the write runs to the end.
            wRispo = W_import_Flusso_F24_OnLine()
            If wRispo <> "" Then
                MsgBoxOverrides.MsgBox("Dati Registrati con Successo", MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Writes the payment as a new DATVRF record, then rewrites linked DATINT_CODPEI values, and
    ''' returns the new progressive as text.
    ''' </summary>
    Private Function W_import_Flusso_F24_OnLine() As String
        '
        W_import_Flusso_F24_OnLine = ""
        Dim wCodiceFiscale As String
        Dim React As Integer
        Dim wValoreVersato As String
        Dim wValoreIntFR As String
        Dim wValoreCoErogante As String
        Dim wValoreCoPercipiente As String

        ' Each box is passed through the amount decoder before storage, so formatted text is
        ' stored in decoded form.
        wCodiceFiscale = AmountFormatter.DecodeAmountText(txtFiscale.Text)
        wValoreVersato = AmountFormatter.DecodeAmountText(txtVersato.Text)

        wValoreCoErogante = AmountFormatter.DecodeAmountText(txtContrCaricoErogante.Text)
        wValoreCoPercipiente = AmountFormatter.DecodeAmountText(txtContrCaricoPercipiente.Text)

        wValoreIntFR = AmountFormatter.DecodeAmountText(txtInteressi.Text)
        '
        BatchRunner.OpenSecondaryTablePathTable("DATVRF", True)
        '
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("PARAB1-I1"))  'x Trovare Ultimo Progressivo in AC_GENER
        Apollo.ApolloAPI.sx_GoBottom()
        React = Apollo.ApolloAPI.sx_GetInteger("VRF_DIFFI")
        React = React + 1
        '
        BatchRunner.OpenFifthFolderPathTable("DATVRF", True)
        '
        Apollo.ApolloAPI.sx_AppendBlank()
        ' Text values are converted to bytes and written with a length argument of 1024. The
        ' progressive is written separately as an integer.
        Apollo.ApolloAPI.sx_Replace("PARAB1-TIPO", 1024, ByteConverter.ToDefaultBytes(RecipientName))
        Apollo.ApolloAPI.sx_Replace("DATVRF_MESE", 1024, ByteConverter.ToDefaultBytes(txtMese.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_ANNO", 1024, ByteConverter.ToDefaultBytes(txtANNO.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_CF", 1024, ByteConverter.ToDefaultBytes(wCodiceFiscale))
        Apollo.ApolloAPI.sx_Replace("DATVRF_IMP", 1024, ByteConverter.ToDefaultBytes(wValoreVersato))
        Apollo.ApolloAPI.sx_Replace("DATVRF_TRIBU", 1024, ByteConverter.ToDefaultBytes(txtTRIBUTO.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_DATA", 1024, ByteConverter.ToDefaultBytes(txtDataVersamento.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_INTE", 1024, ByteConverter.ToDefaultBytes(wValoreIntFR))
        Apollo.ApolloAPI.sx_Replace("DATVRF_ABI", 1024, ByteConverter.ToDefaultBytes(txtABI.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_CAB", 1024, ByteConverter.ToDefaultBytes(txtCAB.Text))
        Apollo.ApolloAPI.sx_Replace("DATVRF_ANNOTA", 1024, ByteConverter.ToDefaultBytes(txtNOTE.Text))
        Apollo.ApolloAPI.sx_PutInteger("VRF_DIFFI", React)
        Apollo.ApolloAPI.sx_Replace("DATVRF_COER", 1024, ByteConverter.ToDefaultBytes(wValoreCoErogante))
        Apollo.ApolloAPI.sx_Replace("DATVRF_COPE", 1024, ByteConverter.ToDefaultBytes(wValoreCoPercipiente))
        ' The DATVRF area is closed after the append, before the second pass opens other areas.
        Apollo.ApolloAPI.sx_Close()
        '
        BatchRunner.WaitForPrimaryUse("")
        ' Walks every record in the FirstUseStatus area from the top. Each holds, in
        ' DATDIF_OKSCRI, a record number in the SecondaryCursor area.
        Apollo.ApolloAPI.sx_GoTop()
        While True
            Apollo.ApolloAPI.sx_Select(BatchRunner.FirstUseStatus)
            If Apollo.ApolloAPI.sx_Eof() Then
                Exit While
            End If

            Dim wRecnoFR As Object
            ' Read as a double and used only as the target record number for sx_Go.
            wRecnoFR = Apollo.ApolloAPI.sx_GetDouble("DATDIF_OKSCRI")
            '
            Dim wCodPei As String
            Dim wCodPei2 As String
            Apollo.ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
            Apollo.ApolloAPI.sx_Go(wRecnoFR)
            wCodPei = Apollo.ApolloAPI.sx_GetString("DATINT_CODPEI")
            ' Only codes starting with "*" change. The code becomes "-" plus its second character,
            ' so "*A" followed by more text becomes "-A". The new progressive is also stamped,
            ' then committed.
            If Mid$(wCodPei, 1, 1) = "*" Then
                wCodPei2 = "-" & Mid$(wCodPei, 2, 1)
                Apollo.ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
                Apollo.ApolloAPI.sx_Replace("DATINT_CODPEI", 1024, ByteConverter.ToDefaultBytes(wCodPei2))
                Apollo.ApolloAPI.sx_PutInteger("VRF_DIFFI", React)
                Apollo.ApolloAPI.sx_Commit()
            End If
            '
            Apollo.ApolloAPI.sx_Select(BatchRunner.FirstUseStatus)
            ' The loop's area is selected again before skipping, because the body switched to the
            ' secondary area.
            Apollo.ApolloAPI.sx_Skip(1)
        End While
        '
        'Close Files
        '
        Apollo.ApolloAPI.sx_Select(BatchRunner.SecondaryCursor)
        ' Both areas opened by WaitForPrimaryUse are closed before returning.
        Apollo.ApolloAPI.sx_Close()
        Apollo.ApolloAPI.sx_Select(BatchRunner.FirstUseStatus)
        Apollo.ApolloAPI.sx_Close()
        ' Format "0" gives plain integer text, for example 42 gives "42". Callers treat any
        ' non-empty result as a saved record.
        W_import_Flusso_F24_OnLine = React.ToString("0")
    End Function
    ''' <summary>
    ''' Returns True unless the year characters of the date differ from the year box and the user
    ''' answers No. The comparison is on raw text, so a year box with spaces also triggers the
    ''' prompt.
    ''' </summary>
    Private Function STO_ChekAnnoVersamento() As Boolean
        STO_ChekAnnoVersamento = True
        If Mid$(txtDataVersamento.Text, 7, 4) <> txtANNO.Text Then
            If MsgBoxOverrides.MsgBox("L'Anno della Data del Versamento e' diverso da quello indicato nel Modello 770. Continuo ? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then Return False
        End If
    End Function
    ''' <summary>
    ''' Saves the payment like cmdOK_Click, after its own date checks, then opens a prefilled
    ''' posting form.
    ''' </summary>
    Private Sub cmdRegistraEContabilizza_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistraEContabilizza.Click
        If Not STO_ChekAnnoVersamento() Then Exit Sub
        Dim wxDataVRS As String
        Dim wxValoreVRS As String
        Dim wValoreVersato As Decimal
        wxDataVRS = txtDataVersamento.Text
        wxValoreVRS = AmountFormatter.DecodeAmountText(txtVersato.Text)
        ' The decoded text is converted with Val, and both rows of the posting use this number.
        wValoreVersato = Val(wxValoreVRS)
        '
        If IsDate(wxDataVRS) Then
            If Not AppHelpers.IsValidCode(wxDataVRS) Then
                MsgBoxOverrides.MsgBox("La Data " & wxDataVRS & " non è corretta: gg/mm/aaaa  correnti:" & AppState.CurrencyCode & "/" & AppState.CurrencySymbol & " !", MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            Else    'data ok  ------------------------------------------------------------------------------------
                Dim wxx0 As Object = 0
                ' CheckRemoteExpiry reports its result through wxx0; a value of 3 is treated as a
                ' date later than today.
                Call DateChecks.CheckRemoteExpiry(wxDataVRS, wxx0)
                If wxx0 = 3 Then
                    MsgBoxOverrides.MsgBox("Data Maggiore di quella Odierna", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Exit Sub
                End If
            End If
        Else
            MsgBoxOverrides.MsgBox("La Data " & wxDataVRS & " non è corretta: gg/mm/aaaa !", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        '-------------------------------------------------------------------------------------------
        Dim wRispoX As String
        ' The record is written before any posting. If no progressive comes back, posting is
        ' skipped but the success message still shows.
        wRispoX = W_import_Flusso_F24_OnLine()
        Dim wTypeDoc As String
        Dim wDatoreFil As String
        Dim wANAIV As String
        Dim wDescANAIV As String
        If wRispoX = "" Then
        Else
            Call BatchRunner.OpenReportAmountColumnTable("", True)
            ' Record 1 of this table supplies the document code and the employer code.
            Apollo.ApolloAPI.sx_Go(1)
            wANAIV = Apollo.ApolloAPI.sx_GetString("DATFL1_CODFT").Trim
            wDatoreFil = Apollo.ApolloAPI.sx_GetString("DATFL1_DATORE").Trim
            Apollo.ApolloAPI.sx_Close()
            '
            Call BatchRunner.OpenReportTertiaryTable("", True)
            Dim wDATORE As String
            Dim wDATOREx As String
            Dim wDATI As String = Nothing
            wDATORE = AppState.TempPath
            wDATOREx = wDATORE
            ' FindRecord is called twice: first with AppState.TempPath for row 0, then with the
            ' document code for row 1. Each call returns the description in wDATI.
            Call RecordLookup.FindRecord(wDATORE, wDATOREx, wDATI, True)
            ' This replaces the employer code read from record 1 with the looked-up description.
            wDatoreFil = wDATI
            wDATORE = wANAIV
            wDATOREx = wDATORE
            Call RecordLookup.FindRecord(wDATORE, wDATOREx, wDATI, True)
            wDescANAIV = wDATI
            ' The row-1 code is taken from whatever value FindRecord leaves in wDATORE.
            wANAIV = wDATORE
            Apollo.ApolloAPI.sx_Close()
            '
            wTypeDoc = "T"
            ' Row 0 puts the paid amount in column 2 and row 1 puts it in column 3, so both sides
            ' of the entry carry the same value. CustomerId carries the new progressive.
            Dim Form As New DeferredVatForm(Me)
            With Form
                .PrepareNewRecord()
                .frameListaFT.Visible = False
                .CustomerId = wRispoX
                .FlexConti.TextMatrix(0, 0) = AppState.TempPath
                .FlexConti.TextMatrix(0, 1) = wDatoreFil
                .FlexConti.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(wValoreVersato, 2)
                .FlexConti.TextMatrix(1, 0) = wANAIV 'Documento
                .FlexConti.TextMatrix(1, 1) = wDescANAIV
                .FlexConti.TextMatrix(1, 3) = AmountFormatter.FormatDecimal(wValoreVersato, 2)
                .mskDeskOp.Text = "Registrazione Automatica da F24 per " & RecipientName
                .mskDataDoc.Text = wxDataVRS
                .mskDataReg.Text = wxDataVRS
                .AccountCodePrefix = wTypeDoc
                .txtTypeDoc.Text = .AccountCodePrefix
                .AllowCloseOnly = True
            End With
            ' The posting form is modal, so the success message and closing wait until it is
            ' dismissed.
            Form.ShowDialog()
            '-------------------------------------------------------------------------------------------
        End If
        '
        MsgBoxOverrides.MsgBox("Dati Registrati con Successo", MsgBoxStyle.Information, StringTable.GetString2(1720))
        Me.Close()
    End Sub
    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        PopulateFields()
        lblPercipiente.Text = RecipientName
        ' When AppState.UnitOfMeasure is "1", only the plain save is offered.
        If AppState.UnitOfMeasure = "1" Then
            cmdRegistraEContabilizza.Enabled = False
        End If

        Dim conteggio As Integer = 0
        Dim cErr As Integer = 0
        Dim fmlist = AppHelpers.GetOpenForms()
        Dim moduloFlag As Boolean = False
        ' If any open form has an MDI parent named starting with "Perce" or "Ritenute", this form
        ' is moved to a left position of 300.
        For Each fphp In fmlist
            If fphp IsNot Nothing Then
                If fphp.MdiParent IsNot Nothing Then
                    If fphp.MdiParent.Name.StartsWith("Perce") Or fphp.MdiParent.Name.StartsWith("Ritenute") Then
                        moduloFlag = True
                        Exit For
                    End If
                End If
            End If
        Next
        If moduloFlag Then
            Me.Left = 300
        End If

    End Sub

End Class
End Namespace
