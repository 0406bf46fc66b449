Namespace AccountImport2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents fields rewire their Handles clauses whenever they are reassigned: the handlers
    ''' detach from the old control and attach to the new one. Setting one of these to Nothing
    ''' silently stops its events.
    ''' </summary>
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents txtSeparatore As mrTextbox.mrTextbox
    Public WithEvents OptFornitori As System.Windows.Forms.RadioButton
    Public WithEvents CommonDialogOpen As System.Windows.Forms.OpenFileDialog
    Public WithEvents _cmbField_27 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label

    Private _dataFilePath As String

    ' The designer and the field code reach the field combo array and the open dialog through these.
    Private Function GetFieldComboBoxes() As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
        Return cmbField
    End Function
    Private Sub SetFieldComboBoxes(value As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray)
        cmbField = value
    End Sub
    Private Sub SetCommonDialogOpen(value As System.Windows.Forms.OpenFileDialog)
        CommonDialogOpen = value
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call. On the finalizer path the managed
        ' objects may already be gone, so they must not be touched.
        If Disposing Then
            ' Guards against a container that was never created, so Dispose cannot throw a
            ' NullReferenceException before the base cleanup runs.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths and must stay last. The base class releases the window handle and
        ' disposes the child controls, including the grids and combo boxes above.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
