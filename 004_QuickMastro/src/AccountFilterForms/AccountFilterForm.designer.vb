Namespace AccountFilterForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountFilterForm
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

    Public ToolTipHint As System.Windows.Forms.ToolTip
    Public WithEvents chkSaldi As System.Windows.Forms.CheckBox
    Public WithEvents txtFiltroDescrizione As mrTextbox.mrTextbox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents CheckPassivita As System.Windows.Forms.CheckBox
    Public WithEvents CheckAttivita As System.Windows.Forms.CheckBox
    Public WithEvents CheckRicavi As System.Windows.Forms.CheckBox
    Public WithEvents CheckCosti As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents chkContropartita As System.Windows.Forms.CheckBox
    Public WithEvents chkSelTutti As System.Windows.Forms.CheckBox
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button
    Public WithEvents cmdConferma As System.Windows.Forms.Button
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblDeskConto As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip

    Public ShortCode As Short
    Public AccountCodeText As String
    Public AccountDescriptionText As String
    Public LedgerText As String
    Public StartDateText As String
    Public EndDateText As String
    Public CurrencyText As String
    Public IncludeBalancesFlag As Boolean
    Public SubAccountText As String
    Public ParentAccountText As String
    Public AdditionalText As String
    Public ClosingBalanceText As String
    Public TaxCodeText As String
    Public NoteText As String
    Public ReferenceText As String
    Public StatusText As String
    Public CreatedByText As String
    Public ModifiedByText As String
    Public HideExtraColumns As Boolean

    Dim _cachedValue As Object
    Dim _cachedCount As Integer
    Dim SortMode As Short
    Dim IsNavigating As Boolean
    Dim _pendingValue As Object
    Dim AtEndReached As Boolean

End Class
End Namespace
