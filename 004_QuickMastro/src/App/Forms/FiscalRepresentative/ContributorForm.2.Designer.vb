Namespace App.Forms.FiscalRepresentative
Partial Class ContributorForm
    Inherits System.Windows.Forms.Form

    Public WithEvents FrameTabella1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents FlexVariazioni As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FrameTabella2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents FlexPassive As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents FramePassive As System.Windows.Forms.Panel
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents Flex_NV_Passive As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents FlexScarti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblElaborazioneScartati As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents cmdImportDocInElencoFT As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents flexDati As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexProv As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexGridRiepilogo As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents cmdAprePath As System.Windows.Forms.Button
    Public WithEvents chkNoSezDetraibile As System.Windows.Forms.CheckBox
    Public Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Public WithEvents chkIncludeSezioneDichiarante As System.Windows.Forms.CheckBox
    Public WithEvents txtCognomeSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtNomeSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtRagioneSocialeSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtCodFiscaleSoggCom As mrTextbox.mrTextbox
    Public WithEvents txtCodCaricaSoggCom As mrTextbox.mrTextbox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents txtRappFisc_Cognome As mrTextbox.mrTextbox
    Public WithEvents txtRappFisc_Nome As mrTextbox.mrTextbox
End Class
End Namespace
