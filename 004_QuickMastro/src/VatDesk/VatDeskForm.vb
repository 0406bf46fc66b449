' Declares the event-bound control fields of a partial Windows Forms window: individual labels, a
' panel, a tab control with a tab page, a three-label status strip, and control-array fields.
Namespace VatDesk
Partial Friend Class VatDeskForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents on each field lets methods of this class use Handles clauses for the control's
    ''' events.
    ''' </summary>
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _StatusBarMain_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarMain_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBarMain As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' PanelArray is the VB6 compatibility control array, which addresses panels by index.
    ''' </summary>
    Public WithEvents picOptions As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Public WithEvents Label2 As FormControls.ControlCollections.LabelCollection
    Public WithEvents Label5 As FormControls.ControlCollections.LabelCollection
    Public WithEvents lblIVADiff As FormControls.ControlCollections.LabelCollection
#End Region 
End Class
End Namespace
