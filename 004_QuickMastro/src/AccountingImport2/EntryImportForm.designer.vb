Namespace AccountingImport2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EntryImportForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents FrameDelete As System.Windows.Forms.GroupBox
	Friend WithEvents FrameTabUtility As System.Windows.Forms.GroupBox
	Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents SSTab1 As System.Windows.Forms.TabControl
	Friend WithEvents frameStandardModello As System.Windows.Forms.GroupBox
	Friend WithEvents _SSTab1_MODELLI As System.Windows.Forms.TabPage
    Friend WithEvents frameModelloConfig As System.Windows.Forms.GroupBox
    Friend WithEvents LabelInizioRiga As System.Windows.Forms.Label
    Friend WithEvents cmbInizioRiga As System.Windows.Forms.ComboBox
    Friend WithEvents GB_FiltroApplica As System.Windows.Forms.GroupBox
    Friend WithEvents cmbNomeFiltro As System.Windows.Forms.ComboBox
#End Region
    Private _creditTotal As Decimal
    Private _debitTotal As Decimal
    Private ErrorCellColor As System.Drawing.Color
    Private _debitColor As System.Drawing.Color
    Private _causaliFilePath As String
    Private _isInitialized As Boolean
    Private _modelRows As List(Of DataFileTools.FileHelper.RecordEntry)
End Class
End Namespace
