' The designer-managed half of a Windows Forms form. It declares the controls the form hosts:
' buttons, a check box, labels, panels, a group box, tab pages, three grids of the UC_DataGridView
' type, a tooltip and a save-file dialog. It also defines how the form's resources are released.
' Below the designer region it keeps form-level state: public fields that other code can set or
' read, plus private Object and String fields.
Namespace FinancialStatements
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Disposing is True only on an explicit Dispose call, so the component container is released
	''' then and not during finalization.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' The container may never have been created, so it is checked for Nothing first.
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		' The base call runs in both cases, releasing the form's own handle and child controls.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared without WithEvents, so its events cannot be bound through Handles clauses, unlike
	''' the buttons below.
	''' </summary>
	Public HintToolTip As System.Windows.Forms.ToolTip
	Public WithEvents CommandTEST As System.Windows.Forms.Button
	Public WithEvents cmHelpXBRL As System.Windows.Forms.Button
	Public WithEvents cmdControlloXBRL As System.Windows.Forms.Button
	Public WithEvents cmdAnnullaNI As System.Windows.Forms.Button
	Public WithEvents cmdNI_Istanza As System.Windows.Forms.Button
	Public WithEvents FrameNI_XBRL As System.Windows.Forms.GroupBox
	Public WithEvents chkDataStampa As System.Windows.Forms.CheckBox
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents FlexPrint As UC_FLEXGRID.UC_DataGridView
	Public WithEvents lblALERT As System.Windows.Forms.Label
	Public WithEvents FrameCee As System.Windows.Forms.Panel
	Public WithEvents TabPage_BilancioCEE As System.Windows.Forms.TabPage
	Public WithEvents cmdAbbiRicla As System.Windows.Forms.Button
	Public WithEvents flexRiclassi As UC_FLEXGRID.UC_DataGridView
	Public WithEvents lblRicla2 As System.Windows.Forms.Label
	Public WithEvents lblRicla1 As System.Windows.Forms.Label
	Public WithEvents FrameRicla As System.Windows.Forms.Panel
	Public WithEvents TabPage_RiclassificatoOLD As System.Windows.Forms.TabPage
	Public WithEvents flexIndici As UC_FLEXGRID.UC_DataGridView
	Public WithEvents frameIndici As System.Windows.Forms.Panel
	Public ExportSaveDialog As System.Windows.Forms.SaveFileDialog
	''' <summary>
	''' Friend instead of Public, so only code in this assembly can reach this tab page.
	''' </summary>
	Friend WithEvents TabPage_IndiciBilancio As System.Windows.Forms.TabPage
#End Region 
    Public ExportMode As String
    Public BaseCode As String
    Public HasChanges As Boolean
    ''' <summary>
    ''' Typed As Object, so these fields can hold any value, including references whose members are
    ''' only resolved at run time.
    ''' </summary>
    Dim _comApplication As Object
    Dim _activeSheet As Object
    Dim _comWorkbook As Object
    Dim _comWorksheet As Object
    Dim _lastValue As Object
    Dim _defaultValue As Object
    Dim _dialogValue1 As String
    Dim _dialogValue2 As String
    Dim _authorText As String
    Dim _dateText As String
    Dim _dialogValue5 As String
    Dim _dialogValue6 As String
    Dim _dialogValue7 As String
    Dim _dialogValue8 As String
    Dim _amountText As String
    Dim _dialogValue10 As String
    Dim _dialogValue11 As String
    Dim _columnTitle1 As String
    Dim _columnTitle2 As String
    Dim _columnTitle3 As String
    Dim _dialogValue15 As String
    Dim _cachedSetting As String

End Class
End Namespace
