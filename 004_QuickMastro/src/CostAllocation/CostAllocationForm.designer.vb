Namespace CostAllocation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents lblRisultato As System.Windows.Forms.Label
    Public WithEvents lblCosti As System.Windows.Forms.Label
    Public WithEvents lblRicavi As System.Windows.Forms.Label
    Public WithEvents lblPassivo As System.Windows.Forms.Label
    Public WithEvents lblAttivo As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents frameTotali As System.Windows.Forms.GroupBox
    Public _exportDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents TabPageConfigCentri As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Friend WithEvents VSPrinter As Object
    Friend WithEvents TabPageBilCentri As System.Windows.Forms.TabPage
    Friend WithEvents TabPageBilancio As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1Abbinamenti As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelHelpTop2 As System.Windows.Forms.Label
    Friend WithEvents LabelHelpTop1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TabPageRicavi As System.Windows.Forms.TabPage

    Private _runningTotal As Double
    Public CompanyCode As String
    Public CompanyTitle As String
    Private _accountBalances As Dictionary(Of String, QuickMastro.strcFaSaldi)
    Private _aggregatedBalances As Dictionary(Of String, QuickMastro.strcFaSaldi)

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
