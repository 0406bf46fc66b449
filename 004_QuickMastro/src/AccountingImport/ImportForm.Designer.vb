Namespace AccountingImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents flexTmp As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdRicaricaFile As System.Windows.Forms.Button
    Public WithEvents cmdApplicaFiltro As System.Windows.Forms.Button
    Public WithEvents FlexInclusione As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexSource As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexEsclusione As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtDataFiltro1 As mrTextbox.mrTextbox
    Public WithEvents txtDataFiltro2 As mrTextbox.mrTextbox
    Public WithEvents txtCodDefault As mrTextbox.mrTextbox
    Public WithEvents txtCodDARE As System.Windows.Forms.TextBox
    Public WithEvents lblCodDare As System.Windows.Forms.Label
    Public WithEvents lblCodIVADefault As System.Windows.Forms.Label
    Public WithEvents lblDefault As System.Windows.Forms.Label
    Public WithEvents SectionLabel5 As System.Windows.Forms.Label
    Public WithEvents SectionLabel4 As System.Windows.Forms.Label
    Public WithEvents SectionLabel3 As System.Windows.Forms.Label
    Public WithEvents SectionLabel2 As System.Windows.Forms.Label
    Public WithEvents SectionLabel1 As System.Windows.Forms.Label
    Public WithEvents lblTitoloTemporale As System.Windows.Forms.Label
    Public WithEvents lblTitolo1 As System.Windows.Forms.Label
    Public WithEvents lblTitolo2 As System.Windows.Forms.Label
    Public WithEvents _lblTitolo_2 As System.Windows.Forms.Label
    Public WithEvents _lblTitolo_0 As System.Windows.Forms.Label
    Public WithEvents _lblTitolo_1 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage

    Public WithEvents cmdClear As System.Windows.Forms.Button
    Public WithEvents txtFiltroSplitPayment As System.Windows.Forms.TextBox
    Public WithEvents chkGiroContoRitenute As System.Windows.Forms.CheckBox
    Public WithEvents txtFiltroIVADIFF As System.Windows.Forms.TextBox
    Public WithEvents txtFiltroNC As System.Windows.Forms.TextBox
    Public WithEvents txtCEE As System.Windows.Forms.TextBox
    Public WithEvents txtEXTRACEE As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lbl_IVADIFF As System.Windows.Forms.Label
    Public WithEvents lblNotaCred As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents labelExtraCEE As System.Windows.Forms.Label
    Public WithEvents FrameCEE As System.Windows.Forms.GroupBox
    Public WithEvents cmdVerificaConti As System.Windows.Forms.Button
    Public WithEvents flexAbbinamento As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexCodIVA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents SecondaryLabel4 As System.Windows.Forms.Label
    Public WithEvents SecondaryLabel3 As System.Windows.Forms.Label
    Public WithEvents SecondaryLabel2 As System.Windows.Forms.Label
End Class
End Namespace
