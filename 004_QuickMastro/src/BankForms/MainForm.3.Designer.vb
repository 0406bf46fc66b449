Namespace BankForms
Partial Friend Class MainForm
    Inherits Form
#Region "Windows Form Designer generated code "
    Public WithEvents _InpsContributo_3 As mrTextbox.mrTextbox
    Public WithEvents Label78 As Label
    Public WithEvents Label77 As Label
    Public WithEvents Label21 As Label
    Public WithEvents Label23 As Label
    Public WithEvents Label24 As Label
    Public WithEvents Label28 As Label
    Public WithEvents Label29 As Label
    Public WithEvents Label30 As Label
    Public WithEvents Label31 As Label
    Public WithEvents Label32 As Label
    Public WithEvents Label25 As Label
    Public WithEvents _SSTab1_TabPage1 As TabPage
    Public WithEvents entiSaldoGH As mrTextbox.mrTextbox
    Public WithEvents regioniSaldoEF As mrTextbox.mrTextbox
    Public WithEvents _regioniDebito_0 As mrTextbox.mrTextbox
    Public WithEvents _regioniCredito_0 As mrTextbox.mrTextbox
    Public WithEvents regioniTotF As mrTextbox.mrTextbox
    Public WithEvents regioniTotE As mrTextbox.mrTextbox
    Public WithEvents _regioniDebito_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniDebito_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniDebito_3 As mrTextbox.mrTextbox
    Public WithEvents _regioniCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniCredito_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniCredito_3 As mrTextbox.mrTextbox
    Public WithEvents _entiDebito_0 As mrTextbox.mrTextbox
    Public WithEvents _entiCredito_0 As mrTextbox.mrTextbox
    Public WithEvents _entiDebito_1 As mrTextbox.mrTextbox
    Public WithEvents _entiDebito_2 As mrTextbox.mrTextbox
    Public WithEvents _entiCredito_1 As mrTextbox.mrTextbox
    Public WithEvents _entiCredito_2 As mrTextbox.mrTextbox
    Public WithEvents entiTotG As mrTextbox.mrTextbox
    Public WithEvents entiTotH As mrTextbox.mrTextbox
    Public WithEvents _regioniCodice_0 As mrTextbox.mrTextbox
    Public WithEvents _regioniCodice_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniCodice_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniCodice_3 As mrTextbox.mrTextbox
    Public WithEvents _regioniTributo_0 As mrTextbox.mrTextbox
    Public WithEvents _regioniTributo_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniTributo_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniTributo_3 As mrTextbox.mrTextbox
    Public WithEvents _regioniRateazione_0 As mrTextbox.mrTextbox
    Public WithEvents _regioniRateazione_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniRateazione_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniRateazione_3 As mrTextbox.mrTextbox
    Public WithEvents _regioniAnno_0 As mrTextbox.mrTextbox
    Public WithEvents _regioniAnno_1 As mrTextbox.mrTextbox
    Public WithEvents _regioniAnno_2 As mrTextbox.mrTextbox
    Public WithEvents _regioniAnno_3 As mrTextbox.mrTextbox
    Public WithEvents _entiAnno_0 As mrTextbox.mrTextbox
    Public WithEvents _entiAnno_1 As mrTextbox.mrTextbox
    Public WithEvents _entiAnno_2 As mrTextbox.mrTextbox
#End Region 
End Class
End Namespace
