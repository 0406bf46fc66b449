Namespace Associations
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBarSelAzi_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBarSelAzi_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBarSelAzi As System.Windows.Forms.StatusStrip
    Public WithEvents chkGrandiNum As System.Windows.Forms.CheckBox
    Public WithEvents Article74TerCheckBox As System.Windows.Forms.CheckBox
    Public WithEvents chkRegAgricolo As System.Windows.Forms.CheckBox
    Public WithEvents chkIVADIFF As System.Windows.Forms.CheckBox
    Public WithEvents chkChiusura As System.Windows.Forms.CheckBox
    Public WithEvents chkApertura As System.Windows.Forms.CheckBox
    Public WithEvents lblProrata As System.Windows.Forms.Label
    Public WithEvents _Label8_13 As System.Windows.Forms.Label
    Public WithEvents DdtLabel As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents lblModFattFT As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents lblDbfVersione As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents lblTipologia As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents lblDataEsercizio As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents lblFatVendita As System.Windows.Forms.Label
    Public WithEvents lblUtilePerdita As System.Windows.Forms.Label
    Public WithEvents lblNote As System.Windows.Forms.Label
    Public WithEvents lblNumOp As System.Windows.Forms.Label
    Public WithEvents lblPeriodoIVA As System.Windows.Forms.Label
    Public WithEvents _Label8_0 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblOpzioneIVA As System.Windows.Forms.Label
    Public WithEvents lblDescrizione As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents LabelUIDPATH As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label8 As FormControls.ControlCollections.LabelCollection
End Class
End Namespace
