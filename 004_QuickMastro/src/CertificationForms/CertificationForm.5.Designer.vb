Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtCF_5Mille_Onlus As mrTextbox.mrTextbox
    Public WithEvents txtCF_5Mille_RicScien As mrTextbox.mrTextbox
    Public WithEvents txtCF_5Mille_RicSanita As mrTextbox.mrTextbox
    Public WithEvents txtCF_5Mille_SostAssSport As mrTextbox.mrTextbox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Frame19 As System.Windows.Forms.GroupBox
    Public WithEvents chkAssembleDiDIO As System.Windows.Forms.CheckBox
    Public WithEvents chkUnioneBuddhista As System.Windows.Forms.CheckBox
    Public WithEvents chkSacraArcidiocesi As System.Windows.Forms.CheckBox
    Public WithEvents chkUnioneChieseCri As System.Windows.Forms.CheckBox
    Public WithEvents chkUnioneEbraiche As System.Windows.Forms.CheckBox
    Public WithEvents chkUnioneCriBattista As System.Windows.Forms.CheckBox
    Public WithEvents chkChiesaLuterana As System.Windows.Forms.CheckBox
    Public WithEvents chkChiesaCattolica As System.Windows.Forms.CheckBox
    Public WithEvents chkUnioneInduista As System.Windows.Forms.CheckBox
    Public WithEvents chkChiesaApostolica As System.Windows.Forms.CheckBox
    Public WithEvents chkChiesaValdese As System.Windows.Forms.CheckBox
    Public WithEvents chkSTATO As System.Windows.Forms.CheckBox
    Public WithEvents Frame18 As System.Windows.Forms.GroupBox
    Public WithEvents FrameDestina As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FrameStandard As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents FlexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexGridEntratel As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
