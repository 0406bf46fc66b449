' Declares the designer-side pieces of a Windows Forms invoice form: ten status-strip labels,
' caption labels and a group box as WithEvents controls, plus form-level strings, counters and
' flags that have no logic of their own in this part of the class.
Namespace Invoicing12
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents, so methods in this partial class can attach to their events
    ''' with Handles clauses; each stays Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Declared as a plain Label, so it has no masking or progress behaviour of its own, only
    ''' whatever text is set on it.
    ''' </summary>
    Friend WithEvents mskProgress_1 As System.Windows.Forms.Label
    Friend WithEvents txtTypeDoc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox

#Region "Variabili Form"
    ''' <summary>
    ''' These three are Public rather than Private, so any code holding the form instance can set
    ''' them before showing it or read them after it closes.
    ''' </summary>
    Public ExitStatus As String
    Public ActionCode As String
    Public ContextCode As String
    ''' <summary>
    ''' Until assigned, fields in this region hold their type defaults: Booleans False, Integers and
    ''' Shorts zero, Strings Nothing. A Nothing string compares equal to "" with the = operator but
    ''' throws on members such as Length or Trim.
    ''' </summary>
    Private CustomerName As String
    Private CustomerAddress As String
    Private CustomerVatCode As String
    Private ChoiceFv As Integer
    Private ChoiceGc As Integer
    Private ChoiceFa As Integer
    Private DefaultVatCode As String
    Private DefaultSalesVatCode As String
    Private SalesVatCode As String
    Private SecondPurchaseVatCode As String
    Private PurchaseVatCode As String
    ''' <summary>
    ''' The dot separator and the five column separators are separate Strings, not an array, so each
    ''' must be assigned and read by name.
    ''' </summary>
    Private DotSeparator As String
    Private FirstColumnSeparator As String
    Private SecondColumnSeparator As String
    Private ThirdColumnSeparator As String
    Private FourthColumnSeparator As String
    Private FifthColumnSeparator As String
    Private RegistrationDate As String
    Private DocumentDate As String
    Private _isLoading As Boolean
    Private _isAnnualRef As Boolean
    Private FallbackDescription As String
    Private BlankCellValue As String
    Private SourceKey As String
    Private _currencySymbol As String
    ''' <summary>
    ''' Declared Short, so it holds only -32768 to 32767; assigning a larger Integer here raises an
    ''' overflow under the default integer overflow checks.
    ''' </summary>
    Private _exitKeyCode As Short
    Private ContoLabel As String
    Private _currentKey As String
    Private TargetFile As String
    Private _exportPath As String
    Private _attachmentRemoved As Boolean
    Private _errorMessage As String
    Private _auxText As String
#End Region
End Class
End Namespace
