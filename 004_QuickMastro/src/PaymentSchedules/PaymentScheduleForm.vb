' Designer-generated half of a partial Windows Forms dialog: it declares the controls, with
' WithEvents on most, and a set of public string and decimal fields that hold document details
' such as codes, amounts and descriptions. Dispose releases the designer's component container
' before handing off to the base form.
Namespace PaymentSchedules
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Friend Class PaymentScheduleForm
        Inherits System.Windows.Forms.Form

        'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            ' Managed components are released only on an explicit Dispose (Disposing = True), not
            ' when the finalizer calls in.
            If Disposing Then
                ' _components stays Nothing when the designer created no container-owned
                ' components, so this guard avoids a NullReferenceException.
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
            End If
            ' The base call runs on both paths, so the form's own handle and child controls are
            ' always released.
            MyBase.Dispose(Disposing)
        End Sub

        'Richiesto da Progettazione Windows Form
        Private _components As System.ComponentModel.IContainer

        ''' <summary>
        ''' WithEvents lets methods attach to these controls' events through Handles clauses.
        ''' </summary>
        Public WithEvents chkRate2 As System.Windows.Forms.CheckBox
        Public WithEvents chkRate3 As System.Windows.Forms.CheckBox
        Public WithEvents chkRate4 As System.Windows.Forms.CheckBox
        ''' <summary>
        ''' ToolTip is declared without WithEvents, so no Handles clause can target it.
        ''' </summary>
        Public ToolTip As System.Windows.Forms.ToolTip
        Public WithEvents cmdApplica As System.Windows.Forms.Button
        Public WithEvents txtRateUguali As mrTextbox.mrTextbox
        Public WithEvents Label3 As System.Windows.Forms.Label
        Public WithEvents Frame3 As System.Windows.Forms.GroupBox
        Public WithEvents chkFatNC As System.Windows.Forms.CheckBox
        Public WithEvents txtDescrizione As mrTextbox.mrTextbox
        Public WithEvents txtDeskCassa As mrTextbox.mrTextbox
        Public WithEvents txtCodCassa As mrTextbox.mrTextbox
        Public WithEvents txtDeskCliForni As mrTextbox.mrTextbox
        Public WithEvents txtCodCliForni As mrTextbox.mrTextbox
        Public WithEvents txtNumOp As mrTextbox.mrTextbox
        Public WithEvents txtDatReg As mrTextbox.mrTextbox
        Public WithEvents txtNumFatt As mrTextbox.mrTextbox
        Public WithEvents flexScadenze As UC_FLEXGRID.UC_DataGridView
        Public WithEvents Label2 As System.Windows.Forms.Label
        Public WithEvents lblNumOp As System.Windows.Forms.Label
        Public WithEvents lblPagInc As System.Windows.Forms.Label
        Public WithEvents Label5 As System.Windows.Forms.Label
        Public WithEvents Label13 As System.Windows.Forms.Label
        Public WithEvents Label9 As System.Windows.Forms.Label
        Public WithEvents lblForCli As System.Windows.Forms.Label
        Public WithEvents Label1 As System.Windows.Forms.Label

        Public DocumentNumber As String
        Public CompanyCode As String
        Public DocumentType As String
        Public ClientDescription As String
        Public Currency As String
        Public CustomerCode As String
        Public ApolloVersion As String
        Public AmountSign As String
        Public CodePrefix As String
        Public BankCode As String
        Public BaseDate As String
        Public DescriptionSuffix As String
        Public AccountCode As String
        Public CashCode As String
        Public Term As String

        ''' <summary>
        ''' Decimal keeps money amounts free of binary floating-point rounding.
        ''' </summary>
        Public TotalAmount As Decimal
        Public ResidualAmount As Decimal

        Private RecordKey As String
        ''' <summary>
        ''' VB names ignore case but not underscores, so _codePrefix is a separate field from the
        ''' public CodePrefix.
        ''' </summary>
        Private _codePrefix As String
        Public ReferenceCode As String

    End Class
End Namespace
