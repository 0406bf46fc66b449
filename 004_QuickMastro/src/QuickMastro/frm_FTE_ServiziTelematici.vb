' Declares the controls and the working state of a Windows Forms form: panels, a tab control with
' its pages, a tree view, two grids of type UC_FLEXGRID.UC_DataGridView, login and password text
' boxes, filter inputs, action buttons, a progress bar and a WebView2 control, followed by plain
' fields for flags, counters, paths and session strings. Every control field is declared
' WithEvents, so any method marked with a Handles clause on one of them is attached to whatever
' object that field holds at the time. The state fields carry no initializers, so each starts at
' its type's default until code assigns it.
Imports System.ComponentModel
Imports System.IO.Compression
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_FTE_ServiziTelematici
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container to which non-visual components can be added through IContainer.Add; it stays
    ''' Nothing until assigned, so any code that disposes it must check for Nothing first.
    ''' </summary>
    Private Components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly, not only from this
    ''' form; WithEvents means that assigning a new object to one of these fields detaches its
    ''' Handles-bound handlers from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents PanelMain As Panel
    Friend WithEvents PanelBigLeft As Panel
    Friend WithEvents TreeViewSupplies As TreeView
    Friend WithEvents PanelBigRight As Panel
    Friend WithEvents PanelGrid As Panel
    Friend WithEvents GridList As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents PanelTabControl As Panel
    Friend WithEvents panelBottoni As Panel
    Friend WithEvents BtnUpdate As Button
    Friend WithEvents CmdExit As Button
    Friend WithEvents TabPageMain As TabPage
    Friend WithEvents TabPageFilter As TabPage
    Friend WithEvents TabPageResult As TabPage
    Friend WithEvents PanelTop As Panel
    Friend WithEvents LabelTop As Label
    Friend WithEvents PanelProgressBar As Panel
    Friend WithEvents LabelProgressBottom As Label
    Friend WithEvents LabelProgressTop As Label
    Friend WithEvents ProgressBarMain As ProgressBar
    Friend WithEvents BtnGenerateSupply As Button
    Friend WithEvents BtnSendSupply As Button
    Friend WithEvents MainTabControl As TabControl
    Friend WithEvents PanelBand As Panel
    Friend WithEvents LabelBarUsed As Label
    Friend WithEvents LabelBarFree As Label
    Friend WithEvents LabelFirst As Label
    Friend WithEvents LabelBarWarning As Label
    Friend WithEvents LabelMbRemaining As Label
    Friend WithEvents LabelMbAvailable As Label
    Friend WithEvents LabelMbUsed As Label
    Friend WithEvents LabelField20 As Label
    Friend WithEvents LabelLastAccess As Label
    Friend WithEvents PanelOne As Panel
    Friend WithEvents LabelField9 As Label
    Friend WithEvents LabelField8 As Label
    ''' <summary>
    ''' Despite their DateTimePicker names, both fields are declared as mrTextbox.mrTextbox, not as
    ''' System.Windows.Forms.DateTimePicker, so code reading or setting them must use that type's
    ''' members.
    ''' </summary>
    Friend WithEvents DateTimePickerEnd As mrTextbox.mrTextbox
    Friend WithEvents DateTimePickerStart As mrTextbox.mrTextbox
    Friend WithEvents chkScaricaTutto As CheckBox
    Friend WithEvents LabelField2 As Label
    Friend WithEvents TxtUnlockCode As TextBox
    Friend WithEvents PanelLogin As Panel
    Friend WithEvents BtnResetPassword As Button
    Friend WithEvents LabelField3 As Label
    Friend WithEvents TxtLogin As TextBox
    Friend WithEvents LabelField19 As Label
    Friend WithEvents TxtEmail As TextBox
    Friend WithEvents PanelTwo As Panel
    Friend WithEvents BtnChangePassword As Button
    Friend WithEvents LabelField5 As Label
    Friend WithEvents TxtNewPassword2 As TextBox
    Friend WithEvents LabelField4 As Label
    Friend WithEvents TxtNewPassword1 As TextBox
    Friend WithEvents LabelBarWhite As Label
    Friend WithEvents PanelFour As Panel
    Friend WithEvents BtnApplyFilter As Button
    Friend WithEvents LabelField6 As Label
    Friend WithEvents TxtFilterIdSdi As TextBox
    Friend WithEvents ChkHideSent As CheckBox
    Friend WithEvents ChkHideStuck As CheckBox
    Friend WithEvents dgwListaFilesEsiti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents ImageListBullet As ImageList
    ''' <summary>
    ''' Like DateTimePickerStart and DateTimePickerEnd, the two filter date fields are
    ''' mrTextbox.mrTextbox instances rather than date picker controls.
    ''' </summary>
    Friend WithEvents DtpFilterEnd As mrTextbox.mrTextbox
    Friend WithEvents LabelField7 As Label
    Friend WithEvents DtpFilterStart As mrTextbox.mrTextbox
    Friend WithEvents LabelField10 As Label
    Friend WithEvents btnDeleteSel As Button
    Friend WithEvents ChkTestMode As CheckBox
    Friend WithEvents PanelRecipientCode As Panel
    Friend WithEvents LabelField12 As Label
    Friend WithEvents LabelField11 As Label
    Friend WithEvents LabelRecipientCode As Label
    Friend WithEvents PictureClip As PictureBox
    Friend WithEvents ChkShowPassword As CheckBox
    Friend WithEvents TabPageLegenda As TabPage
    Friend WithEvents PanelThree As Panel
    Friend WithEvents LabelField13 As Label
    Friend WithEvents PanelFive As Panel
    Friend WithEvents LabelField18 As Label
    Friend WithEvents LabelField17 As Label
    Friend WithEvents LabelField16 As Label
    Friend WithEvents LabelField15 As Label
    Friend WithEvents LabelField14 As Label
    Friend WithEvents ChkHideNmcResult As CheckBox
    Friend WithEvents ChkHideRcResult As CheckBox
    Friend WithEvents ChkHideNsResult As CheckBox
    Friend WithEvents BtnExtraCheck As Button
    Friend WithEvents ChkReg4 As CheckBox
    Friend WithEvents ChkReg3 As CheckBox
    Friend WithEvents ChkReg2 As CheckBox
    Friend WithEvents ChkReg1 As CheckBox
    Friend WithEvents cmdExportXML As Button
    Friend WithEvents BtnRestoreArchives As Button
    Friend WithEvents CmdPrint As Button
    Friend WithEvents CmdRegenerateZip As Button
    Friend WithEvents ChkHideZipResult As CheckBox
    Friend WithEvents BtnPdf As Button
    Friend WithEvents LabelFilterAssignee As Label
    Friend WithEvents TxtFilterAssignee As TextBox
    Friend WithEvents LabelField21 As Label
    ''' <summary>
    ''' The amount range filter also uses mrTextbox.mrTextbox, so its values are read through that
    ''' type and not through a numeric control.
    ''' </summary>
    Friend WithEvents TxtFilterAmount2 As mrTextbox.mrTextbox
    Friend WithEvents TxtFilterAmount1 As mrTextbox.mrTextbox
    Friend WithEvents LabelInterval As Label
    Friend WithEvents LabelTotalInvoices As Label
    Friend WithEvents ChkNotD01 As CheckBox
    Friend WithEvents BtnResetSpeedFiles As Button
    Friend WithEvents BtnDownloadResultsNextYear As Button
    Friend WithEvents LabelField22 As Label
    Friend WithEvents TabPageFunctions As TabPage
    Friend WithEvents LabelField23 As Label
    Friend WithEvents PanelGenerateSend As Panel
    Friend WithEvents LabelHint3 As Label
    Friend WithEvents LabelHint2 As Label
    Friend WithEvents LabelHint1 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents BtnImportResults As Button
    Friend WithEvents LabelTotalStamps As Label
    Friend WithEvents CmdXls As Button
    ''' <summary>
    ''' The CoreWebView2 property of a WebView2 control is Nothing until initialization has
    ''' finished, either through EnsureCoreWebView2Async or after Source is set, so navigation and
    ''' script calls must wait for that.
    ''' </summary>
    Friend WithEvents WebViewMain As Microsoft.Web.WebView2.WinForms.WebView2

    ''' <summary>
    ''' These four fields are Public, so any code holding a reference to the form can set
    ''' pubIsFromMenu, pubPerini, pubPerend and pubKeepAlive; without initializers they start as
    ''' False and Nothing.
    ''' </summary>
    Public pubIsFromMenu As Boolean
    Private IsBusy As Boolean
    Public pubPerini As String
    Public pubPerend As String
    Public pubKeepAlive As Boolean
    ''' <summary>
    ''' The Integer counters start at zero in each new form instance; nothing in these declarations
    ''' resets them, so code that reuses the same instance must clear them itself.
    ''' </summary>
    Private RetryCount As Integer
    Private PageIndex As Integer
    Private RowCount As Integer
    Private ProgressValue As Integer
    Private MaxProgress As Integer
    Private ErrorCount As Integer
    Private WarningCount As Integer
    Private ArchivePath As String
    ''' <summary>
    ''' Despite its name, this field is typed as GridResultsDialog.ResultsForm, and it is Nothing
    ''' until assigned.
    ''' </summary>
    Private ServiceClient As GridResultsDialog.ResultsForm
    ''' <summary>
    ''' SelectedFiles is Nothing rather than an empty array until it is assigned, so reading its
    ''' Length before then throws.
    ''' </summary>
    Private SelectedFiles As String()
    Private IsSending As Boolean
    Private ProviderCode As String
    Private SessionToken As String
    Private ServerUrl As String
    Private LocalFolder As String
    Private LastError As String
    ''' <summary>
    ''' Stored as Long, so 64-bit values fit without overflow; both fields start at zero.
    ''' </summary>
    Private LastAccessTicks As Long
    Private LastSyncTicks As Long
    Private IsConnected As Boolean
    Private ExportFolder As String
    Private ProfileName As String
    Private CurrentPassword As String
    Private ConfigPath As String
    ''' <summary>
    ''' The element type is nested in this form class; the field starts as Nothing, so a New List
    ''' must be assigned before any Add call or loop over it.
    ''' </summary>
    Private IndexTables As List(Of frm_FTE_ServiziTelematici.strcIndiceTable)
    ''' <summary>
    ''' Both flags start as False in each new instance.
    ''' </summary>
    Private IsLoaded As Boolean
    Private IsDirty As Boolean

End Class
End Namespace
