Namespace Billing.InvoiceEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents frameArticoli As System.Windows.Forms.GroupBox
    Public WithEvents frameCalendario As System.Windows.Forms.GroupBox
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents frameClifornitore As System.Windows.Forms.GroupBox
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtTOTNOIVA As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblTotale As System.Windows.Forms.Label
    Public WithEvents frameTotFattura As System.Windows.Forms.GroupBox
    Public WithEvents cmdMultipla As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents frameBtn As System.Windows.Forms.GroupBox
    Friend WithEvents MonthView1 As System.Windows.Forms.Calendar.MonthView

    Public CurrentIndex As Short
    Private _records As Accounting.RecordExporter.StringLayoutTwo()
    Private _rowCount As Integer
    Private LastMemoNumber As String
    Private _memoNumber As String
    Public _clientName As String
    Public _vatNumber As String
    Public _fiscalCode As String
    Public _accountCode As String
    Private IsSettingClient As Boolean
    Private _savedState As Object
    Private _originalValue As Object
    Private _currentValue As Object
    Private _totalAmount As Double
    Private _taxValue As Object
    Private _taxableAmount As Double
    Private UseClientList As Boolean
End Class
End Namespace
