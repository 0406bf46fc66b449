Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents txtCoAbbiMain As mrTextbox.mrTextbox
    Public WithEvents txtDeskAbbiMain As mrTextbox.mrTextbox
    Public WithEvents txtProvNascita As mrTextbox.mrTextbox
    Public WithEvents txtNumCivico As mrTextbox.mrTextbox
    Public WithEvents txtCodRicopiare As mrTextbox.mrTextbox
    Public WithEvents txtEMAILPEC As mrTextbox.mrTextbox
    Public WithEvents txtCodCatastale As mrTextbox.mrTextbox
    Public WithEvents _Label8_46 As System.Windows.Forms.Label
    Public WithEvents _Label8_41 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label822 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _Label8_36 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lblAbbinaMain As System.Windows.Forms.Label
    Public WithEvents _Label8_7 As System.Windows.Forms.Label
    Public WithEvents _Label8_6 As System.Windows.Forms.Label
    Public WithEvents lblRagione As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents _Label8_8 As System.Windows.Forms.Label
    Public WithEvents _Label8_9 As System.Windows.Forms.Label
    Public WithEvents _Label8_10 As System.Windows.Forms.Label
    Public WithEvents _Label8_11 As System.Windows.Forms.Label
    Public WithEvents FrameAnagrafica As System.Windows.Forms.Panel
    Public WithEvents tabAna As System.Windows.Forms.TabPage
    Public WithEvents chkSplitPayment As System.Windows.Forms.CheckBox
    Public WithEvents txtRifAmministraz As mrTextbox.mrTextbox
    Public WithEvents _Label8_47 As System.Windows.Forms.Label
    Public WithEvents _Label8_40 As System.Windows.Forms.Label
    Public WithEvents _Label8_38 As System.Windows.Forms.Label
    Public WithEvents FrameFattEle As System.Windows.Forms.GroupBox
    Public WithEvents chkIVAPredefinita As System.Windows.Forms.CheckBox
    Public WithEvents chkListino As System.Windows.Forms.CheckBox
    Public WithEvents cmbListino As System.Windows.Forms.ComboBox
    Public WithEvents cmdVettore As System.Windows.Forms.Button
    Public WithEvents cmbVettore As System.Windows.Forms.ComboBox
    Public WithEvents cmdRegModPag As System.Windows.Forms.Button
#End Region 
End Class
End Namespace
