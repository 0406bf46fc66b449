Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtCodPortafoglio As mrTextbox.mrTextbox
    Public WithEvents txtCodBanca As mrTextbox.mrTextbox
    Public WithEvents btnHelp As System.Windows.Forms.Button
    Public WithEvents FlexEC As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdExit2 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmbTipoModello As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents gridModelloBase As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents btnDeleteMod As System.Windows.Forms.Button
    Public WithEvents btnSaveMod As System.Windows.Forms.Button
    Public WithEvents gridModAbbina As UC_FLEXGRID.UC_DataGridView
    Public WithEvents btnFileModXlsTmp As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents txtFiltro As mrTextbox.mrTextbox
    Public WithEvents chkCausale As System.Windows.Forms.CheckBox
    Public WithEvents chkDesk As System.Windows.Forms.CheckBox
    Public WithEvents chkAvere As System.Windows.Forms.CheckBox
    Public WithEvents chkDare As System.Windows.Forms.CheckBox
    Public WithEvents txtCodContoFiltro As mrTextbox.mrTextbox
    Public WithEvents txtDeskContoFiltro As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents btnFiltroConto As System.Windows.Forms.Button
    Public WithEvents BtnSalvaFiltro As System.Windows.Forms.Button
    Public WithEvents btnAzzeraFiltri As System.Windows.Forms.Button
    Public WithEvents btnUniversale As System.Windows.Forms.Button
    Public WithEvents Label11 As System.Windows.Forms.Label
End Class
End Namespace
