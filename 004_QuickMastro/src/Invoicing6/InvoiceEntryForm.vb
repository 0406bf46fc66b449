' Declares one part of a partial Windows Forms class: its status-strip labels, other controls, and
' the text and flag state the form keeps. No methods appear here, so every field starts at its
' type's default: Nothing for strings and controls, False for booleans and zero for numbers.
Namespace Invoicing6
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEntryForm
#Region "VARIABILI GENERALI"
#Region "VARIABILI base"

	Inherits System.Windows.Forms.Form
	Public _toolTip As ToolTip
	    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These controls are declared WithEvents, so any handler bound with a Handles clause is
    ''' detached from the old object and attached to the new one each time the field is reassigned.
    ''' </summary>
    Friend WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel9 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel10 As ToolStripStatusLabel
    Friend WithEvents mskProgress_2 As Label
    Friend WithEvents mskProgress_1 As Label
    Friend WithEvents mskProgress_0 As Label
    Friend WithEvents txtTypeDoc As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Frame1 As GroupBox
    ''' <summary>
    ''' These three fields are Public, so code outside the form can set them directly, with no check
    ''' on the text assigned.
    ''' </summary>
    Public CurrentNumber As String
    Public OperationMode As String
    Public DocumentType As String
    ''' <summary>
    ''' These counters are held as text, while ProgressiveNumber is an Integer, so combining them
    ''' depends on string-to-number conversion.
    ''' </summary>
    Private CounterPlusOne As String
    Private CounterPlusTwo As String
    Private CounterPlusThree As String
    Private ProgressiveNumber As Integer

    Private _defaultVatCode As String
    Private _reference As String
    Private _address As String
    Private _city As String
    Private _postalCode As String
    Private _country As String
    Private _taxCode As String
    Private ContoCode As String
    Private _currency As String
    Private _deskFlagA As String
    Private _bankName As String
    Private _deskFlagB As String
    Private _docTypeFlagC As String
    Private _registrationDate As String

    Private _documentDate As String
    Private _website As String

    ''' <summary>
    ''' Both flags start False until some code sets them.
    ''' </summary>
    Private SkipValidation As Boolean
    Private IsLoading As Boolean
    Private _docTypeCode As String
    Private _docSeries As String
    Private _docStatus As String

    ''' <summary>
    ''' As a Short, this holds a 16-bit value from -32768 to 32767.
    ''' </summary>
    Private DialogResultCode As Short
    Private CombinedAddress As String

    Private _currentKey As String
    Private _attachmentPath As String

    Private _attachmentFileName As String
    Private IsNew As Boolean


    Private _shipmentCustomsCode As String
    Private _customsCode As String
    Private _outputFolder As String
    Private _auxiliaryValue As String


#End Region
#End Region

End Class
End Namespace
