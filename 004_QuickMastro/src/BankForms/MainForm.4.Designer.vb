Namespace BankForms
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _entiRateazione_0 As mrTextbox.mrTextbox
    Public WithEvents _entiRateazione_1 As mrTextbox.mrTextbox
    Public WithEvents _entiRateazione_2 As mrTextbox.mrTextbox
    Public WithEvents _entiTributo_0 As mrTextbox.mrTextbox
    Public WithEvents _entiTributo_1 As mrTextbox.mrTextbox
    Public WithEvents _entiTributo_2 As mrTextbox.mrTextbox
    Public WithEvents _entiCodice_0 As mrTextbox.mrTextbox
    Public WithEvents _entiCodice_1 As mrTextbox.mrTextbox
    Public WithEvents _entiCodice_2 As mrTextbox.mrTextbox
    Public WithEvents _entiRavvedimento_0 As mrTextbox.mrTextbox
    Public WithEvents _entiImmVariati_0 As mrTextbox.mrTextbox
    Public WithEvents _entiAcconto_0 As mrTextbox.mrTextbox
    Public WithEvents _entiSaldo_0 As mrTextbox.mrTextbox
    Public WithEvents _entiNumImmobili_0 As mrTextbox.mrTextbox
    Public WithEvents _entiNumImmobili_1 As mrTextbox.mrTextbox
    Public WithEvents _entiNumImmobili_2 As mrTextbox.mrTextbox
    Public WithEvents _entiSaldo_1 As mrTextbox.mrTextbox
    Public WithEvents _entiSaldo_2 As mrTextbox.mrTextbox
    Public WithEvents _entiAcconto_1 As mrTextbox.mrTextbox
    Public WithEvents _entiAcconto_2 As mrTextbox.mrTextbox
    Public WithEvents _entiImmVariati_1 As mrTextbox.mrTextbox
    Public WithEvents _entiImmVariati_2 As mrTextbox.mrTextbox
    Public WithEvents _entiRavvedimento_1 As mrTextbox.mrTextbox
    Public WithEvents _entiRavvedimento_2 As mrTextbox.mrTextbox
    Public WithEvents txtDetrazioneICI As mrTextbox.mrTextbox
    Public WithEvents _entiDebito_3 As mrTextbox.mrTextbox
    Public WithEvents _entiCredito_3 As mrTextbox.mrTextbox
    Public WithEvents _entiAnno_3 As mrTextbox.mrTextbox
    Public WithEvents _entiRateazione_3 As mrTextbox.mrTextbox
    Public WithEvents _entiTributo_3 As mrTextbox.mrTextbox
    Public WithEvents _entiCodice_3 As mrTextbox.mrTextbox
    Public WithEvents _entiNumImmobili_3 As mrTextbox.mrTextbox
    Public WithEvents _entiSaldo_3 As mrTextbox.mrTextbox
    Public WithEvents _entiAcconto_3 As mrTextbox.mrTextbox
    Public WithEvents _entiImmVariati_3 As mrTextbox.mrTextbox
    Public WithEvents _entiRavvedimento_3 As mrTextbox.mrTextbox
    Public WithEvents Label91 As System.Windows.Forms.Label
    Public WithEvents Label82 As System.Windows.Forms.Label
    Public WithEvents Label81 As System.Windows.Forms.Label
    Public WithEvents Label80 As System.Windows.Forms.Label
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents Label76 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label36 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
End Class
End Namespace
