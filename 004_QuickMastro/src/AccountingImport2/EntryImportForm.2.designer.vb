Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdDelete As Button
    Public WithEvents cmdAdd As Button
    Public WithEvents cmdImport As Button
    Public WithEvents txtDeskPortafoglio As TextBox
    Public WithEvents txtDeskBanca As TextBox
    Public WithEvents txtDataFiltro1 As mrTextbox.mrTextbox
    Public WithEvents txtDataFiltro2 As mrTextbox.mrTextbox
    Public WithEvents flexCausali As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label4 As Label
    Public WithEvents _Label2_27 As Label
    Public WithEvents lblTitolo2 As Label
    Public WithEvents lblTitolo1 As Label
    Public WithEvents lblDefault As Label
    Public WithEvents FrameFiltro As GroupBox
    Public WithEvents cmbTipoFile As ComboBox
    Public WithEvents FrameTipoFile As GroupBox
    Public WithEvents cmdPercorsoConti As Button
    Public WithEvents txtPercorsoEC As mrTextbox.mrTextbox
    Public WithEvents imageContiOK As PictureBox
    Public WithEvents imageContiError As PictureBox
    Public WithEvents FrameFile As GroupBox
    Public WithEvents FrameTab1 As GroupBox
    Public WithEvents _SSTab1_TabPage0 As TabPage
    Public WithEvents OptionDiverseDa As RadioButton
    Public WithEvents OptionEscludi As RadioButton
    Public WithEvents cmdApplica As Button
    Public WithEvents txtEsclude1 As mrTextbox.mrTextbox
    Public WithEvents FrameSel As GroupBox
    Public WithEvents chkSelDesel As CheckBox
    Public WithEvents cmdApplicaContoPort As Button
    Public WithEvents cmdContabilizza As Button
    Public WithEvents chkDettaglio As CheckBox
    Public WithEvents Label3 As Label
    Public WithEvents Label1 As Label
    Public WithEvents lblTOTALE As Label
    Public WithEvents lblTotaleCREDITO As Label
    Public WithEvents lblTotaleDEBITO As Label
    Public WithEvents FrameGrigliaDati As GroupBox
    Public WithEvents _SSTab1_TabPage1 As TabPage
    Public WithEvents CmdDeleteRegistrazioni As Button
    Public WithEvents txtDeleteINI As mrTextbox.mrTextbox
    Public WithEvents txtDeleteEND As mrTextbox.mrTextbox
    Public WithEvents Label6 As Label
End Class
End Namespace
