' Declares the controls and working state of an email-sending form, which has sender, recipient,
' CC, BCC and reply-to fields, an attachment list, an HTML body, a status grid and count labels.
' InitializeComponent first creates the component container, then passes the form to
' FormLayoutBuilder.Build, which must create and place every declared control. Only after that
' does it create AttachmentDialog. The remaining fields hold send flags, counters, recipient and
' attachment arrays and a progress window, shared by the form's other members.
Namespace EmailSender
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class EmailSenderForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so any handler using a Handles clause on one of them
    ''' is connected only when the field is assigned. Because the builder assigns them, a control it
    ''' leaves as Nothing raises no events and fails on first use.
    ''' </summary>
    Friend WithEvents cmdShowLOG As System.Windows.Forms.Button
    Friend WithEvents buttonClearQueue As System.Windows.Forms.Button
    Friend WithEvents chkRicevuta As System.Windows.Forms.CheckBox
    Friend WithEvents frameOpzioni As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEmailsToBCC As System.Windows.Forms.Button
    Friend WithEvents cmdDestinatario As System.Windows.Forms.Button
    Friend WithEvents txtReplyTo As System.Windows.Forms.TextBox
    Friend WithEvents cmdListaDestinatari As System.Windows.Forms.Button
    Friend WithEvents txtBcc As System.Windows.Forms.TextBox
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents textToEmail As System.Windows.Forms.TextBox
    Friend WithEvents textSenderName As System.Windows.Forms.TextBox
    Friend WithEvents textSenderEmail As System.Windows.Forms.TextBox
    Friend WithEvents LabelHelpReply As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LabelDestinatario As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents lblBcc As System.Windows.Forms.Label
    Friend WithEvents FrameMittente As System.Windows.Forms.GroupBox
    Friend WithEvents FrameMsg As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Friend WithEvents listAttachments As System.Windows.Forms.ListBox
    Friend WithEvents cmdAllegato As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents textHtmlBody As System.Windows.Forms.TextBox
    Friend WithEvents FrameMSGHTML As System.Windows.Forms.Panel
    Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' SSTab1 holds the three _SSTab1_TabPage pages above, and SSTabConfiguraz holds its two pages.
    ''' Which controls sit on which page is decided by the builder, not here.
    ''' </summary>
    Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
    Friend WithEvents flexStatus As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblEmailScartate As System.Windows.Forms.Label
    Friend WithEvents lblInviiCompletati As System.Windows.Forms.Label
    Friend WithEvents lblInviiFalliti As System.Windows.Forms.Label
    Friend WithEvents lblEmailAccodate As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents label30 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.Panel
    Friend WithEvents _SSTabConfiguraz_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents _SSTabConfiguraz_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents SSTabConfiguraz As System.Windows.Forms.TabControl
    ''' <summary>
    ''' This dialog is not WithEvents and is created after Build returns, so it is still Nothing
    ''' while the builder runs.
    ''' </summary>
    Public AttachmentDialog As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' These public Boolean flags start as False and ResultMessage starts as Nothing. Code outside
    ''' the form can read or set them directly, so they are not guarded by the form.
    ''' </summary>
    Public IsInitialized As Boolean
    Private _statusText As String
    Private _sentCount As Integer
    Public IsToEmailEnabled As Boolean
    Public IsSending As Boolean
    Public IsCancelled As Boolean
    Public ResultMessage As String
    ''' <summary>
    ''' The counters start at zero and the elapsed tick count at 0, because nothing in
    ''' InitializeComponent sets them.
    ''' </summary>
    Private _queuedCount As Integer
    Private _isBusy As Boolean
    Private _failedCount As Integer
    Private _elapsedTicks As Long
    ''' <summary>
    ''' Both arrays stay Nothing until another member assigns them. Code that reads them must check
    ''' for Nothing before using Length or looping over them.
    ''' </summary>
    Private _recipients As String()
    Private _attachments As String()
    Private _stopRequested As Boolean
    Private _progressForm As ProgressDialogs.ProgressForm
    Private _stringValue1 As String
    Private _stringValue2 As String
    Private _stringValue3 As String
    Private _stringValue4 As String
    Private _stringValue5 As String
    Private _stringValue6 As String
    Private _stringValue7 As String
    Private _stringValue8 As String
    Private _stringValue9 As String
    Private _stringValue10 As String
    Private _stringValue11 As String
    Private _stringValue12 As String
    Private _stringValue13 As String
    Private _stringValue14 As String
    Private _stringValue15 As String
    Private _stringValue16 As String
    Private _stringValue17 As String
    Private _stringValue18 As String
    Private _stringValue19 As String
    Private _stringValue20 As String
    Private _stringValue21 As String
    ''' <summary>
    ''' This list is never created here, so it is Nothing until a caller or another member assigns
    ''' it.
    ''' </summary>
    Public Deadlines As System.Collections.Generic.List(Of QuickMastro.Mod_VARIE_ETS.clsScadenzario)

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
        AttachmentDialog = New System.Windows.Forms.OpenFileDialog()
    End Sub
End Class
End Namespace
