' Declares the fields of a Windows Forms window that keep its state between calls: a tooltip and
' three strings reachable from outside the class, and private strings, counters and flags.
Namespace InvoiceEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Public, so code outside the class can set these before using the form; like every String
    ''' field here, each is Nothing until assigned.
    ''' </summary>
    Public CurrentNumber As String
    Public OperationMode As String
    Public DefaultDocType As String
    Dim ProtIvaText0 As String
    Dim ProtIvaText1 As String
    ''' <summary>
    ''' Both counters start at 0 until assigned.
    ''' </summary>
    Dim NextDebitNumber As Integer
    Dim NextCreditNumber As Integer
    Dim ConfigValue2 As String
    Dim ConfigValue1 As String
    Dim _salesVatCode As String
    Dim _fiscalCode As String
    Dim _deskState As String
    Dim _decimalSeparator As String
    Dim _altDeskState As String
    Dim _altSeparator As String
    Dim DateText As String
    Dim DocumentDate As String
    ''' <summary>
    ''' Both flags start as False.
    ''' </summary>
    Dim IsLoading As Boolean
    Dim IsProgressPending As Boolean
    Dim ConfigValue3 As String
    Dim ConfigValue7 As String
    Dim ConfigValue4 As String
    Dim ConfigValue6 As String
    Dim _closeKeyCode As Short
    Dim CombinedDescription As String
    Dim _fileDescription As String
    Dim AttachmentName As String
    Dim AttachmentPath As String
    Dim _attachmentRemoved As Boolean
    Dim _workIndex As Integer
    Dim _exportFileName As String
    Dim _dateFormat As String
    Dim _extraText As String
End Class
End Namespace
