' Declares the controls of an account-code dialog: a checkbox, labels, two group boxes, OK and
' Cancel buttons, two mrTextbox fields, a status-bar label and a tooltip. It also holds two public
' state fields, IsLoaded and ExitCode, which other code reads and sets. Dispose releases the
' designer component container before the base form cleanup.
Namespace AccountCodes
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountCodeForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HintToolTips As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class bind to this control's
    ''' events, unlike HintToolTips above.
    ''' </summary>
    Public WithEvents chkSoloScritture As System.Windows.Forms.CheckBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents frameSemplice As System.Windows.Forms.GroupBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtAnno As mrTextbox.mrTextbox
    Public WithEvents txtCartella As mrTextbox.mrTextbox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Public fields start as False and 0 until other code assigns them.
    ''' </summary>
    Public IsLoaded As Boolean
    Public ExitCode As Short

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not during finalization.
        If Disposing Then
            ' The check skips disposal when the container was never assigned.
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs in both cases so the form's own resources are always released.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
