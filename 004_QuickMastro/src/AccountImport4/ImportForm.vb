' Declares the controls and private state of an import form with JSON and CSV tabs, and releases
' its component container on disposal. Controls marked WithEvents can have handlers bound through
' Handles clauses; the rest need AddHandler. The private fields carry values between calls on the
' same form instance.
Imports Microsoft.VisualBasic
Imports System
Imports System.Net.Mail
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Net.WebRequestMethods
Imports UC_FLEXGRID.UC_DataGridView
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Data.OleDb
Imports mrTextbox.mrTextbox
Imports Newtonsoft.Json

Imports System.Security.Cryptography
Imports System.Linq.Expressions
Imports System.Web.Services.Description
Imports System.Diagnostics.SymbolStore
Imports System.Globalization.SortVersion
Imports DocumentoCommerciale

Namespace AccountImport4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can attach to this tooltip's events.
    ''' </summary>
    Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents frameBarradistato As System.Windows.Forms.GroupBox
    Public WithEvents txtPercorsoArticoli As mrTextbox.mrTextbox
    Public WithEvents txtPercorsoOrdini As mrTextbox.mrTextbox
    Public WithEvents chkSoloArtInOrdini As System.Windows.Forms.CheckBox
    Public WithEvents chkIgnoraMsgEsistenti As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Without WithEvents, this dialog's events can only be wired with AddHandler.
    ''' </summary>
    Public FilePicker As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Friend limits these tab controls to the same assembly, unlike the Public controls above.
    ''' </summary>
    Friend WithEvents TabControlImporta As System.Windows.Forms.TabControl
    Friend WithEvents TabPageJSON As System.Windows.Forms.TabPage
    Friend WithEvents TabPageCSV As System.Windows.Forms.TabPage

    ' Declarations
    Private _basePath As String
    ''' <summary>
    ''' With no initializers, string fields start as Nothing and numeric fields start at zero until
    ''' code assigns them.
    ''' </summary>
    Private _clientSearchKey As String
    Private _contiCode As String
    Private _currentSourceName As String
    Private _pendingOrderNumber As String
    Private _contoValue As String
    Private _decimalPlacesIndex As Integer
    Private _causale As String
    Private _currentBlockCount As Integer
    Private _extraCount As Integer
    Private _savedText9 As String
    Private _failureCount As Integer
    Private _paymentTerms As String
    Private _contoDescription As String
    Private _ivaCode As String
    Private _savedInt5 As Integer
    Private _savedDecimal1 As Decimal
    ''' <summary>
    ''' Decimal keeps base-ten amounts exact, so a sum such as 0.1 plus 0.2 stays exactly 0.3.
    ''' </summary>
    Private _grandTotal As Decimal
    Private _savedDecimal3 As Decimal
    Private _exemptAmount As Decimal
    Private _savedDecimal5 As Decimal
    Private _savedDecimal6 As Decimal
    Private _savedInt6 As Integer
    Private _savedInt7 As Integer
    Private _savedInt8 As Integer
    Private _savedInt9 As Integer
    Private _savedInt10 As Integer
    ''' <summary>
    ''' A Short holds only -32768 to 32767; by default, Visual Basic arithmetic that goes past this
    ''' range throws OverflowException.
    ''' </summary>
    Private _savedShort1 As Short
    Private _savedDecimal7 As Decimal
    Private _savedDecimal8 As Decimal
    Private _savedDecimal9 As Decimal
    Private _savedDecimal10 As Decimal
    Private _savedText14 As String
    Private _savedText15 As String
    Private _savedText16 As String
    Private _savedText17 As String
    Private _savedText18 As String
    Private _savedDecimal11 As Decimal
    Private _savedDecimal12 As Decimal
    Private _savedDecimal13 As Decimal
    ''' <summary>
    ''' Both lists are Nothing until created, so calling Add on them before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Private _savedList1 As List(Of String)
    Private _keyList As List(Of String)
    Private _extraText3 As String
    Private _extraText4 As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call, when Disposing is True.
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not Disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
