Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents FrameMulti As System.Windows.Forms.GroupBox
	Public WithEvents cmdMatricola As System.Windows.Forms.Button
	Public WithEvents cmdAzzera As System.Windows.Forms.Button
	Public WithEvents cmdAddArticolo As System.Windows.Forms.Button
	Public WithEvents cmdRiordina As System.Windows.Forms.Button
	Public WithEvents cmdCopyFT As System.Windows.Forms.Button
	Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
	Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents txtNOTE1 As mrTextbox.mrTextbox
	Public WithEvents txtNOTE2 As mrTextbox.mrTextbox
	Public WithEvents txtNOTE3 As mrTextbox.mrTextbox
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents FrameAnnota As System.Windows.Forms.Panel
	Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
	Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
	Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
	Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
	Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
	Public WithEvents cmdLastDoc As System.Windows.Forms.Button
	Public WithEvents cmdShowAllegatoCliente As System.Windows.Forms.Button
	Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
	Public WithEvents cmdIOSS As System.Windows.Forms.Button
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
    Public WithEvents mskCee As mrTextbox.mrTextbox
    Public WithEvents Label54 As System.Windows.Forms.Label
End Class
End Namespace
