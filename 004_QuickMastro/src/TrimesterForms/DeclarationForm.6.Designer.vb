Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtEventiTrim5 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniTrim5 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreTrim5 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseTRIM5 As mrTextbox.mrTextbox
    Friend WithEvents gridTRIM5 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _Tab_TRIM_1 As System.Windows.Forms.TabPage
    Friend WithEvents _Tab_TRIM_2 As System.Windows.Forms.TabPage
    Friend WithEvents _Tab_TRIM_3 As System.Windows.Forms.TabPage
    Friend WithEvents _Tab_TRIM_4 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents txtEventiTrim1 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniTrim1 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreTrim1 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseTRIM1 As mrTextbox.mrTextbox
    Friend WithEvents gridTRIM1 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox30 As System.Windows.Forms.GroupBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents txtEventiTrim2 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniTrim2 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreTrim2 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseTRIM2 As mrTextbox.mrTextbox
    Friend WithEvents gridTRIM2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox31 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox32 As System.Windows.Forms.GroupBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents txtEventiTrim3 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniTrim3 As mrTextbox.mrTextbox

End Class
End Namespace
