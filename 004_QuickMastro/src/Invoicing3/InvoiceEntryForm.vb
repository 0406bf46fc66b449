' Designer half of an invoice entry window: it declares the form's buttons, grid, tab control,
' check box and status labels, plus form-level fields (strings, flags, counters and Decimal
' amounts) shared across the partial class. Dispose releases the designer component container
' before handing off to the base form.
Namespace Invoicing3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses;
    ''' reassigning a field moves those handlers to the new control.
    ''' </summary>
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents cmdRiordina As System.Windows.Forms.Button
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Public WithEvents chkRicercaEan As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents frameBtnTools As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Public fields here can be read and written from outside the form, unlike the Private ones.
    ''' </summary>
    Public _isElectronicInvoice As Boolean
    Private _isEditing As Boolean
    Private _invoiceDate As String
    Private _invoiceSeries As String
    Private _vatCode As String
    Private _paymentTerms As String
    Private _rowCount As Integer
    Private _paymentType As Short
    Public _destinationCode As String
    Public _deliveryAddress As String
    Public _sellerName As String
    Public _buyerName As String
    Private _dataLoaded As Boolean
    Private _documentCode As String
    Private _totalAmount As Decimal
    Private _taxableTotal As Decimal
    Private _vatTotal As Decimal
    Private _discountTotal As Decimal
    Private _nonTaxableTotal As Decimal
    Private _roundingAmount As Decimal
    ''' <summary>
    ''' Unlike the Decimal totals above, this is a Double, so combining it with them needs an
    ''' explicit conversion under Option Strict.
    ''' </summary>
    Private DiscountAmount As Double
    Private _hasChanged As Boolean
    Private _barcode As String
    Private _reference As String

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose (Disposing True), not on the
        ' finalizer path.
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs in every case, even when _components is Nothing, so the form's own resources are
        ' still released.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
