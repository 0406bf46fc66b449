' Collects print settings from a dialog and hands them back through public fields. The caller sets
' fields such as _mode, _registerName and _centerOnParent before showing the form. The Shown
' handler then fills the register list for that mode and positions and colours the form. While the
' user edits, the option and check box handlers keep dependent controls consistent. Each action
' button stores an action code and calls ApplySelections, which copies the controls into the
' fields, sets _exitCode to 13 and hides the form; the Exit and Escape paths set _exitCode to 3
' instead.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports Resources2
Imports SessionState
Imports ControlTheming
Imports Activation
Imports ApolloFormatting

Namespace PrintDialogs
Friend Class PrintOptionsForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Result read by the caller: 0 after Load, 13 once ApplySelections has run, and 3 after Exit,
	''' Escape or a user close while the form is still visible.
	''' </summary>
	Public _exitCode As Short
	Public _startDate As String
	Public _endDate As String
	''' <summary>
	''' Set by the caller before showing. Shown chooses the register list from it, and the
	''' print-and-block button compares its first three characters.
	''' </summary>
	Public _mode As String
	Public _title As String
	Public _registerIndex As Integer
	Public _previewEnabled As Boolean
	Public _operationNumOn As Boolean
	Public _pageNumbers As Boolean
	Public _incPg As Boolean
	Public _progressive As Boolean
	Public _vatReso As Boolean
	Public _yearReso As Boolean
	Public _noOpenCloseText As String
	Public _movementFilter As String
	Public _actionCode As String
	Public _elenchi As Boolean
	Public _causaleM2 As Boolean
	Public _causaleM As Boolean
	Public _causaleM3 As Boolean
	Public _causaleM4 As Boolean
	Public _deskAgg As Boolean
	Public _counterpart As Boolean
	''' <summary>
	''' Preset by the caller to fill the heading box in Shown. ApplySelections replaces it with the
	''' trimmed box text or, if that is blank, with the register text after its first four
	''' characters.
	''' </summary>
	Public _registerName As String
	Public _fontSize As Short
	''' <summary>
	''' When True, Shown positions the form with the AppState style values and applies the header
	''' colour; otherwise it calls PositionForm with zeros and True.
	''' </summary>
	Public _centerOnParent As Boolean = False

	''' <summary>
	''' Seeds both date fields and date boxes from AppState before Load runs; Load then sets the
	''' boxes again from the same values.
	''' </summary>
	Public Sub New()
		InitializeComponent()
		_startDate = AppState.CurrencyCode
		_endDate = AppState.CurrencySymbol
		mskData1.Text = _startDate
		mskData2.Text = _endDate
	End Sub

	''' <summary>
	''' Keeps chkIncPG cleared while either of these two options is selected, so a click on it
	''' cannot leave it checked.
	''' </summary>
	Private Sub chkIncPG_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncPG.CheckStateChanged
		If optNoOpenClose.Checked Then chkIncPG.CheckState = System.Windows.Forms.CheckState.Unchecked
		If optOnlyFTRIT.Checked Then chkIncPG.CheckState = System.Windows.Forms.CheckState.Unchecked
	End Sub

	''' <summary>
	''' chkElenchi is usable only while chkResoAnno is checked, and ApplySelections reports _elenchi
	''' as False whenever it is disabled.
	''' </summary>
	Private Sub chkResoAnno_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResoAnno.CheckStateChanged
		If chkResoAnno.CheckState = System.Windows.Forms.CheckState.Checked Then
			chkElenchi.Enabled = True
		Else
			chkElenchi.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Clears all four causale boxes, then checks at most one of them from the numeric prefix of
	''' the register text. The text is padded with two spaces and its first two characters go
	''' through Val. For example, "3 ..." gives 3 and checks chkCausaleM3, an empty text gives "  "
	''' → 0 and checks chkCausaleM, and "12..." gives 12 and leaves all four cleared.
	''' </summary>
	Private Sub cmbRegistro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRegistro.SelectedIndexChanged
		chkCausaleM.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkCausaleM2.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkCausaleM3.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkCausaleM4.CheckState = System.Windows.Forms.CheckState.Unchecked
		Dim registerNumber As Integer = CInt(Val(Mid(cmbRegistro.Text & Space(2), 1, 2)))
		If registerNumber = 2 Then chkCausaleM2.CheckState = System.Windows.Forms.CheckState.Checked
		If registerNumber = 3 Then chkCausaleM3.CheckState = System.Windows.Forms.CheckState.Checked
		If registerNumber = 4 Then chkCausaleM4.CheckState = System.Windows.Forms.CheckState.Checked
		If registerNumber = 1 Or registerNumber = 0 Then chkCausaleM.CheckState = System.Windows.Forms.CheckState.Checked
	End Sub

	''' <summary>
	''' Hides the form instead of closing it, so the instance and its fields stay readable by the
	''' caller.
	''' </summary>
	Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		_exitCode = 3
		Me.Visible = False
	End Sub

	''' <summary>
	''' Printing goes ahead only when IsFieldEditable passes for the looked-up key; otherwise the
	''' click does nothing and _exitCode keeps its value.
	''' </summary>
	Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(294330), False) Then
			_actionCode = StringTable.GetString2(282584)
			ApplySelections()
		End If
	End Sub

	''' <summary>
	''' Does the same as Print, then stores the end date in a table field. ApplySelections must run
	''' first because it sets _endDate and _registerIndex from the controls.
	''' </summary>
	Private Sub cmdPrintAndBlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintAndBlock.Click
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(294330), False) Then
			_actionCode = StringTable.GetString2(282584)
			ApplySelections()
			Dim storedDate, fieldName, formattedDate As String
			Dim formatter As New QuickMastro.DateFormatter()
			formattedDate = formatter.Format(_endDate, StringTable.GetString2(1114))
			Global.Data.BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
			' Positions on the first record; the reads and replaces below act on that record.
			Apollo.ApolloAPI.sx_GoTop()
			' _mode is padded with three spaces before its first three characters are taken, so a
			' shorter mode is compared with trailing spaces. The field name is a prefix plus the
			' one-based register index; for example, index 2 appends "2".
			If Mid(_mode & Space(3), 1, 3) = StringTable.GetString2(272112) Then
				fieldName = StringTable.GetString2(129724) & Trim(CStr(_registerIndex))
				storedDate = Apollo.ApolloAPI.sx_GetString(fieldName).Trim()
				' The stored value is replaced only when it is empty or sorts before _endDate as a
				' string, so a later stored value is kept.
				If storedDate = "" Or storedDate < _endDate Then Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(formattedDate))
			End If
			If Mid(_mode & Space(3), 1, 3) = StringTable.GetString2(272102) Then
				fieldName = StringTable.GetString2(129704) & Trim(CStr(_registerIndex))
				storedDate = Apollo.ApolloAPI.sx_GetString(fieldName).Trim()
				If storedDate = "" Or storedDate < _endDate Then Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(formattedDate))
			End If
			' This mode uses one fixed field, independent of the register index.
			If Mid(_mode & Space(3), 1, 3) = StringTable.GetString2(294356) Then
				storedDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129682)).Trim()
				If storedDate = "" Or storedDate < _endDate Then Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(129682), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(formattedDate))
			End If
			' Commits the replacements, then closes the table opened above within this same click.
			Apollo.ApolloAPI.sx_Commit()
			Apollo.ApolloAPI.sx_Close()
		End If
	End Sub

	''' <summary>
	''' Unlike the three print buttons, this path has no IsFieldEditable check.
	''' </summary>
	Private Sub cmdVideo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdVideo.Click
		_actionCode = StringTable.GetString2(272088)
		ApplySelections()
	End Sub

	''' <summary>
	''' Every action button ends here: it copies the controls into the public fields, sets _exitCode
	''' to 13 and hides the form.
	''' </summary>
	Private Sub ApplySelections()
		_fontSize = CShort(Val(cmbFontSize.Text))
		_registerName = Trim(txtIntestazione.Text)
		If _registerName = "" Then _registerName = Trim(cmbRegistro.Text.Substring(4))
		_progressive = False
		If chkProgressivo.CheckState = System.Windows.Forms.CheckState.Checked Then _progressive = True
		_noOpenCloseText = ""
		If chkNoOpenClose.CheckState = System.Windows.Forms.CheckState.Checked Then _noOpenCloseText = StringTable.GetString2(106)
		If chkContropartite.CheckState = System.Windows.Forms.CheckState.Checked Then
			_counterpart = True
		Else
			_counterpart = False
		End If
		If chkIncPG.CheckState = System.Windows.Forms.CheckState.Checked Then
			_incPg = True
		Else
			_incPg = False
		End If
		' If more than one option applies, the later line wins. If none of the four is checked,
		' _movementFilter keeps its previous value.
		If optOnlyFTRIT.Checked Then _movementFilter = StringTable.GetString2(360)
		If optIncludeParz.Checked Then _movementFilter = StringTable.GetString2(94)
		If optMovConta.Checked Then _movementFilter = StringTable.GetString2(112)
		If optNoOpenClose.Checked Then _movementFilter = StringTable.GetString2(70)
		If chkElenchi.Enabled Then
			If chkElenchi.CheckState = System.Windows.Forms.CheckState.Checked Then
				_elenchi = True
			Else
				_elenchi = False
			End If
		Else
			_elenchi = False
		End If
		' With the whole-range option chosen, the date boxes are reset to the AppState defaults,
		' so any period typed earlier is ignored.
		If optTutto.Checked Then
			mskData1.Text = AppState.CurrencyCode
			mskData2.Text = AppState.CurrencySymbol
		End If
		' SelectedIndex is -1 when nothing is selected, which gives 0; otherwise the value is the
		' one-based index used in the print-and-block field names.
		_registerIndex = cmbRegistro.SelectedIndex + 1
		_exitCode = 13
		_startDate = mskData1.Text
		_endDate = mskData2.Text
		Dim registerText As String = cmbRegistro.Text.ToUpper()
		' Drops the first four characters; for example, "1 - ABC" gives "ABC".
		_title = Mid(registerText, 5, Len(registerText))
		_causaleM = False
		_causaleM2 = False
		_causaleM3 = False
		_causaleM4 = False
		If chkCausaleM.Checked Then _causaleM = True
		If chkCausaleM2.Checked Then _causaleM2 = True
		If chkCausaleM3.Checked Then _causaleM3 = True
		If chkCausaleM4.Checked Then _causaleM4 = True
		If chkNumPage.Checked Then
			_pageNumbers = True
		Else
			_pageNumbers = False
		End If
		If chkResoIVA.Checked Then
			_vatReso = True
		Else
			_vatReso = False
		End If
		If chkResoAnno.Checked Then
			_yearReso = True
		Else
			_yearReso = False
		End If
		If chkDeskAgg.Checked Then
			_deskAgg = True
		Else
			_deskAgg = False
		End If
		If CheckNumOperazione.Checked Then
			_operationNumOn = True
		Else
			_operationNumOn = False
		End If
		' The suffix is appended after the upper-casing above, so it keeps its own case.
		If chkTitleSemplificata.CheckState = System.Windows.Forms.CheckState.Checked Then _title &= StringTable.GetString2(294366)
		' Because the form is now hidden, the Me.Visible test in FormClosing is false, so a later
		' close keeps exit code 13.
		Me.Visible = False
	End Sub

	Private Sub PrintOptionsForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
	End Sub

	''' <summary>
	''' Escape (27) acts like Exit. Setting the key to 0 and marking it Handled swallows it.
	''' </summary>
	Private Sub PrintOptionsForm_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim keyAscii As Short = CShort(Asc(eventArgs.KeyChar))
		If keyAscii = 27 Then
			_exitCode = 3
			keyAscii = 0
			Me.Visible = False
		End If
		eventArgs.KeyChar = Chr(keyAscii)
		If keyAscii = 0 Then eventArgs.Handled = True
	End Sub

	''' <summary>
	''' Runs before Shown: it clears the register list that Shown refills, resets the defaults and
	''' selects the third font size.
	''' </summary>
	Private Sub PrintOptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		_pageNumbers = True
		_exitCode = 0
		cmbRegistro.Items.Clear()
		txtNumPag.Text = StringTable.GetString2(16796)
		mskData1.Text = AppState.CurrencyCode
		mskData2.Text = AppState.CurrencySymbol
		cmbFontSize.SelectedIndex = 2
	End Sub

	''' <summary>
	''' Cancel is read and written back unchanged, so closing is never blocked here. Only a user
	''' close while the form is visible counts as a cancel.
	''' </summary>
	Private Sub PrintOptionsForm_FormClosing(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim cancel As Boolean = eventArgs.Cancel
		Dim unloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If unloadMode = System.Windows.Forms.CloseReason.UserClosing And Me.Visible Then _exitCode = 3
		eventArgs.Cancel = cancel
	End Sub

	''' <summary>
	''' An invalid date is reported and replaced with AppState.CurrentDateTimeText. Cancel is left
	''' as it was, so validation does not hold focus.
	''' </summary>
	Private Sub mskData1_Validating(ByVal sender As Object, ByVal eventArgs As CancelEventArgs) Handles mskData1.Validating
		Dim cancel As Boolean = eventArgs.Cancel
		If Not IsDate(mskData1.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(275542) & mskData1.Text & StringTable.GetString2(275556), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
			mskData1.Text = AppState.CurrentDateTimeText
		End If
		eventArgs.Cancel = cancel
	End Sub

	''' <summary>
	''' Applies the same check as mskData1_Validating, here for the end date.
	''' </summary>
	Private Sub mskData2_Validating(ByVal sender As Object, ByVal eventArgs As CancelEventArgs) Handles mskData2.Validating
		Dim cancel As Boolean = eventArgs.Cancel
		If Not IsDate(mskData2.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(275542) & mskData2.Text & StringTable.GetString2(275556), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
			mskData2.Text = AppState.CurrentDateTimeText
		End If
		eventArgs.Cancel = cancel
	End Sub

	''' <summary>
	''' Uses the same license check as the print buttons but stores a different action code.
	''' </summary>
	Private Sub btnSoloStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSoloStampa.Click
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(294330), False) Then
			_actionCode = StringTable.GetString2(294420)
			ApplySelections()
		End If
	End Sub

	Private Sub optIncludeParz_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optIncludeParz.CheckedChanged
		If sender.Checked Then chkIncPG.Enabled = True
	End Sub

	Private Sub optMovConta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMovConta.CheckedChanged
		If sender.Checked Then chkIncPG.Enabled = True
	End Sub

	''' <summary>
	''' Clears and disables chkIncPG while this option is selected; the other three movement options
	''' re-enable it.
	''' </summary>
	Private Sub optNoOpenClose_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNoOpenClose.CheckedChanged
		If sender.Checked Then
			If optNoOpenClose.Checked Then
				chkIncPG.CheckState = System.Windows.Forms.CheckState.Unchecked
				chkIncPG.Enabled = False
			End If
		End If
	End Sub

	Private Sub optOnlyFTRIT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOnlyFTRIT.CheckedChanged
		If sender.Checked Then chkIncPG.Enabled = True
	End Sub

	''' <summary>
	''' optPeriodo and optTutto clear each other and show or hide the period frame. chkResoIVA is
	''' turned off for a period and on for the whole range.
	''' </summary>
	Private Sub optPeriodo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPeriodo.CheckedChanged
		If sender.Checked Then
			optTutto.Checked = False
			framePeriodo.Visible = True
			chkResoIVA.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
	End Sub

	Private Sub optTutto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTutto.CheckedChanged
		If sender.Checked Then
			optPeriodo.Checked = False
			framePeriodo.Visible = False
			chkResoIVA.CheckState = System.Windows.Forms.CheckState.Checked
		End If
	End Sub

	''' <summary>
	''' Runs after Load, so the fields the caller set after construction are available here.
	''' </summary>
	Private Sub PrintOptionsForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
		Dim selectionSuffix As String
		If _centerOnParent Then
			AppUtilities.PositionForm(Me, AppState.StyleIndex, AppState.ItemCount, False)
			Me.BackColor = AppState.HeaderColor
			' Dark header colours get white text through AutoForeColorControls; light ones keep
			' the existing colours.
			If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
				AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
			End If
		Else
			AppUtilities.PositionForm(Me, 0, 0, True)
		End If
		' Each recognised _mode adds its register entries and selects the first one. That
		' selection fires cmbRegistro_SelectedIndexChanged, which sets the causale boxes from the
		' entry's prefix.
		If _mode = StringTable.GetString2(294442) Then
			With cmbRegistro
				If AppState.IsSecureMode Then
					.Items.Add(StringTable.GetString2(294472) & Space(10))
				Else
					.Items.Add(StringTable.GetString2(294586) & Space(10))
				End If
				.SelectedIndex = 0
			End With
		End If
		selectionSuffix = ""
		' The suffix is inserted into each entry only while chkTitleSemplificata is shown.
		If chkTitleSemplificata.Visible Then selectionSuffix = StringTable.GetString2(294646)
		If _mode = StringTable.GetString2(189488) Then
			With cmbRegistro
				If AppState.IsSecureMode Then
					.Items.Add(StringTable.GetString2(294676) & selectionSuffix & StringTable.GetString2(294706) & Space(10))
				Else
					' Notes are padded to 25 characters, cut to 25, then right-trimmed. A
					' 30-character note keeps its first 25, and a short one is unchanged apart
					' from its trailing spaces.
					.Items.Add(StringTable.GetString2(294676) & selectionSuffix & StringTable.GetString2(294762) & Mid(AppState.SalesNote & Space(25), 1, 25).TrimEnd())
				End If
				.Items.Add(StringTable.GetString2(294810) & selectionSuffix & StringTable.GetString2(294840) & Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd())
				.Items.Add(StringTable.GetString2(294888) & selectionSuffix & StringTable.GetString2(294918) & Mid(AppState.ReceiptNote & Space(25), 1, 25).TrimEnd())
				If AppState.IsArchiveEnabled Then
					.Items.Add(StringTable.GetString2(294966) & selectionSuffix & StringTable.GetString2(294996))
				Else
					.Items.Add(StringTable.GetString2(294966) & selectionSuffix & StringTable.GetString2(295074) & Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd())
				End If
				.SelectedIndex = 0
			End With
			chkResoIVA.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		If _mode = StringTable.GetString2(295122) Then
			With cmbRegistro
				If AppState.IsSecureMode Then
					.Items.Add(StringTable.GetString2(294676) & selectionSuffix & StringTable.GetString2(295142) & Space(10))
				Else
					.Items.Add(StringTable.GetString2(294676) & selectionSuffix & StringTable.GetString2(295210) & Mid(AppState.SalesNote & Space(25), 1, 25).TrimEnd())
				End If
				.Items.Add(StringTable.GetString2(294810) & selectionSuffix & StringTable.GetString2(295260) & Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd())
				.Items.Add(StringTable.GetString2(294888) & selectionSuffix & StringTable.GetString2(295310) & Mid(AppState.ReceiptNote & Space(25), 1, 25).TrimEnd())
				.Items.Add(StringTable.GetString2(294966) & selectionSuffix & StringTable.GetString2(295360) & Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd())
				.SelectedIndex = 0
			End With
			' This runs after the selection above, so the SelectedIndexChanged reset does not undo
			' it. chkCausaleM ends up checked in addition to whatever the first entry's prefix
			' chose.
			chkCausaleM.CheckState = System.Windows.Forms.CheckState.Checked
		End If
		txtNumPag.Text = StringTable.GetString2(16796)
		' Applies the chkResoAnno_CheckStateChanged rule to the box's current state.
		If chkResoAnno.CheckState = System.Windows.Forms.CheckState.Checked Then
			chkElenchi.Enabled = True
		Else
			chkElenchi.Enabled = False
		End If
		' Shows the heading the caller preset; ApplySelections reads it back.
		txtIntestazione.Text = _registerName
	End Sub
End Class

End Namespace
