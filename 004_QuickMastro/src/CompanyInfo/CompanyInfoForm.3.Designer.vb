Namespace CompanyInfo
Partial Class CompanyInfoForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtTotaleRevisori As mrTextbox.mrTextbox
    Public WithEvents txtServiziConsulenza As mrTextbox.mrTextbox
    Public WithEvents txtAltriServiziDiversi As mrTextbox.mrTextbox
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents _Label8_12 As System.Windows.Forms.Label
    Public WithEvents _Label8_8 As System.Windows.Forms.Label
    Public WithEvents _Label8_7 As System.Windows.Forms.Label
    Public WithEvents _Label8_6 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents txtCompensoAmm As mrTextbox.mrTextbox
    Public WithEvents txtCompensoSindaci As mrTextbox.mrTextbox
    Public WithEvents txtTotaleCompensi As mrTextbox.mrTextbox
    Public WithEvents _Label8_11 As System.Windows.Forms.Label
    Public WithEvents _Label8_10 As System.Windows.Forms.Label
    Public WithEvents _Label8_9 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents txtDirigenti As mrTextbox.mrTextbox
    Public WithEvents txtQuadri As mrTextbox.mrTextbox
    Public WithEvents txtImpiegati As mrTextbox.mrTextbox
    Public WithEvents txtOperai As mrTextbox.mrTextbox
    Public WithEvents txtAltridipendenti As mrTextbox.mrTextbox
    Public WithEvents txtTotDipendenti As mrTextbox.mrTextbox
    Public WithEvents _Label8_23 As System.Windows.Forms.Label
    Public WithEvents _Label8_22 As System.Windows.Forms.Label
    Public WithEvents _Label8_21 As System.Windows.Forms.Label
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents FlexLeasing As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
