' Partial Windows Forms form that declares its controls and a set of public state fields, which
' other code can read or set directly, together with a Dispose override that releases the
' designer's component container before the base form's own cleanup runs.
Namespace BalanceReports3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class BalanceReportForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public HintToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, while the tooltip and save
    ''' dialog, declared without it, cannot be wired that way.
    ''' </summary>
    Public WithEvents cmdIncPgScadute As System.Windows.Forms.Button
    Public WithEvents cmdFixFV As System.Windows.Forms.Button
    Public ExportFileDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents gridRegIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents flexAliqIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents flexListaFTAliq As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _ssTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents ssTab1 As System.Windows.Forms.TabControl
    Public WithEvents cmdIncassoPG As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents chkMostraResiduoZero As System.Windows.Forms.CheckBox
    Public WithEvents cmdResetData As System.Windows.Forms.Button
    Public WithEvents cmdTrimestre As System.Windows.Forms.Button
    Public WithEvents chkFTConvertiteInEsig As System.Windows.Forms.CheckBox
    Public WithEvents OptDataIncasso As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Public fields with no property wrappers, so nothing validates values assigned from outside
    ''' the form.
    ''' </summary>
    Public Category As String
    Public Code As String
    Public Description As String
    Public FilterFrom As String
    Public Total As Decimal
    Public FilterTo As String
    Public Group As String
    Public ShowZeroBalance As Boolean
    Public Parameter As String
    Public IsNewRecord As Boolean
    Public TotalTax As Decimal
    Public ShowFtConverted As Boolean

    Private _loadStep As Short

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not when the finalizer calls
        ' with Disposing False.
        If Disposing Then
            ' The container may never have been created, so it is checked for Nothing first.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base cleanup runs on both paths, finalizer included.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
