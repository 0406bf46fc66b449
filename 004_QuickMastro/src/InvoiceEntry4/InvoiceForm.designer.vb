Namespace InvoiceEntry4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceForm
  Inherits System.Windows.Forms.Form

  Private _components As System.ComponentModel.IContainer
  Friend WithEvents frameBtnTools As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents TabPageScade As System.Windows.Forms.TabPage
  Friend WithEvents TabPageVettore As System.Windows.Forms.TabPage
  Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
  Dim _isReady As Boolean
  Public RoundTotals As Boolean
  Public _recordCount As Integer
  Dim _hasPendingChanges As Boolean
  Dim _isLocked As Boolean
  Dim _hasDueDates As Boolean
  Dim _companyCode As String
  Dim _isBusy As Boolean
  Dim FirstTextPrefix As String
  Dim FourthTextPrefix As String
  Dim SecondTextPrefix As String
  Dim ThirdTextPrefix As String

  Dim _paymentCount As Integer
  Dim _lastInvoiceNumber As String
  Dim _documentStatus As String
  Dim InvoiceKind As Short
  Public DefaultPaymentCode As String
  Public ReferenceNumber As String
  Public ReferenceDate As String
  Public DocumentDate As String
  Dim SkipDateValidation As Boolean

  Dim _paymentCode As String
  Dim _intentValidity As String
  Dim _formatMask As String
  Dim _isAlternate As Boolean
  Dim _customerCodePrefix As String
  Dim _totalTaxable As Decimal
  Dim _totalVat As Decimal
  Dim _totalWithholding As Decimal
  Dim _totalContributions As Decimal
  Dim _totalReimbursement As Decimal
  Dim _grandTotal As Decimal
  Dim _isInstallmentsSet As Boolean
  Dim _isDirtyGrid As Boolean
  Dim _exchangeRate As Double
  Dim _autoSplitRates As Boolean
  Dim _dataChanged As Boolean
  Dim _isRoundingEnabled As Boolean
  Dim _currencyCode As String
  Dim _lastDeliveryNumber As String
  Dim _lastCustomerCode As String
  Dim _defaultSource As String
  Dim _invoiceType As String
  Dim _buyerNumbersChanged As Boolean
  Dim _attachmentPath2 As String
  Dim _attachmentName As String
  Dim CeeVisible As Boolean
  Dim _searchText As String
  ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
  Private Sub InitializeComponent()
    _components = New System.ComponentModel.Container()
    Invoicing8.FormLayoutBuilder.Build(Me)
  End Sub
End Class
End Namespace
