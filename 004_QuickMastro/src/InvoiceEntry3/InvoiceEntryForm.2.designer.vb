Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameNumProg As System.Windows.Forms.GroupBox
    Public WithEvents txtDataIVA As mrTextbox.mrTextbox
    Public WithEvents lblIVA As System.Windows.Forms.Label
    Public WithEvents FrameDataIVA As System.Windows.Forms.GroupBox
    Public WithEvents _SSTabExtra_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _SSTabExtra_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTabExtra As System.Windows.Forms.TabControl
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameSalva As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnotazioni As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents FrameLato As System.Windows.Forms.GroupBox
    Public WithEvents txtAnnoFatRif As mrTextbox.mrTextbox
    Public WithEvents lable13 As System.Windows.Forms.Label
    Public WithEvents frameElenchi As System.Windows.Forms.GroupBox
    Public WithEvents lblRegIVA As System.Windows.Forms.Label
    Public WithEvents lblReg As System.Windows.Forms.Label
    Public WithEvents lblProt As System.Windows.Forms.Label
    Public WithEvents lblProtIVA As System.Windows.Forms.Label
    Public WithEvents FrameProtIVA As System.Windows.Forms.GroupBox
    Public WithEvents LabelMESSAGGIO As System.Windows.Forms.Label
End Class
End Namespace
