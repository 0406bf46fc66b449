' Declares the designer-side half of a Windows form for a withholding-tax entry, with its buttons,
' labels, tooltip and a set of public fields for payee, invoice, amounts, record number and exit
' code. Dispose frees the designer's component container before the base form releases itself.
Namespace WithholdingTaxForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class WithholdingForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these buttons' events.
    ''' </summary>
    Public WithEvents cmdAggiornaAnagrafica As System.Windows.Forms.Button
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Friend WithEvents _Label8_17 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _Label8_19 As System.Windows.Forms.Label
    Friend WithEvents _Label8_15 As System.Windows.Forms.Label
    Friend WithEvents LabelRitenuta As System.Windows.Forms.Label
    Friend WithEvents _Label8_16 As System.Windows.Forms.Label
    Friend WithEvents _Label8_8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As FormControls.ControlCollections.LabelCollection

    Public PayeeCode As String
    Public InvoiceNumber As String
    ''' <summary>
    ''' The amounts are Decimal, so sums of currency values avoid binary floating-point rounding.
    ''' </summary>
    Public GrossAmount As Decimal
    Public TaxableAmount As Decimal
    Public TotalAmount As Decimal
    Private _causaleCode As String
    Public ExitCode As Short
    Public RecordNumber As Short
    Public ExemptAmount As Decimal
    Public AccessCode As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, where the component container is left alone.
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not Disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
