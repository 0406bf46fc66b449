' Declares the controls and state fields of a Windows Forms invoice entry window, including
' buttons, tab pages, text boxes, group boxes and a status strip, along with totals, customer
' details and loading flags. Because the class is Partial, every field here belongs to the single
' merged InvoiceForm type and can be used from any of its partial declarations. The Friend
' WithEvents fields are what Handles clauses on the form bind to. No methods are declared here, so
' this code fixes no call order.
Namespace InvoiceEntry5
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "ADFDS"

    ''' <summary>
    ''' This field is declared without WithEvents, so Handles clauses cannot bind to its events.
    ''' Being Public, it is also reachable from outside the form.
    ''' </summary>
    Public HintTips As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses. Assigning a new control to one of
    ''' these fields moves those handlers to the new control and unhooks them from the old one.
    ''' </summary>
    Friend WithEvents _importOrdersButton As System.Windows.Forms.Button
    Friend WithEvents _addItemButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The grid's type comes from the UC_FLEXGRID namespace, and WithEvents lets the form's Handles
    ''' clauses receive its events like those of the standard controls.
    ''' </summary>
    Friend WithEvents _invoiceGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _generalTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _note1Box As mrTextbox.mrTextbox
    Friend WithEvents _note2Box As mrTextbox.mrTextbox
    Friend WithEvents _note3Box As mrTextbox.mrTextbox
    Friend WithEvents _requestedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents _expectedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents _referenceBox As mrTextbox.mrTextbox
    Friend WithEvents _annotationFrame As System.Windows.Forms.Panel
    Friend WithEvents _corporateTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _corporateTabs As System.Windows.Forms.TabControl
    Friend WithEvents _paymentComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _googleMapStreetButton As System.Windows.Forms.Button
    Friend WithEvents _newCustomerButton As System.Windows.Forms.Button
    Friend WithEvents _supplierBox As mrTextbox.mrTextbox
    Friend WithEvents _vatNumberBox As mrTextbox.mrTextbox
    Friend WithEvents _taxCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _accountBox As mrTextbox.mrTextbox
    ''' <summary>
    ''' The three address boxes are numbered 0 to 2 as separate fields rather than an array, so each
    ''' is referenced by its own name.
    ''' </summary>
    Friend WithEvents _addressBox0 As mrTextbox.mrTextbox
    Friend WithEvents _addressBox1 As mrTextbox.mrTextbox
    Friend WithEvents _addressBox2 As mrTextbox.mrTextbox
    Friend WithEvents _extraAccountBox As mrTextbox.mrTextbox
    Friend WithEvents _ceeLabel As System.Windows.Forms.Label
    Friend WithEvents _accountLabel As System.Windows.Forms.Label
    Friend WithEvents _countryFrame As System.Windows.Forms.Panel
    Friend WithEvents _introTabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents _companyDataButton As System.Windows.Forms.Button
    Friend WithEvents _shippingMapButton As System.Windows.Forms.Button
    Friend WithEvents _destination0Box As mrTextbox.mrTextbox
    Friend WithEvents _shippingAddress0Box As mrTextbox.mrTextbox
    Friend WithEvents _shippingAddress1Box As mrTextbox.mrTextbox
    Friend WithEvents _shippingAddress2Box As mrTextbox.mrTextbox
    Friend WithEvents _destination1Box As mrTextbox.mrTextbox
    Friend WithEvents _introTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _introTabs As System.Windows.Forms.TabControl
    Friend WithEvents _multiCurrencyButton As System.Windows.Forms.Button
    Friend WithEvents _shipDateBox As mrTextbox.mrTextbox
    Friend WithEvents _exchangeRateBox As mrTextbox.mrTextbox
    Friend WithEvents _exchangeIsoBox As mrTextbox.mrTextbox
    Friend WithEvents _paymentFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _clearButton As System.Windows.Forms.Button
    Friend WithEvents _totalInvoiceBox As mrTextbox.mrTextbox
    Friend WithEvents _vatBox As mrTextbox.mrTextbox
    Friend WithEvents _nonTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents _taxableBox As mrTextbox.mrTextbox
    Friend WithEvents _totalDiscountBox As mrTextbox.mrTextbox
    Friend WithEvents _totalLabel As System.Windows.Forms.Label
    Friend WithEvents _totalFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _okButton As System.Windows.Forms.Button
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _buttonFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _dateBox As mrTextbox.mrTextbox
    Friend WithEvents _registrationNumberLabel As System.Windows.Forms.Label
    Friend WithEvents _typeFrame As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each ToolStripStatusLabel is an item shown inside a StatusStrip rather than a standalone
    ''' control.
    ''' </summary>
    Friend WithEvents _statusPanel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusPanel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents _toolStripLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _toolStripLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _numberLabel As System.Windows.Forms.Label
    Friend WithEvents _deleteButton As System.Windows.Forms.Button
    Friend WithEvents _printButton As System.Windows.Forms.Button

#End Region

    ''' <summary>
    ''' Short keeps the registration number within -32768 to 32767. Assigning a larger value raises
    ''' an OverflowException.
    ''' </summary>
    Public RegistrationNumber As Short

    ''' <summary>
    ''' Integer fields start at 0, and Boolean fields start at False until assigned.
    ''' </summary>
    Dim _rowCount As Integer
    ''' <summary>
    ''' String fields start as Nothing, and VB's &amp; operator treats Nothing as an empty string,
    ''' so Nothing &amp; "x" yields "x".
    ''' </summary>
    Dim _customerName As String
    Dim _customerCode As String
    ''' <summary>
    ''' This Double total and the Decimal totals below do not mix silently. A Decimal combined with
    ''' a Double widens to Double, so the result loses Decimal's exact decimal arithmetic.
    ''' </summary>
    Dim LastTaxableTotal As Double
    Dim _currentRow As Integer
    ''' <summary>
    ''' The default of 0 is also a valid column index, so an unset value cannot be told apart from
    ''' the first column.
    ''' </summary>
    Dim _previousColumnIndex As Integer
    ''' <summary>
    ''' This flag and _isLoading below are independent Boolean fields that both start as False.
    ''' </summary>
    Dim _isLoading2 As Boolean
    Dim _isDirty As Boolean

    ''' <summary>
    ''' These customer fields are Public, so code outside the form can read and overwrite them
    ''' directly.
    ''' </summary>
    Public CustomerAddress As String
    Public CustomerCity As String
    Public CustomerZip As String
    Public CustomerCountry As String

    Dim _isLoading As Boolean
    ''' <summary>
    ''' Object fields box value types. As a result, Object.Equals on a boxed Integer 1 and a boxed
    ''' Double 1.0 returns False even though the numbers are equal.
    ''' </summary>
    Dim _selectedItem As Object
    Dim _currentValue As Object
    Dim _originalValue As Object
    ''' <summary>
    ''' The rate defaults to 0. Dividing a Double by it gives Infinity or NaN instead of raising an
    ''' error, so a rate that was never set shows up as odd totals rather than an exception.
    ''' </summary>
    Dim _exchangeRate As Double
    ''' <summary>
    ''' Decimal keeps currency sums exact: 0.1D + 0.2D equals 0.3D, whereas the same sum in Double
    ''' gives 0.30000000000000004.
    ''' </summary>
    Dim _totalAmount As Decimal
    Dim _vatAmount As Decimal
    Dim _notesText As String
    Dim _companyName As String

End Class
End Namespace
