' Designer-side declarations for a Windows Forms report form in the balance-reports area: the
' controls, the status strip labels, a save dialog, and public fields that callers can set before
' showing the form. Dispose releases the component container first and then hands off to the base
' Form.
Namespace Accounting.BalanceReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses in other partial parts of the class bind to these controls'
    ''' events. Public scope exposes every control to any code holding the form.
    ''' </summary>
    Public WithEvents cmdInfo As System.Windows.Forms.Button
    Public WithEvents cmdDettaglio As System.Windows.Forms.Button
    Public WithEvents FrameRiordina As System.Windows.Forms.GroupBox
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents FrameBottoni As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameNote As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents chkProspettoDettagliato As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Declared without WithEvents, like _toolTip, so no Handles clause can attach to its events.
    ''' </summary>
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents PdfButton As System.Windows.Forms.Button
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents btnRipresaSaldiAnniPrec As System.Windows.Forms.Button
    Public WithEvents chkVisualizzazioneAnalitica As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' None of these fields has an initializer, so the strings stay Nothing and LastKey stays 0
    ''' until a caller assigns them.
    ''' </summary>
    Public LastKey As Short
    Public ClientCode As String
    Public PeriodStart As String
    Public PeriodEnd As String
    Public ClientLabel As String
    Public OperationType As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, and managed components are then left alone.
        If Disposing Then
            ' _components stays Nothing unless something assigns a container, so it is checked
            ' before use.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs whatever the value of Disposing, so the base Form always releases its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
