Namespace ArticleLookup
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArticleSearchForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	Private _components As System.ComponentModel.IContainer
	Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox
    Public WithEvents chkTutto As System.Windows.Forms.CheckBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents lblDeskFiltro As System.Windows.Forms.Label
    Public WithEvents lblCategoria As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents LabelHelp As System.Windows.Forms.Label
    Friend WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FrameMulti As System.Windows.Forms.GroupBox
    Friend WithEvents frameListino As System.Windows.Forms.Panel
#End Region 
    Public _parentForm As System.Windows.Forms.Form
    Public ExitCode As Short
    Public SecondaryCode As String
    Public ResultText As String
    Public OrderKey As String
    Public ProductCode As String
    Public DocumentNumber As String
    Public DefaultText As String
    Public Amount As Decimal
    Public _showAllItems As Boolean
    Public PriceLevel As Short
    Private _lastSelectedRow As Integer
    Private _lastSortColumn As Integer
    Private _gridMode As Short
    Private _isNavigating As Boolean
    Private _isLoading As Boolean
    Private _bottomLocked As Boolean
    Private _isBusy As Boolean
    Public ClientFilter As String
    Public _allowEdit As Boolean
    Public _hasPriceList As Boolean
    Public _priceListId As Short
    Public _quantityStep As Short
    Public _keepSelection As Boolean
    Public _includeInactive As Boolean
    Public _itemCount As Integer
    Public MultiSelect As Boolean
    Public SelectedCount As Short
End Class
End Namespace
