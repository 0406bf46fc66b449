Namespace App.Forms.FiscalRepresentative
Partial Class ContributorForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If _components IsNot Nothing Then _components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub


    Public WithEvents lblScartati As Label
    Public WithEvents lblNonSelezionati As Label
    Public WithEvents lblSelezionati As Label
    Public WithEvents FrameRiepilogoRicerca As GroupBox
    Public WithEvents cmdDeselAll As Button
    Public WithEvents cmdSelAll As Button
    Public WithEvents cmbMese As ComboBox
    Public WithEvents cmdTrim4 As Button
    Public WithEvents cmdTrim3 As Button
    Public WithEvents cmdTrim2 As Button
    Public WithEvents cmdTrim1 As Button
    Public WithEvents chkFTOrdinarie As CheckBox
    Public WithEvents chkNoCAPErr As CheckBox
    Public WithEvents NoTaxCodeWithVatCheckBox As CheckBox
    Public WithEvents chkProvErr As CheckBox
    Public WithEvents DteCheckBox As CheckBox
    Public WithEvents cmdSecSemetre As Button
    Public WithEvents cmdPrimoSem As Button
    Public WithEvents chkDatoAssente As CheckBox
    Public WithEvents cmdAnnullamento As Button
    Public WithEvents chkSoggResidentiIT As CheckBox
    Public WithEvents OptionDTR As RadioButton
    Public WithEvents OptionDTE As RadioButton
    Public WithEvents chkEmptyCodFiscale As CheckBox
    Public WithEvents chkPIVANoValid As CheckBox
    Public WithEvents chkSelNote As CheckBox
    Public WithEvents CheckFAI As CheckBox
    Public WithEvents CheckFAE As CheckBox
    Public WithEvents cmdElabora As Button
    Public WithEvents CheckFARC As CheckBox
    Public WithEvents mskData2 As mrTextbox.mrTextbox
    Public WithEvents mskData1 As mrTextbox.mrTextbox
    Public WithEvents lblTesto2 As Label
    Public WithEvents lblTesto As Label
    Public WithEvents ImageButton As PictureBox
    Public WithEvents FrameLoad As GroupBox
    Public WithEvents ExportXlsButton As Button
    Public WithEvents btnStampa As Button
    Public WithEvents cmdAliqIVA As Button
    Public WithEvents btnUscita As Button
    Public WithEvents FrameBottoni As GroupBox
    Public WithEvents FlexSource As UC_FLEXGRID.UC_DataGridView
    Public WithEvents LabelELABORA As Label

End Class
End Namespace
