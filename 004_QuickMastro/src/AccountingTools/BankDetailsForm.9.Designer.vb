Namespace AccountingTools
Partial Class BankDetailsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents FrameUtenti As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents optSmtpSSL As System.Windows.Forms.RadioButton
    Public WithEvents optTLS12 As System.Windows.Forms.RadioButton
    Public WithEvents chkAllegaDescrizione As System.Windows.Forms.CheckBox
    Public WithEvents chkRicevuta As System.Windows.Forms.CheckBox
    Public WithEvents _cmdCancel_4 As System.Windows.Forms.Button
    Public WithEvents cmdRegEmails As System.Windows.Forms.Button
    Public WithEvents txtSMTPSVR As mrTextbox.mrTextbox
    Public WithEvents txtLoginEmail As mrTextbox.mrTextbox
    Public WithEvents txtPassWordEmail As mrTextbox.mrTextbox
    Public WithEvents txtPortaSMTP As mrTextbox.mrTextbox
    Public WithEvents txtEmail As mrTextbox.mrTextbox
    Public WithEvents txtOggettoEmail As mrTextbox.mrTextbox
    Public WithEvents flexCorpoEmail As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _Label8_123 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _Label8_53 As System.Windows.Forms.Label
    Public WithEvents _Label8_97 As System.Windows.Forms.Label
    Public WithEvents _Label8_87 As System.Windows.Forms.Label
    Public WithEvents _Label8_88 As System.Windows.Forms.Label
    Public WithEvents _Label8_89 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _Label8_90 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.Panel
    Public WithEvents FrameEmail As System.Windows.Forms.TabPage
    Public WithEvents cmdCancellaSoci As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdRegistraSoci As System.Windows.Forms.Button
    Public WithEvents _cmdCancel_5 As System.Windows.Forms.Button
    Public WithEvents flexSoci As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblSoci As System.Windows.Forms.Label
    Public WithEvents frameSoci As System.Windows.Forms.Panel
    Public WithEvents tabSoci As System.Windows.Forms.TabPage
    Public WithEvents chkArial6 As System.Windows.Forms.CheckBox
    Public WithEvents cmdRegStampe As System.Windows.Forms.Button
    Public WithEvents _cmdCancel_6 As System.Windows.Forms.Button
    Public WithEvents _Label8_98 As System.Windows.Forms.Label
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents tabPageStampe As System.Windows.Forms.TabPage
    Public WithEvents cmdSalvaNEWFNC As System.Windows.Forms.Button
    Public WithEvents flexNETFNC As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents FrameFunzioni As System.Windows.Forms.GroupBox
    Public WithEvents tabFunzioni As System.Windows.Forms.TabPage
End Class
End Namespace
