Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkSelAll As CheckBox
    Public WithEvents chkShowColEmail As CheckBox
    Public WithEvents CheckShowAnnota As CheckBox
    Public WithEvents chkCodFisc As CheckBox
    Public WithEvents txtEmail As mrTextbox.mrTextbox
    Public WithEvents FrameSel As GroupBox
    Public WithEvents cmdFileTS As Button
    Public WithEvents cmdFileCONAD As Button
    Public WithEvents cmdStampaDoc As Button
    Public WithEvents cmdStampaRiepilogo As Button
    Public WithEvents cmdSend As Button
    Public WithEvents cmdPrint As Button
    Public WithEvents FrameFTE As GroupBox
    Public WithEvents cmdCheckCFPI As Button
    Public WithEvents cmdCheckXML As Button
    Public WithEvents flexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkEsitiNS As CheckBox
    Public WithEvents chkEsitiRCNMC As CheckBox
    Public WithEvents chkShowRitenute As CheckBox
    Public WithEvents chkCodCliente As CheckBox
    Public WithEvents chkInevasi As CheckBox
    Public WithEvents chkDeskArticolo As CheckBox
    Public WithEvents chkCodArticoli As CheckBox
    Public WithEvents chkDestinatario As CheckBox
    Public WithEvents chkAnnotazioni As CheckBox
    Public WithEvents chkEmail As CheckBox
    Public WithEvents CheckPIVA As CheckBox
    Public WithEvents CheckDesk As CheckBox
    Public WithEvents cmdFiltro As Button
    Public WithEvents txtTestoRicerca As mrTextbox.mrTextbox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents txtImportoMin As mrTextbox.mrTextbox
    Public WithEvents txtImportoMax As mrTextbox.mrTextbox
    Public WithEvents Label4 As Label
    Public WithEvents Label3 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Label12 As Label
    Public WithEvents FrameFiltro As GroupBox
    Public WithEvents cmdAnnulla As Button
End Class
End Namespace
