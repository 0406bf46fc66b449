Namespace App.AccountingLedger
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AccountingImportForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public HelpToolTip As System.Windows.Forms.ToolTip
	Public WithEvents _CheckFtVen_3 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckFtVen_2 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckFtVen_1 As System.Windows.Forms.CheckBox
	Public WithEvents _CheckFtVen_0 As System.Windows.Forms.CheckBox
	Public WithEvents frameFatturaz As System.Windows.Forms.GroupBox
#End Region
	Private _exportStep As Short
End Class
End Namespace
