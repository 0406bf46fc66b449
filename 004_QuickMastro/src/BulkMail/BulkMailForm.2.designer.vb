Namespace BulkMail
Partial Class BulkMailForm
    Inherits System.Windows.Forms.Form

    Public WithEvents OptBodyHTML As System.Windows.Forms.RadioButton
    Public WithEvents OptBodyText As System.Windows.Forms.RadioButton
    Public WithEvents FrameServer As System.Windows.Forms.GroupBox
    Public WithEvents rdbSSL As System.Windows.Forms.RadioButton
    Public WithEvents rdbTLS As System.Windows.Forms.RadioButton
    Public WithEvents textSMTPServer As System.Windows.Forms.TextBox
    Public WithEvents textSMTPPort As System.Windows.Forms.TextBox
    Public WithEvents textSMTPUsername As System.Windows.Forms.TextBox
    Public WithEvents textSMTPPassword As System.Windows.Forms.TextBox
    Public WithEvents chkSSLOnConnect As System.Windows.Forms.CheckBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabPageMessWhatsApp As System.Windows.Forms.TabPage
    Public WithEvents txtWhatsApp As System.Windows.Forms.TextBox
    Friend WithEvents TabPageHelpWhatsApp As System.Windows.Forms.TabPage
    Public WithEvents textHelpWhatsApp As System.Windows.Forms.TextBox

    Friend WithEvents cmdReset As CButtonLib.CButton
    Friend WithEvents cmdShowLog As CButtonLib.CButton
    Friend WithEvents cmdExit As CButtonLib.CButton
    Friend WithEvents cmdSend As CButtonLib.CButton
    Friend WithEvents cmdDestinatario As CButtonLib.CButton
    Friend WithEvents cmdListaDestinatari As CButtonLib.CButton
    Friend WithEvents cmdEmailsToBCC As CButtonLib.CButton
    Friend WithEvents cmdSendWhatsApp As CButtonLib.CButton
    Friend WithEvents cmdEraseAllegato As CButtonLib.CButton
    Friend WithEvents cmdAllegato As CButtonLib.CButton
    Friend WithEvents RB_Mod1 As System.Windows.Forms.RadioButton
    Friend WithEvents textSubject As mrTextbox.mrTextbox
    Friend WithEvents RB_Mod5 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Mod4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Mod3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Mod2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
End Class
End Namespace
