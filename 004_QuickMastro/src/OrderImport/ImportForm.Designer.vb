Namespace OrderImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtCodCostoArticoli As mrTextbox.mrTextbox
    Public WithEvents txtDeskCodCostoArticoli As mrTextbox.mrTextbox
    Public WithEvents txtCodRicavoDefault As mrTextbox.mrTextbox
    Public WithEvents _Label8_4 As System.Windows.Forms.Label
    Public WithEvents lblDefault As System.Windows.Forms.Label
    Public WithEvents lblCodIVADefault As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents OptMAGENTO As System.Windows.Forms.RadioButton
    Public WithEvents OptPRESTASHOP As System.Windows.Forms.RadioButton
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents cmdRegistra As System.Windows.Forms.Button
    Public WithEvents OptDeskSintetica As System.Windows.Forms.RadioButton
    Public WithEvents OptDeskCompleta As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtURLZIP As mrTextbox.mrTextbox
    Public WithEvents ZipPasswordBox As mrTextbox.mrTextbox
    Public WithEvents PhpUrlBox As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents flexClienti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame5 As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Frame4 As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents flexProdotti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents cmdExecutePhp As System.Windows.Forms.Button
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents cmdConfigurazione As System.Windows.Forms.Button
    Public WithEvents chkImportaClienti As System.Windows.Forms.CheckBox
    Public WithEvents chkImportaProdotti As System.Windows.Forms.CheckBox
    Public WithEvents chkNoCodFisc As System.Windows.Forms.CheckBox
    Public WithEvents cmdImporta As System.Windows.Forms.Button
    Public WithEvents txtDataFiltro1 As mrTextbox.mrTextbox
    Public WithEvents txtDataFiltro2 As mrTextbox.mrTextbox
    Public WithEvents lblTitolo2 As System.Windows.Forms.Label
    Public WithEvents lblTitolo1 As System.Windows.Forms.Label
    Public WithEvents lblTitoloTemporale As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents cmdDownload As System.Windows.Forms.Button
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
End Class
End Namespace
