Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexPreventivi As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As System.Windows.Forms.Button
    Public WithEvents btnAllegatoAnagrafica As System.Windows.Forms.Button
    Public WithEvents cmdRicercaIntento As System.Windows.Forms.Button
    Public WithEvents txtDichiaraUtilizzato As mrTextbox.mrTextbox
    Public WithEvents lblDicIntentoUtilizzato As System.Windows.Forms.Label
    Public WithEvents txtCodClienteDicInt As mrTextbox.mrTextbox
    Public WithEvents cmdClearDicIntento As System.Windows.Forms.Button

    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripF11Sconto As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label7 As Label
    Public WithEvents btnAllegatoTesto As Button
    Public WithEvents btnModCliente As Button

    Public CurrentUserName As String = Resources2.StringTable.GetString2(54278)
    Public IsFromMenu As Boolean = False
    Private _clientCode As String = ""
    Public CancelOnEscape As Boolean = False
    Private _isLoading As Boolean = False
    Public CanRepeatLast As Boolean = False
    Public CustomerCode As String = ""
    Public IsEditMode As Boolean = False
    Private _isSaved As Boolean = False
    Public InvoiceNumber As String = ""
    Private _vatCodeDefault As String = ""
    Private _agentCode As String = ""
    Private _attachmentPath As String = ""
    Private _isAttachmentLinked As Boolean = False
    Private _attachmentFile As String = ""
    Private _selectedNote As String = ""
    Private _exportPath As String = ""
    Private _rateTable(150, 10) As String
    Private _gridCache(1480, 3) As String
    Public OperationMode As Integer = 1
    Private _remarks(3000) As String
    Private _rowCodes(300) As String
    Private _documentAmounts(300) As String
    Private _codeValues(300) As String
    Private _codeMarkers(300) As String
    Private _buyerNumbers(300) As String
    Private _buyerDates(300) As String
    Private _invoiceRows(1480) As Accounting.RecordExporter.StringLayoutTwo
    Private _rowAmounts(1480) As Decimal
    Private _rowPackageCounts(1480) As Short
    Private _paymentCodes(1480) As String
    Private _paymentDescriptions(1480) As String
    Private _contiNames(3000) As String
    Private _vatRateTable(6, 100) As String
    Public ConsigneeName As String = ""
    Private _exitCode As Integer = -1
    Public Aborted As Boolean = False
    Private _vatClasses As New List(Of QuickMastro.classIVA)
    Private _customerAddress As String = ""
    Private _customerCity As String = ""
    Private _customerProvince As String = ""
    Private _customerZip As String = ""
    Private _customerCountry As String = ""
    Private _customerEmail As String = ""
    Private _isDuplicating As Boolean = False
    Private _isCalculating As Boolean = False
    Public CustomerCode2 As String = ""
    Private _isDdtImported As Boolean = False
    Private _cellValueBeforeEdit As String = ""

    Public Sub New()
        InitializeComponent()
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
    End Sub
End Class
End Namespace
