Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtAliqContrib As mrTextbox.mrTextbox
    Public WithEvents txtAliqRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqIVA As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifContrib As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRivalsa As mrTextbox.mrTextbox
    Public WithEvents txtAliqRitAcc As mrTextbox.mrTextbox
    Public WithEvents txtAliqRifRitenuta As mrTextbox.mrTextbox
    Public WithEvents txtEsenzRivalsa As mrTextbox.mrTextbox
    Public WithEvents _Label9_10 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents _Label9_0 As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents FrameParametri As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents ssTAB_FT_CORPO As System.Windows.Forms.TabControl
    Public WithEvents cmdAllegaIns As System.Windows.Forms.Button
    Public WithEvents cmdShowAllegato As System.Windows.Forms.Button
    Public WithEvents cmdEraseAllegato As System.Windows.Forms.Button
    Public WithEvents frameAllegati As System.Windows.Forms.GroupBox
    Public WithEvents cmdLastFT As System.Windows.Forms.Button
    Public WithEvents chkDichiarazioneIntento As System.Windows.Forms.CheckBox
    Public WithEvents cmdShowAllegatoCliente As System.Windows.Forms.Button
    Public WithEvents mskDeskContoExtra As mrTextbox.mrTextbox
    Public WithEvents cmdIOSS As System.Windows.Forms.Button
    Public WithEvents chkRicercaEan As System.Windows.Forms.CheckBox
    Public WithEvents cmbListino As System.Windows.Forms.ComboBox
    Public WithEvents cmdGoogleMapStrada As System.Windows.Forms.Button
    Public WithEvents cmdNewCliente As System.Windows.Forms.Button
    Public WithEvents cmdPromemoria As System.Windows.Forms.Button
    Public WithEvents txtCliente As mrTextbox.mrTextbox
End Class
End Namespace
