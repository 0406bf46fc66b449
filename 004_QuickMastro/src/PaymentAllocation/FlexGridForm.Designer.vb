Namespace PaymentAllocation
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FlexGridForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents lblTotNoteDiCredito As System.Windows.Forms.Label
    Public WithEvents lblTotPagato As System.Windows.Forms.Label
    Public WithEvents lblTotDaPagInc As System.Windows.Forms.Label
    Public WithEvents lblTotInIncPg As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtDeskCliForni As mrTextbox.mrTextbox
    Public WithEvents txtCodCliForni As mrTextbox.mrTextbox
    Public WithEvents txtNumOp As mrTextbox.mrTextbox
    Public WithEvents txtDatReg As mrTextbox.mrTextbox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDeskIncPg As mrTextbox.mrTextbox
    Public WithEvents txtCodPgInc As mrTextbox.mrTextbox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblForCli As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents lblNumOp As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents ShapeContainer1 As System.Windows.Forms.Panel

#Region "Variabili Locali"
    Public DocumentType As String
    Public DocumentCode As String
    Private CurrentPaymentCode As String
    Private SupplierCode As String
    Private SelectedSign As String
    Private CustomerCode As String
    Private SupplierName As String
    Private CustomerName As String
    Private PaymentDescription As String
    Public _decimalValue As Decimal
#End Region

End Class
End Namespace
