Namespace LayoutDesigner
Partial Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    Public WithEvents XlsFtCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameXLS As System.Windows.Forms.GroupBox
    Public WithEvents FrameTab1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdDatiAzd As System.Windows.Forms.Button
    Public WithEvents txtIntestazione1 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione2 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione3 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione4 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione5 As mrTextbox.mrTextbox
    Public WithEvents txtIntestazione6 As mrTextbox.mrTextbox
    Public WithEvents txtBottom1 As mrTextbox.mrTextbox
    Public WithEvents txtBottom2 As mrTextbox.mrTextbox
    Public WithEvents txtBottom3 As mrTextbox.mrTextbox
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_31 As System.Windows.Forms.Label
    Public WithEvents _Label8_24 As System.Windows.Forms.Label
    Public WithEvents FrameTab2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdRestoreTmp As System.Windows.Forms.Button
    Public WithEvents cmdSaveTMP As System.Windows.Forms.Button
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtFiltroCampo As mrTextbox.mrTextbox
    Public WithEvents cmdNoSfondo As System.Windows.Forms.Button
    Public WithEvents cmdNoLogo As System.Windows.Forms.Button
    Public WithEvents cmdAggiornaRecord As System.Windows.Forms.Button
    Public WithEvents cmdLoad As System.Windows.Forms.Button
    Public WithEvents cmdSfondo As System.Windows.Forms.Button
    Public WithEvents cmdLogo As System.Windows.Forms.Button
    Public WithEvents cmdPreview As System.Windows.Forms.Button
    Public WithEvents cmdExport As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents cmdPaint As System.Windows.Forms.Button
    Public WithEvents txtMargSx As mrTextbox.mrTextbox
    Public WithEvents txtMargTop As mrTextbox.mrTextbox
    Public WithEvents _Label8_2 As System.Windows.Forms.Label
    Public WithEvents _Label8_1 As System.Windows.Forms.Label
    Public WithEvents lblFiltroCampo As System.Windows.Forms.Label
    Public WithEvents lblAggiusta As System.Windows.Forms.Label
    Public WithEvents FrameTipoDoc As System.Windows.Forms.GroupBox
End Class
End Namespace
