Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBoxUpdate As System.Windows.Forms.GroupBox
    Public WithEvents cmdAggiornamenti As System.Windows.Forms.Button
    Public WithEvents cmdConfig As System.Windows.Forms.Button
    Public WithEvents cmdIVAAnnuale As System.Windows.Forms.Button
    Public WithEvents btnVersamentiIVA As System.Windows.Forms.Button
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents cmdImportQuickComanda As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents cmdMastrini As System.Windows.Forms.Button
    Public WithEvents cmdSendEmail As System.Windows.Forms.Button
    Public WithEvents cmdSDI As System.Windows.Forms.Button
    Public WithEvents cmdImportFEXML As System.Windows.Forms.Button
    Public WithEvents btnRegistroMagazzino As System.Windows.Forms.Button
    Public WithEvents btnMargineSuVendite As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents btnRegVenditeFatturazione As System.Windows.Forms.Button
    Public WithEvents btnBilancio As System.Windows.Forms.Button
    Public WithEvents btnBilancioCEE As System.Windows.Forms.Button
    Public WithEvents btnCentriCostoRicavo As System.Windows.Forms.Button
    Public WithEvents btnEsportaDati As System.Windows.Forms.Button
    Public WithEvents btnInversioneContab As System.Windows.Forms.Button
    Public WithEvents btnPartitario As System.Windows.Forms.Button
    Public WithEvents cmdIVAPeriodica As System.Windows.Forms.Button
    Public WithEvents btnETS As System.Windows.Forms.Button
    Public WithEvents btnXMLMANUALE As System.Windows.Forms.Button
    Public WithEvents btnIndici As System.Windows.Forms.Button
    Public WithEvents cmdRestore As System.Windows.Forms.Button
    Friend WithEvents gbOperazioni As System.Windows.Forms.GroupBox
    Public WithEvents btnMultipla As System.Windows.Forms.Button
    Public WithEvents btnModCanReg As System.Windows.Forms.Button
    Public WithEvents cmdInsRegistrazione As System.Windows.Forms.Button
    Public WithEvents cmdLibroGiornale As System.Windows.Forms.Button
    Public WithEvents cmdScadClienti As System.Windows.Forms.Button
    Public WithEvents cmdScadeForni As System.Windows.Forms.Button
End Class
End Namespace
