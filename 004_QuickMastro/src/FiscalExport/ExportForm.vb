' Declares the state and controls of a Windows Forms export screen. Its state is made of
' fixed-size record buffers, matching amount, code and description arrays, an XML document with
' node references, and the designer-placed text boxes, grid, tabs and dialogs. The constructor
' runs InitializeComponent, and Dispose releases the component container before the base form.
Imports System.Xml

Namespace FiscalExport
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ExportForm
	Inherits System.Windows.Forms.Form

	Public CurrentStep As Short
	Public IsImportMode As Boolean

	Private LeadingCode As String
	''' <summary>
	''' VB array bounds are inclusive: (5000) gives indices 0 to 5000, so 5001 records fit.
	''' </summary>
	' Record fields: 1 code, 2 description, 3 amount, 4 VAT rate, 5 percentage, 6 VAT code, 7 sign, 8 taxable, 9 tax, 10 nature, 11 nature flag.
	Private _records(5000) As Accounting.RecordExporter.StringLayoutTwo
	''' <summary>
	''' Sized like _records, so any index valid there is also valid in _amounts, _descriptions2 and
	''' _codes.
	''' </summary>
	Dim _amounts(5000) As Double
	Dim _descriptions2(5000) As String
	Dim _codes(5000) As String
	''' <summary>
	''' Holds 31 rows by 4 columns, with indices 0 to 30 and 0 to 3.
	''' </summary>
	Dim _cellValues(30, 3) As Object
	Dim _currentPath As String
	Dim _exportXml As XmlDocument
	Dim _currentXmlNode As XmlNode
	Dim _parentXmlNode As System.Xml.XmlNode
	''' <summary>
	''' Each bound is inclusive, so this allocates 4×11×16×26×21×11 = 4,228,224 node references when
	''' the form is constructed. All of them stay Nothing until assigned.
	''' </summary>
	Dim _xmlNodeGrid(3, 10, 15, 25, 20, 10) As XmlNode
	Dim _codes2(100) As String
	Dim _descriptions(100) As String

	''' <summary>
	''' FromArgb with three components gives an opaque colour (alpha 255) of red 252, green 234,
	''' blue 230.
	''' </summary>
	Dim _highlightColor As Color = System.Drawing.Color.FromArgb(CType(252, Byte), CType(234, Byte), CType(230, Byte))
	Dim FiscalCode As String
	Dim VatNumber As String

	Public Sub New()
		MyBase.New()

		'Questa chiamata è richiesta da Progettazione Windows Form.
		InitializeComponent()
	End Sub

	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Owned components are released only on an explicit Dispose, not from a finalizer, while
		' the base Dispose runs in both cases.
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Richiesto da Progettazione Windows Form
	Private _components As System.ComponentModel.IContainer

	Public _toolTip As System.Windows.Forms.ToolTip
	Public WithEvents txtCodFiscale_Interm As mrTextbox.mrTextbox
	Public WithEvents txtSedeTelematica As mrTextbox.mrTextbox
	Public WithEvents txtPinCodeIntermediario As mrTextbox.mrTextbox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
	Friend WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents cmdChiude2 As System.Windows.Forms.Button
	Friend WithEvents txtCodContoOpposizione As mrTextbox.mrTextbox
	Friend WithEvents lblDeskOpposizione As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents frameTop As System.Windows.Forms.Panel
	Friend WithEvents flexRegistro As UC_FLEXGRID.UC_DataGridView
	Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
	Friend WithEvents _ssTab_TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents ssTab As System.Windows.Forms.TabControl
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
