' A dialog for entering a date in a masked box that returns its result through shared AppState: OK
' stores the text in ThemeName and the checkbox state in IsFirstRun, while Exit or Escape clear
' ThemeName before closing. On load, text still showing 01/01/2010 is replaced with the current
' date text, and validation blocks leaving the box until the text is a date. blnPrimaVolta is read
' only in Shown, so it must be set before the form is shown.
Imports QuickMastro
Imports SessionState
Imports ControlTheming

Namespace DateEntry2
Friend Class DateInputForm
    ''' <summary>
    ''' Left False, Shown calls PositionForm(Me, 0, 0, True) and keeps the default colours.
    ''' </summary>
    Public blnPrimaVolta As Boolean = False
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Private Sub cmdExit_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        ' An empty ThemeName leaves no date in AppState, the same result as pressing Escape.
        AppState.ThemeName = ""
        Close()
    End Sub
    Private Sub cmdOK_Click(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        AppState.ThemeName = mskData.Text
        If chkDecimali.Checked = True Then
            AppState.IsFirstRun = True
        Else
            AppState.IsFirstRun = False
        End If
        Close()
    End Sub

    Private Sub DateInputForm_FormClosing(ByVal eventSender As Object, ByVal eventArgs As FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As CloseReason = eventArgs.CloseReason
        Select Case UnloadMode
            Case CloseReason.UserClosing
        End Select
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub DateInputForm_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Escape Then AppState.ThemeName = "" : Close()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub DateInputForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' ThemeName also receives the current date text here, so it holds a value even before OK
        ' is pressed.
        If mskData.Text.Contains("01/01/2010") Then
            AppState.ThemeName = AppState.CurrentDateTimeText
            mskData.Text = AppState.ThemeName
        End If
    End Sub
    Private Sub mskData_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskData.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim x As String
        On Error GoTo erh
        Dim formatter As New DateFormatter
        ' The text is reformatted with the mm/yyyy pattern before IsDate checks it; any runtime
        ' error raised here jumps to erh and gives the same message.
        x = formatter.Format(mskData.Text, "mm/yyyy")
        If Not IsDate(x) Then
            MsgBoxOverrides.MsgBox("La data inserita non è corretta.", MsgBoxStyle.Exclamation, "Attenzione")
            Cancel = True
            eventArgs.Cancel = Cancel
            Exit Sub
        End If
        eventArgs.Cancel = Cancel
        Exit Sub

erh:
        MsgBoxOverrides.MsgBox("La data inserita non è corretta.", MsgBoxStyle.Exclamation, "Attenzione")
        Cancel = True

        ' Only the error path puts focus back on the box.
        mskData.Focus()

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub DateInputForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        If Me.blnPrimaVolta Then
            AppUtilities.PositionForm(Me, AppState.ItemSize, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            ' White text is used only when IsDarkColor judges HeaderColor dark at threshold 175.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
End Class
End Namespace
