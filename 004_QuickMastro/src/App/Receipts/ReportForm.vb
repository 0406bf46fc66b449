' Holds the designer-managed half of a Windows Forms dialog: its buttons, checkboxes, text boxes,
' label, tooltip and save-file dialog, plus disposal of the form's component container. The fields
' after the designer region hold form state that the designer does not rewrite.
Namespace App.Receipts
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ReportForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; on the finalizer path
        ' (Disposing False) they are skipped.
        If Disposing Then
            ' _components stays Nothing until designer setup assigns it, so this check prevents a
            ' NullReferenceException.
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on every path, so the form's own resources are freed even when
        ' _components is Nothing.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class bind to these controls'
    ''' events.
    ''' </summary>
    Public WithEvents CheckIntestaBanca As System.Windows.Forms.CheckBox
    Public WithEvents cmdStampaRiba2 As System.Windows.Forms.Button
    Public WithEvents CheckIntestaCliente As System.Windows.Forms.CheckBox
    Public WithEvents cmdFileCBI As System.Windows.Forms.Button
    Public WithEvents cmdSalva As System.Windows.Forms.Button
    Public WithEvents cmdListaBanche As System.Windows.Forms.Button
    Public WithEvents txtScadenzaRIBA As mrTextbox.mrTextbox
    Public WithEvents txtImportoRIBA As mrTextbox.mrTextbox
    Public WithEvents txtABIBanca As mrTextbox.mrTextbox
    Public WithEvents txtCABBanca As mrTextbox.mrTextbox
    Public WithEvents txtShowCodCliente As mrTextbox.mrTextbox
    Public WithEvents txtShowDeskCliente As mrTextbox.mrTextbox
    Public WithEvents txtShowNumFT As mrTextbox.mrTextbox
    Public WithEvents txtShowDataDoc As mrTextbox.mrTextbox
    Public WithEvents txtCCBanca As mrTextbox.mrTextbox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog
#End Region
    ''' <summary>
    ''' The class is Friend, so these Public fields are reachable only from code in the same
    ''' assembly.
    ''' </summary>
    Public CurrentIndex As Short
    Public _columnIndex As Short
    Public _includeSelected As Boolean
    Public SavedData1 As String
    Public EndDate As String
    Private _pageIndex As Short
    Private AccountPrefix As String
    Private CompanyCode As String
    Private SelectedRow As Integer
End Class
End Namespace
