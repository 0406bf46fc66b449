Namespace PriceListMaintenance
    Partial Friend Class PriceListForm
        Inherits System.Windows.Forms.Form
    #Region "Windows Form Designer generated code "
        Public WithEvents cmdStampa As System.Windows.Forms.Button
        Public WithEvents cmdExit As System.Windows.Forms.Button
        Public WithEvents Frame1 As System.Windows.Forms.GroupBox
        Public WithEvents chkCustomPrice As System.Windows.Forms.CheckBox
        Public WithEvents chkRigaSingola As System.Windows.Forms.CheckBox
        Public WithEvents chkImporto As System.Windows.Forms.CheckBox
        Public WithEvents chkListino9 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino8 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino7 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino6 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino5 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino4 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino3 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino2 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino1 As System.Windows.Forms.CheckBox
        Public WithEvents chkListino0 As System.Windows.Forms.CheckBox
        Public WithEvents OptListini As System.Windows.Forms.RadioButton
        Public WithEvents cmbGruppiArti As System.Windows.Forms.ComboBox
        Public WithEvents cmbGruppo As System.Windows.Forms.ComboBox
        Public WithEvents OptClientiPrezzi As System.Windows.Forms.RadioButton
        Public WithEvents cmdSel As System.Windows.Forms.Button
        Public WithEvents OptGruppoClienti As System.Windows.Forms.RadioButton
        Public WithEvents OptCliente_ As System.Windows.Forms.RadioButton
        Public WithEvents mskDeskConto As mrTextbox.mrTextbox
        Public WithEvents txtCliente As mrTextbox.mrTextbox
    	Public WithEvents Label2 As System.Windows.Forms.Label
        Public WithEvents frameTop As System.Windows.Forms.GroupBox
    	Public WithEvents Label1 As System.Windows.Forms.Label
        Public WithEvents Frame As System.Windows.Forms.GroupBox
        Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
        Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
        Public WithEvents StatusBar1 As StatusStrip

        Public WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
        Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
        Public WithEvents FlexImport As UC_FLEXGRID.UC_DataGridView
    	Public WithEvents labelfondo As System.Windows.Forms.Label
        Public WithEvents labeltop As System.Windows.Forms.Label
    #End Region 
    End Class
End Namespace
