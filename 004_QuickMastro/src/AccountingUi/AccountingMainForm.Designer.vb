Namespace AccountingUi
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountingMainForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdComLiqPerXML As System.Windows.Forms.Button
    Public WithEvents cmdRegIvaDiff As System.Windows.Forms.Button
    Public WithEvents cmdCreditoIVA As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPagamenti As System.Windows.Forms.Button
    Public WithEvents cmdProrata As System.Windows.Forms.Button
    Public WithEvents cmdF24 As System.Windows.Forms.Button
    Public WithEvents cmdGCIVA As System.Windows.Forms.Button
    Public WithEvents FrameBottoni As System.Windows.Forms.GroupBox
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.Panel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Public WithEvents FlexGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents FlexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents flexINTRA_ACQ As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexINTRA_VEN As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexINTRA_INV_FAI As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

    Public _reportTitle As String
    Public _vatNumber As String
    Public ProtocolNumber As String
    Public DocumentDate As String
    Public _year As Integer
    Public _month As Short
    Public _isQuarterly As Boolean
    Public ExitCode As Short
    Public _isPrinted As Boolean
    Public _isExported As Boolean
    Private _pendingTitle As String
    Private _pendingSubtitle As String
    Private _pendingFooter As String
    Private _pendingSource As String
    Private _pendingTarget As String
    Private _pendingFilter As String
    Private _pendingSort As String
    Private _pendingGroup As String
    Private _pendingStatus As String
    Private _pendingOwner As String
    Private _activeCode As String
    Private _clonedGrid As UC_FLEXGRID.UC_DataGridView
End Class
End Namespace
