' Holds the state of an invoice entry form: event-wired toolbar and status-bar controls, public
' customer and document fields that other code can read or set, and private flags, numbering
' prefixes, reference slots, money totals and contact details.
Imports ICSharpCode.SharpZipLib.GZip
Imports Accounting.RecordExporter
Imports System.Data.SqlClient
Imports System.Math
Imports Licensing.Net
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports UC_FLEXGRID

Namespace Invoicing10
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive these controls' events, and assigning
    ''' a new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents frameBtnTools As GroupBox
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel

    Public IsForeignCustomer As Boolean

    Public RecordCount As Integer
    ''' <summary>
    ''' Boolean fields start as False and Integer fields as 0 until they are assigned.
    ''' </summary>
    Private _hasRecord As Boolean

    Private _isPrinted As Boolean
    Private _isNewInvoice As Boolean
    ''' <summary>
    ''' String fields start as Nothing rather than an empty string, so code that reads them before
    ''' assignment must allow for Nothing.
    ''' </summary>
    Private _customerCode As String

    Private _isDirty As Boolean
    Public ActionMode As Short = 1
    Private PrimaryPrefix As String
    Private TertiaryPrefix As String
    Private SecondaryPrefix As String
    Private QuaternaryPrefix As String
    ''' <summary>
    ''' The VB bound 300 is the highest index, so the array has 301 slots, from 0 to 300.
    ''' </summary>
    Private ReferenceIds(300) As String
    Private _selectedRowIndex As Integer
    Private _documentNumber As String
    Private _customerRef As String
    Private InvoiceKind As Short
    Public CustomerAddress As String
    Public CustomerCity As String
    Public CustomerZip As String
    Public DocumentDate As String
    Private _suppressWarnings As Boolean
    Private _priceList As String
    Private _pendingSearchKey As String
    Private _searchPattern As String
    Private _hasAlternateLookup As Boolean
    Private _clientCodePrefix As String
    ''' <summary>
    ''' Decimal holds base-10 amounts such as 0.10 exactly, so sums of these totals avoid binary
    ''' rounding drift.
    ''' </summary>
    Private TotalAmountDue As Decimal
    Private NetAmountRaw As Decimal
    Private StampDuty As Decimal
    Private _discountAmount As Decimal
    Private RoundingAmount As Decimal
    Private TaxableAmount As Decimal
    Private SlotsChanged As Boolean
    Private SlotsChanged2 As Boolean
    ''' <summary>
    ''' In VB, multiplying a Decimal amount by this Double gives a Double, so the result must be
    ''' converted back to Decimal to keep exact totals.
    ''' </summary>
    Private _exchangeRate As Double

    Private ConfirmOnly As Boolean

    Private FlagPending As Boolean
    Private _customerEmail As String
    Private _customerPhone As String
    Private _customerFax As String

    Private _bankAccount As String
    Private _billingAddress As String
    Private _hasDiscountLines As Boolean
    Private _contactPerson As String
    Private _contactRole As String
    Private _contactPhone As String

    Private _isClosing As Boolean

End Class
End Namespace
