' Declares the shared state of a designer-generated partial Windows Forms class: public fields
' other code in the same assembly can read or write, and private ones usable only inside the
' class.
Namespace InvoiceEntry3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public ToolTipHint As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Since the class is Friend, these Public fields are reachable only from within the same
    ''' assembly; String fields start as Nothing until assigned.
    ''' </summary>
    Public AccountCode As String
    Public DocumentType2 As String
    Public Account As String
    Public CheckDigit As String
    Public AlternateMode As String
    Public ExitKeyCode As Short
    Public HistoryFlag1 As Boolean
    Public HistoryFlag2 As Boolean

    Private DocumentDate As String
    Private _auxText1 As String
    Private _auxText2 As String
    Private _city As String
    Private LastRecordIndex As Short
    Private IsAttachmentChanged As Boolean

    Private DefaultVatDate As String
    Private VatRegister As String
    Private ClientName As String
    Private CompanyName As String
    Private CompanyAddress As String

    Private VatRegisterCode As String
    Private ProtocolCode As String

    Private DeferredVatCode As String
    Private ImmediateVatDate As String
    Private _auxText3 As String

    Private IsDirty2 As Boolean
    Private LastDocumentDate As String
    Private _auxText4 As String
    Private KeySuffix As String
    Private CustomerCode As String
    Private ActionType As String
    Private _currentRecordKey As String

    ''' <summary>
    ''' Decimal holds base-ten values exactly, and both fields start at zero; the Boolean fields
    ''' below start as False.
    ''' </summary>
    Private _taxableAmount As Decimal
    Private _taxAmount As Decimal
    Private _isLoaded As Boolean
    Private IsCeeVisible As Boolean
    Public TBCANCELLA As Boolean
    ''' <summary>
    ''' Both names on this line are declared as String.
    ''' </summary>
    Private OperationNumber As String, ProgressCode As String

End Class
End Namespace
