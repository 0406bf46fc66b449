' A dialog that collects a date range, numbering and print options for a report, then hides itself
' so the caller can read the results from its public fields. The OK path (cmdOK, or Enter on the
' control with TabIndex 1) and the cmdPrimaNota path each check both dates and copy checkbox
' states into the fields, then set DialogResultCode to 0. cmdExit or Escape sets it to 3 instead.
' Load fills in defaults and reads the end number from the last record of a table. Shown places
' and colours the form.
Namespace JournalBook
Friend Class frmLibroGiornale
	Inherits System.Windows.Forms.Form
	Public UseThemeColors As Boolean = False
	''' <summary>
	''' Starts at 3, the same value cmdExit and Escape set, so a caller sees 3 until a confirm path
	''' reaches its end; 0 means confirmed.
	''' </summary>
	Public DialogResultCode As Short = 3
	Public StartDateText As String
	Public EndDateText As String
	''' <summary>
	''' The Object-typed Include fields hold boxed Boolean values assigned in OK and SommaErr.
	''' </summary>
	Public IncludeTipoOperazione As Object
	Public IncludePrimaNota As Object
	Public IncludePageNumber As Object
	Public IncludeNumOperazione As Object
	Public IncludeProgressivi As Object
	Public IncludeProtIva As Boolean
	Public PageNumber As Short
	Public IsPrimaNotaMode As Boolean
	Public IncludeDeskAgg As Boolean
	Public IncludeBrogliaccio As Boolean
	Public StartNumber As Object
	Public EndNumber As String
	Public IncludeNumRiga As Boolean
	Public IncludeAllegati As Boolean

    ''' <summary>
    ''' Opens a table through BatchRunner, moves to its last record and reads one named string
    ''' field. It normalises the value and closes the table before writing it to txtEndNum,
    ''' replacing the "1" default set in Load.
    ''' </summary>
    Private Sub LoadEndNumber()
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        Apollo.ApolloAPI.sx_GoBottom()
        Dim tmpData As String
        ' The read uses whatever record sx_GoBottom made current, so it must come after the move
        ' and before sx_Close.
        Dim tmpStr As String = Apollo.ApolloAPI.sx_GetString("FUSDFSOSEFSEDDIT_ANNO_PREC")
        tmpData = Formatting.AmountFormatter.NormalizeTextSafe(tmpStr)
        Apollo.ApolloAPI.sx_Close()
        txtEndNum.Text = tmpData
    End Sub

    ''' <summary>
    ''' The button caption and FrameBrogliaccio follow the checkbox: "Conferma" with the frame
    ''' disabled, or "Brogliaccio" with it enabled.
    ''' </summary>
    Private Sub chkBrogliaccio_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBrogliaccio.CheckStateChanged
		cmdOK.Text = "Conferma"
		FrameBrogliaccio.Enabled = False
		If chkBrogliaccio.CheckState = System.Windows.Forms.CheckState.Checked Then
			cmdOK.Text = "Brogliaccio"
			FrameBrogliaccio.Enabled = True
		End If
	End Sub

	Private Sub chkNumRiga_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNumRiga.CheckStateChanged
		' When checked, both date fields are reset to the session values Load also uses and are
		' locked; unchecking only unlocks them and keeps their text.
		If chkNumRiga.CheckState = System.Windows.Forms.CheckState.Checked Then
			mskData1.Text = SessionState.AppState.CurrencyCode
			mskData2.Text = SessionState.AppState.CurrencySymbol
			mskData1.CtlEnabled = False
			mskData2.CtlEnabled = False
		Else
			mskData1.CtlEnabled = True
			mskData2.CtlEnabled = True
		End If
	End Sub

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		DialogResultCode = 3
		Me.Hide()
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		OK()
	End Sub

	''' <summary>
	''' Stops at the first invalid date or invalid page number, leaving the form open and
	''' DialogResultCode unchanged. Fields assigned before that point keep their new values.
	''' </summary>
	Private Sub OK()
		Dim tmpData As String
		Dim x As New QuickMastro.DateFormatter
		' Only the formatted copy is tested with IsDate; the raw mask text is what is stored in
		' StartDateText and EndDateText later.
		tmpData = x.Format(mskData1.Text, "dd/mm/yyyy")
		If Not IsDate(tmpData) Then
			QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: data di inizio documenti non corretta", MsgBoxStyle.Information, "Errore")
			Exit Sub
		End If
		tmpData = x.Format(mskData2.Text, "dd/mm/yyyy")
		If Not IsDate(tmpData) Then
			QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: data di fine documenti non corretta", MsgBoxStyle.Information, "Errore")
			Exit Sub
		End If

		IncludeAllegati = False
		If chkAllegati.CheckState = System.Windows.Forms.CheckState.Checked Then IncludeAllegati = True

        StartNumber = txtStartNum.Text
        EndNumber = txtEndNum.Text

        IncludeBrogliaccio = False
		If chkBrogliaccio.CheckState = System.Windows.Forms.CheckState.Checked Then IncludeBrogliaccio = True

		StartDateText = mskData1.Text
		EndDateText = mskData2.Text

        If chkProtIVA.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludeProtIva = True
        Else
            IncludeProtIva = False
        End If

		If chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludePageNumber = True
			' TryParse writes PageNumber directly; text outside the Short range or non-numeric
			' (for example "40000" or "a") fails and aborts confirmation.
			If Not Short.TryParse(txtNumPag.Text, PageNumber) Then
				QuickMastro.MsgBoxOverrides.MsgBox("Numero pagina non valido!", MsgBoxStyle.Exclamation, "Errore")
				Exit Sub
			End If
		Else
			IncludePageNumber = False
			PageNumber = 0
		End If

		If chkPrimaNota.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludePrimaNota = True
		Else
			IncludePrimaNota = False
		End If

		If chkNumOperazione.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludeNumOperazione = True
		Else
			IncludeNumOperazione = False
		End If

		If chkTipoOperazione.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludeTipoOperazione = True
		Else
			IncludeTipoOperazione = False
		End If

		If checkProgressivi.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludeProgressivi = True
		Else
			IncludeProgressivi = False
		End If

		If chkDeskAgg.CheckState = System.Windows.Forms.CheckState.Checked Then
			IncludeDeskAgg = True
		Else
			IncludeDeskAgg = False
		End If

		IncludeNumRiga = False
		If chkNumRiga.CheckState = System.Windows.Forms.CheckState.Checked Then IncludeNumRiga = True

		' Marks this as the normal journal path, as opposed to SommaErr, which sets the flag to
		' True.
		IsPrimaNotaMode = False
		DialogResultCode = 0
		Me.Hide()

	End Sub

	''' <summary>
	''' Same validation and copying as OK but sets IsPrimaNotaMode to True. It does not touch
	''' IncludeAllegati, IncludeBrogliaccio, StartNumber, EndNumber, IncludeProgressivi or
	''' IncludeDeskAgg, so those keep earlier values. Those are the defaults from Load, or the
	''' values from an earlier OK that stopped on an invalid page number.
	''' </summary>
	Private Sub SommaErr()
        Dim tmpData As String
        Dim x As New QuickMastro.DateFormatter
        tmpData = x.Format(mskData1.Text, "dd/mm/yyyy")
        If Not IsDate(tmpData) Then
            QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: data di inizio documenti non corretta", MsgBoxStyle.Information, "Errore")
            Exit Sub
        End If
        tmpData = x.Format(mskData2.Text, "dd/mm/yyyy")
        If Not IsDate(tmpData) Then
            QuickMastro.MsgBoxOverrides.MsgBox("Attenzione: data di fine documenti non corretta", MsgBoxStyle.Information, "Errore")
            Exit Sub
        End If

        ' Set before the page-number check, so a failed parse leaves IsPrimaNotaMode True while
        ' the form stays open.
        IsPrimaNotaMode = True
        StartDateText = mskData1.Text
        EndDateText = mskData2.Text

        If chkProtIVA.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludeProtIva = True
        Else
            IncludeProtIva = False
        End If

        If chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludePageNumber = True
            If Not Short.TryParse(txtNumPag.Text, PageNumber) Then
                QuickMastro.MsgBoxOverrides.MsgBox("Numero pagina non valido!", MsgBoxStyle.Exclamation, "Errore")
                Exit Sub
            End If
        Else
            IncludePageNumber = False
            PageNumber = 0
        End If

        If chkPrimaNota.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludePrimaNota = True
        Else
            IncludePrimaNota = False
        End If

        If chkNumOperazione.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludeNumOperazione = True
        Else
            IncludeNumOperazione = False
        End If

        If chkTipoOperazione.CheckState = System.Windows.Forms.CheckState.Checked Then
            IncludeTipoOperazione = True
        Else
            IncludeTipoOperazione = False
        End If

        IncludeNumRiga = False
        If chkNumRiga.CheckState = System.Windows.Forms.CheckState.Checked Then IncludeNumRiga = True

        DialogResultCode = 0
        Me.Hide()
    End Sub

    Private Sub cmdPrimaNota_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrimaNota.Click
        SommaErr()
    End Sub

    Private Sub frmLibroGiornale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' 13 is Enter and 27 is Escape. Enter confirms only when the focused control has TabIndex
        ' 1, so Enter elsewhere does nothing here.
        Dim KeyAscii As Short = CShort(Asc(eventArgs.KeyChar))
        If KeyAscii = 13 Then
            If Me.ActiveControl.TabIndex = 1 Then
                OK()
            End If
        End If
        If KeyAscii = 27 Then
            DialogResultCode = 3
            Me.Hide()
        End If
        ' The key character is written back unchanged and is marked handled only when its code is
        ' zero.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date fields, page number and start/end numbers get defaults before LoadEndNumber
    ''' overwrites txtEndNum. Unchecking chkNumRiga here runs its CheckStateChanged handler if it
    ''' was checked, unlocking the dates.
    ''' </summary>
    Private Sub frmLibroGiornale_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrencySymbol
        txtNumPag.Text = "1"
        txtStartNum.Text = "1"
        txtEndNum.Text = "1"
        LoadEndNumber()
        IncludeBrogliaccio = False
        chkNumRiga.CheckState = System.Windows.Forms.CheckState.Unchecked
		IncludeAllegati = False
	End Sub

	Private Sub frmLibroGiornale_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub mskData1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		' An unparseable date is replaced with the session's current date text rather than
		' cancelling validation, so focus can still leave the field.
		If Not IsDate(mskData1.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox("La Data: [" & mskData1.Text & "] non è corretta.", MsgBoxStyle.Exclamation, "Errore")
			mskData1.Text = SessionState.AppState.CurrentDateTimeText
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub mskData2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If Not IsDate(mskData2.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox("La Data: [" & mskData2.Text & "] non è corretta.", MsgBoxStyle.Exclamation, "Errore")
			mskData2.Text = SessionState.AppState.CurrentDateTimeText
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub frmLibroGiornale_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		' With theme colours, the form is positioned from session values and takes the header
		' colour. If IsDarkColor reports that colour dark for the 175 argument, control text is
		' switched to white. Otherwise the form is placed with PositionForm's fixed arguments.
		If UseThemeColors Then
			ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.FormPositionX, SessionState.AppState.ItemCount, False)
			Me.BackColor = SessionState.AppState.HeaderColor
			If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
				ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
			End If
		Else
			ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
		End If
	End Sub
End Class
End Namespace
