Namespace TaxCalculator
Partial Class TaxCalculatorForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _SSTab_TabPage0 As TabPage
    Public WithEvents FlexImposte As UC_FLEXGRID.UC_DataGridView
    Public WithEvents frameImposte As Panel
    Public WithEvents _SSTab_TabPage1 As TabPage
    Public WithEvents Label22 As Label
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Label20 As Label
    Public WithEvents Label19 As Label
    Public WithEvents Label21 As Label
    Public WithEvents FrameScaglioni As GroupBox
    Public WithEvents cmdOK As Button
    Public WithEvents _txtAccIRES_0 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRES_1 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRAP_0 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRAP_1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqIRES As mrTextbox.mrTextbox
    Public WithEvents txtAliqIRAP As mrTextbox.mrTextbox
    Public WithEvents Label18 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label7 As Label
    Public WithEvents frameFiscale As Panel
    Public WithEvents _SSTab_TabPage2 As TabPage
    Public WithEvents SSTab As TabControl
    Public WithEvents Label23 As Label
    Public WithEvents Label4 As Label
    Public WithEvents txtAccIRAP As mrTextbox.mrTextbox
    Public WithEvents txtAccIRES As mrTextbox.mrTextbox
    Public WithEvents txtAliqScag As mrTextbox.mrTextbox
    Public WithEvents txtDeskIRAP As mrTextbox.mrTextbox
    Public WithEvents txtDeskIRES As mrTextbox.mrTextbox
    Public WithEvents txtScaglione As mrTextbox.mrTextbox
    Public WithEvents txtVarIRAP As mrTextbox.mrTextbox
    Public WithEvents txtVarIRES As mrTextbox.mrTextbox
End Class
End Namespace
