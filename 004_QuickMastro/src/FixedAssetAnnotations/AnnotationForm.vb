' Holds the designer-declared controls and state fields for a form built from buttons, a check box
' pair, a combo box, two custom text boxes, three grid controls, a progress bar and two group
' boxes. Its Dispose override releases the component container before handing off to the base
' form's disposal.
Namespace FixedAssetAnnotations
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AnnotationForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to the
    ''' field moves those handlers to it.
    ''' </summary>
    Public WithEvents chkNumPagina As System.Windows.Forms.CheckBox
    Public WithEvents cmdReset As System.Windows.Forms.Button
    Public WithEvents cmbTipoAnnotazione As System.Windows.Forms.ComboBox
    Public WithEvents txtNumPag As mrTextbox.mrTextbox
    Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents frmTipo As System.Windows.Forms.GroupBox
    Public WithEvents cmdAnnullaBilancio As System.Windows.Forms.Button
    Public WithEvents chkIncludereCE As System.Windows.Forms.CheckBox
    Public WithEvents cmdTrashAll As System.Windows.Forms.Button
    Public WithEvents cmdImportStatoPatrimoniale As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdModify As System.Windows.Forms.Button
    Public WithEvents cmdImportCespiti As System.Windows.Forms.Button
    Public WithEvents FlexCespiti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexIniCespiti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents frmBottoni As System.Windows.Forms.GroupBox
    Public WithEvents FlexListAnnote As UC_FLEXGRID.UC_DataGridView

    ''' <summary>
    ''' Plain public fields with no change notification, so code outside the form can read or set
    ''' them directly.
    ''' </summary>
    Public SearchText As String
    Public Description As String
    Public IsSelected As Boolean
    Public CloseConfirmed As Boolean
    Private _isAppending As Boolean
    Private _isDirty As Boolean
    Private _displayMode As Short

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not when the runtime finalizes
        ' the object.
        If Disposing Then
            If Not (Me._components Is Nothing) Then
                Me._components.Dispose()
            End If
        End If
        ' Runs on every path, so the base form's own cleanup happens even when _components is
        ' Nothing.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
