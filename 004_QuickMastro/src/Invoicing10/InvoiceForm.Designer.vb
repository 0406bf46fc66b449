Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cmdMultipla As System.Windows.Forms.Button
    Public WithEvents cmdMultipleNoPrint As System.Windows.Forms.Button
    Public WithEvents FrameMulti As System.Windows.Forms.GroupBox
    Public WithEvents cmdMatricola As System.Windows.Forms.Button
    Public WithEvents cmdAzzera As System.Windows.Forms.Button
    Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
    Public WithEvents cmdRiordina As System.Windows.Forms.Button
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdLastFT As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegatoCliente As System.Windows.Forms.Button
    Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
    Public WithEvents chkRicercaEan As System.Windows.Forms.CheckBox
    Public WithEvents cmbListino As System.Windows.Forms.ComboBox
    Public WithEvents cmdGoogleMapStrada As System.Windows.Forms.Button
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents cmdPromemoria As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
    Public WithEvents txtPIVA As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscale As mrTextbox.mrTextbox
    Public WithEvents mskDeskConto As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_0 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_1 As mrTextbox.mrTextbox
    Public WithEvents _txtIndirizzo_2 As mrTextbox.mrTextbox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents lblConto As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents frameClifornitore As System.Windows.Forms.Panel
    Public WithEvents _ssTabIntesta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_HEADER As System.Windows.Forms.TabControl
    Public WithEvents cmdCopyFT As System.Windows.Forms.Button
    Public WithEvents cmdSaveXML As System.Windows.Forms.Button
#End Region

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub
End Class
End Namespace
