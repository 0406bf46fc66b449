' Holds a Windows Forms dialog's controls, public fields for search filters, option flags and an
' export path, and its disposal. The controls are public WithEvents fields, so Handles clauses can
' attach event handlers to them and outside code can reach them directly. The plain fields have no
' validation, so code reading them must cope with empty strings or default values.
Imports CButtonLib
Imports System.Data.SqlClient
Imports mrTextbox
Imports UC_FLEXGRID
Imports System.Management
Imports DocumentoCommerciale
Imports Newtonsoft.Json

Namespace AllDueDatesForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceSearchForm
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private _components As System.ComponentModel.IContainer
	Public HelpTips As System.Windows.Forms.ToolTip
    Public WithEvents chkDataScadenza As System.Windows.Forms.CheckBox
	Public WithEvents cmdContabProvv As System.Windows.Forms.Button
    Public WithEvents FrameProvv As System.Windows.Forms.GroupBox
	Public WithEvents CheckDettaglioFT As System.Windows.Forms.CheckBox
	Public WithEvents chkSelAll As System.Windows.Forms.CheckBox
    Public WithEvents cmdRipristina As System.Windows.Forms.Button
	Public WithEvents frameRipristina As System.Windows.Forms.GroupBox
	Public WithEvents cmdMultiDelete As System.Windows.Forms.Button
    Public WithEvents FrameDelete As System.Windows.Forms.GroupBox
	Public WithEvents chkMovGen As System.Windows.Forms.CheckBox
    Public WithEvents chkFornitori As System.Windows.Forms.CheckBox
    Public WithEvents chkClienti As System.Windows.Forms.CheckBox
	Public WithEvents chkShowSaldate As System.Windows.Forms.CheckBox
	Public WithEvents chkNoScadenzePending As System.Windows.Forms.CheckBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents mskConto As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public _saveDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Friend rather than Public, so only code in the same assembly can reach this status label.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
#End Region

    ''' <summary>
    ''' Holds zero until something assigns it.
    ''' </summary>
    Public ExitCode As Short
    Public FilterInvoiceNumber As String
    Public FilterPaymentType As String
    Public ShowOverdueOnly As Boolean
    Public DateToText As String
    Public DateFromText As String
    Public FilterRegister As String
    Public InvoiceNumberText As String

    Public ShowSettled As Boolean
    Public IncludePaid As Boolean
    Public ExportPath As String

	''' <summary>
	''' Frees the component container only when Disposing is True, meaning an explicit Dispose call
	''' rather than the finalizer; the Nothing check covers a form whose container was never
	''' created.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		' Runs whichever way Disposing is set, so the base Form still releases its window handle
		' and child controls.
		MyBase.Dispose(Disposing)
	End Sub

End Class
End Namespace
