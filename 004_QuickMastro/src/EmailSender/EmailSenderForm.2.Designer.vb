#Disable Warning
Imports AmountTools
Imports ControlTheming

Namespace EmailSender
Partial Class EmailSenderForm
    Inherits System.Windows.Forms.Form

    Public WithEvents OptBodyHTML As RadioButton
    Public WithEvents OptBodyText As RadioButton
    Public WithEvents FrameServer As GroupBox
    Public WithEvents rdbSSL As RadioButton
    Public WithEvents rdbTLS As RadioButton
    Public WithEvents textSMTPServer As TextBox
    Public WithEvents textSMTPPort As TextBox
    Public WithEvents textSMTPUsername As TextBox
    Public WithEvents textSMTPPassword As TextBox
    Public WithEvents chkSSLOnConnect As CheckBox
    Public WithEvents Label10 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label8 As Label
    Public WithEvents chkHelp As CheckBox
    Public WithEvents Label2 As Label
    Public WithEvents cmdSendWhatsApp As Button
    Friend WithEvents TabPageMessWhatsApp As TabPage
    Public WithEvents txtWhatsApp As TextBox
    Friend WithEvents TabPageHelpWhatsApp As TabPage
    Public WithEvents TextBox3 As TextBox
    Public WithEvents TextBox2 As TextBox
    Public WithEvents TextBox1 As TextBox
    Public WithEvents textHelpWhatsApp As TextBox
    Public WithEvents GroupBox1 As GroupBox
    Friend WithEvents RB_Mod5 As RadioButton
    Friend WithEvents RB_Mod4 As RadioButton
    Friend WithEvents RB_Mod3 As RadioButton
    Friend WithEvents RB_Mod2 As RadioButton
    Friend WithEvents RB_Mod1 As RadioButton
    Friend WithEvents RB_ModNonSel As RadioButton
    Friend WithEvents textSubject As mrTextbox.mrTextbox
    Public WithEvents textBody As TextBox
    Public WithEvents btnGestioneModelli As Button
    Friend WithEvents GroupBox2 As GroupBox
    Public WithEvents Label5 As Label
    Public WithEvents Label13 As Label

    Private _isLoaded As Boolean = False
    Public SavedSenderEmail As String = ""
    Public SavedCcAddress As String = ""
    Public SavedBody As String = ""
    Private _currentRecipient As String
    Private _delayMs As Integer
    Public ExitCode As Integer = -1
    Private _pendingText As String = ""
    Public RetryCount As Long = 0
    Public RecipientAddresses(10000) As String
    Private _queuedAddresses(10000) As String
    Private _isPending As Boolean = False
    Public CurrentCode As String = ""
    Private _requestReceipt As Boolean = False
    Public IsComposing As Boolean = False
    Friend _maxRecipients As Integer = 0
    Public LookupKey As String = ""

    Public Sub New()
        InitializeComponent()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBarMain)
        _isLoaded = False
        IsToEmailEnabled = True
        cmdDestinatario.Visible = True
        _currentRecipient = Resources2.StringTable.GetString2(770664)
        _sentCount = 0
        With flexStatus
            .Clear()
            .FixedRows = 1
            .FixedCols = 0
            .RowCount = 0
            .Cols = 4
            .IsNewTable = True
            .HeaderTextValue(0, Resources2.StringTable.GetString2(770676))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(770688))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(770712))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(770732))
            .ColWidth(0) = 40
            .ColWidth(1) = 200
            .ColWidth(2) = 150
            .ColWidth(3) = 2000
        End With
    End Sub
End Class
End Namespace
#Enable Warning
