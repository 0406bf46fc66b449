Namespace InvoiceEntry5
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public WithEvents cmdImportOrdini As Button
    Public WithEvents cmdAddArticolo As Button
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage0 As TabPage
    Public WithEvents txtNOTE1 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE2 As mrTextbox.mrTextbox
    Public WithEvents txtNOTE3 As mrTextbox.mrTextbox
    Public WithEvents txtConsegnaRichiesta As mrTextbox.mrTextbox
    Public WithEvents txtConsegnaPrevista As mrTextbox.mrTextbox
    Public WithEvents txtRiferimento As mrTextbox.mrTextbox
    Public WithEvents Label46 As Label
    Public WithEvents Label45 As Label
    Public WithEvents Label40 As Label
    Public WithEvents Label24 As Label
    Public WithEvents Label23 As Label
    Public WithEvents Label22 As Label
    Public WithEvents FrameAnnota As Panel
    Public WithEvents _SSTab_TabPage1 As TabPage
    Public WithEvents SSTabCorpo As TabControl
    Public WithEvents cmbPagamento As ComboBox
    Public WithEvents cmdGoogleMapStrada As Button
    Public WithEvents cmdNewCliente As Button
    Public WithEvents txtFornitore As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_2 As mrTextbox.mrTextbox
    Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
    Public WithEvents CeeCode As mrTextbox.mrTextbox
    Public WithEvents Label2 As Label
    Public WithEvents lblCee As Label
    Public WithEvents lblConto As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label11 As Label
    Public WithEvents frameClifornitore As Panel
    Public WithEvents _ssTabIntesta_TabPage0 As TabPage
    Public WithEvents cmdDatiAzd As Button
    Public WithEvents cmdMappaSpedizione As Button
    Public WithEvents _txtDestina_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzoDesti_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzoDesti_1 As mrTextbox.mrTextbox

End Class
End Namespace
