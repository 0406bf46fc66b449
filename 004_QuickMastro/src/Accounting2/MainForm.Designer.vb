Namespace Accounting2
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public WithEvents labelAzienda As Label
    Public WithEvents lblANNOCONTABILE As Label
    Public WithEvents lblAnno As Label
    Public WithEvents FrameDatiAzienda As GroupBox
    Public WithEvents ImageLogo As PictureBox
    Public WithEvents FrameTitoloModulo As GroupBox
    Public WithEvents cmdExit As Button
    Public WithEvents Frame3 As GroupBox
    Public WithEvents lblPeriodoAttivo As Label
    Public WithEvents lblVersioneDBF As Label
    Public WithEvents lblVersionePRG As Label
    Public WithEvents labelSITO As Label
    Public WithEvents lblLicenza As Label
    Public WithEvents lblCopyright As Label
    Public WithEvents FrameLicenza As GroupBox
    Public WithEvents cmdData As Button
    Public WithEvents cmdBackup As Button
    Public WithEvents Frame2 As GroupBox
    Public WithEvents Panel1 As ToolStripStatusLabel
    Public WithEvents StatusBarMain As StatusStrip
End Class
End Namespace
