' Declares the controls of a Windows Forms window for entering an invoice, along with private
' fields that hold its working state. The controls cover header dates, customer and account codes,
' VAT register and protocol labels, several data grids on two tab pages, attachment and navigation
' buttons, and a status strip of fourteen panels. No methods are declared here, so none of these
' fields has any behaviour of its own. Each WithEvents field can have handlers bound to it through
' Handles clauses, and those handlers follow the field when a new control is assigned to it.
Namespace InvoiceEntry7
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Public, but the enclosing class is Friend, so in practice this field is only
    ''' reachable within the assembly, just like the Friend controls around it.
    ''' </summary>
    Public HelpTips As System.Windows.Forms.ToolTip
    Friend WithEvents GcFrame As System.Windows.Forms.GroupBox
    Friend WithEvents ClienteDescription As mrTextbox.mrTextbox
    Friend WithEvents ClienteCode As mrTextbox.mrTextbox
    Friend WithEvents FvDescription As mrTextbox.mrTextbox
    Friend WithEvents FvTotalMask As mrTextbox.mrTextbox
    Friend WithEvents Label283 As System.Windows.Forms.Label
    Friend WithEvents Label263 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unqualified names such as Label, GroupBox and Button resolve only because
    ''' System.Windows.Forms is imported for the project, since this file has no Imports statement
    ''' of its own.
    ''' </summary>
    Friend WithEvents Label133 As Label
    Friend WithEvents FvFrame As System.Windows.Forms.GroupBox
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents ContoDescription As mrTextbox.mrTextbox
    Friend WithEvents ContoCode As mrTextbox.mrTextbox
    Friend WithEvents InvoiceTotal As mrTextbox.mrTextbox
    Friend WithEvents OperationDescription As mrTextbox.mrTextbox
    Friend WithEvents InvoiceNumberBox As mrTextbox.mrTextbox
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents InvoiceNumberLabel As System.Windows.Forms.Label
    Friend WithEvents ContoLabel As System.Windows.Forms.Label
    Friend WithEvents FaFrame As System.Windows.Forms.GroupBox
    Friend WithEvents ReferenceInvoiceYear As mrTextbox.mrTextbox
    Friend WithEvents Label13Alt As System.Windows.Forms.Label
    Friend WithEvents ListFrame As System.Windows.Forms.GroupBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents VatPeriodLabel As System.Windows.Forms.Label
    Friend WithEvents DocumentTypeFrame As System.Windows.Forms.GroupBox
    Friend WithEvents DocumentTypeLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterFrame As System.Windows.Forms.GroupBox
    Friend WithEvents VatRegister1Label As System.Windows.Forms.Label
    Friend WithEvents VatProtocol1Label As System.Windows.Forms.Label
    Friend WithEvents VatRegister0Label As Label
    Friend WithEvents RegisterLabel As Label
    Friend WithEvents VatProtocol0Label As Label
    Friend WithEvents ProtocolLabel As Label
    Friend WithEvents VatProtocolFrame As GroupBox
    ''' <summary>
    ''' The three date boxes are custom text boxes, so any date they show reaches code as text
    ''' rather than as a Date value.
    ''' </summary>
    Friend WithEvents DocumentDate As mrTextbox.mrTextbox
    Friend WithEvents RegisterDate As mrTextbox.mrTextbox
    Friend WithEvents VatDate As mrTextbox.mrTextbox
    Friend WithEvents VatLabel As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents DataFrame As GroupBox
    ''' <summary>
    ''' The numbering of the status panels does not set their on-screen order. That order comes from
    ''' the sequence in which the panels are added to the StatusStrip's Items collection.
    ''' </summary>
    Friend WithEvents StatusPanel1 As ToolStripStatusLabel
    Friend WithEvents StatusPanel2 As ToolStripStatusLabel
    Friend WithEvents StatusPanel3 As ToolStripStatusLabel
    Friend WithEvents StatusPanel4 As ToolStripStatusLabel
    Friend WithEvents StatusPanel5 As ToolStripStatusLabel
    Friend WithEvents StatusPanel6 As ToolStripStatusLabel
    Friend WithEvents StatusPanel7 As ToolStripStatusLabel
    Friend WithEvents StatusPanel8 As ToolStripStatusLabel
    Friend WithEvents StatusPanel9 As ToolStripStatusLabel
    Friend WithEvents StatusPanel10 As ToolStripStatusLabel
    Friend WithEvents StatusBar As StatusStrip
    Friend WithEvents DocumentTypeValue As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents HeaderFrame As GroupBox
    ''' <summary>
    ''' The three grids use the same custom grid type, and each one is paired with its own GroupBox
    ''' frame declared above it.
    ''' </summary>
    Friend WithEvents FaGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents GcGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FvGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents EraseButton As Button
    Friend WithEvents MainTabs As TabControl
    Friend WithEvents FirstTab As TabPage
    Friend WithEvents SecondTab As TabPage
    Friend WithEvents RateCheckBox As CheckBox
    Friend WithEvents VatNumberLabel As Label
    Friend WithEvents RateFrame As GroupBox
    Friend WithEvents RateGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents RateHelpLabel As Label
    Friend WithEvents SaveGroup As GroupBox
    Friend WithEvents AttachmentsFrame As GroupBox
    Friend WithEvents EraseAttachmentButton As Button
    Friend WithEvents ShowAttachmentButton As Button
    Friend WithEvents InsertAttachmentButton As Button
    ''' <summary>
    ''' Status panels 11 to 14 continue the numbering from panel 10. They are declared after
    ''' StatusBar, but this has no effect on where they appear.
    ''' </summary>
    Friend WithEvents StatusPanel11 As ToolStripStatusLabel
    Friend WithEvents StatusPanel12 As ToolStripStatusLabel
    Friend WithEvents StatusPanel13 As ToolStripStatusLabel
    Friend WithEvents StatusPanel14 As ToolStripStatusLabel
    Friend WithEvents DynamicTotalButton As Button
    Friend WithEvents NavigationFrame As GroupBox
    Friend WithEvents PreviousNumberButton As Button
    Friend WithEvents NextNumberButton As Button
    Friend WithEvents LedgerButton As Button
    Friend WithEvents PurchaseVatCode As mrTextbox.mrTextbox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents PurchaseVatDescription As mrTextbox.mrTextbox
    Friend WithEvents SalesVatCode As mrTextbox.mrTextbox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents SalesVatDescription As mrTextbox.mrTextbox
    Friend WithEvents InvoiceCountLabel As Label

    ''' <summary>
    ''' From this point the fields are plain Private fields without WithEvents. Until they are
    ''' assigned, they hold their type defaults: Nothing for String, 0 for Integer and Short, and
    ''' False for Boolean.
    ''' </summary>
    Private ClientName As String
    Private ClientAddress As String
    Private FirstNumber As Integer
    Private RowIndex As Integer
    Private ApolloDeskName As String
    Private ApolloUserName As String
    Private CurrentIvaCodeVen As String
    Private CurrentIvaCodeAcq As String
    Private ModeFlag As String
    Private PreviousModeFlag As String
    Private AlternateModeFlag As String
    Private PaymentTerms As String
    ''' <summary>
    ''' Both dates are kept as String, so they have to be parsed before any date arithmetic.
    ''' Comparing them as strings orders them correctly only if the format is sortable, such as
    ''' year, month, day.
    ''' </summary>
    Private DataRegistrazione As String
    Private DataDocumento As String
    ''' <summary>
    ''' Starts as False when the form is constructed and remains False until code sets it.
    ''' </summary>
    Private _isLoading As Boolean
    Private IsDirty As Boolean
    Private ApolloPartnerCode As String
    Private ApolloVatNumber As String
    Private ApolloPartnerName As String
    Private ApolloAddress As String
    ''' <summary>
    ''' A Short holds values from -32768 to 32767, so any key code stored here must fit in that
    ''' range.
    ''' </summary>
    Private LastKeyCode As Short
    Private EmptyText As String
    Private Remarks As String
    Private AttachmentPath2 As String
    Private AttachmentName As String
    Private IsAuthorized As Boolean
    Private AuxValue As String
    ''' <summary>
    ''' Starts as Nothing, like every String field in this list, so it must be checked before it is
    ''' used.
    ''' </summary>
    Private Template As String


End Class
End Namespace
