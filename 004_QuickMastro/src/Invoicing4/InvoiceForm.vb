' Declares the state of a Windows Forms invoice screen: status-bar labels, group boxes, a panel
' and tab pages held as event-bound controls, plus private flags, codes, descriptions and running
' amounts, with a few public fields exposed to callers.
Namespace Invoicing4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets these controls be wired to handler methods through Handles clauses, and
    ''' assigning a new control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents frameBtnTools As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageRicerca As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tabPageScade As System.Windows.Forms.TabPage
    Friend WithEvents TabPageVETTORE As System.Windows.Forms.TabPage

    Dim _internalFlag As Boolean

    ''' <summary>
    ''' Public fields can be read and set by any code holding the form, but because the class is
    ''' Friend, only from within the same assembly.
    ''' </summary>
    Public ReturnValue As String
    Public ShowAllRows As Boolean
    Public LineCount As Integer

    'per Numero documento editabile
    Dim _allocationChanged As Boolean

    'Per F23 Split Payment in automatico, se il cliente è PA
    Dim _hasNewInstallments As Boolean
    Dim _askSerialPending As Boolean

    Dim _defaultVatCode As String
    Dim _hasUnsavedChanges As Boolean

    ''' <summary>
    ''' Rectangular two-dimensional array that stays Nothing until sized with ReDim or assigned, so
    ''' indexing it before then throws.
    ''' </summary>
    Dim _lookupTable(,) As String

    Dim _paymentDescription As String
    Dim _carrierDescription As String
    Dim _companyCode As String
    Dim _agentDescription As String

    Dim PaymentCount As Integer

    Dim _currentArticleCode As String
    Dim ContributionNote As String
    ''' <summary>
    ''' As a Short it holds at most 32767; assigning a larger value raises an overflow.
    ''' </summary>
    Dim RecordLimit As Short

    'temporanei
    Public SenderName, SenderVat, SenderAddress As String
    Public DocumentDate As String

    Dim _suppressValidation As Boolean
    Dim DefaultPaymentCode As String
    Dim _agentCode As String
    Dim _bankName As String
    Dim IsReverseCharge As Boolean
    'Variabile per memorizzare l'ID da restituire
    Dim ClientCodePrefix As String

    ' contributi inararso
    Dim _totalAmount, _taxableAmount, _vatAmount, _withholdingAmount, _contributionAmount, _discountAmount As Decimal
    'contabilità, dare avere
    Dim _hasSurcharge, _hasWithholding As Boolean

    ' esenzione lun. righe 25.06.18
    Dim _weightFactor As Double

    ''' <summary>
    ''' A single As clause types every name in the list, so all three are Boolean and start False.
    ''' </summary>
    Dim _forceSave, _isPending, _hasDecimalAmounts As Boolean
    ''' <summary>
    ''' All three are String and start as Nothing until assigned.
    ''' </summary>
    Dim _lastInvoiceNumber, _documentNote, _lastCustomerName As String
    Dim ExemptionCode, _documentType As String

    Dim _confirmedChanged As Boolean
    Dim _clientVatText As String
    Dim _clientTaxCode As String

    Dim _isDeliveryNoteMode As Boolean
    Dim DocumentKey As String


End Class
End Namespace
