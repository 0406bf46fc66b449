Namespace Invoicing8
Partial Friend Class InvoiceSettingsForm
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not _components Is Nothing Then
				_components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Public WithEvents cmdGestionePagamenti As System.Windows.Forms.Button
    Public WithEvents cmdCancel2 As System.Windows.Forms.Button
    Public WithEvents cmdRegistraFisco As System.Windows.Forms.Button
    Public WithEvents FrameSalva As System.Windows.Forms.GroupBox
    Public WithEvents cmdRegistro1 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro2 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro3 As System.Windows.Forms.Button
    Public WithEvents cmdRegistro4 As System.Windows.Forms.Button
    Public WithEvents FrameBottoni As System.Windows.Forms.GroupBox
    Public WithEvents _OptNomePDF1_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OptNomePDF1_3 As System.Windows.Forms.RadioButton
    Public WithEvents txtChange_Val As mrTextbox.mrTextbox
    Public WithEvents txtChange_Dsk As mrTextbox.mrTextbox
    Public WithEvents txtChange_ISO As mrTextbox.mrTextbox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents FrameCambio As System.Windows.Forms.GroupBox
    Public WithEvents _OptNomePDF1_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OptNomePDF1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OptNomePDF1_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptNomePDF1_0 As System.Windows.Forms.RadioButton
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents FrameNomeFiles As System.Windows.Forms.GroupBox
    Public WithEvents chkAttivaValuta As System.Windows.Forms.CheckBox
    Public WithEvents chkDettaglioIVA As System.Windows.Forms.CheckBox
    Public WithEvents EanCodeCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents chkInvertiColli As System.Windows.Forms.CheckBox
    Public WithEvents txtNumDecimali As mrTextbox.mrTextbox
    Public WithEvents txtRegistro234 As mrTextbox.mrTextbox
    Public WithEvents txtNumDecimali_QTY As mrTextbox.mrTextbox
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents _Label8_5 As System.Windows.Forms.Label
    Public WithEvents _Label12_4 As System.Windows.Forms.Label
    Public WithEvents _Label8_32 As System.Windows.Forms.Label
    Public WithEvents FrameDecimali As System.Windows.Forms.GroupBox
    Public WithEvents chkMastroFornitori As System.Windows.Forms.CheckBox
    Public WithEvents cmbPrinters3 As System.Windows.Forms.ComboBox
    Public WithEvents cmbPrinters2 As System.Windows.Forms.ComboBox
    Public WithEvents cmbPrinters1 As System.Windows.Forms.ComboBox
    Public WithEvents cmbPagamento As System.Windows.Forms.ComboBox
    Public WithEvents comboMastroClienti As System.Windows.Forms.ComboBox
    Public WithEvents chkVariazioneSeriale As System.Windows.Forms.CheckBox
    Public WithEvents txtNumFatture As mrTextbox.mrTextbox
    Public WithEvents DeliveryNoteCountTextBox As mrTextbox.mrTextbox
    Public WithEvents txtFTSeriale As mrTextbox.mrTextbox
#End Region
End Class
End Namespace
