Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

    Public WithEvents Label43 As Label
    Public WithEvents Label18 As Label
    Public WithEvents lblContributi As Label
    Public WithEvents lblRivalsa As Label
    Public WithEvents Label19 As Label
    Public WithEvents lblRitAcc As Label
    Public WithEvents lblTotale As Label
    Public WithEvents lblIVA As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label12 As Label
    Public WithEvents frameTotFattura As GroupBox
    Public WithEvents FlexTemp As UC_FLEXGRID.UC_DataGridView
#End Region 
End Class
End Namespace
