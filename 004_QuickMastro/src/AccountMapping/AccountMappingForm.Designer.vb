Namespace AccountMapping
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountMappingForm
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents GridConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents btnAvere_CEE_ABB As System.Windows.Forms.Button
    Public WithEvents btnDare_CEE_ABB As System.Windows.Forms.Button
    Public WithEvents txtCEE_DARE_COD_ABB As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_AVERE_COD_ABB As System.Windows.Forms.TextBox
    Public WithEvents txtCEE_DARE_ABB As mrTextbox.mrTextbox
    Public WithEvents txtCEE_AVERE_ABB As mrTextbox.mrTextbox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents frameAbbCEEAbb As System.Windows.Forms.GroupBox
    Public WithEvents txtCodFondo As mrTextbox.mrTextbox
    Public WithEvents frameFondo As System.Windows.Forms.GroupBox
    Public WithEvents txtAliqInd As mrTextbox.mrTextbox
    Public WithEvents _Label5_6 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Private _isInitialized As Boolean
    Private _pendingCategory As String
    Private _currentKey As String
End Class
End Namespace
