Namespace AgentSales
Friend Partial Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents chkAnalitico As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents txtFiltroAgente As mrTextbox.mrTextbox
    Public WithEvents txtTestoRicerca As mrTextbox.mrTextbox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents FrameFiltro As System.Windows.Forms.GroupBox
    Public WithEvents FlexAgenti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents frameAgenti As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmdDisabbinaAgente As System.Windows.Forms.Button
    Public WithEvents chkSoloNonAbbinati As System.Windows.Forms.CheckBox
    Public WithEvents cmdDeselez As System.Windows.Forms.Button
    Public WithEvents cmdAbbinaAgente As System.Windows.Forms.Button
    Public WithEvents cmdFiltroClienti As System.Windows.Forms.Button
    Public WithEvents txtFiltroConto As mrTextbox.mrTextbox
    Public WithEvents txtPROV As mrTextbox.mrTextbox
    Public WithEvents txtCAP As mrTextbox.mrTextbox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents FrameSelez As System.Windows.Forms.GroupBox
    Public WithEvents ComboAgenti As System.Windows.Forms.ComboBox
    Public WithEvents flexClienti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameClienti As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents workGrid As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdXLS_Vendite As System.Windows.Forms.Button
    Public WithEvents cmdStampaVendite As System.Windows.Forms.Button
    Public WithEvents cmdAbbinaFT2 As System.Windows.Forms.Button
    Public WithEvents cmdAbbinaFT1 As System.Windows.Forms.Button
    Public WithEvents ComboMeseScad As System.Windows.Forms.ComboBox
End Class
End Namespace
