' Declares a Windows Forms form class whose fields hold an invoice-style screen's controls and the
' state values its code works with. The controls sit in Friend WithEvents fields, so code in the
' same assembly can reach them. Handlers declared with Handles on these names follow the field
' when a new control is assigned to it. The state fields are split: Public ones can be set or read
' by other code on an instance, and Dim ones are private to the class. No field has an
' initializer, so each starts at its type's default: Nothing for controls, strings and arrays,
' False for flags, and zero for numbers.
Namespace Invoicing7
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' _components is typed as IContainer so that components added to one container can be disposed
    ''' together; it stays Nothing until some code assigns a container to it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are Friend, any class in the same assembly can read them, replace the
    ''' control, or attach handlers with AddHandler, not only this form.
    ''' </summary>
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents AddItemButton As System.Windows.Forms.Button
    Friend WithEvents SortButton As System.Windows.Forms.Button
    ''' <summary>
    ''' InvoicesGrid, LinesGrid, EstimatesGrid and OrdersGrid share one grid type, but a Handles
    ''' clause names a single field, so each grid's events reach only the handlers that name that
    ''' grid.
    ''' </summary>
    Friend WithEvents InvoicesGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SecondTabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Declaring BodyTabs after FirstTabPage and SecondTabPage does not put the pages inside it; a
    ''' page belongs to a TabControl only once it is added to that control's TabPages collection.
    ''' </summary>
    Friend WithEvents BodyTabs As System.Windows.Forms.TabControl
    Friend WithEvents ShowCustomerAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents ExtraAccountBox As mrTextbox.mrTextbox
    Friend WithEvents EanSearchCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MapStreetButton As System.Windows.Forms.Button
    Friend WithEvents NewCustomerButton As System.Windows.Forms.Button
    Friend WithEvents ReminderButton As System.Windows.Forms.Button
    Friend WithEvents CustomerBox As mrTextbox.mrTextbox
    Friend WithEvents VatNumberBox As mrTextbox.mrTextbox
    Friend WithEvents FiscalCodeBox As mrTextbox.mrTextbox
    Friend WithEvents AccountBox As mrTextbox.mrTextbox
    Friend WithEvents AddressBox1 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox2 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox3 As mrTextbox.mrTextbox
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents SupplierFramePanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderFirstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents RecipientCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ShippingMapButton As System.Windows.Forms.Button
    Friend WithEvents Recipient1Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress1Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress2Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddress3Box As mrTextbox.mrTextbox
    Friend WithEvents Recipient2Box As mrTextbox.mrTextbox
    Friend WithEvents RecipientIdBox As mrTextbox.mrTextbox
    Friend WithEvents RecipientFramePanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderSecondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents HeaderTabs As System.Windows.Forms.TabControl
    Friend WithEvents RequestedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents PaymentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DueDatesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    ''' <summary>
    ''' This field has the same name as Form.CancelButton, so inside this class the name means this
    ''' button and hides the inherited property; reaching the form's own cancel button takes
    ''' MyBase.CancelButton.
    ''' </summary>
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ButtonsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents InvoiceOption As System.Windows.Forms.RadioButton
    Friend WithEvents RegistrationNumberLabel As System.Windows.Forms.Label
    Friend WithEvents Frame2Group As System.Windows.Forms.GroupBox
    Friend WithEvents ImportOrdersButton As System.Windows.Forms.Button
    Friend WithEvents ImportInvoicesButton As System.Windows.Forms.Button
    Friend WithEvents DocumentDateBox As mrTextbox.mrTextbox
    Friend WithEvents NumDataGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These ToolStripStatusLabel fields appear only after they are added to a StatusStrip's Items
    ''' collection, such as StatusBar's. Their on-screen order follows that collection, not the
    ''' declaration order, which is why StatusText4 through StatusText2 being declared in reverse
    ''' changes nothing.
    ''' </summary>
    Friend WithEvents StatusPanel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents RoundButton As System.Windows.Forms.Button
    Friend WithEvents InsertInvoiceButton As System.Windows.Forms.Button
    Friend WithEvents PackagesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NetBox As mrTextbox.mrTextbox
    Friend WithEvents InvoiceTotalBox As mrTextbox.mrTextbox
    Friend WithEvents WithholdingBox As mrTextbox.mrTextbox
    Friend WithEvents VatBox As mrTextbox.mrTextbox
    Friend WithEvents NonTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents TaxableBox As mrTextbox.mrTextbox
    Friend WithEvents SurchargeBox As mrTextbox.mrTextbox
    Friend WithEvents ContributionsBox As mrTextbox.mrTextbox
    Friend WithEvents TotalDiscountBox As mrTextbox.mrTextbox
    Friend WithEvents SurchargeTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents ContributionAmountLabel As System.Windows.Forms.Label
    Friend WithEvents RecoveryAmountLabel As System.Windows.Forms.Label
    Friend WithEvents ContributionCaption As System.Windows.Forms.Label
    Friend WithEvents TotalAmountLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionCaption As System.Windows.Forms.Label
    Friend WithEvents InvoiceTotalGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LinesGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents StatusText1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusText4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusText3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusText2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents EstimatesGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents OrdersGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents ToolsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SearchTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents TextSearchButton As System.Windows.Forms.Button
    Friend WithEvents TopRowButton As System.Windows.Forms.Button
    Friend WithEvents SearchTextBox As mrTextbox.mrTextbox
    Friend WithEvents ExpectedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents ShippingDateBox As mrTextbox.mrTextbox
    Friend WithEvents MultiCurrencyButton As System.Windows.Forms.Button
    Friend WithEvents ExchangeValueBox As mrTextbox.mrTextbox
    Friend WithEvents ExchangeIsoBox As mrTextbox.mrTextbox
    Friend WithEvents NotesPanel As System.Windows.Forms.Panel
    Friend WithEvents ReferenceBox As mrTextbox.mrTextbox
    Friend WithEvents Note1Box As mrTextbox.mrTextbox
    Friend WithEvents Note2Box As mrTextbox.mrTextbox
    Friend WithEvents Note3Box As mrTextbox.mrTextbox
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents EditCustomerButton As System.Windows.Forms.Button

    ''' <summary>
    ''' A class-level Dim declares a Private field, while Public fields such as _isReadOnly and
    ''' RecordId can be set by any caller on the instance. If the caller sets neither, RecordId is 0
    ''' and _isReadOnly is False.
    ''' </summary>
    Public _isReadOnly As Boolean
    Public RecordId As Integer
    ''' <summary>
    ''' _dataChanged, _isPrinting, _isLoading and _isRefreshing are private Boolean flags that start
    ''' False on every new instance.
    ''' </summary>
    Dim _dataChanged As Boolean
    Dim _isPrinting As Boolean
    Dim _isLoading As Boolean
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. Visual Basic's = operator treats
    ''' Nothing as equal to an empty string, but calling a member such as Length or Trim on one of
    ''' these fields before it is assigned throws NullReferenceException.
    ''' </summary>
    Dim _filterText As String
    Dim _isRefreshing As Boolean
    Dim _currentCustomer As String
    Dim _currentRecipient As String
    ''' <summary>
    ''' Both names on this line get the As String type, and each starts as Nothing on its own.
    ''' </summary>
    Dim _currentAddress As String, _savedAddress As String
    Dim ultimononnullo As Boolean
    Dim _currentDocument As String
    ''' <summary>
    ''' _lookupCodes, _lookupValues and _extraValues are declared without bounds, so each stays
    ''' Nothing until it is assigned or sized with ReDim. Indexing one first, or reading its Length,
    ''' throws NullReferenceException, and UBound throws ArgumentNullException.
    ''' </summary>
    Dim _lookupCodes() As String
    Dim _lookupValues() As String
    Dim _extraValues() As String
    Dim _rowCount As Integer
    Dim _currentArticle As String
    Dim _currentPayment As String
    ''' <summary>
    ''' _paymentIndex is a Short, so it holds only -32768 to 32767. Assigning a larger Integer such
    ''' as 40000 throws OverflowException under Visual Basic's default overflow checking instead of
    ''' wrapping.
    ''' </summary>
    Dim _paymentIndex As Short
    Public _customerName As String
    Public ActionCode As String
    Public _deliveryNote As String
    Public DocumentDate As String
    Dim _isBusy As Boolean
    Dim _companyName As String
    Dim _isPrinted As Boolean
    ''' <summary>
    ''' These amounts start at 0D, so any total accumulated into them begins from zero on each new
    ''' form instance.
    ''' </summary>
    Dim PaymentBase As Decimal
    Dim PaymentDiscount As Decimal
    Dim SurchargeBase As Decimal
    Dim _contributionTotal As Decimal
    Dim BaseTotal As Decimal
    ''' <summary>
    ''' The Decimal totals stay exact only while they are combined with other Decimals. With
    ''' _exchangeRate still at its default 0.0, 100D * _exchangeRate gives the Double 0.0, and 100D
    ''' / _exchangeRate gives Double Infinity, which CDec rejects with OverflowException.
    ''' </summary>
    Dim StampAmount As Decimal
    ''' <summary>
    ''' Decimal times Double produces a Double in Visual Basic, so applying this rate to an amount
    ''' leaves exact Decimal arithmetic; the result needs CDec and rounding before it is stored with
    ''' the other amounts.
    ''' </summary>
    Dim _exchangeRate As Double
    ''' <summary>
    ''' _includeDetails, _isCancelled, _isFiltered and _isExported begin False, so any test on them
    ''' reads as not set until some code assigns True.
    ''' </summary>
    Dim _includeDetails As Boolean
    Dim _isCancelled As Boolean
    Dim _isFiltered As Boolean
    Dim _searchKey As String
    Dim _customerCode As String
    Dim _lastSource As String
    Dim _deliveryAddress As String
    Dim _billingAddress As String
    Dim _shippingAddress As String
    ''' <summary>
    ''' Since _pendingRowKey starts as Nothing, the test _pendingRowKey Is Nothing tells a key that
    ''' was never set apart from an empty one, which = with an empty string cannot do.
    ''' </summary>
    Dim _pendingRowKey As String
    Dim _isExported As Boolean
    Dim _lastFilter As String

End Class
End Namespace
