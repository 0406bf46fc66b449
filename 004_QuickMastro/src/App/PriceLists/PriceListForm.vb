' Holds the designer-side declarations of a Windows Forms price-list form: the controls it hosts,
' the container released on disposal, and plain fields that any code able to reach this Friend
' class can read or set. The Dispose override releases the component container before handing off
' to the base Form, so managed parts go first. No field here is initialized, so every value starts
' at its type default.
Namespace App.PriceLists
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call, so the managed container is
        ' released then and skipped on the finalizer path.
        If disposing Then
            ' The null check keeps Dispose from failing if the container was never created.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is True, so the form's own release always
        ' happens.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods declared with Handles bind to these controls' events. The tooltip
    ''' above lacks it and cannot be bound that way.
    ''' </summary>
    Public WithEvents cmdMultiOK As System.Windows.Forms.Button
    Public WithEvents chkSelMulti As System.Windows.Forms.CheckBox
    Public WithEvents FrameMulti As System.Windows.Forms.GroupBox
    Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox
    Public WithEvents cmdGiacenze As System.Windows.Forms.Button
    Public WithEvents chkTutto As System.Windows.Forms.CheckBox
    Public WithEvents chkCodEAN As System.Windows.Forms.CheckBox
    Public WithEvents chkListino As System.Windows.Forms.CheckBox
    Public WithEvents txtCodCliente As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblDeskCliente As System.Windows.Forms.Label
    Public WithEvents FrameListino As System.Windows.Forms.Panel
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' With no initializers, ResultCode and Amount start at 0, the strings at Nothing, and
    ''' AllSelected at False.
    ''' </summary>
    Public ResultCode As Integer
    Public Description2 As String
    Public GroupCode As String
    Public AccountCode As String
    Public ItemCode As String
    Public Barcode As String
    Public PriceListCode As String
    Public Description As String
    Public Amount As Decimal

    Public AllSelected As Boolean
    ''' <summary>
    ''' Dim at class level makes these fields Private to the form.
    ''' </summary>
    Dim _rowIndex As Integer
    Dim _columnIndex As Integer

    Dim SkipRefresh As Boolean
    Dim SkipSearch As Boolean
    Dim SkipFilter As Boolean
    Dim _isUpdating As Boolean
    Public FoundCode As String
    Public SingleRowOnly As Boolean

    Public ShowInactive As Boolean

    Public ConfirmOnSelect As Boolean

    ''' <summary>
    ''' These Short fields start at 0 until assigned.
    ''' </summary>
    Public DisplayOrder As Short
    Public DecimalPlaces As Short
    Dim _hasChanges As Boolean

End Class
End Namespace
