Namespace VatRegisterReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then _components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public HelpTooltip As System.Windows.Forms.ToolTip
    Public WithEvents chkMostraDettaglio As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chkBolleNO_ADD As System.Windows.Forms.CheckBox
    Public WithEvents chkBolleNO_DS As System.Windows.Forms.CheckBox
    Public WithEvents cmdApplica As System.Windows.Forms.Button
    Public WithEvents chkRaggruppaArt As System.Windows.Forms.CheckBox
    Public WithEvents chkLotti As System.Windows.Forms.CheckBox
    Public WithEvents chkTuttiRegistri As System.Windows.Forms.CheckBox
    Public WithEvents chkBolleCarico As System.Windows.Forms.CheckBox
    Public WithEvents ChkFatture As System.Windows.Forms.CheckBox
    Public WithEvents _OptRegNum_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptRegNum_0 As System.Windows.Forms.RadioButton
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtCodArticolo As mrTextbox.mrTextbox
    Public WithEvents txtDeskArticolo As mrTextbox.mrTextbox
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public _saveFileDialog As System.Windows.Forms.SaveFileDialog

    Public FromYear As Short
    Public FromDate As String
    Public PeriodText As String
    Public RecordCount As Integer
    Public PageCount As Short
    Public PrintDetails As Boolean
    Public CustomerFilter As String
    Public ArticleFilter As String
    Private _filterText As String
    Private _totalTaxable As Double
    Private _totalTax As Double
    Private _totalGross As Double
    Private _totalDiscount As Double
    Private _totalStamp As Double
    Private _isLoading As Boolean
End Class
End Namespace
