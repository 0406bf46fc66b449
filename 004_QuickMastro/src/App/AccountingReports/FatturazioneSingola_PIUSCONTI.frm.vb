' Declares the designer-created controls of a Windows form for a filter panel, along with three
' public fields that other code can set or read. The controls are six check boxes, two radio
' buttons tied together by a radio-button collection, a custom text box, labels, a tool tip and a
' save dialog. Dispose frees the designer container before handing off to the base form.
Option Strict Off
Option Explicit On

Namespace App.AccountingReports
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
	Partial Friend Class ContiReportForm
		Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

		<System.Diagnostics.DebuggerNonUserCode()>
		Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
			' Managed resources, including the container, are released only on an explicit
			' Dispose, not from the finalizer path.
			If Disposing Then
				' The container can be Nothing when no component needed it, so it is checked
				' first.
				If Not _components Is Nothing Then
					_components.Dispose()
				End If
			End If
			' Base disposal runs in both cases, so the form's handle and child controls are always
			' released.
			MyBase.Dispose(Disposing)
		End Sub

		'Required by the Windows Form Designer
		Private _components As System.ComponentModel.IContainer

		Public HintToolTip As System.Windows.Forms.ToolTip
		Public WithEvents chkReg4 As System.Windows.Forms.CheckBox
		Public WithEvents chkReg3 As System.Windows.Forms.CheckBox
		Public WithEvents chkReg2 As System.Windows.Forms.CheckBox
		Public WithEvents chkReg1 As System.Windows.Forms.CheckBox
		Public WithEvents chkDataRegFT As System.Windows.Forms.CheckBox
		Public WithEvents chkDataIncasso As System.Windows.Forms.CheckBox
		Public WithEvents cmdFiltro As System.Windows.Forms.Button
		Public WithEvents optAcq As System.Windows.Forms.RadioButton
		Public WithEvents optVen As System.Windows.Forms.RadioButton
		Public WithEvents mskCliForni As mrTextbox.mrTextbox
		Public WithEvents labelCliForni As System.Windows.Forms.Label
		Public WithEvents lblCostoRicavo As System.Windows.Forms.Label
		Public WithEvents Label3 As System.Windows.Forms.Label
		Public WithEvents Label4 As System.Windows.Forms.Label
		Public WithEvents Frame1 As System.Windows.Forms.GroupBox
		Public WithEvents Label2 As System.Windows.Forms.Label
		Public WithEvents lblDeskRite As System.Windows.Forms.Label
		Public SaveDialog As System.Windows.Forms.SaveFileDialog
		''' <summary>
		''' Declared Friend rather than Public, so only code in the same assembly can reach this
		''' collection.
		''' </summary>
		Friend WithEvents optAcqVen As FormControls.ControlCollections.RadioButtonCollection
#End Region

		''' <summary>
		''' Not initialized here, so it is 0 until assigned, and it can hold only -32768 to 32767.
		''' </summary>
		Public _selectionCode As Short

		''' <summary>
		''' Starts as Nothing rather than an empty string until something assigns it.
		''' </summary>
		Public FilterTextFour As String

		''' <summary>
		''' Starts as False until set.
		''' </summary>
		Public FlagThree As Boolean

	End Class
End Namespace
