Namespace AccountingImport
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents lbl_1b As System.Windows.Forms.Label
    Public WithEvents lblDescrive3 As System.Windows.Forms.Label
    Public WithEvents lblDescriveCodIVA As System.Windows.Forms.Label
    Public WithEvents FrameAbbinamento As System.Windows.Forms.Panel
    Public WithEvents _SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab As System.Windows.Forms.TabControl
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexTuttaLaPrimaNota As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexPrimaNota As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents FrameImporta As System.Windows.Forms.GroupBox
    Public WithEvents chkNoPrevious As System.Windows.Forms.CheckBox
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents optPDC As System.Windows.Forms.RadioButton
    Public WithEvents cmdFile As System.Windows.Forms.Button
    Public WithEvents optPrimaNota As System.Windows.Forms.RadioButton
    Public WithEvents optFV As System.Windows.Forms.RadioButton
    Public WithEvents optFA As System.Windows.Forms.RadioButton
    Public WithEvents txtSeparatoreDeci As mrTextbox.mrTextbox
    Public WithEvents _lblSepara_0 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents FrameHeader As System.Windows.Forms.GroupBox
End Class
End Namespace
