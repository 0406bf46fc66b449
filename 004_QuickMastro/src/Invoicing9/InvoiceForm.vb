' Declares the fields of InvoiceForm, a Windows Forms window: references to its controls and the
' state that the form's logic reads and writes. The controls include tabbed header pages, payment
' and due-date fields, totals boxes, grids and a status strip. Each control is declared
' WithEvents, so any method of the class can attach to its events with a Handles clause, and
' assigning a new control to one of these fields moves those handlers onto it. The state fields
' after the controls are flags, codes, strings, Decimal totals and a Double factor, and each
' starts at its type's default because none has an initializer. The Imports at the top apply only
' to this source file.
Imports GemBox.Spreadsheet
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Tables
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports UC_FLEXGRID
Imports Accounting.RecordExporter

Namespace Invoicing9
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Components is Private, unlike the Friend control fields, so code outside the class cannot
    ''' reach it, and it holds Nothing until a container is assigned.
    ''' </summary>
    Private Components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A TabControl shows one TabPage at a time. The pages declared below are separate fields, so
    ''' each page stays reachable through its own field whether or not it is selected.
    ''' </summary>
    Friend WithEvents BodyTabControl As System.Windows.Forms.TabControl
    Friend WithEvents InsertAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents ShowAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents EraseAttachmentButton As System.Windows.Forms.Button
    Friend WithEvents AttachmentsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LastDocButton As System.Windows.Forms.Button
    Friend WithEvents ShowClientAttachmentButton As System.Windows.Forms.Button
    ''' <summary>
    ''' mrTextbox.mrTextbox fields are declared WithEvents like the standard controls, so Handles
    ''' clauses can bind to whatever events that type exposes.
    ''' </summary>
    Friend WithEvents ExtraAccountDeskBox As mrTextbox.mrTextbox
    Friend WithEvents IossButton As System.Windows.Forms.Button
    Friend WithEvents EanSearchCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PriceListCombo As System.Windows.Forms.ComboBox
    Friend WithEvents GoogleMapButton As System.Windows.Forms.Button
    Friend WithEvents NewClientButton As System.Windows.Forms.Button
    Friend WithEvents ReminderButton As System.Windows.Forms.Button
    Friend WithEvents ClientBox As mrTextbox.mrTextbox
    Friend WithEvents VatNumberBox As mrTextbox.mrTextbox
    Friend WithEvents TaxCodeBox As mrTextbox.mrTextbox
    Friend WithEvents AccountDeskBox As mrTextbox.mrTextbox
    ''' <summary>
    ''' The three address boxes are separate fields rather than an array, so any loop over them has
    ''' to name each field.
    ''' </summary>
    Friend WithEvents AddressBox0 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox1 As mrTextbox.mrTextbox
    Friend WithEvents AddressBox2 As mrTextbox.mrTextbox
    Friend WithEvents Label542 As System.Windows.Forms.Label
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    ''' <summary>
    ''' A control appears inside a Panel or TabPage only after it is added to that container's
    ''' Controls collection. These declarations fix each reference's type but not where the control
    ''' sits.
    ''' </summary>
    Friend WithEvents SupplierFrame As System.Windows.Forms.Panel
    Friend WithEvents HeaderTabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents RecipientCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ShippingMapButton As System.Windows.Forms.Button
    Friend WithEvents RecipientBox0 As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddressBox0 As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddressBox1 As mrTextbox.mrTextbox
    Friend WithEvents RecipientAddressBox2 As mrTextbox.mrTextbox
    Friend WithEvents RecipientBox1 As mrTextbox.mrTextbox
    Friend WithEvents Label562 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label272 As System.Windows.Forms.Label
    Friend WithEvents RecipientFrame As System.Windows.Forms.Panel
    Friend WithEvents HeaderTabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DiscountNotAppliedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DiscountButton As System.Windows.Forms.Button
    Friend WithEvents BankAccountCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PaymentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents RegisterPaymentButton As System.Windows.Forms.Button
    Friend WithEvents PaymentCodeBox As mrTextbox.mrTextbox
    Friend WithEvents PaymentDeskCodeBox As mrTextbox.mrTextbox
    Friend WithEvents DiscountRateBox As mrTextbox.mrTextbox
    Friend WithEvents MinDiscountAmountBox As mrTextbox.mrTextbox
    Friend WithEvents Label582 As System.Windows.Forms.Label
    Friend WithEvents Label572 As System.Windows.Forms.Label
    Friend WithEvents Label512 As System.Windows.Forms.Label
    Friend WithEvents Label362 As System.Windows.Forms.Label
    Friend WithEvents Label210 As System.Windows.Forms.Label
    Friend WithEvents PaymentPanel As System.Windows.Forms.Panel
    Friend WithEvents HeaderTabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' HeaderTabPage0 to HeaderTabPage2 and this control are independent fields. SelectedIndex
    ''' counts pages in TabPages collection order, not by the digit at the end of a page's name.
    ''' </summary>
    Friend WithEvents HeaderTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DefaultIvaCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AgentButton As System.Windows.Forms.Button
    Friend WithEvents RegisterCarrierButton As System.Windows.Forms.Button
    Friend WithEvents CarrierCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ShipDateBox As mrTextbox.mrTextbox
    Friend WithEvents ExchangeValueBox As mrTextbox.mrTextbox
    Friend WithEvents ExchangeIsoBox As mrTextbox.mrTextbox
    Friend WithEvents DefaultIvaCodeBox As mrTextbox.mrTextbox
    Friend WithEvents Label532 As System.Windows.Forms.Label
    Friend WithEvents Label522 As System.Windows.Forms.Label
    Friend WithEvents AgentLabel As System.Windows.Forms.Label
    Friend WithEvents Label312 As System.Windows.Forms.Label
    Friend WithEvents Label332 As System.Windows.Forms.Label
    Friend WithEvents PaymentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents NoDueDateCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The due-date rows use parallel fields with suffixes 0 to 3: a check box, a date box, an
    ''' installment box and a rate box for each row. No array or collection ties a row together, so
    ''' only the matching suffix does.
    ''' </summary>
    Friend WithEvents DueDateCheck3 As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateCheck2 As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateCheck1 As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateCheck0 As System.Windows.Forms.CheckBox
    Friend WithEvents DueDateBox0 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox1 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox2 As mrTextbox.mrTextbox
    Friend WithEvents DueDateBox3 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox0 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox1 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox2 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentDueBox3 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox0 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox1 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox2 As mrTextbox.mrTextbox
    Friend WithEvents InstallmentRateBox3 As mrTextbox.mrTextbox
    Friend WithEvents Label818 As System.Windows.Forms.Label
    Friend WithEvents Label322 As System.Windows.Forms.Label
    Friend WithEvents Label302 As System.Windows.Forms.Label
    ''' <summary>
    ''' DaysLabel3 down to DaysLabel0 follow the same 0 to 3 suffixes as the due-date rows above.
    ''' </summary>
    Friend WithEvents DaysLabel3 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel2 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel1 As System.Windows.Forms.Label
    Friend WithEvents DaysLabel0 As System.Windows.Forms.Label
    Friend WithEvents DueDatesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ModifyDueDatesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MultiPriceListCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' OkButton is a plain Button field. Enter triggers it only if the form's AcceptButton property
    ''' is set to it, and this declaration does not set that property.
    ''' </summary>
    Friend WithEvents OkButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Inside this class the name CancelButton means this field, which hides the inherited
    ''' Form.CancelButton property. Assigning CancelButton here only replaces the field; the button
    ''' that the Esc key triggers has to be set through MyBase.CancelButton.
    ''' </summary>
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ButtonsGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Radio buttons that share a parent container exclude each other. If these two sit in the same
    ''' group, checking one clears the other without any code.
    ''' </summary>
    Friend WithEvents NoteOption As System.Windows.Forms.RadioButton
    Friend WithEvents InvoiceOption As System.Windows.Forms.RadioButton
    Friend WithEvents Label422 As System.Windows.Forms.Label
    Friend WithEvents RegNumberLabel As System.Windows.Forms.Label
    Friend WithEvents Frame2Group As System.Windows.Forms.GroupBox
    Friend WithEvents ResumeLastInvoiceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ImportOrdersButton As System.Windows.Forms.Button
    Friend WithEvents ImportDeliveryNoteButton As System.Windows.Forms.Button
    Friend WithEvents DocDateBox As mrTextbox.mrTextbox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents NumDataGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ToolStripStatusLabel is shown only as an item in a StatusStrip's Items collection, so
    ''' declaring these fields does not place them in the window.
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
    Friend WithEvents ColliCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NetBox As mrTextbox.mrTextbox
    Friend WithEvents InvoiceTotalBox As mrTextbox.mrTextbox
    Friend WithEvents WithholdingBox As mrTextbox.mrTextbox
    Friend WithEvents IvaBox As mrTextbox.mrTextbox
    ''' <summary>
    ''' _nonImponibileTextBox keeps its leading underscore, and VB treats the underscore as part of
    ''' the name, so references must spell it exactly that way.
    ''' </summary>
    Friend WithEvents _nonImponibileTextBox As mrTextbox.mrTextbox
    Friend WithEvents TaxableBox As mrTextbox.mrTextbox
    Friend WithEvents RivalsaBox As mrTextbox.mrTextbox
    Friend WithEvents ContributionsBox As mrTextbox.mrTextbox
    Friend WithEvents TotalDiscountBox As mrTextbox.mrTextbox
    Friend WithEvents RivalsaTaxableBox As mrTextbox.mrTextbox
    Friend WithEvents IvaDiffAlertLabel As System.Windows.Forms.Label
    Friend WithEvents Label442 As System.Windows.Forms.Label
    Friend WithEvents Label432 As System.Windows.Forms.Label
    Friend WithEvents Label182 As System.Windows.Forms.Label
    Friend WithEvents ContributionsLabel As System.Windows.Forms.Label
    Friend WithEvents RivalsaLabel As System.Windows.Forms.Label
    Friend WithEvents Label192 As System.Windows.Forms.Label
    Friend WithEvents WithholdingAccLabel As System.Windows.Forms.Label
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents IvaLabel As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents InvoiceTotalsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TempGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents QuoteGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents OrderGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents ToolsButtonGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ThirdGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SearchTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents TextSearchButton As System.Windows.Forms.Button
    Friend WithEvents TopRowButton As System.Windows.Forms.Button
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As mrTextbox.mrTextbox
    Friend WithEvents SecondGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ContribRateBox As mrTextbox.mrTextbox
    Friend WithEvents IntegrativeContribOption As System.Windows.Forms.RadioButton
    Friend WithEvents EnasarcoOption As System.Windows.Forms.RadioButton
    Friend WithEvents ContribRefRateBox As mrTextbox.mrTextbox
    Friend WithEvents ContribWithholdingCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Label282 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label292 As System.Windows.Forms.Label
    Friend WithEvents ContribTreatmentCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ContribIvaCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ExpectedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents RequestedDeliveryBox As mrTextbox.mrTextbox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents ReferenceBox As mrTextbox.mrTextbox
    Friend WithEvents CarrierTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DueDatesTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ModifyClientButton As System.Windows.Forms.Button
    Friend WithEvents EmptyNumberButton As System.Windows.Forms.Button

    ''' <summary>
    ''' A Public field like this one can be read and set by any code holding a reference to the
    ''' form. No property setter validates the value or reacts to the change.
    ''' </summary>
    Public IsSplitPaymentEnabled As Boolean
    ''' <summary>
    ''' Integer tops out at 2,147,483,647. VB checks integer overflow by default, so going past that
    ''' limit throws OverflowException instead of wrapping around.
    ''' </summary>
    Public ItemCount As Integer
    ''' <summary>
    ''' A field declared with Dim at class level is Private, so from here on only the fields marked
    ''' Public can be seen outside the class.
    ''' </summary>
    Dim IsUpdating As Boolean
    ''' <summary>
    ''' Every Boolean flag here starts as False, so code that tests a flag before anything sets it
    ''' sees False.
    ''' </summary>
    Dim IsValid As Boolean
    Dim IsCalculating As Boolean
    Dim IsGridFilled As Boolean
    Dim ScreenMode As String
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. VB's = operator treats the two as
    ''' equal, but calling a member such as Length or Trim on Nothing throws NullReferenceException.
    ''' </summary>
    Dim ClientCode As String
    Dim VatCode As String
    Dim Currency As String
    Dim _paymentCount As Integer
    Dim LastInvoiceNumber As String
    Dim ExtraCode As String
    ''' <summary>
    ''' The same Short range applies here, so counting past 32767 records throws OverflowException.
    ''' </summary>
    Dim RecordCount As Short
    Public ProducerCode As String
    Public CustomerNote As String
    Public ShippingNote As String
    ''' <summary>
    ''' DocumentDate is a String, not a Date, so assigning it checks nothing. Parsing it into a
    ''' date, and the culture that parsing depends on, is left to whatever code reads it.
    ''' </summary>
    Public DocumentDate As String
    ''' <summary>
    ''' This field is separate from IsBusy further down. VB ignores case in identifiers but not the
    ''' leading underscore, so the two flags never share a value.
    ''' </summary>
    Dim _isBusy As Boolean
    Dim _defaultPaymentCode As String
    Dim ExchangeRateText As String
    Dim SplitMode As String
    Dim HasSpecialTax As Boolean
    ''' <summary>
    ''' These totals are Decimal so that sums of money keep exact decimal fractions instead of
    ''' binary approximations. Each one starts at zero when the form is created.
    ''' </summary>
    Dim TaxableTotal As Decimal
    ''' <summary>
    ''' Example: adding 0.10 three times gives exactly 0.30 as Decimal, while the same sum in Double
    ''' gives 0.30000000000000004.
    ''' </summary>
    Dim IvaTotal As Decimal
    Dim WithholdingTotal As Decimal
    Dim ContributionsTotal As Decimal
    Dim DiscountTotal As Decimal
    ''' <summary>
    ''' Decimal arithmetic that goes past about 7.9 × 10^28 throws OverflowException instead of
    ''' quietly losing precision.
    ''' </summary>
    Dim NetTotal As Decimal
    Dim IsAutoRounding As Boolean
    Dim IsTaxExempt As Boolean
    ''' <summary>
    ''' Because this factor is a Double, VB's widening rules turn any Decimal total it multiplies
    ''' into a Double. The product needs CDec to get back to exact Decimal cents.
    ''' </summary>
    Dim RoundingFactor As Double
    Dim IsEditingRow As Boolean
    Dim IsPending As Boolean
    Dim IsBusy As Boolean
    Dim IsPrintEnabled As Boolean
    Dim SelectedAddress As String
    Dim DefaultCarrierCode As String
    Dim DocumentType As String
    Dim PreviousInvoiceNumber As String
    Dim ClientName As String
    Dim IsDeleteAllowed As Boolean
    Dim PaymentDescription As String
    Dim ShippingAddressText As String
    Dim IsSearchActive As Boolean
    Dim ImportFileName As String
    ''' <summary>
    ''' SelectedRowIndex starts at 0 like every Integer field, and nothing declared here gives it a
    ''' separate value for "no selection".
    ''' </summary>
    Public SelectedRowIndex As Integer
    Dim IsTrackingEnabled As Boolean
End Class
End Namespace
