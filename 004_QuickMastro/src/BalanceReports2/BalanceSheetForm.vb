' Declares the controls of a report form (buttons, option check boxes, a font size list, total
' labels and a percentage filter group) and three state fields, and disposes the component
' container together with the form.
Namespace BalanceReports2
    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Friend Class BalanceSheetForm
        Inherits System.Windows.Forms.Form

        'Required by the Windows Form Designer
        Private _components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Declared without WithEvents, so no Handles clause can attach to its events; the same
        ''' holds for ExportDialog.
        ''' </summary>
        Public HelpToolTip As System.Windows.Forms.ToolTip

        Public WithEvents cmdStatistica As System.Windows.Forms.Button
        Public WithEvents txtFiltroPercentuale As mrTextbox.mrTextbox
        Public WithEvents Label7 As System.Windows.Forms.Label
        Public WithEvents LabelPercento As System.Windows.Forms.Label
        Public WithEvents FramePercento As System.Windows.Forms.GroupBox
        Public WithEvents cmbFontSize As System.Windows.Forms.ComboBox
        Public WithEvents chkCodContiOff As System.Windows.Forms.CheckBox
        Public WithEvents chkDataStampa As System.Windows.Forms.CheckBox
        Public WithEvents chkSoloEconomico As System.Windows.Forms.CheckBox
        Public WithEvents lblDeskRisultato As System.Windows.Forms.Label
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
        Public ExportDialog As System.Windows.Forms.SaveFileDialog
        Public WithEvents cmdExit As System.Windows.Forms.Button
        Public WithEvents cmdPrint As System.Windows.Forms.Button

        Private PercentageThreshold As Double
        Public CurrentUserName As String
        Public CallerSource As String

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            ' Disposing is True only on an explicit Dispose call, so the managed container is
            ' released then and not during finalization.
            If Disposing Then
                ' The check skips disposal when the container was never assigned.
                If Not _components Is Nothing Then
                    _components.Dispose()
                End If
            End If
            ' Runs on both paths, so the base form's own cleanup always happens after the
            ' container is released.
            MyBase.Dispose(Disposing)
        End Sub
    End Class
End Namespace
