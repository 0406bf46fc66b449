' Declares the controls of a report window as part of a Windows Forms class: labels, group boxes,
' a status strip with seven label panels, three buttons, a grid, a progress bar and a radio-button
' collection. Each is a Public WithEvents field, so handlers in the class can bind to its events
' with Handles clauses, and other code can reach it directly.
Namespace App.AccountingReports
Partial Friend Class ContiReportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents lblTotRitenute As System.Windows.Forms.Label
    Public WithEvents lblTotCostiRic As System.Windows.Forms.Label
    Public WithEvents lblDeskCostiRic As System.Windows.Forms.Label
    Public WithEvents frameTotali As System.Windows.Forms.GroupBox
    Public WithEvents lblDettaglio As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameNote As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each panel is a ToolStripStatusLabel, the item type that a StatusStrip such as StatusBar1
    ''' holds.
    ''' </summary>
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents frameTop As System.Windows.Forms.GroupBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblTrovate As System.Windows.Forms.Label
    Public WithEvents FrameBottom As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    ''' <summary>
    ''' Because the field is a RadioButtonCollection, Handles clauses on it bind to the collection's
    ''' own events, not to those of single radio buttons.
    ''' </summary>
    Public WithEvents VendorOption As FormControls.ControlCollections.RadioButtonCollection

End Class
End Namespace
