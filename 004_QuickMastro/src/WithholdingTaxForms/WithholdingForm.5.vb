' Handles keys, lookups and amount checks for a withholding-tax entry form. F3 runs
' PromptAndLoadDocument: a dialog supplies a date range and a payee, qualifying codes are gathered
' from one table and a matching regime from another, ProcessPriceFiles fills a grid lookup, and
' the chosen row is copied into form state before ShowNewRecord. RecalculateTotals derives the
' gross amount and the withholding rate from the text boxes; Validating handlers and the Down and
' Enter keys call it. ResetForm sets visibility and defaults by FormMode and calls LoadPercipienti
' to fill the payee combo. The Apollo calls take no table argument and act on the table opened or
' selected last, so each lookup opens, walks and closes its table before the next one starts.
Imports QuickMastro
Imports Resources2

Namespace WithholdingTaxForms
Partial Friend Class WithholdingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public; PromptAndLoadDocument sets it from the grid's SelectedFt when a row is picked.
    ''' </summary>
    Public AppliedRate As Decimal

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim keyCode As Short : keyCode = e.KeyCode
        ' Keys.Shift is &H10000, so integer division drops the key code bits and leaves the
        ' modifiers as 1 for Shift, 2 for Control and 4 for Alt, summed; Shift+A (&H10041) gives
        ' 1.
        Dim shiftState As Short : shiftState = (e.KeyData \ &H10000)
        ' Escape here only records ExitCode; the confirmation and closing happen in
        ' HandleKeyPress.
        If keyCode = 27 Then
            ExitCode = 27            'ESC
        End If
        ' 114 is F3. Nothing happens while AccessCode equals the fixed string; otherwise the
        ' lookup runs and ExitCode and keyCode are cleared afterwards.
        If keyCode = 114 Then
            If AccessCode <> StringTable.GetString2(30576) Then
                PromptAndLoadDocument()
                ExitCode = 0
                keyCode = 0
            End If
        End If

        ' 115 is F4. The form is hidden while the modal account dialog and the price-list import
        ' run, and is shown again afterwards.
        If keyCode = 115 Then
            If AccessCode <> StringTable.GetString2(30576) Then
                Me.Visible = False
                Dim accountForm As New Invoicing2.AccountEntryForm
                accountForm.ShowDialog()
                PriceListImport.PriceListModule.ImportPriceList(False, False)
                Me.Visible = True
            End If
        End If

        ' 40 is Down and 13 is Enter; totals are recomputed only while focus is on a control whose
        ' TabIndex is above 5.
        If keyCode = 40 Or keyCode = 13 Then
            If Me.ActiveControl.TabIndex > 5 Then RecalculateTotals()
        End If
    End Sub

    Private Sub PromptAndLoadDocument()
        Dim regimeTable() As String 'Tabella con Regimi Ammessi
        Dim tableIndex As Integer 'indice Tabella Regimi
        Dim loopIndex As Integer
        Dim qualifica As String
        Dim secondValue As String
        Dim regimeValue As String
        Dim fourthValue As String
        Dim fifthValue As String
        Dim endDate As String
        Dim foundRegime As String
        Dim comune As String
        Dim regimeFiscale As String
        Dim searchLength As Integer
        Dim startDate As String

        ' Gives indexes 0 to 500. Filling starts at 1, and the loop stops once tableIndex passes
        ' 499, so at most 499 codes are stored, at 1 to 499.
        ReDim regimeTable(500)
        tableIndex = 1 'Parte da 1
        Dim F1 As New App.Dialogs.PercipientForm
        F1.mskData1.Text = SessionState.AppState.CurrencyCode
        F1.mskData2.Text = SessionState.AppState.CurrencySymbol
        F1._selectedPercipient = ""
        F1.ShowDialog()
        ' When the dialog reports 3 it is disposed and nothing else runs. Otherwise its dates and
        ' payee are read before Dispose.
        If F1._result = 3 Then F1.Dispose() : Exit Sub
        Me.Refresh()
        startDate = F1._startDate
        endDate = F1._endDate
        Dim SearchCom As String
        SearchCom = Trim(F1._selectedPercipient)
        F1.Dispose()
        ' Stays 0 and is passed as the first argument of ProcessPriceFiles.
        Dim Stampa_Lista_Regimi As Short
        Stampa_Lista_Regimi = 0
        Dim Frm As New FlexGridLookup2.GridLookupForm

        ' Kept hidden, because ProcessPriceFiles receives it to fill before it is shown modally.
        Frm.Visible = False
        Data.BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        If Not Apollo.ApolloAPI.sx_Eof Then
            Do
                ' Five fields are read from each record, but only qualifica and regimeValue decide
                ' whether the record qualifies.
                qualifica = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                secondValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042))
                regimeValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                fourthValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                fifthValue = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))

                ' A record qualifies when qualifica equals one fixed string or regimeValue equals
                ' another; qualifica is then stored as the code.
                If qualifica = StringTable.GetString2(326544) Or regimeValue = StringTable.GetString2(330) Then
                    regimeTable(tableIndex) = qualifica
                    tableIndex = (tableIndex + 1)
                    If tableIndex > 499 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(721890), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Exit Do
                    End If
                End If
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof Then Exit Do
            Loop
        End If
        ' Closes every open table, so the tertiary table opened next becomes the current one.
        Apollo.ApolloAPI.sx_CloseAll()

        foundRegime = ""
        ' With no payee the search is skipped and foundRegime stays empty.
        If SearchCom <> "" Then
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            ' Selects the index by tag so that sx_Seek lands on the first record matching
            ' SearchCom, and the loop then walks forward from it.
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            If Apollo.ApolloAPI.sx_Seek(SearchCom) Then
                foundRegime = ""
                Do
                    regimeFiscale = Apollo.ApolloAPI.sx_GetString("C1_RegFisc").Trim
                    comune = Apollo.ApolloAPI.sx_GetString("C1_Comune").Trim  'deve ricevere il comune
                    searchLength = Len(SearchCom)
                    ' Padding comune with spaces makes Mid always return searchLength characters.
                    ' With SearchCom "AB12" and comune "AB", "AB  " does not match and the walk
                    ' ends.
                    If SearchCom = Mid(comune & Space(searchLength), 1, searchLength) Then
                        ' The first three characters of the regime are compared with each stored
                        ' code, and the first hit ends both loops.
                        For loopIndex = 1 To tableIndex 'Per l'Indice della tabella dove ci sono i Regimi
                            If Mid(regimeFiscale, 1, 3) = regimeTable(loopIndex) Then
                                foundRegime = regimeFiscale
                                Exit For
                            End If
                        Next loopIndex
                        If foundRegime <> "" Then Exit Do
                    Else
                        ' The first record whose comune does not start with SearchCom ends the
                        ' walk, even if no regime was found.
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof Then Exit Do
                Loop
            Else
                foundRegime = ""
            End If
            Apollo.ApolloAPI.sx_Close()
        End If

        ' tableIndex pointed one past the last stored code; after decrementing it is the last
        ' index, so three codes at 1 to 3 give 4 and then 3.
        tableIndex = tableIndex - 1
        Me.Visible = False
        ' A result of 3 disposes the grid, shows the form again and reports with a message,
        ' without showing the grid.
        If PriceListImport.PriceListModule.ProcessPriceFiles(Stampa_Lista_Regimi, regimeTable, 1, tableIndex, startDate, endDate, foundRegime, Frm) = 3 Then
            Frm.Close()
            Frm.Dispose()
            Me.Visible = True
            Me.Refresh()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(721976), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Frm.ShowDialog()
        ' ResultKey 0 means a row was chosen; its Selected properties are copied into the form's
        ' fields before ShowNewRecord is called.
        If Frm.ResultKey = 0 Then
            AppliedRate = Frm.SelectedFt
            TaxableAmount = Frm.SelectedBalance
            GrossAmount = Frm.SelectedRate
            PayeeName = Frm.SelectedCategory.TrimEnd
            PayeeCode = Frm.SelectedDescription
            InvoiceNumber = Frm.SelectedHiddenId
            ShowNewRecord()
            ' PayeeName holds the selected category only for the ShowNewRecord call and
            ' is blank afterwards.
            PayeeName = ""
        End If
        ' Runs whether or not a row was chosen; the form returns with focus on the payee combo.
        Me.Visible = True
        Me.Refresh()
        cmbPercipiente.Focus()
        Frm.Dispose()
        Frm = Nothing
    End Sub

    ''' <summary>
    ''' Escape asks for confirmation. On OK, ExitCode becomes 27 and the form closes; in either case
    ''' the character is swallowed.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyAscii As Short : keyAscii = Asc(e.KeyChar)
        If keyAscii = 27 Then  'ESC
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(722038), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                ExitCode = 27
                Me.Close()
            End If
            keyAscii = 0
        End If
        ' A swallowed key is written back as Chr(0) and marked Handled, so the control never
        ' receives the Escape character.
        e.KeyChar = Chr(keyAscii)
        If (keyAscii = 0) Then e.Handled = True
    End Sub

    Private Sub OnNoOpEvent(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' The first FormMode hides both frames and enables payee selection, and the second only shows
    ''' the payee button; both reload the combo. Every amount box then gets the same default text.
    ''' The third mode turns the form into a view-only display.
    ''' </summary>
    Private Sub ResetForm()

        If FormMode = StringTable.GetString2(135300) Then
            FrameMain.Visible = False
            Frame2.Visible = False
            cmbPercipiente.Enabled = True
            cmdClienteOK.Visible = True
            cmdOK.Visible = False
            LoadPercipienti()
        End If

        If FormMode = StringTable.GetString2(493574) Then
            cmdClienteOK.Visible = True
            LoadPercipienti()
        End If

        chkRegimiNoIrpef.Checked = False
        cmbPercipiente.TabStop = True
        txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
        txtCodTributo.Text = StringTable.GetString2(722080)
        txtImponibile.Text = StringTable.GetString2(1580)
        txtCompensoSoggRit.Text = StringTable.GetString2(1580)
        txtRitAcconto.Text = StringTable.GetString2(1580)
        txtIVA.Text = StringTable.GetString2(1580)
        txtNumDoc.Text = ""
        cmbPercipiente.Text = ""
        txtEsenti.Text = StringTable.GetString2(1580)
        txtImportoContrInt.Text = StringTable.GetString2(1580)
        txtNonImponibile.Text = StringTable.GetString2(1580)
        txtSommeNonSogg.Text = StringTable.GetString2(1580)
        _txtSommeNonSoggSecond.Text = StringTable.GetString2(1580)
        _txtSommeNonSoggThird.Text = StringTable.GetString2(1580)
        txtTotFatt.Text = StringTable.GetString2(1580)
        txtAmmontareLordo.Text = StringTable.GetString2(1580)
        txtContrCaricoErogante.Text = StringTable.GetString2(1580)
        txtContrCaricoPercipiente.Text = StringTable.GetString2(1580)

        If FormMode = StringTable.GetString2(135300) Then StatusBar1.Items(2).Text = StringTable.GetString2(722092)
        ' View-only: frames are shown but Frame2 is disabled, and the payee, causale and listed
        ' text boxes are locked.
        If FormMode = StringTable.GetString2(97196) Then
            cmdAggiornaAnagrafica.Visible = False
            cmdClienteOK.Visible = False
            FrameMain.Visible = True
            Frame2.Visible = True
            Frame2.Enabled = False
            cmbPercipiente.Enabled = False
            Me.Text = StringTable.GetString2(722136)
            cmdOK.Visible = False
            comboCausale.Enabled = False
            txtCodTributo.ReadOnly = True
            txtDataDoc.ReadOnly = True
            txtImponibile.ReadOnly = True
            txtCompensoSoggRit.ReadOnly = True
            txtRitAcconto.ReadOnly = True
            txtIVA.ReadOnly = True
            txtNumDoc.ReadOnly = True
            txtSommeNonSogg.ReadOnly = True
            _txtSommeNonSoggSecond.ReadOnly = True
            _txtSommeNonSoggThird.ReadOnly = True
            txtTotFatt.ReadOnly = True
        End If
    End Sub

    Public Sub RecalculateTotals()
        ' Val reads only a period as the decimal separator and stops at the first character it
        ' cannot parse, so each text goes through DecodeAmountText first. Empty text gives 0.
        Dim totFattura As Double : totFattura = Val(Formatting.AmountFormatter.DecodeAmountText(txtTotFatt.Text))
        Dim iva As Double : iva = Val(Formatting.AmountFormatter.DecodeAmountText(txtIVA.Text))
        Dim imponibile As Double : imponibile = Val(Formatting.AmountFormatter.DecodeAmountText(txtImponibile.Text))
        Dim nonImponibile As Double : nonImponibile = Val(Formatting.AmountFormatter.DecodeAmountText(txtNonImponibile.Text))
        Dim esenti As Double : esenti = Val(Formatting.AmountFormatter.DecodeAmountText(txtEsenti.Text))
        Dim contrInt As Double : contrInt = Val(Formatting.AmountFormatter.DecodeAmountText(txtImportoContrInt.Text))
        Dim sommeNonSogg As Double : sommeNonSogg = Val(Formatting.AmountFormatter.DecodeAmountText(txtSommeNonSogg.Text))
        sommeNonSogg = sommeNonSogg + Val(Formatting.AmountFormatter.DecodeAmountText(_txtSommeNonSoggSecond.Text))
        sommeNonSogg = sommeNonSogg + Val(Formatting.AmountFormatter.DecodeAmountText(_txtSommeNonSoggThird.Text))
        Dim diffImponibile As Double : diffImponibile = imponibile - sommeNonSogg
        ' Gross amount is the invoice total minus VAT and the integrative contribution: total
        ' 1220, IVA 200 and contrInt 20 give 1000.
        GrossAmount = (totFattura - (iva + contrInt))          'Differenza Importo Totale meno IVA e Inps
        txtAmmontareLordo.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(GrossAmount, 2), 2)
        Dim diffLordo As Double : diffLordo = GrossAmount - sommeNonSogg        'Differenza tra ammontare Lordo e non Soggetti
        Dim ritAcconto As Double : ritAcconto = Val(Formatting.AmountFormatter.DecodeAmountText(txtRitAcconto.Text))
        Dim compensoSogg As Double : compensoSogg = Val(Formatting.AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text))
        ' Starts from the same text used to blank the amount boxes, converted to Double, and keeps
        ' that value unless both amounts are non-zero.
        Dim aliquota As Double : aliquota = StringTable.GetString2(1580)

        ' Both amounts must be non-zero, which also prevents division by zero. The ratio is
        ' rounded to four places and then scaled, so 1 over 3 gives 0.3333 and then 33.33.
        If ritAcconto <> 0 And compensoSogg <> 0 Then
            aliquota = Math.Round(ritAcconto / compensoSogg, 4) * 100
        End If
        lblAliqRit.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(aliquota, 2), 2) & StringTable.GetString2(1458)
    End Sub

    ''' <summary>
    ''' Non-empty text whose Val lies outside 1 to 25 is reported and cleared. Val("abc") is 0 and
    ''' is rejected, while Val("3x") is 3 and is accepted.
    ''' </summary>
    Private Sub ValidateCodiceP6(ByVal sender As Object, ByVal CODFIS As System.ComponentModel.CancelEventArgs) Handles txtCodiceP6.Validating
        Dim Cancel1 = CODFIS.Cancel

        Dim Testo
        Testo = Trim(txtCodiceP6.Text)
        If Testo <> "" Then
            If Val(Testo) < 1 Or Val(Testo) > 25 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(722234) & StringTable.GetString2(2238) + Testo, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                txtCodiceP6.Text = ""
            End If
        End If

        ' Cancel is written back unchanged, so a rejected value never keeps focus in the box.
        CODFIS.Cancel = Cancel1
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same check as ValidateCodiceP6, with an upper limit of 24 and a different message.
    ''' </summary>
    Private Sub ValidateCodiceP62(ByVal sender As Object, ByVal CODFIS As System.ComponentModel.CancelEventArgs) Handles txtCodiceP6_2.Validating
        Dim Cancel1 = CODFIS.Cancel
        Dim Testo As String : Testo = Trim(txtCodiceP6_2.Text)
        If Testo <> "" Then
            If Val(Testo) < 1 Or Val(Testo) > 24 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(722284) + Testo, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                txtCodiceP6_2.Text = ""
            End If
        End If
        CODFIS.Cancel = Cancel1
    End Sub

    ''' <summary>
    ''' Same check as ValidateCodiceP62, applied to the third code box.
    ''' </summary>
    Private Sub ValidateCodiceP63(ByVal sender As Object, ByVal CODFIS As System.ComponentModel.CancelEventArgs) Handles txtCodiceP6_3.Validating
        Dim Cancel1 = CODFIS.Cancel
        Dim Testo As String : Testo = Trim(txtCodiceP6_3.Text)
        If Testo <> "" Then
            If Val(Testo) < 1 Or Val(Testo) > 24 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(722284) + Testo, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                txtCodiceP6_3.Text = ""
            End If
        End If
        CODFIS.Cancel = Cancel1
    End Sub

    ''' <summary>
    ''' Recomputes totals when the taxable amount loses focus, leaving Cancel as it was.
    ''' </summary>
    Private Sub RecalculateOnValidating(ByVal sender As Object, ByVal PIVA As System.ComponentModel.CancelEventArgs) Handles txtImponibile.Validating
        Dim Cancel1 = PIVA.Cancel

        RecalculateTotals()

        PIVA.Cancel = Cancel1
    End Sub

    ''' <summary>
    ''' Recomputes totals when the integrative contribution box is validated, leaving Cancel as it
    ''' was.
    ''' </summary>
    Private Sub RecalculateOnLeave(ByVal sender As Object, ByVal IMP As System.ComponentModel.CancelEventArgs) Handles txtImportoContrInt.Validating
        Dim Cancel1 As Boolean
        Cancel1 = IMP.Cancel

        RecalculateTotals()

        IMP.Cancel = Cancel1
    End Sub

    ''' <summary>
    ''' Clears the payee combo and adds the C2_CodiceS value of each record, in table order, from
    ''' the table opened by OpenSecondFolderPathTable.
    ''' </summary>
    Public Sub LoadPercipienti(Optional code As String = "0")
        Dim padding, codiceFornitore, codice As String
        'Carica il COMBO PERCIPIENTE
        Dim rowIndex As Integer
        Dim ragioneSociale As String
        Dim bRaggFatt As Boolean
        bRaggFatt = False

        cmbPercipiente.Items.Clear()
        Data.BatchRunner.OpenSecondFolderPathTable("", True)
        Dim RecordCount As Long
        RecordCount = Apollo.ApolloAPI.sx_RecCount

        ' An empty table leaves the combo empty, but the table is still selected and closed below.
        If RecordCount > 0 Then
            Apollo.ApolloAPI.sx_GoTop()
            Do While Not Apollo.ApolloAPI.sx_Eof
                padding = Space(10)
                codice = Apollo.ApolloAPI.sx_GetString("C2_CodiceS")
                codiceFornitore = Apollo.ApolloAPI.sx_GetString("C2_CodiceS")
                ragioneSociale = Apollo.ApolloAPI.sx_GetString("C2_RagSoc1")
                Dim strNewCode As String
                strNewCode = codice
                Dim strDiminuito As String

                ' The combo still receives the raw code. The normalized form is used only to
                ' detect codes that NormalizeCode would change.
                strDiminuito = AmountTools.AppHelpers.NormalizeCode(codiceFornitore)

                ' bRaggFatt limits the warning to the first code that NormalizeCode alters in each
                ' load.
                If Trim(strDiminuito) <> Trim(codiceFornitore) And bRaggFatt = False Then
                    bRaggFatt = True
                    MsgBoxOverrides.MsgBox(codiceFornitore & StringTable.GetString2(603458), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                End If
                cmbPercipiente.Items.Add(strNewCode)

                ' rowIndex starts at 0, so CurrentCode receives the second record's code: for
                ' records A, B and C it is B.
                If rowIndex = 1 Then
                    SessionState.AppState.CurrentCode = codice
                End If
                rowIndex = rowIndex + 1
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
        End If
        ' Reselects the payee table's area so that sx_Close closes that table and not another one.
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondFolderPathArea)
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' A non-zero withholding tax sets the withholding advance to a formatted zero without
    ''' recomputing. A zero value recomputes the totals instead.
    ''' </summary>
    Private Sub ValidateRitImposta(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRitImposta.Validating
        Dim keepCancel As Boolean : keepCancel = e.Cancel
        Dim ritImposta As Decimal
        ritImposta = Val(Formatting.AmountFormatter.DecodeAmountText(txtRitImposta.Text))
        If ritImposta <> 0 Then
            txtRitAcconto.Text = Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(0D, 2), 2)
        Else
            RecalculateTotals()
        End If
        e.Cancel = keepCancel
    End Sub

End Class
End Namespace
