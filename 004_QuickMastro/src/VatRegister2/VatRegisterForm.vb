' Declares the Windows Forms designer half of a form that shows two data grids in a tab page, with
' a filter group box, print and cancel buttons, a save-file dialog and three status-bar labels. It
' also holds public filter and output fields and private paging and view state. Its only behaviour
' is Dispose, which releases the component container before the base form cleans up.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Data.OleDb

Namespace VatRegister2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dispose only releases this container when it is set; if it stays Nothing, only the base
    ''' cleanup runs.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Public Tips As System.Windows.Forms.ToolTip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents lets handlers attach to this grid and to gridRegIVA through Handles clauses.
    ''' </summary>
    Public WithEvents flexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkDeskArticolo As System.Windows.Forms.CheckBox
    Public WithEvents chkCodArticoli As System.Windows.Forms.CheckBox
    Public WithEvents chkAnnotazioni As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtTestoRicerca As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtImportoMin As mrTextbox.mrTextbox
    Public WithEvents txtImportoMax As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTabRegIVA_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTabRegIVA As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this dialog's events.
    ''' </summary>
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' These public fields can be written from outside the form, and nothing here checks their
    ''' values.
    ''' </summary>
    Public _codeFilter As String
    Public _descriptionFilter As String
    Public _outputPath As String
    Public ReportDate As String
    Public _clientFilter As String
    ''' <summary>
    ''' As a Short this year can only hold values from -32768 to 32767.
    ''' </summary>
    Public _yearFilter As Short
    Public _printAll As Boolean
    Public _sortDescending As Boolean
    Public FilterDateFrom As String
    Public FilterDateTo As String
    Public _includeCancelled As Boolean

    Private _rowCount As Short
    Private _columnIndex As Short
    Private _pageIndex As Short
    Private _startMonth As Short
    Private ViewMode As Short
    Private CurrentFilter As String

    Private _useCache As Boolean
    Private _showSummary As Boolean

    Private _maxRows As Short

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The managed components are released only when disposing is True, not during
        ' finalization.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
