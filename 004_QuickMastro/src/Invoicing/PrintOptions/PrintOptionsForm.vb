' Dialog that gathers print options for a register report: which register, which period, whether
' to include VAT detail and Intrastat, and page numbering. Load resets the public fields and
' empties both combo boxes. Activated then fills them once from AppState and builds the _periods
' table of labels and dates for the current VAT periodicity. Enter and Escape, which the OK and
' Exit buttons also send, either copy the choices into the public fields or mark a cancel, and
' then hide the form rather than close it, so those fields stay readable afterwards.
Option Strict Off
Option Explicit On
Imports SessionState
Imports ControlTheming

Namespace Invoicing.PrintOptions
Friend Class PrintOptionsForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to 0 on Load, 13 after confirming and 3 after Escape or after the user closes the window
	''' while it is still visible.
	''' </summary>
	Public ExitCode As Short
    Public PeriodFrom As String
    Public PeriodTo As String
	Public ReservedText As String
	Public RegistryName As String
    Public RegistryIndex As Integer
    Public PrintPageNumber As Boolean
	Public SkipPrompt As Boolean
    Public PageNumber As Short
	Public IncludeVatDetail As Boolean
	Public IncludeIntrastat As Boolean
	Public UseCustomColors As Boolean = False 'GESTIONE FONT PER FORM
	''' <summary>
	''' Row is the period combo index plus one. Column 1 holds a "MONTH yyyy" label and column 2
	''' holds a "dd/mm/yyyy" string. Row 0 and column 0 are never filled.
	''' </summary>
	Dim _periods(14, 2) As String

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		' Sending a synthetic Escape keeps all cancel handling inside KeyPress.
		Call PrintOptionsForm_KeyPress(Me, New System.Windows.Forms.KeyPressEventArgs(Chr(27)))
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Call PrintOptionsForm_KeyPress(Me, New System.Windows.Forms.KeyPressEventArgs(Chr(13)))
	End Sub

	Private Sub PrintOptionsForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated


        Dim i As Integer
        ' Activated runs every time the form regains focus. This guard stops the lists being added
        ' twice, and Load clears the items so a fresh load fills them again.
        If Me.cmbRegistro.Items.Count > 0 Then Exit Sub
        With Me.cmbRegistro
            .Items.Add("TUTTI")
            .Items.Add("CONFERMATI")
            ' Each title is cut to at most 25 characters and its trailing blanks are removed. A
            ' 30-character title keeps only its first 25.
            .Items.Add(Mid(AppState.SalesRegisterTitle & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.PurchaseRegisterTitle & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.SalesRegisterTitle & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.ShipmentNote & Space(25), 1, 25).TrimEnd())
            .Items.Add(Mid(AppState.PurchaseRegisterTitle & Space(25), 1, 25).TrimEnd())
            ' Only the last entry depends on IsArchiveEnabled, so the register list always has ten
            ' entries.
            If AppState.IsArchiveEnabled Then
                .Items.Add("PARTITE DA RILEVARE")
            Else
                .Items.Add("PARTITE " & Mid(AppState.PackingNote & Space(25), 1, 25).TrimEnd())
            End If
            .SelectedIndex = 0
        End With
		' Periodicity "0" offers the twelve months plus ANNUALE.
		If CStr(AppState.VatPeriodicity) = "0" Then
			With Me.cmbPeriodo
				.Items.Add("GENNAIO")
				.Items.Add("FEBBRAIO")
				.Items.Add("MARZO")
				.Items.Add("APRILE")
				.Items.Add("MAGGIO")
				.Items.Add("GIUGNO")
				.Items.Add("LUGLIO")
				.Items.Add("AGOSTO")
				.Items.Add("SETTEMBRE")
				.Items.Add("OTTOBRE")
				.Items.Add("NOVEMBRE")
				.Items.Add("DICEMBRE")
				.Items.Add("ANNUALE")
				' Characters 4–5 of CurrentDateTimeText are read as the month and 7–10 as the
				' year. Month text "03" gives i = 3, which preselects index 2, MARZO.
				i = Val(Mid(AppState.CurrentDateTimeText, 4, 2))
				.SelectedIndex = i - 1
			End With
			Me._periods(1, 1) = "GENNAIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(2, 1) = "FEBBRAIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(3, 1) = "MARZO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(4, 1) = "APRILE " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(5, 1) = "MAGGIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(6, 1) = "GIUGNO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(7, 1) = "LUGLIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(8, 1) = "AGOSTO " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(9, 1) = "SETTEMBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(10, 1) = "OTTOBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
			Me._periods(11, 1) = "NOVEMBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(12, 1) = "DICEMBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
            ' Row 13 belongs to ANNUALE, the last combo entry.
            Me._periods(13, 1) = "DICEMBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(1, 2) = "01/01/" & Mid(AppState.CurrentDateTimeText, 7, 4)
			' IsDate accepts 29/02 only in a leap year, so February ends on the 29th there and on
			' the 28th otherwise.
			If IsDate("29/02/" & Mid(AppState.CurrentDateTimeText, 7, 4)) Then
				Me._periods(2, 2) = "29/02/" & Mid(AppState.CurrentDateTimeText, 7, 4)
			Else
				Me._periods(2, 2) = "28/02/" & Mid(AppState.CurrentDateTimeText, 7, 4)
			End If 
			Me._periods(3, 2) = "31/03/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(4, 2) = "30/04/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(5, 2) = "31/05/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(6, 2) = "30/06/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(7, 2) = "31/07/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(8, 2) = "31/08/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(9, 2) = "30/09/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(10, 2) = "31/10/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(11, 2) = "30/11/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(12, 2) = "31/12/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(13, 2) = "01/01/" & Mid(AppState.CurrentDateTimeText, 7, 4)
        End If
		' Periodicity "B" offers four quarter-end months plus ANNUALE. The current month picks the
		' quarter, so month 8 falls in 7–9 and selects index 2, SETTEMBRE. ANNUALE is never
		' preselected.
		If CStr(AppState.VatPeriodicity) = "B" Then
			With Me.cmbPeriodo
				.Items.Add("MARZO")
				.Items.Add("GIUGNO")
				.Items.Add("SETTEMBRE")
				.Items.Add("DICEMBRE")
				.Items.Add("ANNUALE")
				i = Val(Mid(AppState.CurrentDateTimeText, 4, 2))
				If i <= 3 Then .SelectedIndex = 0
                If i > 3 And i <= 6 Then .SelectedIndex = 1
                If i > 6 And i <= 9 Then .SelectedIndex = 2
                If i > 9 Then .SelectedIndex = 3
            End With
            ' Rows 1–4 start at the first month of each quarter, and row 5 matches ANNUALE.
            Me._periods(1, 1) = "GENNAIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(2, 1) = "APRILE " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(3, 1) = "LUGLIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(4, 1) = "OTTOBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(5, 1) = "OTTOBRE " & Mid(AppState.CurrentDateTimeText, 7, 4)

            Me._periods(1, 2) = "31/03/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(2, 2) = "30/06/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(3, 2) = "30/09/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(4, 2) = "31/12/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(5, 2) = "01/01/" & Mid(AppState.CurrentDateTimeText, 7, 4)
        End If
		' Periodicity "T" offers only DICEMBRE and ANNUALE, filling rows 1 and 2. Any other
		' periodicity leaves the period combo empty.
		If CStr(AppState.VatPeriodicity) = "T" Then
			With Me.cmbPeriodo
				.Items.Add("DICEMBRE")
				.Items.Add("ANNUALE")
				.SelectedIndex = 0
			End With
            Me._periods(1, 1) = "GENNAIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(2, 1) = "LUGLIO " & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(1, 2) = "31/12/" & Mid(AppState.CurrentDateTimeText, 7, 4)
            Me._periods(2, 2) = "01/01/" & Mid(AppState.CurrentDateTimeText, 7, 4)
        End If
		txtNumPag.Text = "0"
	End Sub
	
	Private Sub PrintOptionsForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			' TUTTI maps to 0. Any other entry is offset by AppState.HeaderRowHeight, so with an
			' offset of 10, CONFERMATI at index 1 gives 11.
			If Me.cmbRegistro.SelectedIndex = 0 Then 
				Me.RegistryIndex = 0
			Else
                Me.RegistryIndex = AppState.HeaderRowHeight + Me.cmbRegistro.SelectedIndex
            End If
			Me.ExitCode = 13
			' Setting KeyAscii to 0 marks the key as consumed, and the end of the handler then
			' sets Handled.
			KeyAscii = 0
			' With an empty period combo SelectedIndex is -1, which reads row 0, and that row is
			' never filled.
			Me.PeriodFrom = Me._periods(Me.cmbPeriodo.SelectedIndex + 1, 1)
			Me.PeriodTo = Me._periods(Me.cmbPeriodo.SelectedIndex + 1, 2)
			Me.IncludeVatDetail = False 
			If Me.chkDettaglioIVA.CheckState = System.Windows.Forms.CheckState.Checked Then Me.IncludeVatDetail = True
			Me.IncludeIntrastat = False 
			If Me.chkINTRASTAT.CheckState = System.Windows.Forms.CheckState.Checked Then Me.IncludeIntrastat = True 
			' The register name is the shown combo text in upper case, so truncated titles are
			' passed on truncated.
			Dim NOME_REG_TMP = Me.cmbRegistro.Text.ToUpper
            Me.RegistryName = NOME_REG_TMP
            If Me.chkNumPage.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Under Option Strict Off the integer 1 converts to True.
                Me.PrintPageNumber = 1
                ' Text that is not a whole number fitting a Short gives page number 0.
                If Not Short.TryParse(Me.txtNumPag.Text, Me.PageNumber) Then Me.PageNumber = 0
            Else
                Me.PrintPageNumber = 0
                Me.PageNumber = 0
            End If
            ' Hiding keeps the combo items, so a later Activated does not rebuild the lists.
            Me.Visible = False
		End If
		If KeyAscii = 27 Then
			Me.ExitCode = 3
			KeyAscii = 0
			Me.Visible = False
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub PrintOptionsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.PrintPageNumber = 1
		' Under Option Strict Off, 0 converts to False.
		Me.SkipPrompt = 0
		Me.chkDettaglioIVA.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkINTRASTAT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExitCode = 0
        ' Emptying the lists re-arms the guard at the top of Activated.
        Me.cmbRegistro.Items.Clear()
        Me.cmbPeriodo.Items.Clear()
		Me.txtNumPag.Text = "0"
	End Sub
	
	Private Sub PrintOptionsForm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Closing through the window's close box while the form is showing counts as a cancel. A
        ' close after Enter or Escape has already hidden the form keeps the ExitCode already set.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And Me.Visible Then Me.ExitCode = 3
        ' Writing back the original value leaves the close itself unchanged.
        eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub PrintOptionsForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		' With custom colours the form is positioned using the application font and item count,
		' and takes the header colour as its background. Foreground colours switch to white when
		' AppUtilities.IsDarkColor, with a threshold of 175, reports that header colour as dark.
		If Me.UseCustomColors Then
			AppUtilities.PositionForm(Me, AppState.FontName, AppState.ItemCount, False)
			Me.BackColor = AppState.HeaderColor
			If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) = True Then AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, AppState.HeaderColor)
		Else
			AppUtilities.PositionForm(Me, 0, 0, True)
		End If 
		
	End Sub
End Class
End Namespace
