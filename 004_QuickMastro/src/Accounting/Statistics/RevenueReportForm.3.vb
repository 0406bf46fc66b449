' The form takes a year and report options, and the overview button builds a budget file path from
' session client values and the two-digit year. It then calls GenerateReport and shows the four
' result frames only when that call returns True. The path is stored in _budgetFilePath before
' GenerateReport runs, so generation always follows the latest year choice. The progress bar and
' its label show during the call and are hidden again on either outcome.
Imports SessionState

Namespace Accounting.Statistics
Partial Class RevenueReportForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents frameRicavi As System.Windows.Forms.GroupBox
    Friend WithEvents msChartRicavi As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents frameVendite As System.Windows.Forms.GroupBox
    Friend WithEvents msChartVendite As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents frameStatistiche As System.Windows.Forms.GroupBox
    Friend WithEvents OptionMastro As System.Windows.Forms.RadioButton
    Friend WithEvents OptionConto As System.Windows.Forms.RadioButton
    Friend WithEvents chkMovimenti As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAnno As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDeskAnno As System.Windows.Forms.Label
    Public WithEvents txtMastro3 As mrTextbox.mrTextbox
    Public WithEvents txtMastro2 As mrTextbox.mrTextbox
    Public WithEvents txtMastro1 As mrTextbox.mrTextbox
    Public WithEvents txtMastro4 As mrTextbox.mrTextbox
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents frameStatistiche2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdOverView As System.Windows.Forms.Button
    Friend WithEvents lblTestoRicavi As System.Windows.Forms.Label
    Friend WithEvents lblTestoCosti As System.Windows.Forms.Label
    Friend WithEvents lblTestoNFattVendita As System.Windows.Forms.Label
    Friend WithEvents lblTestoDifferenza As System.Windows.Forms.Label
    Friend WithEvents lblDifferenza As System.Windows.Forms.Label
    Friend WithEvents lblNumFattureVendita As System.Windows.Forms.Label
    Friend WithEvents lblCosti As System.Windows.Forms.Label
    Friend WithEvents lblRicavi As System.Windows.Forms.Label
    Friend WithEvents labelProgress As System.Windows.Forms.Label
    Friend WithEvents frameBudget As System.Windows.Forms.GroupBox
    Public WithEvents flexReportBudget As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexData As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexWork As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVERSIONEALERT As System.Windows.Forms.Label
    Friend WithEvents GroupboxDati As System.Windows.Forms.GroupBox

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Closes the form directly, with no confirmation step.
    ''' </summary>
    Private Sub OnExitClicked(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Close()
    End Sub

    Private Sub OnOverViewClicked(sender As System.Object, e As System.EventArgs) Handles cmdOverView.Click
        ' Plain assignment rather than append, so each click starts a fresh path and repeated
        ' clicks with different years never pile up suffixes.
        _budgetFilePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty

        'Costruzione del Folder Grafici x il DataBase corretto
        Dim _Elab As String = Mid(cmdAnno.Text, 3, 2)
        ' The two-digit year sits between two string-table entries, which complete the path.
        _budgetFilePath &= Resources2.StringTable.GetString2(310416) & _Elab & Resources2.StringTable.GetString2(37214)

        ' The progress UI appears before the blocking report call, and both branches below hide
        ' it.
        ProgressBar1.Visible = True
        labelProgress.Visible = True
        If GenerateReport() = True Then

            frameBudget.Visible = True
            frameRicavi.Visible = True
            frameVendite.Visible = True
            frameStatistiche2.Visible = True


            ProgressBar1.Visible = False
            labelProgress.Visible = False
        Else
            ' On failure all four frames are hidden, so results from an earlier successful run do
            ' not stay visible.
            frameBudget.Visible = False
            frameRicavi.Visible = False
            frameVendite.Visible = False
            frameStatistiche2.Visible = False

            ProgressBar1.Visible = False
            labelProgress.Visible = False
        End If

    End Sub

End Class
End Namespace
