Namespace ElectronicReceipts
Partial Class DigitalReceiptForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnAnnulla As CButtonLib.CButton
    Friend WithEvents btnOK As CButtonLib.CButton

    Friend WithEvents PictureBoxQRCODE As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents gbScontrinoDigitale As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents txtPIN_SCODIG As System.Windows.Forms.TextBox
    Private WithEvents txtLOGIN_SCODIG As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Private WithEvents txtPASSWORD_SCODIG As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Private WithEvents txtPIVA_EMI_SCODIG As System.Windows.Forms.TextBox
    Public WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents txtPSW_INVIO_SCODIG As System.Windows.Forms.TextBox
    Private WithEvents txtTentativi As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Private WithEvents txtIndirizzo_Emi As TextBox
    Private WithEvents txtCodFisc_Emi As TextBox
    Private WithEvents txtCodicePaese_Emi As TextBox
    Private WithEvents txtDenominazione_Emi As TextBox
    Private WithEvents txtPIVA_Emi As TextBox
    Private WithEvents txtCAP_Emi As TextBox
    Private WithEvents txtComune_Emi As TextBox
    Private WithEvents txtNumCivico_Emi As TextBox
    Private WithEvents txtProv_Emi As TextBox
    Private WithEvents txtNazione_Emi As TextBox
    Private WithEvents txtTotale As TextBox
    Public WithEvents Label1 As Label
    Public WithEvents Label2 As Label
    Private WithEvents txtImportoMax As TextBox
    Friend WithEvents btnLogs As CButtonLib.CButton
    Private WithEvents txtEmailCliente As TextBox
    Public WithEvents cmbPrintersSCO As ComboBox
    Friend WithEvents GroupBoxCopia As GroupBox
    Friend WithEvents cmdClose As CButtonLib.CButton
    Friend WithEvents btnStampaCopia As CButtonLib.CButton
    Friend WithEvents btnInviaCopia As CButtonLib.CButton
    Public WithEvents Label4 As Label
    Public WithEvents Label3 As Label
    Friend WithEvents btnConfiguraModelli As CButtonLib.CButton
    Public WithEvents Label5 As Label
    Public WithEvents lblEmailInviata As Label

    Friend WithEvents btnLog2 As CButtonLib.CButton
    Friend WithEvents GroupBoxReso As System.Windows.Forms.GroupBox
End Class
End Namespace
