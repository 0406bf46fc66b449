Namespace TrimesterForms
Partial Class DeclarationForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _Tab_VP_2 As TabPage
    Friend WithEvents _Tab_VP_3 As TabPage
    Friend WithEvents _Tab_VP_4 As TabPage
    Friend WithEvents _Tab_VP_5 As TabPage
    Friend WithEvents _Tab_VP_6 As TabPage
    Friend WithEvents _Tab_VP_7 As TabPage
    Friend WithEvents _Tab_VP_8 As TabPage
    Friend WithEvents _Tab_VP_9 As TabPage
    Friend WithEvents _Tab_VP_10 As TabPage
    Friend WithEvents _Tab_VP_11 As TabPage
    Friend WithEvents _Tab_VP_12 As TabPage
    Friend WithEvents gridVP1 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents GroupBoxVP1 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtSubForniVP1 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP1 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP1 As mrTextbox.mrTextbox
    Friend WithEvents Label12 As Label
    Public WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtEventiVP2 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP2 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP2 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP2 As mrTextbox.mrTextbox
    Friend WithEvents gridVP2 As UC_FLEXGRID.UC_DataGridView
    Public WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents txtEventiVP3 As mrTextbox.mrTextbox
    Friend WithEvents txtSubForniVP3 As mrTextbox.mrTextbox
    Friend WithEvents txtTrimestreVP3 As mrTextbox.mrTextbox
    Friend WithEvents txtMeseVP3 As mrTextbox.mrTextbox
    Friend WithEvents gridVP3 As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
