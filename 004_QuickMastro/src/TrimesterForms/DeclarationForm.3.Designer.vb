Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Public WithEvents GroupBox5 As GroupBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents txtEventiVP4 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP4 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP4 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP4 As mrTextbox.mrTextbox
    Friend WithEvents gridVP4 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox7 As GroupBox
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents txtEventiVP5 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP5 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP5 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP5 As mrTextbox.mrTextbox
    Friend WithEvents gridVP5 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox9 As GroupBox
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents txtEventiVP6 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP6 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP6 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP6 As mrTextbox.mrTextbox
    Friend WithEvents gridVP6 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox11 As GroupBox
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents txtEventiVP7 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP7 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP7 As mrTextbox.mrTextbox
End Class
End Namespace
