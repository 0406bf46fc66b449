Imports FormControls.ControlCollections
Imports System.Windows.Forms
Imports UC_FLEXGRID
Namespace App.Forms.FiscalRepresentative
Partial Class ContributorForm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents lblRagione As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrameAnagrafica As System.Windows.Forms.GroupBox
    Public WithEvents cmdFileEntratel As System.Windows.Forms.Button
    Public WithEvents _LabelInfoIntermediario_2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents chkAnnullaTuttoFile As System.Windows.Forms.CheckBox
    Public WithEvents cmdCreaXML_ANN As System.Windows.Forms.Button
    Public WithEvents txtIdFile As mrTextbox.mrTextbox
    Public WithEvents lblTipoContenutoXML As System.Windows.Forms.Label
    Public WithEvents lblCodFiscaleANN As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents FrameIdFile As System.Windows.Forms.GroupBox
    Public WithEvents flexANN As UC_FLEXGRID.UC_DataGridView
    Public WithEvents _SSTab1_TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents FrameBarra As System.Windows.Forms.GroupBox
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
    Public WithEvents LabelInfoIntermediario As FormControls.ControlCollections.LabelCollection
#End Region
End Class
End Namespace
