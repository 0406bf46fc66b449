' Designer half of a Windows Forms form, declaring its controls, public selection fields and
' private flags, plus a Dispose override that frees the component container before the base form.
Namespace AgentSales
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdXLS_Agenti As System.Windows.Forms.Button
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public SelectedAgentCode As String
    Public SelectedAgentName As String
    Private _isFiltering As Boolean
    Private _currentTab As Short
    Private _isCalculating As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are freed only on explicit disposal, not from a finalizer.
        If Disposing Then
            If _components IsNot Nothing Then _components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
