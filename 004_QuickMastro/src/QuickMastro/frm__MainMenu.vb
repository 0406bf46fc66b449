' Declares the fields of the main menu form's partial class: its buttons, panels, menu items and
' input controls, plus public and private state that other code can read and set. No logic runs in
' these declarations, so each object field stays Nothing until an instance is assigned to it.
' Because the controls are declared WithEvents, any Handles clause on them follows whichever
' instance the field currently holds.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm__MainMenu
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly. Reassigning
    ''' a WithEvents field moves its Handles-bound handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents btnUtiltàConta As CButtonLib.CButton
    Friend WithEvents btnPdCAnagrafiche As CButtonLib.CButton
    Friend WithEvents btnSistemaInterscambio As CButtonLib.CButton
    Friend WithEvents btnBilanci As CButtonLib.CButton
    Friend WithEvents bnRegistriIVA As CButtonLib.CButton
    Friend WithEvents btnRegistrazioni As CButtonLib.CButton
    Friend WithEvents btnHome As CButtonLib.CButton
    Friend WithEvents _TableLayoutPanel_LEFT As TableLayoutPanel
    Friend WithEvents _PanelDownLeft As Panel
    Friend WithEvents cmbColoreSfondo As ComboBox
    Friend WithEvents _TableLayoutPanel_TOP_RIGHT As TableLayoutPanel
    Friend WithEvents PanelTopRight As Panel
    Friend WithEvents lblTitleTopLeft As Label
    Friend WithEvents GroupBoxEmail As GroupBox
    Friend WithEvents LabelEmail As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    ''' <summary>
    ''' Menu items are plain fields. Their order and nesting in a menu come from whatever code adds
    ''' them to a menu strip, not from the order they are declared here.
    ''' </summary>
    Friend WithEvents FineEsercizioToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents TSM_SEPARA1 As ToolStripMenuItem
    Friend WithEvents TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI As ToolStripMenuItem
    Friend WithEvents TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI As ToolStripMenuItem
    Friend WithEvents TSM_SEPARA2 As ToolStripMenuItem
    Friend WithEvents ListaAziendeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RipresaCespitiDaVersioniPrecedentiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Menu_NuovoEsercizio As ToolStripMenuItem
    Friend WithEvents AttivazioneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DisattivazioneSoftwareToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BackupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RipristinoArchiviToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SeparaSistemaToolStripMenu As ToolStripMenuItem
    Friend WithEvents AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripMenuItem
    Friend WithEvents CButtonSepara3 As CButtonLib.CButton
    Friend WithEvents CButtonSepara1 As CButtonLib.CButton
    Friend WithEvents chkDim1024x768 As CheckBox
    Friend WithEvents TopToolStripPanel As ToolStripPanel
    Friend WithEvents RightToolStripPanel As ToolStripPanel
    Friend WithEvents ContentPanel As ToolStripContentPanel
    Friend WithEvents GestioneCodiciIVAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmdAggiornamenti As Button
    Friend WithEvents AcquistoLicenzaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnRinnovo As Button
    Friend WithEvents UscitaToolStripMenuItem1 As ToolStripMenuItem
    ''' <summary>
    ''' Both the text box and the button are WithEvents, so each can carry its own handlers.
    ''' </summary>
    Friend WithEvents txtRicerca As mrTextbox.mrTextbox
    Friend WithEvents btnRicerca As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents btnRicercheMovScade As CButtonLib.CButton
    Friend WithEvents LabelTrovaFunzione As Label
    Friend WithEvents chkMenuCompleto As CheckBox
    Friend WithEvents lblVersioneLeft As Label
    Friend WithEvents ToolStripMenuItem8 As ToolStripMenuItem
    Friend WithEvents ConversioneToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Any code holding the form can replace these public fields. Nothing here checks whether the
    ''' stored form or screen is still valid.
    ''' </summary>
    Public pubActiveForm As Form
    Public pubMainScreen As Screen
    ''' <summary>
    ''' The four arrays are declared without a size. Each is Nothing until assigned, so indexing one
    ''' earlier throws a NullReferenceException.
    ''' </summary>
    Public pubArrColoriSfondo() As String
    Public pubArrColoriSfondoBTN() As String
    Public pubArrColoriSfondoBTN_MENU() As String
    Public pubArrColoriSfondoForm() As String
    ''' <summary>
    ''' An Integer field starts at 0 until it is assigned, so code that reads it before then sees a
    ''' limit of zero.
    ''' </summary>
    Public pubLimiteVideoWidth As Integer

    ''' <summary>
    ''' Each Boolean field starts as False, so these flags begin cleared.
    ''' </summary>
    Private _isInitialized As Boolean
    Private _isBusy As Boolean
    Public pubStartSelAzienda As Boolean

    ''' <summary>
    ''' The string starts as Nothing rather than an empty string. The Stopwatch field holds no
    ''' instance until one is created and assigned to it.
    ''' </summary>
    Private _barcodeBuffer As String
    Private _elapsedTimer As Stopwatch
    Private _isBusy2 As Boolean

End Class
End Namespace
