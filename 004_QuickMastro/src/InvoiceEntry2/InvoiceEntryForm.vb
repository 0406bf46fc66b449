' Declares the controls and per-instance state of an invoice entry form as one part of a partial,
' designer-generated class. Controls declared WithEvents can be wired to handlers through Handles
' clauses, while the plain fields hold strings, Decimal totals and Boolean flags for each form
' instance. Dispose releases the designer's component container before the base form cleans up.
Namespace InvoiceEntry2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can attach to this tooltip's events.
    ''' </summary>
    Public HintTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdImportaArticoli As System.Windows.Forms.Button
    Public WithEvents cmdAddLotti As System.Windows.Forms.Button
    Public WithEvents cmdMatricola As System.Windows.Forms.Button
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents cmdImportOrdini As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents cmdLoadGruppo As System.Windows.Forms.Button
    Public WithEvents chkVariazNumDoc As System.Windows.Forms.CheckBox
    Public WithEvents chkPrezzoVendita As System.Windows.Forms.CheckBox
    Public WithEvents _OptionNReg_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionNReg_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionNReg_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptionNReg_0 As System.Windows.Forms.RadioButton
    Public WithEvents txtCodCausale As mrTextbox.mrTextbox

    Public DocumentKind As Short
    Private _hasAssignments As Boolean
    Private _currentRowIndex As Integer
    Private _currentCode As String
    Private _previousCode As String
    Private _isDirty As Boolean
    Public CustomerName As String
    Public CustomerCode As String
    Public InvoiceNote As String
    Public DocumentDate As String
    Private _isBusy As Boolean
    ''' <summary>
    ''' Decimal keeps exact base-10 values, so adding amounts such as 0.1 and 0.2 gives exactly 0.3
    ''' with no binary rounding drift.
    ''' </summary>
    Private _grossTotal As Decimal
    Private _netTotal As Decimal
    Private _vatTotal As Decimal
    Private _discountTotal As Decimal
    Private _quantityTotal As Decimal
    Private _invoiceTotal As Decimal
    Private _statusText As String
    Private _importCancelled As Boolean
    Private _fiscalCode As String
    Private _resultCount As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, where other managed objects may already be
        ' finalized and must not be touched.
        If Disposing Then
            If Not (Me._components Is Nothing) Then
                Me._components.Dispose()
            End If
        End If
        ' Runs whatever Disposing is, so the base form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
