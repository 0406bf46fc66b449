' Runs the startup dialog where the user picks the working date, in dd/MM/yyyy text with day,
' month and year read from fixed positions. The date is seeded from the session on load, checked
' on Enter, on the OK button or on the shortcut buttons, and written back to the session before
' the form hides itself. DisattivaData must be called before the dialog is used if the
' register-range check should apply and the F7 exit should be blocked. Several paths end the
' process directly through End, including exit, deactivation and failed activation.
Imports QuickMastro
Imports QuickMastro.ModConstant

Namespace DateEntry
Friend Class DateEntryForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Set only by DisattivaData; when True, TestDataPerAnnoPrec also checks the date against the
	''' register bounds.
	''' </summary>
	Dim mbAttivo As Boolean = False
	''' <summary>
	''' Set only by DisattivaData; when True, F7 no longer offers to quit.
	''' </summary>
	Dim mbAttiva As Boolean = False
	
	''' <summary>
	''' Read in Shown; when set, the form takes the saved position and the session header color.
	''' </summary>
	Public UseCustomBackColor As Boolean = False
    Private _appSettings As AppSettings
	
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Dim anno As Integer
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
		Me.Text = LocalizedStrings.ResourceStrings.LookupValue05
		LabelEsercizio.Text = LocalizedStrings.ResourceStrings.LookupValue07
		LabelHelp1.Text = LocalizedStrings.ResourceStrings.LookupValue08
		LabelHelp2.Text = LocalizedStrings.ResourceStrings.LookupValue09
		_StatusBar1_PanelDisattiva.Text = LocalizedStrings.ResourceStrings.LookupValue10
		' The previous-year button shows last year as four digits, matching the 31/12 date that
		' btnAnnoPrec_Click submits.
		anno = Now.Year - 1
		btnAnnoPrec.Text = "" & anno.ToString("0000")
		_appSettings = New AppSettings : _appSettings.Load()
		' The deactivate button appears only when the decrypted "tag" setting equals
		' ActivationUrl.
		If AmountTools.AppHelpers.DecryptText(_appSettings.GetProperty("tag")) = Activation.LicenseChecks.ActivationUrl Then
			btnDisattivaAttiva.Visible = True
		Else
			btnDisattivaAttiva.Visible = False
		End If
		btnDisattivaAttiva.Text = LocalizedStrings.ResourceStrings.LookupValue01
	End Sub
	
	''' <summary>
	''' Turns on the register-range check and blocks the F7 exit, and blanks the status panel text.
	''' </summary>
	Public Sub DisattivaData()
		
		mbAttivo = True
		_StatusBar1_PanelDisattiva.Text = ""
		mbAttiva = True
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
        ' Clicking OK replays a Return key press, so every submit path goes through the same
        ' validation in KeyPress.
        DateEntryForm_KeyPress(Me, New System.Windows.Forms.KeyPressEventArgs(Microsoft.VisualBasic.ChrW(Keys.Return)))
		
	End Sub
	
	Private Sub DateEntryForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' The Mid calls read day from positions 1-2, month from 4-5 and year from 7-10; an invalid
        ' date throws and the empty Catch leaves the button as it was.
        Dim tscData As String = AmountTools.AppHelpers.NormalizeDateString(mskData.Text)
        Try
            ' The "Oggi" shortcut is hidden when the field already holds today and otherwise
            ' labelled with today's date.
            If New Date(CInt(Val(Mid(tscData, 7, 4))), CInt(Val(Mid(tscData, 4, 2))), CInt(Val(Mid(tscData, 1, 2)))).ToShortDateString = Now.ToShortDateString Then
                btnOggi.Visible = False
            Else
                Dim oggi As String = Now.Day.ToString("00") & "/" & Now.Month.ToString("00") & "/" & Now.Year.ToString("0000")
                btnOggi.Text = "Oggi " & oggi
                btnOggi.Visible = True
            End If
        Catch ex As Exception
        End Try
		mskData.Focus()
	End Sub
	
	Private Sub DateEntryForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' F7 asks to quit unless DisattivaData has run; Yes clears the folder, exits the
        ' application and ends the process.
        If KeyCode = Keys.F7 And mbAttiva = False Then
            If MsgBoxOverrides.MsgBox(scEsci, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ControlTheming.AppUtilities.ClearFolder() : AmountTools.AppHelpers.ExitApplication(False, "") : Me.Close() : KeyCode = 1 : End
            End If
            Exit Sub
        End If

    End Sub

    Private Sub DateEntryForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
			' Seeds the field from the session date; a failure here leaves the labels at their
			' constructor text.
			mskData.Text = AmountTools.AppHelpers.BuildDateFromInput(SessionState.AppState.CurrentDateTimeText)
            LabelEsercizio.Text = LocalizedStrings.ResourceStrings.FiscalYearPrefix & Mid(mskData.Text, 7, 4)
			' Weekday and WeekdayName both use Sunday as the first day, so the index maps to the
			' right name.
			lblGiornoSettimana.Text = UCase(WeekdayName(Weekday(AmountTools.AppHelpers.ParseDate(mskData.Text, False), FirstDayOfWeek.Sunday), , FirstDayOfWeek.Sunday))
		Catch ex2 As Exception
		End Try
	End Sub
	
	Private Sub DateEntryForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' Only a user close of the shown dialog asks for confirmation (Mono also raises one once an
		' accepted date has hidden it). Yes ends the process at once; other closes pass through.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing AndAlso Visible Then
			Dim iAnswer As MsgBoxResult = MsgBoxOverrides.MsgBox(LocalizedStrings.ResourceStrings.ExitPrompt, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
			If iAnswer = MsgBoxResult.No Then
				Cancel = True
			Else
                End
			End If
		End If
		' Writing back the local copy leaves the close untouched for every reason other than a
		' user close of the visible form.
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub DateEntryForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short
		
		Dim dtaNewData As Date
		Dim data_Minima As Date
		Dim data_Massima As Date
		Dim scData As String
		
		scData = mskData.Text
		' Index starts at 1 (accept); each failed check sets it to 0, so the date is stored only
		' when all checks pass.
		Index = 1
		
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			
			' Empty or unparsable text is reported and replaced by the session date, which is then
			' checked in its place but never accepted on this press.
			If scData.Trim = "" OrElse IsDate(scData) = False Then
                MsgBoxOverrides.MsgBox(LocalizedStrings.ResourceStrings.LookupValue13 & vbNewLine & scData, MsgBoxStyle.Information)
				mskData.Text = SessionState.AppState.CurrentDateTimeText
				scData = mskData.Text
				Index = 0
			End If
			dtaNewData = New Date(CInt(Val(Mid(scData, 7, 4))), CInt(Val(Mid(scData, 4, 2))), CInt(Val(Mid(scData, 1, 2))))
			' For a VersionNumber of Y the upper limit is 31/12/Y and the second limit is 15/01 of
			' Y+1; years before 2002 are also refused.
			data_Massima = New Date(CInt(Val(Activation.LicenseChecks.VersionNumber)), 12, 31)
			data_Minima = New Date(CInt(Val(Activation.LicenseChecks.VersionNumber) + 1), 1, 15)
			If Val(Mid(scData, 7, 4)) < 2002 Then
                MsgBoxOverrides.MsgBox(LocalizedStrings.ResourceStrings.LookupValue14, MsgBoxStyle.Exclamation)
				Index = 0
			End If
			If dtaNewData > data_Massima Then
                MsgBoxOverrides.MsgBox(LocalizedStrings.ResourceStrings.LookupValue15 & data_Massima.ToShortDateString & vbNewLine & LocalizedStrings.ResourceStrings.DateErrorHint, MsgBoxStyle.Exclamation)
				' A date past the year end triggers ShutdownApplication; the checks below still
				' run if that call returns.
				AmountTools.AppHelpers.ShutdownApplication()
			End If
			If dtaNewData > data_Minima Then
                MsgBoxOverrides.MsgBox(LocalizedStrings.ResourceStrings.LookupValue17, MsgBoxStyle.Information)
				Index = 0
			End If
			' The register-range check runs last and may reset the field to the session date.
			If TestDataPerAnnoPrec = False Then Index = 0
			
			If Index = 1 Then
				' The accepted text becomes the current, accounting and last-run date before the
				' expiry dates are recomputed from it.
				SessionState.AppState.CurrentDateTimeText = mskData.Text
				SessionState.AppState.AccountingDate = SessionState.AppState.CurrentDateTimeText
				SessionState.AppState.LastRunStamp = SessionState.AppState.CurrentDateTimeText
				Call Activation2.ActivationHelper.ComputeExpiryDates()
				' Zeroing KeyAscii marks the key as handled below, and hiding the form ends the
				' dialog.
				KeyAscii = 0
				Me.Visible = False
			Else
				Me.Refresh()
			End If
			
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Returns True unless DisattivaData has run, both CurrencyCode and CurrencySymbol hold
	''' parsable dates, and the entered date falls outside that inclusive range.
	''' </summary>
	Private Function TestDataPerAnnoPrec() As Boolean
		
		
		TestDataPerAnnoPrec = True
		If mbAttivo = True Then
			If SessionState.AppState.CurrencyCode IsNot Nothing AndAlso IsDate(SessionState.AppState.CurrencyCode) = True Then
				If SessionState.AppState.CurrencySymbol IsNot Nothing AndAlso IsDate(SessionState.AppState.CurrencySymbol) = True Then
                    Dim data_Minima As Date = AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrencyCode, False)
                    Dim data_Massima As Date = AmountTools.AppHelpers.ParseDate(SessionState.AppState.CurrencySymbol, False)
                    Dim dataInput As Date = AmountTools.AppHelpers.ParseDate(mskData.Text, False)
					If dataInput < data_Minima Or dataInput > data_Massima Then
                        MsgBoxOverrides.MsgBox("La data immessa è al di fuori del Registro" & vbNewLine & "Iniziale: " & SessionState.AppState.CurrencyCode & vbNewLine & "Finale: " & SessionState.AppState.CurrencySymbol, MsgBoxStyle.Information)
						' On failure the field goes back to the session date so the user starts
						' again from a value the session already held.
						mskData.Text = SessionState.AppState.CurrentDateTimeText
						TestDataPerAnnoPrec = False
					End If
				End If
			End If
		End If
		
	End Function
	
	Private Sub DateEntryForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		If Not Me.Owner Is Nothing Then
			' With an owner, the form is repositioned at its current coordinates through
			' PositionForm.
			ControlTheming.AppUtilities.PositionForm(Me, Me.Left, Me.Top, False)
		End If
		If UseCustomBackColor Then
			ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.SavedFormLeft, SessionState.AppState.ItemCount, False)
			Me.BackColor = SessionState.AppState.HeaderColor
			' When IsDarkColor reports the header color as dark at threshold 175, controls are
			' switched to white text on that color.
			If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
				ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
			End If
		End If
		
	End Sub
	
	Private Sub btnAnnoPrec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAnnoPrec.Click
		Dim anno As Integer
		anno = Now.Year - 1
		' Submits the last day of the previous year through the normal OK validation.
		mskData.Text = "31/12/" & anno.ToString("0000")
		cmdOK_Click(Nothing, Nothing)
	End Sub
	
	Private Sub mskData_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles mskData.KeyDown
		' Keys.Enter and Keys.Return share a value, so either test catches the Enter key.
		If eventArgs.KeyCode = Keys.Enter Or eventArgs.KeyCode = Keys.Return Then
			cmdOK_Click(Nothing, Nothing)
		End If
	End Sub
	
	Private Sub _StatusBar1_PanelDisattiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _StatusBar1_PanelDisattiva.Click
		' The status panel exit has no mbAttiva check, so it works even after DisattivaData.
		If MsgBoxOverrides.MsgBox(scEsci, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            ControlTheming.AppUtilities.ClearFolder() : AmountTools.AppHelpers.ExitApplication(False, "") : End
        End If
    End Sub
	
	Private Sub btnOggi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOggi.Click
		' Submits today's date in dd/MM/yyyy form through the normal OK validation.
		mskData.Text = Now.Day.ToString("00") & "/" & Now.Month.ToString("00") & "/" & Now.Year.ToString("0000")
		cmdOK_Click(Nothing, Nothing)
	End Sub
	
	Private Sub btnDisattivaAttiva_ClickButtonArea(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDisattivaAttiva.ClickButtonArea
		' Settings are reloaded so the message reflects the current "tag" value rather than the
		' one read at construction.
		_appSettings = New AppSettings : _appSettings.Load()

        Dim tsMEssaggio As String = scEsci
        If AmountTools.AppHelpers.DecryptText(_appSettings.GetProperty("tag")) = Activation.LicenseChecks.ActivationUrl Then tsMEssaggio = LocalizedStrings.ResourceStrings.LookupValue02
        If MsgBoxOverrides.MsgBox(tsMEssaggio, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            ' After the licensing dialog closes, an invalid activation ends the process; otherwise
            ' the application exits and ends as well, so Yes never returns to this form.
            ControlTheming.AppUtilities.ClearFolder() : Dim fanalcomp As New LicensingMAIN() : fanalcomp.ShowDialog()
            If fanalcomp.pubIsActivationValid = False Then End
            AmountTools.AppHelpers.ExitApplication(False, "") : Me.Close() : End
		End If
	End Sub
	
	Private Sub mskData_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData.Validating
		' Only runs while the form is shown, so hiding it after an accepted date does not
		' re-validate.
		If Me.Visible = True Then
			' Empty or unparsable text is replaced with the current date before the range check.
			If mskData.Text.Trim = "" OrElse IsDate(mskData.Text) = False Then mskData.Text = AmountTools.AppHelpers.NormalizeDateString(CStr(Now))
			If TestDataPerAnnoPrec = False Then
				' Cancelling keeps focus in the field until the date fits the register range.
				eventArgs.Cancel = True
			Else
                LabelEsercizio.Text = LocalizedStrings.ResourceStrings.FiscalYearPrefix & Mid(mskData.Text, 7, 4)
				lblGiornoSettimana.Text = UCase(WeekdayName(Weekday(AmountTools.AppHelpers.ParseDate(mskData.Text, False), FirstDayOfWeek.Sunday), , FirstDayOfWeek.Sunday))
			End If
		End If
	End Sub
End Class
End Namespace
