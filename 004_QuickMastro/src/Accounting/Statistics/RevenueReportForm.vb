' Declares the controls and disposal logic for a Windows Forms window that holds two charts,
' several data grids, option and check controls, a year list, text boxes, summary labels, a
' progress bar and print and exit buttons. Dispose releases the designer's component container
' before handing off to the base form. The two private fields at the end hold a path string and a
' busy flag as form state, separate from the controls.
Namespace Accounting.Statistics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class RevenueReportForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call (Disposing is True), not from
        ' the finalizer; _components stays Nothing when the designer has created no components,
        ' hence the null check.
        If Disposing Then
            If _components IsNot Nothing Then _components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own handle and child controls are
        ' released even when _components is Nothing.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, each field moves any Handles-bound event handlers to a new control when it
    ''' is reassigned, and detaches them when it is set to Nothing.
    ''' </summary>
    Friend WithEvents _progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents _mainGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _revenueFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _revenueChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents _salesFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _salesChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents _statisticsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _ledgerOption As System.Windows.Forms.RadioButton
    Friend WithEvents _accountOption As System.Windows.Forms.RadioButton
    Friend WithEvents _movementsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _yearComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    Friend WithEvents _deskYearLabel As System.Windows.Forms.Label
    Friend WithEvents _ledgerTextBox3 As mrTextbox.mrTextbox
    Friend WithEvents _ledgerTextBox2 As mrTextbox.mrTextbox
    Friend WithEvents _ledgerTextBox1 As mrTextbox.mrTextbox
    Friend WithEvents _ledgerTextBox4 As mrTextbox.mrTextbox
    Friend WithEvents _printButton As System.Windows.Forms.Button
    Friend WithEvents _exitButton As System.Windows.Forms.Button
    Friend WithEvents _statistics2Frame As System.Windows.Forms.GroupBox
    Friend WithEvents _overViewButton As System.Windows.Forms.Button
    Friend WithEvents _revenueTextLabel As System.Windows.Forms.Label
    Friend WithEvents _costsTextLabel As System.Windows.Forms.Label
    Friend WithEvents _salesInvoiceTextLabel As System.Windows.Forms.Label
    Friend WithEvents _differenceTextLabel As System.Windows.Forms.Label
    Friend WithEvents _differenceLabel As System.Windows.Forms.Label
    Friend WithEvents _salesInvoiceCountLabel As System.Windows.Forms.Label
    Friend WithEvents _costsLabel As System.Windows.Forms.Label
    Friend WithEvents _revenueLabel As System.Windows.Forms.Label
    Friend WithEvents _progressLabel As System.Windows.Forms.Label
    Friend WithEvents _budgetFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _budgetReportGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _dataGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _workGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _footerLabel As System.Windows.Forms.Label
    Friend WithEvents _versionAlertLabel As System.Windows.Forms.Label
    Friend WithEvents _dataGroupBox As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Both plain fields start at their defaults, Nothing for the path and False for the flag,
    ''' until code assigns them.
    ''' </summary>
    Private _budgetFilePath As String
    Private _isBusy As Boolean

End Class
End Namespace
