' Collects search criteria for ledger entries and, when it closes without being cancelled, copies
' them into the LedgerForm held in _resultRecord. The criteria are dates, a group or account, an
' amount range, free text or tax identifiers, and category and VAT options. ApplySearch reads the
' controls into the public fields. It resolves an account through AccountLookupForm, passing codes
' and descriptions both ways through SessionState.AppState (CurrentCode, CurrentDescription,
' LastKeyCode). On an OK path it hides the form, and Form_FormClosing then does the copy unless
' ExitKey is 27. _resultRecord must therefore be assigned before the form closes on any non-cancel
' path.
Namespace AccountDialogs
Friend Class DocumentSearchForm
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Escape code used as the cancel marker: 27 means cancelled, and any other value lets
    ''' Form_FormClosing copy the criteria. It starts at 27, so a form that closes without OK or a
    ''' completed lookup copies nothing.
    ''' </summary>
    Public ExitKey As Short = 27

    ''' <summary>
    ''' Filled by ApplySearch from the inputs; Form_FormClosing copies it, with _dateToText,
    ''' _groupText and _accountText, into FirstDate, LastDate, FirstAccount and AccountCode of
    ''' _resultRecord.
    ''' </summary>
    Public _dateFromText As String

    Public _dateToText As String

    Public _groupText As String

    Public _accountText As String
    ''' <summary>
    ''' Holds SessionState.AppState.CurrentDescription after an account lookup, not a code; it is
    ''' copied to AccountName.
    ''' </summary>
    Public _selectedCode As String
    Public _amountFromText As String
    Public _amountToText As String
    Public _excludeOpening As Boolean
    Public _searchText As String
    ''' <summary>
    ''' These flags are all reset to False at the start of each ApplySearch, so each one reflects
    ''' only the controls at the latest call.
    ''' </summary>
    Public _progDateSelected As Boolean
    Public _receipts As Boolean
    Public _salesInvoices As Boolean
    Public _movements As Boolean
    Public _documentDate As Boolean
    Public _purchaseInvoices As Boolean
    Public _corrections As Boolean
    Public _payments As Boolean
    Public _vatProtected As Boolean
    Public _eceOnly As Boolean
    Public _extraOnly As Boolean
    Public _reverseChargeOnly As Boolean
    Public _vatRateText As String
    Public _docTypeText As String
    ''' <summary>
    ''' When True, Form_Shown positions the form with the session theme and uses the header color as
    ''' the back color.
    ''' </summary>
    Public _useCustomColors As Boolean = False
    ''' <summary>
    ''' Target of the copy in Form_FormClosing; it is dereferenced without a check there, so it must
    ''' be set before a non-cancel close.
    ''' </summary>
    Public _resultRecord As LedgerViewer.LedgerForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Dim recordType, description, code As String

        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        ' Default range runs from the session's period text to its current date; the progressive
        ' date starts at the same value as the lower bound.
        Me.mskData1.Text = SessionState.AppState.AlternatePeriodText
        Me.mskData2.Text = SessionState.AppState.CurrentDate
        Me.txtDataProg.Text = SessionState.AppState.AlternatePeriodText
        chkProtIVA.Checked = True
        ' The eight shared lookup fields are blanked so no value from an earlier dialog carries
        ' into this one.
        SessionState.AppState.LookupField1 = ""
        SessionState.AppState.LookupField2 = ""
        SessionState.AppState.LookupField3 = ""
        SessionState.AppState.LookupField4 = ""
        SessionState.AppState.LookupField5 = ""
        SessionState.AppState.LookupField6 = ""
        SessionState.AppState.LookupField7 = ""
        SessionState.AppState.LookupField8 = ""

        cTipoDoc.Items.Clear()
        cTipoDoc.Items.Add(Space(10))
        ' Opens an ordered data set and walks it with the sx_ cursor calls: GoTop, test Eof, read
        ' three fields, Skip(1), and finally Close, which releases the area.
        Data.BatchRunner.RunOrderedGroupBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            code = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(155448))
            description = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(279852)).Trim()
            recordType = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(279872))
            cTipoDoc.Items.Add(code & Space(2) & description)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()

        ' The combo is then emptied and refilled with a fixed list of string-table entries, each
        ' followed by two spaces; ApplySearch later keeps only the first five characters, trimmed.
        cTipoDoc.Text = ""
        cTipoDoc.Items.Clear()
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(279146) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282186) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(279466) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282200) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282214) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(278692) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(276740) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(277492) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(277868) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282228) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(277116) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(276646) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282242) & Space(2))
        cTipoDoc.Items.Add(Resources2.StringTable.GetString2(282256) & Space(2))
    End Sub

    Private Sub chkSOLOCEE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSOLOCEE.CheckStateChanged
        Call SyncOperationChecks(1)
    End Sub

    Private Sub chkSOLOEXTRA_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSOLOEXTRA.CheckStateChanged
        Call SyncOperationChecks(2)
    End Sub

    Private Sub chkSOLOREVCHARGE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSOLOREVCHARGE.CheckStateChanged
        Call SyncOperationChecks(3)
    End Sub

    ''' <summary>
    ''' Keeps the three operation checkboxes mutually exclusive. The argument names which box
    ''' changed (1, 2 or 3), and a CheckState of 1 is Checked. Unchecking the other two raises their
    ''' own CheckStateChanged handlers, which find them unchecked and only recompute Frame2. For
    ''' example, ticking chkSOLOEXTRA clears chkSOLOCEE and chkSOLOREVCHARGE and hides Frame2.
    ''' </summary>
    Private Sub SyncOperationChecks(ByVal a As Short)
        Dim Sng1 As Short

        If a = 1 Then
            Sng1 = chkSOLOCEE.CheckState
            If Sng1 = 1 Then
                chkSOLOEXTRA.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkSOLOREVCHARGE.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        If a = 2 Then
            Sng1 = chkSOLOEXTRA.CheckState
            If Sng1 = 1 Then
                chkSOLOCEE.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkSOLOREVCHARGE.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        If a = 3 Then
            Sng1 = chkSOLOREVCHARGE.CheckState
            If Sng1 = 1 Then
                chkSOLOEXTRA.CheckState = System.Windows.Forms.CheckState.Unchecked
                chkSOLOCEE.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        ' Frame2, which holds the category checkboxes, shows only when none of the three boxes is
        ' ticked. While it is hidden, ApplySearch leaves every category flag False.
        If chkSOLOEXTRA.CheckState = System.Windows.Forms.CheckState.Unchecked And chkSOLOREVCHARGE.CheckState = System.Windows.Forms.CheckState.Unchecked And chkSOLOCEE.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Frame2.Visible = True
        Else
            Frame2.Visible = False
        End If
    End Sub

	''' <summary>
	''' ExitKey is set before Close so that Form_FormClosing skips the copy; the user-close branch
	''' there sets 27 again anyway.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		ExitKey = 27
		Me.Close()
    End Sub

    ''' <summary>
    ''' Passing True lets ApplySearch hide the form on success; with no account, group, text or tax
    ''' ID entered, nothing happens and the dialog stays open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ExitKey = 0
        ApplySearch(True)
	End Sub

	''' <summary>
	''' Called with a=True from OK, which may hide the form and end the dialog. Validation handlers
	''' call it with the default False: fields are filled and lookups shown, but the form stays up.
	''' Precedence is account, then group, then text or tax IDs, each path ending in Exit Sub.
	''' </summary>
	Private Sub ApplySearch(Optional ByVal a As Boolean = False)

        Dim Sng3 As Integer

        Sng3 = Me.ActiveControl.TabIndex
        _selectedCode = ""
        _docTypeText = ""
        _vatRateText = ""
        _progDateSelected = False
        _salesInvoices = False
        _purchaseInvoices = False
        _corrections = False
        _movements = False
        _receipts = False
        _payments = False
        _vatProtected = False
        _documentDate = False
        _excludeOpening = False


        _eceOnly = False
        _extraOnly = False
        _reverseChargeOnly = False


        _vatRateText = Trim(txtaliquota.Text)

        ' Only the first five characters of the combo text form the document-type code, trimmed,
        ' e.g. "AB  desc" gives "AB".
        _docTypeText = Trim(Mid(cTipoDoc.Text, 1, 5))


        ' Category choices are read only while the frame is visible, which is only when no
        ' operation filter is ticked.
        If Frame2.Visible = True Then
            If MovementsCheck.Checked Then _movements = True
            If PurchaseInvoiceCheck.Checked Then _purchaseInvoices = True
            If SalesInvoiceCheck.Checked Then _salesInvoices = True
            If chkCorr.Checked Then _corrections = True
            If chkInc.Checked Then _receipts = True
            If PaymentsCheck.Checked Then _payments = True
            If chkEscludiApertura.Checked Then _excludeOpening = True
        End If

        If chkDataProg.Checked Then _progDateSelected = True


        If chkSOLOCEE.Checked Then _eceOnly = True
        If chkSOLOEXTRA.Checked Then _extraOnly = True
        If chkSOLOREVCHARGE.Checked Then _reverseChargeOnly = True

        If chkDataDocumento.Checked Then _documentDate = True

        If chkProtIVA.CheckState = System.Windows.Forms.CheckState.Checked Then _vatProtected = True


        ' Account branch: CurrentCode and AccountTypeFlag are handed to AccountLookupForm through
        ' SessionState, and the registry code is blanked first.
        If Trim(mskConto.Text) <> "" Or Trim(mskGruppo.Text) <> "" Then
            If Len(Trim(mskConto.Text)) > 0 Then
                Dim cap As New AccountLookup.AccountLookupForm
                SessionState.AppState.CurrentCode = mskConto.Text : SessionState.AppState.AccountTypeFlag = True
                SessionState.AppState.AccountRegistryCode = ""
                ' The lookup form is shown only when LookupItemCode returns an empty string and
                ' CurrentDescription still equals the string-table sentinel. Otherwise the code is
                ' taken as resolved without user interaction.
                If cap.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                    If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                        Call cap.ShowDialog(Me)
                    End If
                End If
                ' The resolved code goes back into mskConto and its description into
                ' _selectedCode; both come from SessionState, as set by the lookup.
                cap.Close() : Me.mskConto.Text = SessionState.AppState.CurrentCode : _selectedCode = SessionState.AppState.CurrentDescription
                _dateFromText = Me.mskData1.Text
                _dateToText = Me.mskData2.Text
                _groupText = Me.mskGruppo.Text
                _accountText = Me.mskConto.Text
                _amountFromText = Me.mskImporto1.Text
                _amountToText = Me.mskImporto2.Text
                _searchText = Me.txtTestoRicerca.Text

                If Not ExitKey = 27 And a = True Then
                    ' Hiding ends the dialog; Form_FormClosing then copies the criteria.
                    Call Me.Hide()
                End If
                ' ExitKey is reset to 0 whether or not the form was hidden, so a later close
                ' through Form_FormClosing copies the criteria.
                ExitKey = 0

                Exit Sub

            End If


            ' Reached only when the account is blank. A group alone clears _accountText and leaves
            ' _searchText and _selectedCode as they were.
            If Len(Trim(mskGruppo.Text)) > 0 Then
                _dateFromText = Me.mskData1.Text
                _dateToText = Me.mskData2.Text
                _groupText = Me.mskGruppo.Text
                _accountText = ""
                _amountFromText = Me.mskImporto1.Text
                _amountToText = Me.mskImporto2.Text
                ExitKey = 0
                If a = True Then
                    Call Me.Hide()
                End If

                Exit Sub
            End If
        End If

        Dim a1 As String
        Dim a2 As String
        Dim a3 As String


        a1 = Me.txtTestoRicerca.Text
        a2 = Me.txtPartitaIVA.Text
        a3 = Me.txtCodFiscale.Text
        ' Text or tax-ID branch, used only when both account and group are blank.
        If Trim(a1) <> "" Or a2.Trim <> "" Or a3.Trim <> "" Then

            _dateFromText = Me.mskData1.Text
            _dateToText = Me.mskData2.Text
            _groupText = Me.mskGruppo.Text
            _accountText = Me.mskConto.Text
            _amountFromText = Me.mskImporto1.Text
            _amountToText = Me.mskImporto2.Text
            _searchText = a1

            ' Set to -1 before the lookup dialog, so any value the lookup stores in LastKeyCode
            ' can be told apart. It is then read into ExitKey to decide whether the form hides.
            SessionState.AppState.LastKeyCode = -1


            Dim cap As New AccountLookup.AccountLookupForm


            ' A VAT number or tax code takes priority over free text; both are passed to
            ' SearchByTaxIds even if one is blank.
            If a2.Trim <> "" Or a3.Trim <> "" Then
                cap.ActionCode = "chiamato da web"


                If cap.SearchByTaxIds(a2, a3) = True Then
                    cap._isReadOnly = True
                    cap.flexConti.Visible = True
                    Call cap.ShowDialog()
                    ' If the lookup leaves 27 in LastKeyCode, the form is not hidden; ExitKey is
                    ' set back to 0 right after in either case.
                    ExitKey = CShort(SessionState.AppState.LastKeyCode)
                    Me.mskConto.Text = SessionState.AppState.CurrentCode
                    cap.Close()
                    _dateFromText = Me.mskData1.Text
                    _dateToText = Me.mskData2.Text
                    _groupText = Me.mskGruppo.Text
                    _accountText = SessionState.AppState.CurrentCode
                    _selectedCode = SessionState.AppState.CurrentDescription
                    _amountFromText = Me.mskImporto1.Text
                    _amountToText = Me.mskImporto2.Text
                    _searchText = a1
                    If Not ExitKey = 27 And a = True Then
                        Call Me.Hide()
                    End If
                    ExitKey = 0

                    ' After a successful pick, the three search inputs are emptied, leaving the
                    ' chosen code in mskConto.
                    Me.txtTestoRicerca.Text = ""
                    Me.txtPartitaIVA.Text = ""
                    Me.txtCodFiscale.Text = ""


                Else
                    QuickMastro.MsgBoxOverrides.MsgBox("Nessun capitolo trovato con questo ricerca, effettua nuova ricerca", MsgBoxStyle.Information, CStr(68))
                End If

            Else

                ' Free-text search uses _searchText and the group text just copied from mskGruppo.
                ' On a match it follows the same show, read-back and hide steps as the tax-ID
                ' path.
                If cap.SearchAccounts(_searchText, _groupText) = True Then
                    cap._isReadOnly = True
                    cap.flexConti.Visible = True
                    Call cap.ShowDialog()
                    ExitKey = CShort(SessionState.AppState.LastKeyCode)
                    Me.mskConto.Text = SessionState.AppState.CurrentCode
                    cap.Close()
                    _dateFromText = Me.mskData1.Text
                    _dateToText = Me.mskData2.Text
                    _groupText = Me.mskGruppo.Text
                    _accountText = SessionState.AppState.CurrentCode
                    _selectedCode = SessionState.AppState.CurrentDescription
                    _amountFromText = Me.mskImporto1.Text
                    _amountToText = Me.mskImporto2.Text
                    _searchText = a1
                    If Not ExitKey = 27 And a = True Then
                        Call Me.Hide()
                    End If
                    ExitKey = 0

                    Me.txtTestoRicerca.Text = ""
                    Me.txtPartitaIVA.Text = ""
                    Me.txtCodFiscale.Text = ""
                Else

                    QuickMastro.MsgBoxOverrides.MsgBox("Nessun capitolo trovato con questo ricerca, effettua nuova ricerca", MsgBoxStyle.Information, CStr(68))
                End If
            End If
        End If
    End Sub

    Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress


		' Enter is swallowed so it does not reach the default handling, and Escape closes as a
		' cancel.
		If eventArgs.KeyChar = ControlChars.Cr Then
			eventArgs.Handled = True
		End If

		If eventArgs.KeyChar = Chr(27) Then
			ExitKey = 27
			Me.Close()
        Else
        End If
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

	''' <summary>
	''' Normalises a decimal comma to a dot, e.g. "22,5" becomes "22.5", and asks VatRateForm to
	''' populate. The picker is shown only when SelectedDescription still equals the sentinel string
	''' after PopulateForm. Whatever code the form ends up with replaces txtaliquota's text.
	''' </summary>
	Private Sub LookupVatRate()

		Dim xaliquota, xCodice, xDescr, xanastr9 As Object

        xaliquota = Trim(txtaliquota.Text)
		xaliquota = Replace(xaliquota, ",", ".")

        Dim obj1 As New App.VatDetails.VatRateForm
        obj1.IsClosing = False
        obj1.SelectedCode = Trim(xaliquota)
        obj1.SelectedDescription = Resources2.StringTable.GetString2(30560)
        obj1.CurrentFilter = ""
        obj1.PopulateForm()
        If obj1.SelectedDescription = Resources2.StringTable.GetString2(30560) Then
            obj1.ShowDialog()
        End If
        xCodice = obj1.SelectedCode : xDescr = obj1.SelectedDescription : obj1.Close()
        xanastr9 = obj1.SelectedOrdinaryAgriRate
        txtaliquota.Text = xCodice

	End Sub

    Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        Call Me.mskConto.Focus()

        ' The title is rebuilt on each activation from the session period text and current date;
        ' focus goes to the account field first.
        Text = "Esercizio " & SessionState.AppState.AlternatePeriodText & " CalleRio " & SessionState.AppState.CurrentDate & "  Ricerca prima nota"


    End Sub

    ''' <summary>
    ''' Any edit to the progressive date ticks its checkbox, so the date is applied as
    ''' UseTimeoutArchive on close.
    ''' </summary>
    Private Sub txtDataProg_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDataProg.TextChanged

        chkDataProg.Checked = True

    End Sub

    Private Sub mskData1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskData1.TextChanged

    End Sub

    ''' <summary>
    ''' A non-blank free-text search clears account and group, because ApplySearch would otherwise
    ''' take the account or group path first.
    ''' </summary>
    Private Sub txtTestoRicerca_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTestoRicerca.LostFocus

        If Trim(Me.txtTestoRicerca.Text) <> "" Then
            Me.mskConto.Text = ""
            Me.mskGruppo.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' Runs the VAT rate lookup only for non-blank input, so leaving the field empty skips it.
    ''' </summary>
    Private Sub txtaliquota_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtaliquota.LostFocus

        If Trim(txtaliquota.Text) <> "" Then
            Call LookupVatRate()
        End If

    End Sub


    ''' <summary>
    ''' Keeps the amount range ordered. With 100 and 50, the upper bound becomes 100; with 100 and
    ''' blank, it also becomes 100. A blank lower bound leaves the upper one alone. CDbl is reached
    ''' only when both are non-blank.
    ''' </summary>
    Private Sub mskImporto1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskImporto1.LostFocus

        If Trim(Me.mskImporto1.Text) <> "" And Trim(Me.mskImporto2.Text) <> "" Then
            If CDbl(Me.mskImporto1.Text) > CDbl(Me.mskImporto2.Text) Then
                Me.mskImporto2.Text = Me.mskImporto1.Text
            End If
        End If
        If Trim(Me.mskImporto1.Text) <> "" And Trim(Me.mskImporto2.Text) = "" Then
            Me.mskImporto2.Text = Me.mskImporto1.Text
        End If

    End Sub

    ''' <summary>
    ''' Reformats the text to dd/mm/yyyy first and then tests it; an invalid date only shows a
    ''' message and stays in the field.
    ''' </summary>
    Private Sub txtDataProg_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDataProg.LostFocus
        Dim val1 As String

        Dim modo As New QuickMastro.DateFormatter
        Me.txtDataProg.Text = modo.Format(Me.txtDataProg.Text, "dd/mm/yyyy")

        val1 = Trim(Me.txtDataProg.Text)
        If IsDate(val1) = True Then
            Exit Sub
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Data inferiore Immessa non valida " & val1, MsgBoxStyle.Information, CStr(68))
        End If
    End Sub

    ''' <summary>
    ''' After reformatting, a valid upper date later than the session's current date is clamped back
    ''' to that date.
    ''' </summary>
    Private Sub mskData2_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskData2.LostFocus
        Dim val1 As String

        Dim modo As New QuickMastro.DateFormatter
        Me.mskData2.Text = modo.Format(Me.mskData2.Text, "dd/mm/yyyy")

        val1 = Trim(Me.mskData2.Text)
        If IsDate(val1) = True Then
            If AmountTools.AppHelpers.ParseDate(val1, False) > AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrentDate, False) Then
                'Immessa dopo fine esercizio
                Me.mskData2.Text = SessionState.AppState.CurrentDate
            End If
            If AmountTools.AppHelpers.ParseDate(val1, False) < AmountTools.AppHelpers.ParseDate(SessionState.AppState.AlternatePeriodText, False) Then

            End If
            Exit Sub
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Data inferiore Immessa non valida " & val1, MsgBoxStyle.Information, CStr(68))
        End If

    End Sub

    ''' <summary>
    ''' On the user-close branch nothing is copied; the form stays visible until the close
    ''' completes.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close of the shown form counts as a cancel. The criteria are copied for a close
        ' once the form has hidden itself, and only when ExitKey is not 27.
        If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing AndAlso Visible Then
            ExitKey = 27
        Else
            Me.Visible = False

            If Not ExitKey = 27 Then
                ' FilterValue and FilterCode are cleared, and each category flag maps to a
                ' numbered FilterCategory. The document-date choice goes to AlternateOrder, and
                ' the progressive date is copied straight from txtDataProg.
                With _resultRecord
                    .FilterValue = ""
                    .FilterCode = ""

                    .FirstDate = _dateFromText
                    .LastDate = _dateToText
                    .FirstAccount = _groupText
                    .AccountCode = _accountText

                    .AccountName = _selectedCode
                    .AmountFrom = _amountFromText
                    .AmountTo = _amountToText
                    .FilterCategory1 = _corrections
                    .FilterCategory3 = _purchaseInvoices
                    .FilterCategory2 = _salesInvoices

                    .FilterCategory4 = _receipts
                    .FilterCategory5 = _movements
                    .FilterCategory6 = _payments
                    .FilterCategory7 = _vatProtected
                    .AlternateOrder = _documentDate
                    .UseTimeoutArchive = _progDateSelected
                    .TimeoutArchive = txtDataProg.Text
                End With
            End If

        End If

    End Sub


    ''' <summary>
    ''' A non-blank account clears every other search input, then runs ApplySearch without hiding,
    ''' which resolves the code through the account branch.
    ''' </summary>
    Private Sub mskConto_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        If Trim(mskConto.Text) <> "" Then
            txtTestoRicerca.Text = ""
            mskGruppo.Text = ""
            txtPartitaIVA.Text = ""
            txtCodFiscale.Text = ""
            txtTestoRicerca.Text = ""
            Call ApplySearch()
        End If

    End Sub
    ''' <summary>
    ''' Pulls the progressive date back to the lower bound when it is later, e.g. from 15/03 down to
    ''' 01/03. Both fields are parsed with CDate.
    ''' </summary>
    Private Sub mskData1_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskData1.Validated
        Dim Data_1 As Date
        Dim Data_2 As Date
        Data_1 = CDate(Me.mskData1.Text)
        Data_2 = CDate(txtDataProg.Text)
        If Data_2 > Data_1 Then
            txtDataProg.Text = mskData1.Text
        End If
    End Sub
    Private Sub mskData2_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskData2.Validated

        Me.cmdOK.Focus()


    End Sub
    ''' <summary>
    ''' With custom colors, the header color becomes the back color. Control fore colors switch to
    ''' white only when IsDarkColor passes with 175. The mouse pointer is then placed 150 by 50
    ''' pixels inside the form's top-left corner.
    ''' </summary>
    Private Sub Form_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

        If _useCustomColors = True Then
            ' When custom colors are on, the back color is the header color. AutoForeColorControls is
            ' called when IsDarkColor passes with threshold 175.
            Call ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.ThemeStyle, SessionState.AppState.ItemCount, False)

            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) = True Then
                ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
            End If

        Else
            Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If


        System.Windows.Forms.Cursor.Position = New System.Drawing.Point(Me.Left + 150, Me.Top + 50)

    End Sub

    ''' <summary>
    ''' A group clears account, tax IDs and text, but does not search; the group is used by
    ''' ApplySearch on OK.
    ''' </summary>
    Private Sub mskGruppo_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskGruppo.Validated

        If mskGruppo.Text.Trim <> "" Then
            mskConto.Text = ""
            txtPartitaIVA.Text = ""
            txtCodFiscale.Text = ""
            txtTestoRicerca.Text = ""
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each search input clears the others before ApplySearch, so the search runs on that input
    ''' alone. Focus then moves to the lower date.
    ''' </summary>
    Private Sub txtTestoRicerca_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTestoRicerca.Validated
        If txtTestoRicerca.Text.Trim <> "" Then
            mskConto.Text = ""
            mskGruppo.Text = ""
            txtPartitaIVA.Text = ""
            txtCodFiscale.Text = ""
            Call ApplySearch()
            Me.mskData1.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the text field: the VAT number becomes the only search input, and the tax-ID
    ''' lookup runs at once.
    ''' </summary>
    Private Sub txtPartitaIVA_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPartitaIVA.Validated
        If txtPartitaIVA.Text.Trim <> "" Then
            mskConto.Text = ""
            mskGruppo.Text = ""
            txtCodFiscale.Text = ""
            txtTestoRicerca.Text = ""
            Call ApplySearch()
            Me.mskData1.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, making the tax code the only search input before the tax-ID lookup.
    ''' </summary>
    Private Sub txtCodFiscale_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCodFiscale.Validated
        If txtCodFiscale.Text.Trim <> "" Then
            mskConto.Text = ""
            mskGruppo.Text = ""
            txtPartitaIVA.Text = ""
            txtTestoRicerca.Text = ""
            Call ApplySearch()
            Me.mskData1.Focus()
            Exit Sub
        End If
    End Sub
End Class
End Namespace
