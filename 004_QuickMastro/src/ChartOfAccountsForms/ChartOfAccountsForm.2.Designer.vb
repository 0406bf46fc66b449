Namespace ChartOfAccountsForms
Partial Class ChartOfAccountsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtDeskMastroAttivo As mrTextbox.mrTextbox
    Public WithEvents txtDeskMastroPassivo As mrTextbox.mrTextbox
    Public WithEvents Label14 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label8 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label4 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Frame1 As GroupBox
    Public WithEvents workRiclassi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents workIndici As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
