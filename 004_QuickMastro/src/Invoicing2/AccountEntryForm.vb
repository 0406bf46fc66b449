' Holds the state of a Windows Forms account entry form: public flags and code and description
' fields that other code can read or set, plus private text fields for supplier, bank, payment and
' attachment data. InitializeComponent creates the component container and then passes the whole
' form instance to FormLayoutBuilder.Build.
Imports System.Runtime.InteropServices

Namespace Invoicing2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses attach to whichever control object is assigned to these
    ''' fields, and reassigning a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents PanelVIES As Panel
    Friend WithEvents TabAbbina As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PanelInfoRicerca As Panel

    Public IsModified As Boolean
    Public IsLookupRunning As Boolean

    Private _operatorCode As String

    Private SubjectType As String

    Public PreviousDescription As String
    Public EditMode As String
    Public PreviousCode As String
    Public CurrentCode As String
    Public CurrentDescription As String

    Private _blackListIndex As Short
    Private _codeList() As String
    Private _attachmentNames() As String

    Private AgentCode As String
    Private IsDuplicateFound As Boolean

    Private AttachmentPath2 As String
    Private TempText As String
    Private AttachmentLabel As String

    Public ItemReference As String, ItemType As String, ItemOwner As String
    Public ItemStatus As String
    Private IsLoading As Boolean
    Private _dueDateText As String
    Private _paymentTermsText As String
    Private _supplierName As String
    Private _supplierTaxCode As String
    Private _supplierVatNumber As String
    Private _bankIban As String
    Private _bankName As String
    Private _intermediaryCode As String
    Private _originalInvoiceNumber As String
    Private _sdsCodeValue As String
    Private _isEstimate As Boolean
    Private _isElectronic As Boolean
    Private _lastSearchText As String
    Private _rowCount As Integer

    Public _currentOptions As AccountEntryForm.FormOptions

    ''' <summary>
    ''' Win32 Sleep blocks the calling thread for p0 milliseconds, and on the form's own thread it
    ''' also stops message processing and repainting.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="Sleep", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:= True)> _
    Private Shared Sub Sleep(ByVal p0 As Integer)
    End Sub


    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
