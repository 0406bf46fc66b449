Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtTrimestreTrim3 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseTRIM3 As mrTextbox.mrTextbox
    Friend WithEvents gridTRIM3 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox34 As System.Windows.Forms.GroupBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents txtEventiTrim4 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniTrim4 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreTrim4 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseTRIM4 As mrTextbox.mrTextbox
    Friend WithEvents gridTRIM4 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP1 As mrTextbox.mrTextbox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP2 As mrTextbox.mrTextbox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP3 As mrTextbox.mrTextbox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP4 As mrTextbox.mrTextbox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP5 As mrTextbox.mrTextbox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP6 As mrTextbox.mrTextbox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP7 As mrTextbox.mrTextbox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP8 As mrTextbox.mrTextbox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP9 As mrTextbox.mrTextbox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP10 As mrTextbox.mrTextbox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP11 As mrTextbox.mrTextbox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents txtStraordVP12 As mrTextbox.mrTextbox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents txtStraordTRIM1 As mrTextbox.mrTextbox
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents txtStraordTRIM2 As mrTextbox.mrTextbox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents txtStraordTRIM3 As mrTextbox.mrTextbox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents txtStraordTRIM4 As mrTextbox.mrTextbox
    Friend WithEvents Label114 As System.Windows.Forms.Label
End Class
End Namespace
