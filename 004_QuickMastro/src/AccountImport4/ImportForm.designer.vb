Namespace AccountImport4
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents txtPercorsoConti As mrTextbox.mrTextbox
    Public WithEvents chkIgnoraVariazDenomiazione As CheckBox
    Public WithEvents chkAggiornaConti As CheckBox
    Public WithEvents chkNumerazioneOrdini As CheckBox
    Public WithEvents cmdImport As Button
    Public WithEvents cmdPercorsoConti As Button
    Public WithEvents cmdPercorsoOrdini As Button
    Public WithEvents cmdExit As Button
    Public WithEvents cmbRegistro As ComboBox
    Public WithEvents lblHelp2 As Label
    Public WithEvents lblHelp As Label
    Public WithEvents frameHelp As GroupBox
    Public WithEvents cmdPercorsoArticoli As Button
    Public WithEvents chkAggiornaArticoli As CheckBox
    Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexOrdini As UC_FLEXGRID.UC_DataGridView
    Public WithEvents flexArticoli As UC_FLEXGRID.UC_DataGridView
    Public WithEvents ImageArticoliOK As PictureBox
    Public WithEvents Label1 As Label
    Public WithEvents Label2 As Label
    Public WithEvents imageContiOK As PictureBox
    Public WithEvents ImageOrdiniOK As PictureBox
    Public WithEvents imageContiError As PictureBox
    Public WithEvents imageOrdiniError As PictureBox
    Public WithEvents Label3 As Label
    Public WithEvents ImageArticoliError As PictureBox
    Public WithEvents Label4 As Label
    Public WithEvents frmImporta As GroupBox
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents StatusBar1 As StatusStrip
End Class
End Namespace
