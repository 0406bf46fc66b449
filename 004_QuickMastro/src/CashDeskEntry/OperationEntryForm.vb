' Shows one cash movement from the due-date table and, once the user confirms, records it as a new
' numbered document and adds its amount to two sub-accounts. Load reads the row at _rowNumber into
' Vetrecno and the private fields, decides the client or supplier side and sPrefisso, proposes the
' next document number and decodes the two account codes. cmdOK_Click works out the number again,
' appends the document, increments the cash counter, posts the amounts and marks the source row.
' It reads only what Load stored plus the text boxes, so Load must have run first. Both code boxes
' are decoded through DecodificaCodice, which passes its data to and from the lookup form through
' AppState.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Data
Imports Formatting
Imports SessionState
Imports CodeUtils
Imports AccountLookup
Imports PaymentAllocation
Imports ApolloFormatting
Imports ControlTheming

Namespace CashDeskEntry
Partial Class OperationEntryForm
    ''' <summary>
    ''' Record number of the movement in the due-date table (RunQuaternaryOrderPass). It must be set
    ''' before the form loads, because both Load and cmdOK_Click go to this row with CInt.
    ''' </summary>
    Public _rowNumber As Double
    ''' <summary>
    ''' Only row 1 is used: (1,1) holds LegNM, (1,2) the numeric value of NumOp, (1,3) KeyCan and
    ''' (1,4) KeyApp; row 0 is never filled.
    ''' </summary>
    Private Vetrecno(1, 4) As Object
    ''' <summary>
    ''' Holds the AccPF field of the movement; cmdOK_Click rebuilds the invoice date field from it.
    ''' </summary>
    Private sAccPF As String
    ''' <summary>
    ''' Starts as a string-table value, then Load overwrites it with the DataAcc field; its first 7
    ''' characters are the cash account key that receives the second posting.
    ''' </summary>
    Private sDataUltimoGiornoMeseNumOp As String
    ''' <summary>
    ''' Set by Load to string-table entry 46 or 64, and left unset when sTipoConto matches neither
    ''' side; cmdOK_Click uses it to choose ImporAp or ImporDare for each account and the side
    ''' character of the composite keys.
    ''' </summary>
    Private sPrefisso As String
    ''' <summary>
    ''' Client or supplier marker: it comes from DatiAnagCli, from Cli_For when ClaBancheA is zero,
    ''' or is "ControlloAnagrafica" when the grouping record is missing.
    ''' </summary>
    Private sTipoConto As String

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the controls already exist when their colours are
        ' set.
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub frmMadreMerci_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim tmpKeyCode As Short = eventArgs.KeyCode
        ' Dividing KeyData by &H10000 moves the modifier bits into the low bits.
        Dim tmpShiftState As Short = eventArgs.KeyData \ &H10000
        ' F10 runs the same path as pressing OK.
        If tmpKeyCode = System.Windows.Forms.Keys.F10 Then
            tmpKeyCode = 0
            cmdOK_Click(cmdOK, New System.EventArgs)
        End If
    End Sub

    Private Sub frmModuloBancaStampa_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' The question is asked only when the user closes the form; a Close called from code skips
        ' it.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            Dim tmp As Object = "Chiudere Senza Inserire ?????"
            If MsgBoxOverrides.MsgBox(tmp, MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                ' Answering No sets Cancel, which is written back below and keeps the form open.
                Cancel = True
            Else
                Me.Close()
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub frmMadreMerci_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim sTestoAggiuntivo As String
        Dim sCodice As String
        Dim sDescrizione As String
        Dim n As Object
        Dim x As String
        Dim ClaBancheA As String
        Dim sRagSoc As String
        Dim sCliFor As String
        Dim NumOp As Object
        Dim Codcfo As String
        Dim sTipoContoApp As String
        Dim sAccPFApp As String
        Dim ClaForCli As String
        Dim DDataCassa As String
        Dim sNumFatt As String
        Dim sTipOpe As String
        Dim DataUltOpCassa As String
        Dim i As Integer
        ' The loop runs once and fills the row-1 slots with blank defaults, in case the movement
        ' row cannot be read.
        For i = 1 To 1
            Vetrecno(i, 1) = Space(10)
            Vetrecno(i, 2) = 0
            Vetrecno(i, 3) = Space(6)
            Vetrecno(i, 4) = Space(6)
        Next i
        DataUltOpCassa = ""
        sTipOpe = Space(5)
        sNumFatt = Space(5)
        DDataCassa = Space(7)
        ' Default used when the due-date table cannot be opened; otherwise DataAcc replaces it.
        sDataUltimoGiornoMeseNumOp = StringTable.GetString2(417382)
        ClaForCli = Space(7)
        sAccPFApp = Space(25)
        sTipoContoApp = Space(25)
        Codcfo = Space(25)
        If BatchRunner.RunQuaternaryOrderPass("", True) Then
            ' CInt rounds the Double record number, so _rowNumber is expected to be a whole
            ' number.
            sx_Go(CInt(_rowNumber))
            Vetrecno(1, 1) = sx_GetString("LegNM") 'Numero Operazione
            NumOp = sx_GetString("NumOp").Trim()
            Vetrecno(1, 3) = sx_GetString("KeyCan")
            Vetrecno(1, 4) = sx_GetString("KeyApp")
            Codcfo = sx_GetString("Codcfo")
            DDataCassa = sx_GetString("DataOp") 'Data Movimento Cassa
            sTipOpe = sx_GetString("TipOpe")
            sNumFatt = Trim(sx_GetString("NumFatt")) 'Numero Fattura Cassa
            sDataUltimoGiornoMeseNumOp = sx_GetString("DataAcc")
            sAccPF = sx_GetString("AccPF")
            sCliFor = sx_GetString("Cli_For").Trim()
            ' Val reads the leading number of the trimmed NumOp text, for example "125.50" gives
            ' 125.5; cmdOK_Click later turns this value into the posted amount.
            Vetrecno(1, 2) = Val(NumOp)
            sx_Close()
        End If
        If BatchRunner.OpenReportQuantityColumnTable("", True) Then
            ' A seek result of 0 means no grouping record matches the movement's TipOpe code.
            If sx_Seek(sTipOpe) = 0 Then
                MsgBoxOverrides.MsgBox("NON ESISTE ANAGRAFICA RAGGRUPPAMENTO" & sTipOpe & " INSERIRE ANAGRAFICA PRIMA DI PROCEDERE.", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                sTipoConto = "ControlloAnagrafica"
                sx_CloseAll()
                Me.Close()
            Else
                sTipoConto = sx_GetString("DatiAnagCli")
                sRagSoc = sx_GetString("RagSoc")
                ClaBancheA = sx_GetString("ClaBancheA")
            End If
            ' Only when the grouping record has ClaBancheA equal to zero does the movement's own
            ' Cli_For value decide the side.
            If Val(ClaBancheA) = 0 Then
                If sCliFor = StringTable.GetString2(59224) Then sTipoConto = StringTable.GetString2(59224)
                If sCliFor = "CLIENTE" Then sTipoConto = "CLIENTE"
            End If
            ' Only the first two characters of sTipoConto are compared, so longer values that
            ' start the same way also match.
            If Mid(sTipoConto, 1, 2) = StringTable.GetString2(59224) Then
                PartnerLabel.Text = "FORNITORE"
                ' For the supplier side, a company name starting with "PF " picks entry 64, any
                ' other name entry 46; the client branch below uses the reverse pairing.
                If Mid(sRagSoc, 1, 3) = "PF " Then
                    sPrefisso = StringTable.GetString2(64)
                Else
                    sPrefisso = StringTable.GetString2(46)
                End If
            End If
            If Mid(sTipoConto, 1, 7) = "CLIENTE" Then
                PartnerLabel.Text = "Cliente"
                If Mid(sRagSoc, 1, 3) = "PF " Then
                    sPrefisso = StringTable.GetString2(46)
                Else
                    sPrefisso = StringTable.GetString2(64)
                End If
            End If
            ' The document number is proposed from the last NumDoc in the table: it is normalized
            ' and then incremented.
            sx_Select(BatchRunner.LastIndexThird)
            sx_GoBottom()
            Dim allineazero = sx_GetString("NumDoc")
            x = AmountFormatter.NormalizeTextSafe(allineazero)
            x = AmountFormatter.IncrementWithLimits(x)
            ' "HH" is the value that stops entry: the form closes without showing anything.
            If x = "HH" Then
                sx_CloseAll()
                Me.Visible = False
                Me.Close()
                Exit Sub
            Else
                ' This number is only a proposal; cmdOK_Click computes it again and warns if the
                ' two differ.
                txtNumOp.Text = x
                txtNumFatt.Text = sNumFatt
            End If
            sx_Close()
        End If
        Call BatchRunner.OpenReportTertiaryTable("", True)
        n = 0
        sDescrizione = sDataUltimoGiornoMeseNumOp
        sCodice = sDataUltimoGiornoMeseNumOp
        ' The lookup is seeded with the DataAcc value as both code and description; the cash boxes
        ' show whatever sCodice and sDescrizione hold once it returns.
        Call RecordLookup.LoadRecordBatch(sCodice, sDescrizione, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), n, "", True)
        txtCodCassa.Text = sCodice
        txtDeskCassa.Text = sDescrizione
        ' The second lookup is seeded with the movement's DataOp value, and its result fills the
        ' client/supplier boxes.
        sDescrizione = DDataCassa
        sCodice = DDataCassa
        sTestoAggiuntivo = ""
        Call RecordLookup.LoadRecordBatch(sCodice, sDescrizione, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), n, sTestoAggiuntivo, True)
        txtCodCliForni.Text = sCodice
        txtDeskCliForni.Text = sDescrizione
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Close()
    End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim d As Object
        Dim NomeCampo As Object
        Dim K As Object
        Dim DDataMovZero As String
        Dim DDataCassa As String
        Dim keyapp As String
        Dim FSOper As String
        Dim TOper As Object
        Dim sTestoApp1 As String
        Dim sTestoApp As String
        Dim NumDoc As String
        Dim DataUltMov As String
        Dim DataFattu As String
        Dim sLegNM As String
        Dim sNumOp As String
        ' The next number is read again here rather than taken from txtNumOp, so the document gets
        ' the number that follows the real last row at save time.
        If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
            sx_GoBottom() ' Va in fondo
            Dim allineazero = sx_GetString("NumDoc")
            sNumOp = AmountFormatter.NormalizeTextSafe(allineazero)
            sNumOp = AmountFormatter.IncrementWithLimits(sNumOp)
            If sNumOp = "HH" Then
                sx_CloseAll()
                Me.Close()
                Exit Sub
            End If
            ' A blank record is appended and every field written below goes into that new row.
            sx_AppendBlank() ' accoda
            sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            sLegNM = Vetrecno(1, 1)
            ' This keeps characters 1-2, 4-5 and 7-10 and drops the separators, so "ab/cd/efgh"
            ' becomes "abcdefgh"; DataUltMov is built from LegNM in the same way.
            DataFattu = Mid(sAccPF, 1, 2) & Mid(sAccPF, 4, 2) & Mid(sAccPF, 7, 4)
            DataUltMov = Mid(sLegNM, 1, 2) & Mid(sLegNM, 4, 2) & Mid(sLegNM, 7, 4)
            sx_Replace("NumDoc", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
            sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(DataFattu))
            sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(DataUltMov))
            sx_Replace("RagSoc", 1024, ByteConverter.ToDefaultBytes(txtDescrizione.Text))
            ' The document type is "VM" for the client side and "EM" otherwise; it is stored in
            ' DatiAnagCli and later passed to FlexGridForm.
            If Mid(sTipoConto, 1, 7) = "CLIENTE" Then
                NumDoc = "VM"
            Else
                NumDoc = "EM"
            End If
            sx_Replace("DatiAnagCli", 1024, ByteConverter.ToDefaultBytes(NumDoc))
            sTestoApp = txtCodCliForni.Text
            ' Only the first 7 characters of the client/supplier code are used, matching the
            ' 7-character account seek further down.
            sTestoApp1 = Mid(sTestoApp, 1, 7)
            TOper = Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
            ' The amount is padded or cut to exactly 9 characters: 125.5 becomes "125.5" followed
            ' by four spaces.
            FSOper = Mid(Trim(Str(TOper)) & Space(9), 1, 9)
            ' In the first composite key the side value is the opposite of sPrefisso; in the
            ' second key it is the first character of sPrefisso.
            If sPrefisso = StringTable.GetString2(64) Then
                keyapp = StringTable.GetString2(46)
            Else
                keyapp = StringTable.GetString2(64)
            End If
            ' KeyApp is padded to 14 characters, and a single space closes each key.
            DDataCassa = Mid(Vetrecno(1, 4) + Space(14), 1, 14)
            DDataMovZero = Mid(Space(1), 1, 1)
            sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(sTestoApp1 & FSOper & keyapp & DDataCassa & DDataMovZero))
            ' The second key repeats the layout, with the cash account code instead of the
            ' client/supplier code.
            sTestoApp1 = Mid(sDataUltimoGiornoMeseNumOp, 1, 7)
            TOper = Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
            FSOper = Mid(Trim(Str(TOper)) & Space(9), 1, 9)
            keyapp = Mid(sPrefisso, 1, 1)
            DDataCassa = Mid(Vetrecno(1, 4) + Space(14), 1, 14)
            DDataMovZero = Mid(Space(1), 1, 1)
            sx_Replace(StringTable.GetString2(135268), 1024, ByteConverter.ToDefaultBytes(sTestoApp1 & FSOper & keyapp & DDataCassa & DDataMovZero))
            ' Fields DataSt2 to DataSt9 are cleared with 32 spaces each.
            For K = 2 To 9
                NomeCampo = "DataSt" & Trim(Str(K))
                sx_Replace(NomeCampo, 1024, ByteConverter.ToDefaultBytes(Space(32))) 'Attiva Data Scadenza x 8
            Next K
            sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(Space(32))) 'Data Accredito Con Ricevuta
            sx_PutDouble("ClaBancheA", 0)
            sx_Select(BatchRunner.LastIndexThird)
            sx_Close()
        End If
        ' Record 1 holds the cash counter: RecnoCassa goes up by one and FileRecnoSta gets the
        ' current date-time text.
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            sx_Go(1)
            d = sx_GetDouble("RecnoCassa")
            d = d + 1
            sx_PutDouble("RecnoCassa", d)
            sx_Replace("FileRecnoSta", 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
            sx_Close()
        End If
        If BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
            ' The account table is searched on the PRIMA010 tag, so the seeks below match
            ' 7-character account codes.
            Call sx_SetOrder(sx_TagArea("PRIMA010"))
            ' Aggiorna Dare P
            Call sx_Seek(Mid(sTestoApp, 1, 7))
            ' A missing account only shows a message; the saving goes on.
            If Not sx_Found() Then
                MsgBoxOverrides.MsgBox("ERRORE NON ESISTE SOTTOCONTO  :" & sTestoApp, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                ' The two accounts get opposite columns: with entry 46 the client/supplier gets
                ' ImporAp and the cash account ImporDare, and with entry 64 the reverse. Each
                ' addition is the amount rounded to 2 decimals.
                If sPrefisso = StringTable.GetString2(46) Then
                    d = sx_GetDouble("ImporAp")
                    d = d + Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
                    sx_PutDouble("ImporAp", d)
                Else
                    d = sx_GetDouble("ImporDare")
                    d = d + Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
                    sx_PutDouble("ImporDare", d)
                End If
            End If
            ' Aggiorna Avere K
            Call sx_Seek(Mid(sDataUltimoGiornoMeseNumOp, 1, 7))
            If Not sx_Found() Then
                MsgBoxOverrides.MsgBox("ERRORE NON ESISTE SOTTOCONTO  :" & sDataUltimoGiornoMeseNumOp, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Else
                If sPrefisso = StringTable.GetString2(64) Then
                    d = sx_GetDouble("ImporAp")
                    d = d + Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
                    sx_PutDouble("ImporAp", d)
                Else
                    d = sx_GetDouble("ImporDare")
                    d = d + Math.Round(Val(AmountFormatter.FormatAmountText(Vetrecno(1, 2))), 2)
                    sx_PutDouble("ImporDare", d)
                End If
            End If
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            sx_Close()
        End If
        ' Warns when the number written differs from the number shown at load; the document is
        ' saved either way.
        If Val(sNumOp) = Val(txtNumOp.Text) Then
        Else
            MsgBoxOverrides.MsgBox("ERRORE NUM.OPER.POSSIBILMENTE " & sNumOp, MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
        If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
            ' The source movement row is marked with "X" and given the new document number, then
            ' committed.
            sx_Go(CInt(_rowNumber))
            sx_Replace(StringTable.GetString2(327312), 1024, ByteConverter.ToDefaultBytes("X"))
            sx_Replace(StringTable.GetString2(135524), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
            sx_Commit()
            sx_Close()
        End If
        ' The offer to enter a new record at once is made only when AppState.CacheMinutes equals
        ' 4.
        If AppState.CacheMinutes = 4 Then
            If MsgBoxOverrides.MsgBox("La variazione è andata a buonfine." + vbCrLf + "Inserire immediatamente una nuova cassa ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Dim wn As New FlexGridForm
                My.Forms.FlexGridForm.DocumentType = NumDoc
                ' FlexGridForm gets the document type and number just written; it is shown only if
                ' LoadSettlement returns True.
                My.Forms.FlexGridForm.DocumentCode = sNumOp
                If My.Forms.FlexGridForm.LoadSettlement() Then
                    My.Forms.FlexGridForm.ShowDialog()
                End If
                My.Forms.FlexGridForm.Close()
            End If
        End If
        Me.Close()
    End Sub
    Private Sub txtCodCassa_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCassa.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Cancel is copied back unchanged, so decoding never stops the focus from leaving the box.
        Call DecodificaCodice()
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub txtCodCliForni_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCliForni.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Call DecodificaCodice()
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Decides which box to decode from the active control's name, loads the search parameters into
    ''' AppState, runs the lookup, and copies AppState.CurrentCode and CurrentDescription back into
    ''' that box's pair of text boxes.
    ''' </summary>
    Private Sub DecodificaCodice()
        Dim cDesCfo As String
        Dim DecTemp As String
        Dim obj As New AccountLookupForm
        If Me.ActiveControl.Name = "txtCodCassa" Then
            DecTemp = txtCodCassa.Text
            AppState.CurrentCode = DecTemp
            AppState.CurrentDescription = "BancheP"
            AppState.SearchConfirmed = False
            AppState.SearchTable1 = " "
            AppState.SearchTable2 = " "
            AppState.SearchTable3 = " "
            AppState.SearchTable4 = " "
            AppState.SearchTable5 = " "
            AppState.SearchTable6 = " "
            AppState.SearchTable7 = " "
            AppState.SearchTable8 = " "
        End If
        obj.ActionCode = ""
        If Me.ActiveControl.Name = "txtCodCliForni" Then
            DecTemp = txtCodCliForni.Text
            ' On the supplier side, all eight search tables are set to string-table entry 326544
            ' with action "CLI"; on any other side they are set to "FornitPF" with action "CFU".
            If Mid(sTipoConto, 1, 2) = StringTable.GetString2(59224) Then
                AppState.CurrentCode = DecTemp
                AppState.CurrentDescription = "BancheP"
                AppState.SearchConfirmed = False
                AppState.SearchTable1 = StringTable.GetString2(326544)
                AppState.SearchTable2 = StringTable.GetString2(326544)
                AppState.SearchTable3 = StringTable.GetString2(326544)
                AppState.SearchTable4 = StringTable.GetString2(326544)
                AppState.SearchTable5 = StringTable.GetString2(326544)
                AppState.SearchTable6 = StringTable.GetString2(326544)
                AppState.SearchTable7 = StringTable.GetString2(326544)
                AppState.SearchTable8 = StringTable.GetString2(326544)
                obj.ActionCode = "CLI"
            Else
                AppState.CurrentCode = DecTemp
                AppState.CurrentDescription = "BancheP"
                AppState.SearchConfirmed = False
                AppState.SearchTable1 = "FornitPF"
                AppState.SearchTable2 = "FornitPF"
                AppState.SearchTable3 = "FornitPF"
                AppState.SearchTable4 = "FornitPF"
                AppState.SearchTable5 = "FornitPF"
                AppState.SearchTable6 = "FornitPF"
                AppState.SearchTable7 = "FornitPF"
                AppState.SearchTable8 = "FornitPF"
                obj.ActionCode = "CFU"
            End If
        End If
        DecTemp = Replace(DecTemp, "è", "e")
        ' The dialog opens only when the direct lookup returns an empty string and
        ' CurrentDescription still reads "BancheP"; otherwise the direct result stays in AppState.
        If obj.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = "BancheP" Then
                obj.ShowDialog(Me)
            End If
        End If
        obj.Close()
        cDesCfo = AppState.CurrentCode
        ' Since the active control decides which pair of boxes is updated, the code box that
        ' triggered validation must still have focus here.
        If Me.ActiveControl.Name = "txtCodCassa" Then
            txtCodCassa.Text = AppState.CurrentCode
            txtDeskCassa.Text = AppState.CurrentDescription
        End If
        If Me.ActiveControl.Name = "txtCodCliForni" Then
            txtCodCliForni.Text = AppState.CurrentCode
            txtDeskCliForni.Text = AppState.CurrentDescription
        End If
    End Sub
End Class
End Namespace
