Namespace AccountingTools

    Partial Class BankDetailsForm
        Inherits System.Windows.Forms.Form

        Public WithEvents FarmersRegimeCheckBox3 As CheckBox
        Public WithEvents _txtProgAcqIVA_2 As mrTextbox.mrTextbox
        Public WithEvents _txtProgVenIVA_2 As mrTextbox.mrTextbox
        Public WithEvents _txtDataBlockFA_2 As mrTextbox.mrTextbox
        Public WithEvents _txtDataBlockFV_2 As mrTextbox.mrTextbox
        Public WithEvents _Label8_48 As Label
        Public WithEvents _Label8_50 As Label
        Public WithEvents _Label8_79 As Label
        Public WithEvents _Label8_83 As Label
        Public WithEvents Frame14 As Panel
        Public WithEvents _SSTabRegistri_TabPage2 As TabPage
        Public WithEvents OssRegimeCheckBox4 As CheckBox
        Public WithEvents FarmersRegimeCheckBox4 As CheckBox
        Public WithEvents _txtProgAcqIVA_3 As mrTextbox.mrTextbox
        Public WithEvents _txtProgVenIVA_3 As mrTextbox.mrTextbox
        Public WithEvents _txtDataBlockFA_3 As mrTextbox.mrTextbox
        Public WithEvents _txtDataBlockFV_3 As mrTextbox.mrTextbox
        Public WithEvents _Label8_49 As Label
        Public WithEvents _Label8_51 As Label
        Public WithEvents _Label8_80 As Label
        Public WithEvents _Label8_84 As Label
        Public WithEvents Frame15 As Panel
        Public WithEvents _SSTabRegistri_TabPage3 As TabPage
        Public WithEvents SSTabRegistri As TabControl
        Public WithEvents chkIVAdiCassa As CheckBox
        Public WithEvents chkPlafondMobile As CheckBox
        Public WithEvents chkPlafondFisso As CheckBox
        Public WithEvents txtdskAltreRitFA As TextBox
        Public WithEvents txtdskAltreRitFV As TextBox
        Public WithEvents CheckAnagraficaComune As CheckBox
        Public WithEvents chkScadenzario As CheckBox
        Public WithEvents _cmdCancel_1 As Button
        Public WithEvents _cmdOK_1 As Button
        Public WithEvents chkIVAEsigDiff As CheckBox
        Public WithEvents txtdskRitAccFA As TextBox
        Public WithEvents txtdskRitAccFV As TextBox
        Public WithEvents chkSoggARitAcc As CheckBox
        Public WithEvents chkVentilazione As CheckBox
        Public WithEvents chkSemplificata As CheckBox
        Public WithEvents comboPeriodoIVA As ComboBox
        Public WithEvents comboTipoAzd As ComboBox
        Public WithEvents txtIVADiff As mrTextbox.mrTextbox
        Public WithEvents txtProrata As mrTextbox.mrTextbox
        Public WithEvents txtAliqAccontoIVA As mrTextbox.mrTextbox
        Public WithEvents txtAliqIntIVA As mrTextbox.mrTextbox
        Public WithEvents txtAliqIndetra As mrTextbox.mrTextbox
        Public WithEvents txtCreditoIVAPrec As mrTextbox.mrTextbox
        Public WithEvents txtAliqRitAccFV As mrTextbox.mrTextbox
    End Class

End Namespace
