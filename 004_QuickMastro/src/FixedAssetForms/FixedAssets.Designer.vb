Namespace FixedAssetForms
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

    Private _hasChanges As Boolean
    Private _selectedIndex As Short
    Private _textLines As System.Collections.Generic.List(Of String)
End Class
End Namespace
