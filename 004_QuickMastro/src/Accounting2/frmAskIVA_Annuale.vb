' Keeps the dialog's choices in public fields that are copied from the controls only when the user
' confirms. After a cancel, the fields still hold whatever an earlier confirmation left in them.
Namespace Accounting2
''' <summary>
''' Options of the annual VAT report (MainForm's cmdIVAAnnuale). Enter or OK confirms with ResultCode 13,
''' Esc, Esci or closing the window cancels with 3, as the program's other option dialogs do. The caller
''' reads the choices from the default instance after ShowDialog.
''' </summary>
Friend Class frmAskIVA_Annuale
    Inherits System.Windows.Forms.Form

    Public ResultCode As Short
    Public SelectedMonth As Short
    Public PortraitOrientation As Boolean
    Public LandscapeOrientation As Boolean
    Public NoDebitCredit As Boolean
    Public IsPrinted As Boolean
    Public IsExported As Boolean

    Public WithEvents txtMese As NumericUpDown
    Public WithEvents optVerticale As RadioButton
    Public WithEvents optOrizzontale As RadioButton
    Public WithEvents chkNoDareAvere As CheckBox
    Public WithEvents chkStampa As CheckBox
    Public WithEvents chkEsporta As CheckBox
    Public WithEvents cmdOK As Button
    Public WithEvents cmdExit As Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        txtMese = New NumericUpDown With {.Minimum = 1, .Maximum = 12, .Value = 12, .Location = New Point(12, 12), .Width = 60}
        optVerticale = New RadioButton With {.Text = "Verticale", .Checked = True, .Location = New Point(12, 44), .AutoSize = True}
        optOrizzontale = New RadioButton With {.Text = "Orizzontale", .Location = New Point(120, 44), .AutoSize = True}
        chkNoDareAvere = New CheckBox With {.Text = "Senza dare/avere", .Location = New Point(12, 74), .AutoSize = True}
        chkStampa = New CheckBox With {.Text = "Stampa", .Checked = True, .Location = New Point(12, 100), .AutoSize = True}
        chkEsporta = New CheckBox With {.Text = "Esporta", .Location = New Point(120, 100), .AutoSize = True}
        cmdOK = New Button With {.Text = "OK", .Location = New Point(12, 134)}
        cmdExit = New Button With {.Text = "Esci", .Location = New Point(120, 134)}
        Controls.AddRange(New Control() {txtMese, optVerticale, optOrizzontale, chkNoDareAvere, chkStampa, chkEsporta, cmdOK, cmdExit})
        KeyPreview = True
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(240, 172)
        Text = Name
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' OK and Esci send a synthesised Enter or Esc through KeyPress, so the buttons and the
        ' keys share one path.
        Form_KeyPress(Me, New KeyPressEventArgs(Chr(13)))
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        Form_KeyPress(Me, New KeyPressEventArgs(Chr(27)))
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Starts at 0, a code that is neither confirm nor cancel.
        ResultCode = 0
    End Sub

    Private Sub Form_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(13) Then
            ResultCode = 13
            ' The control's range is 1 to 12, so the conversion always fits.
            SelectedMonth = CShort(txtMese.Value)
            PortraitOrientation = optVerticale.Checked
            LandscapeOrientation = optOrizzontale.Checked
            NoDebitCredit = chkNoDareAvere.Checked
            IsPrinted = chkStampa.Checked
            IsExported = chkEsporta.Checked
            e.Handled = True
            ' Hiding ends ShowDialog but keeps the instance and its fields for the caller to read.
            Me.Visible = False
        ElseIf e.KeyChar = Chr(27) Then
            ResultCode = 3
            e.Handled = True
            Me.Visible = False
        End If
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close changes the code, and a close after Enter keeps 13.
        If e.CloseReason = CloseReason.UserClosing AndAlso ResultCode <> 13 Then ResultCode = 3
    End Sub
End Class
End Namespace
