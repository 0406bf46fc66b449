Namespace TaxReports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaxReportForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer
    Public HintToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents frameBilCee As System.Windows.Forms.Panel
    Public WithEvents _SSTabCEE_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents frameImposte As System.Windows.Forms.Panel
    Public WithEvents _SSTabCEE_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents _txtAccIRES_0 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRES_1 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRAP_0 As mrTextbox.mrTextbox
    Public WithEvents _txtAccIRAP_1 As mrTextbox.mrTextbox
    Public WithEvents txtAliqIRES As mrTextbox.mrTextbox
    Public WithEvents txtAliqIRAP As mrTextbox.mrTextbox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LabelAccontoIRES2 As System.Windows.Forms.Label
    Public WithEvents LabelAccontoIRES1 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public SaveDialog As System.Windows.Forms.SaveFileDialog
    Private _printDialog As System.Windows.Forms.PrintDialog
    Private _headerLine1 As String
    Private _headerLine2 As String
    Private _fileNameStem As String
    Private _firstShow As Boolean
    Public Shadows CompanyName As String
    Public ReportYear As Integer
End Class
End Namespace
