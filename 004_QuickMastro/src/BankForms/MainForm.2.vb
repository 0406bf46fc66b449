' Declares the controls of a form: a tab control with one named page, a status strip carrying six
' labels, many VB6-compatibility text box arrays and two label collections. All are WithEvents
' fields, so handlers declared with Handles clauses attach to whatever instance each field
' currently holds.
Namespace BankForms
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The page only appears once it is added to SSTab1's TabPages collection; declaring the field
	''' does not place it on the tab control.
	''' </summary>
	Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	''' <summary>
	''' Each label is shown only after being added to StatusBar1's Items, and their on-screen order
	''' follows that collection's order, not the order of these declarations.
	''' </summary>
	Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
	Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
''' <summary>
''' Each TextBoxArray groups text boxes under integer indexes, so one handler per array serves every
''' member and reads the index of the box that raised the event, rather than needing one handler per
''' box.
''' </summary>
Public WithEvents NameBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents TitleBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents DateBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents AmountBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents CodeBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents NoteBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents RemarkBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
''' <summary>
''' Assigning a different object to a WithEvents field moves its Handles-clause handlers to the new
''' object and detaches them from the old one.
''' </summary>
Public WithEvents Label66 As FormControls.ControlCollections.LabelCollection
Public WithEvents Label99 As FormControls.ControlCollections.LabelCollection
''' <summary>
''' The same arrangement continues through the remaining arrays; setting any of these fields to
''' Nothing stops its handlers from receiving events from the array it held.
''' </summary>
Public WithEvents StatusBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ValueBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents QuantityBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents PriceBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents TotalBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents DiscountBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents TaxBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ShippingBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents HandlingBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents InvoiceBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ReceiptBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents LedgerBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ArchiveBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ReportBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents SummaryBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ExportBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents ImportBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents SearchBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents FilterBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
Public WithEvents SortBoxes As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
End Namespace
