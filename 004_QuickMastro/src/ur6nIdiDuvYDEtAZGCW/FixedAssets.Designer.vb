Namespace ur6nIdiDuvYDEtAZGCW
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FixedAssets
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

    Public WithEvents _SSTabCelle_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _SSTabCelle_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTabCelle As System.Windows.Forms.TabControl
    Public WithEvents frameTabella As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancellaAmmti As System.Windows.Forms.Button
    Public WithEvents cmdContabilizzaAmm As System.Windows.Forms.Button
    Public WithEvents cmdLock_Unlock As System.Windows.Forms.Button
    Public WithEvents FrameChiusura As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FlexIniCespiti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FlexTmp As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroCespiti As mrTextbox.mrTextbox
    Friend WithEvents cmdResetFiltro As System.Windows.Forms.Button
    Friend WithEvents flexCespiti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents mskFineData As mrTextbox.mrTextbox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxExit As System.Windows.Forms.GroupBox
    Friend WithEvents myProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents labeltop As System.Windows.Forms.Label
    Friend WithEvents labelfondo As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Private _statusMessage As String
    Private _reportTitle As String
    Private _isInitialized As Boolean
    Private _isLocked As Boolean
    Private _fontSize As Integer
    Private _defaultPeriodDays As Short
    Private _dataLoaded As Boolean
    Private _hasChanges As Boolean
    Private _selectedIndex As Short
    Private _closeRequested As Boolean
    Private _fileOpened As Boolean
    Private _textLines As System.Collections.Generic.List(Of String)
    Private _assetGroups As System.Collections.Generic.List(Of AssetGroup)
    Private _lastDescription As String
End Class
End Namespace
