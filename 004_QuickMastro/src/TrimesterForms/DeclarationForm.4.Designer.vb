Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtMeseVP7 As mrTextbox.mrTextbox
    Friend WithEvents gridVP7 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtEventiVP8 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP8 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP8 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP8 As mrTextbox.mrTextbox
    Friend WithEvents gridVP8 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txtEventiVP9 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP9 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP9 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP9 As mrTextbox.mrTextbox
    Friend WithEvents gridVP9 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txtEventiVP10 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP10 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP10 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP10 As mrTextbox.mrTextbox
    Friend WithEvents gridVP10 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
End Class
End Namespace
