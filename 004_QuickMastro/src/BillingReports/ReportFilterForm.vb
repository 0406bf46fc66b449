' Collects filter choices for a billing report in a dialog and exposes them through public fields
' that the caller reads after the form hides itself. Checkbox handlers keep dependent options
' consistent: the numbering show and hide boxes mirror each other, and one exclusion box locks out
' the withheld option. The report buttons, the Enter key on two named controls and the export
' button all go through RunReport. RunReport may ask for confirmation, copies each control state
' into the fields, sets ExitCode to 13 and hides the form. Cancel paths set ExitCode to 3 instead,
' and Load resets the fields and control defaults each time the form loads.
Namespace BillingReports
Partial Class ReportFilterForm

    ''' <summary>
    ''' Result of the dialog: Load sets 0, RunReport sets 13, and cmdExit, Escape or a user close
    ''' set 3.
    ''' </summary>
    Public ExitCode As Short
    ''' <summary>
    ''' RunReport sets this from mskData1's text, so it holds a String despite its Object type.
    ''' </summary>
    Public FirstDate As Object
    Public SecondDate As String
    Public RecordCount As Integer
    Public IncludePageNumbers As Boolean
    Public IncludeWithheld As Boolean
    Public SelectedRegister As String
    Public ExportRequested As Boolean
    Public IncludeOpen As Boolean
    Public IncludeInvoices As Boolean
    Public HideNumbering As Boolean
    Public ShowNumbering As Boolean
    Public ProgressiveNumber As Short
    Public IncludeFvfa As Boolean
    Public ExcludeM As Boolean
    Public ReportKind As String
    Public IncludeCo As Boolean
    Public PaymentsMode As Boolean = False
    Sub New()
        MyBase.New()
        Me.InitializeComponent()

        ' Both boxes start with the same string-table entry that their Validating handlers restore
        ' on bad input.
        txtNumProgr.Text = Resources2.StringTable.GetString2(16796)
        txtNumPag.Text = Resources2.StringTable.GetString2(16796)
    End Sub


    Private Sub chkEscludeFVFA_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkEscludeFVFA.CheckStateChanged

        ' Checking the exclusion clears and disables chkRitenute. Unchecking only re-enables it,
        ' so it stays unchecked until the user ticks it again.
        If Me.chkEscludeFVFA.CheckState = CheckState.Checked Then
            Me.chkRitenute.CheckState = CheckState.Unchecked
            Me.chkRitenute.Enabled = False
        Else
            Me.chkRitenute.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' chkHideNumOp and chkNumProg are kept opposite. Each handler sets the other box, which raises
    ''' that box's handler. The loop stops because setting CheckState to its current value raises no
    ''' CheckStateChanged.
    ''' </summary>
    Private Sub chkHideNumOp_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkHideNumOp.CheckStateChanged
        If Me.chkHideNumOp.CheckState = CheckState.Checked Then
            Me.chkNumProg.CheckState = CheckState.Unchecked
        Else
            Me.chkNumProg.CheckState = CheckState.Checked
        End If
    End Sub
    Private Sub chkNumProg_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkNumProg.CheckStateChanged
        If Me.chkNumProg.CheckState = CheckState.Checked Then
            Me.chkHideNumOp.CheckState = CheckState.Unchecked
            ' The progressive number entry is usable only while numbering is on.
            Me.txtNumProgr.CtlEnabled = True
        Else
            Me.chkHideNumOp.CheckState = CheckState.Checked
            Me.txtNumProgr.CtlEnabled = False
        End If
    End Sub
    ''' <summary>
    ''' a becomes ReportKind, and c selects export: 1 sets ExportRequested, while any other value
    ''' (the buttons pass 2, the Enter key 0) leaves it False.
    ''' </summary>
    Private Sub RunReport(ByVal a As String, Optional ByVal c As Short = 0)

        ' Comparisons bind tighter than And, and And binds tighter than Or. Confirmation is asked
        ' when numbering is on and either the first date differs from the Load value while the
        ' number is 1, or the date is unchanged while the number is not 1. Example: unchanged date
        ' with number 5 asks; unchanged date with number 1 does not. Answering No returns with no
        ' field changed and the form still visible.
        If Me.mskData1.Text <> SessionState.AppState.CurrencyCode = True And Me.chkNumProg.CheckState = CheckState.Checked And Val(Me.txtNumProgr.Text) = 1 Or Me.mskData1.Text = SessionState.AppState.CurrencyCode = True And Me.chkNumProg.CheckState = CheckState.Checked And Val(Me.txtNumProgr.Text) <> 1 Then
            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(291114) & Me.txtNumProgr.Text & Resources2.StringTable.GetString2(291212), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ExportRequested = False
        ExitCode = 13
        FirstDate = Me.mskData1.Text
        SecondDate = Me.mskData2.Text
        SelectedRegister = Resources2.StringTable.GetString2(291222)
        ReportKind = a

        If c = 1 Then ExportRequested = True

        If Me.chkEscludeM.CheckState = CheckState.Checked Then
            ExcludeM = True
        Else
            ExcludeM = False
        End If

        If Me.chkFatture.CheckState = CheckState.Checked Then
            IncludeInvoices = True
        Else
            IncludeInvoices = False
        End If
        If Me.chkNumPage.CheckState = CheckState.Checked Then
            IncludePageNumbers = True
        Else
            IncludePageNumbers = False
        End If
        If Me.chkRitenute.CheckState = CheckState.Checked Then
            IncludeWithheld = True
        Else
            IncludeWithheld = False
        End If
        ' Any state other than Unchecked, including Indeterminate, counts as included.
        If Me.chkOPEN.CheckState = CheckState.Unchecked Then
            IncludeOpen = False
        Else
            IncludeOpen = True
        End If
        If Me.chkHideNumOp.CheckState = CheckState.Unchecked Then
            HideNumbering = False
            ShowNumbering = True
        Else
            HideNumbering = True
            ShowNumbering = False
        End If
        ' IncludeFvfa is the inverse of the exclusion box.
        If Me.chkEscludeFVFA.CheckState = CheckState.Checked Then
            IncludeFvfa = False
        Else
            IncludeFvfa = True
        End If

        IncludeCo = False
        ' IncludeCo can be True only for the two report kinds passed by cmdIncassi and
        ' cmdRegUnico, and only when chkIncludeCO is checked.
        If Me.chkIncludeCO.Checked = True And (a = Resources2.StringTable.GetString2(342) Or a = Resources2.StringTable.GetString2(291232)) Then IncludeCo = True

        ' Val returns a Double that is narrowed to Short. Validation resets entries outside the
        ' Short range to the default.
        ProgressiveNumber = Val(Me.txtNumProgr.Text)
        ' The form is hidden rather than closed, so the public fields stay readable on this
        ' instance. ExitCode 13 marks a requested run and 3 a cancel.
        Me.Visible = False
    End Sub
    Private Sub ReportFilterForm_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Return Then
            ' The Integer arguments convert to the String parameter, so ReportKind becomes "2" or
            ' "1" here. Enter on any other control does nothing.
            If Me.ActiveControl.Name = Resources2.StringTable.GetString2(47576) Then RunReport(2, 0)
            If Me.ActiveControl.Name = Resources2.StringTable.GetString2(32360) Then RunReport(1, 0)
        End If

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            ' Escape sets the cancel code before closing.
            ExitCode = 3
            Me.Close()
        End If


        ' KeyAscii is never altered, so the key passes through unchanged, and Handled is set only
        ' for a NUL character.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub ReportFilterForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load
        ExportRequested = False
        IncludeOpen = False
        ' Checking chkNumProg runs its handler when the state actually changes, which unchecks
        ' chkHideNumOp and enables txtNumProgr.
        Me.chkFatture.CheckState = CheckState.Checked
        ExitCode = 0
        Me.mskData1.Text = SessionState.AppState.CurrencyCode
        Me.mskData2.Text = SessionState.AppState.CurrencySymbol
        Me.chkNumProg.CheckState = CheckState.Checked
    End Sub
    Private Sub ReportFilterForm_FormClosing(eventSender As Object, eventArgs As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Only a user-initiated close sets the cancel code; other close reasons keep ExitCode.
        ' Cancel is written back unchanged, so this handler never blocks closing.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            ExitCode = 3
        End If
        eventArgs.Cancel = Cancel
    End Sub
    Private Sub cmdExit_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        ExitCode = 3

        ' The form is hidden rather than closed, so the caller can still read ExitCode from this
        ' instance.
        Me.Hide()
    End Sub
    Private Sub cmdIncassi_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdIncassi.Click
        ' The report buttons pass 2, which runs the report without setting ExportRequested.
        RunReport(Resources2.StringTable.GetString2(342), 2)
    End Sub
    Private Sub cmdRegUnico_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdRegUnico.Click
        RunReport(Resources2.StringTable.GetString2(291232), 2)
    End Sub
    Private Sub cmdPagamenti_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdPagamenti.Click
        RunReport(Resources2.StringTable.GetString2(94), 2)
    End Sub
    Private Sub ExportXlsButton_Click(eventSender As Object, eventArgs As EventArgs) Handles ExportXlsButton.Click
        ' Export passes c = 1, the only path that sets ExportRequested.
        RunReport("", 1)
    End Sub
    Private Sub txtNumProgr_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtNumProgr.Validating
        Dim strNum As String = Val(Me.txtNumProgr.Text.Trim).ToString

        ' Val yields 0 for non-numeric text, so text such as "abc", 0 or 40000 (above 32767) is
        ' reset to the default.
        If Val(strNum) = 0 Or Val(strNum) > Short.MaxValue Or Val(strNum) < Short.MinValue Then
            Me.txtNumProgr.Text = Resources2.StringTable.GetString2(16796)
        End If
    End Sub
    Private Sub txtNumPag_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtNumPag.Validating
        Dim strNum As String = Val(Me.txtNumPag.Text.Trim).ToString

        ' Only zero or non-numeric text is reset here; no range check applies to the page number.
        If Val(strNum) = 0 Then
            Me.txtNumPag.Text = Resources2.StringTable.GetString2(16796)
        End If
    End Sub
    Private Sub ReportFilterForm_Shown(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Shown
        ' PaymentsMode must be set before the form is shown. A dark header switches the controls'
        ' text to white.
        If PaymentsMode = True Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.ThemeStyle, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                Call ControlTheming.AppUtilities.AutoForeColorControls(Me, System.Drawing.Color.White, SessionState.AppState.HeaderColor)
            End If
        Else
            ' Outside payments mode, the form is positioned with zeros and True instead of the
            ' session theme values, and its colours are left unchanged.
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
    Private Sub mskData1_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles mskData1.TextChanged
    End Sub
End Class
End Namespace
