Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm__MainMenu
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control moves any Handles-clause
    ''' handlers to the new instance, while handlers attached with AddHandler stay on the old one.
    ''' </summary>
    Friend WithEvents _miniStatusStrip As StatusStrip
    Friend WithEvents _miniStatusLabel As ToolStripStatusLabel
    Friend WithEvents _statusStrip As StatusStrip
    Friend WithEvents _topMenuStrip As MenuStrip
    Friend WithEvents _startFiscalYearMenuItem As ToolStripMenuItem
    Friend WithEvents _balancesMenuItem As ToolStripMenuItem
    Friend WithEvents _chartOfAccountsMenuItem As ToolStripMenuItem
    Friend WithEvents _secondaryStatusStrip As StatusStrip
    Friend WithEvents _statusLabel As ToolStripStatusLabel
    Friend WithEvents _changeDateMenuItem As ToolStripMenuItem
    Friend WithEvents _createPreviousYearMenuItem As ToolStripMenuItem
    Friend WithEvents _openingAccountingMenuItem As ToolStripMenuItem
    Friend WithEvents _secondaryMenuItem As ToolStripMenuItem
    Friend WithEvents _cancelOpeningEntriesMenuItem As ToolStripMenuItem
    Friend WithEvents _insertMenuItem As ToolStripMenuItem
    Friend WithEvents _insertOpeningBalancesMenuItem As ToolStripMenuItem
    Friend WithEvents _insertPriorYearProfessionalUnpaidInvoicesMenuItem As ToolStripMenuItem
    Friend WithEvents _organizeArchiveIndexesMenuItem As ToolStripMenuItem
    Friend WithEvents _createCompanyMenuItem As ToolStripMenuItem
    Friend WithEvents _replaceVatCodesMenuItem As ToolStripMenuItem
    Friend WithEvents _resetAccountingArchivesMenuItem As ToolStripMenuItem
    Friend WithEvents _resetCustomerSupplierAccountsMenuItem As ToolStripMenuItem
    Friend WithEvents _cashControlMenuItem As ToolStripMenuItem
    Friend WithEvents _extraMenuItem3 As ToolStripMenuItem
    Friend WithEvents _extraMenuItem4 As ToolStripMenuItem
    Friend WithEvents _extraMenuItem5 As ToolStripMenuItem
    Friend WithEvents _deleteCompanyMenuItem As ToolStripMenuItem
    Friend WithEvents _topTableLayout As TableLayoutPanel
    Friend WithEvents _homeMenuButton As CButtonLib.CButton
    Friend WithEvents _leftButtonsTableLayout As TableLayoutPanel
    Friend WithEvents _thirdPartyBalancesButton As CButtonLib.CButton
    Friend WithEvents _etsButton As CButtonLib.CButton
    Friend WithEvents _separatorButton2 As CButtonLib.CButton
    Friend WithEvents _suppliersButton As CButtonLib.CButton
    Friend WithEvents _utilitiesButton As CButtonLib.CButton
    Friend WithEvents _warehouseSuppliersButton As CButtonLib.CButton
    Friend WithEvents _salesDocumentsButton As CButtonLib.CButton
    Friend WithEvents _previewOrdersButton As CButtonLib.CButton
    Friend WithEvents _accountingUtilitiesButton As CButtonLib.CButton
    Friend WithEvents _registryButton As CButtonLib.CButton
    Friend WithEvents _exchangeSystemButton As CButtonLib.CButton
    Friend WithEvents _balancesButton As CButtonLib.CButton
    Friend WithEvents _vatRegistersButton As CButtonLib.CButton
    Friend WithEvents _entriesButton As CButtonLib.CButton
    Friend WithEvents _homeButton As CButtonLib.CButton
    Friend WithEvents _leftTableLayout As TableLayoutPanel
    Friend WithEvents _bottomLeftPanel As Panel
    Friend WithEvents _backgroundColorComboBox As ComboBox
    Friend WithEvents _topRightTableLayout As TableLayoutPanel
    Friend WithEvents _topRightPanel As Panel
    Friend WithEvents _titleLabel As Label
    Friend WithEvents _emailGroupBox As GroupBox
    Friend WithEvents _emailLabel As Label
    Friend WithEvents _detailLabel As Label
    Friend WithEvents _captionLabel As Label
    Friend WithEvents _closeFiscalYearMenuItem As ToolStripMenuItem
    Friend WithEvents _separatorMenuItem1 As ToolStripMenuItem
    Friend WithEvents _removeAccrualsEntriesMenuItem As ToolStripMenuItem
    Friend WithEvents _removeDeferralsEntriesMenuItem As ToolStripMenuItem
    Friend WithEvents _separatorMenuItem2 As ToolStripMenuItem
    Friend WithEvents _companyListMenuItem As ToolStripMenuItem
    Friend WithEvents _restoreAssetsFromPriorVersionsMenuItem As ToolStripMenuItem
    Friend WithEvents _newFiscalYearMenuItem As ToolStripMenuItem
    Friend WithEvents _activationMenuItem As ToolStripMenuItem
    Friend WithEvents _deactivateSoftwareMenuItem As ToolStripMenuItem
    Friend WithEvents _backupMenuItem As ToolStripMenuItem
    Friend WithEvents _restoreArchivesMenuItem As ToolStripMenuItem
    Friend WithEvents _systemSeparatorMenuItem As ToolStripMenuItem
    Friend WithEvents _cancelClosingEntriesMenuItem As ToolStripMenuItem
    Friend WithEvents _closingEntriesMenuItem As ToolStripMenuItem
    Friend WithEvents _extraMenuItem6 As ToolStripMenuItem
    Friend WithEvents _extraMenuItem7 As ToolStripMenuItem
    Friend WithEvents _separatorButton3 As CButtonLib.CButton
    Friend WithEvents _separatorButton1 As CButtonLib.CButton
    Friend WithEvents _resolution1024x768CheckBox As CheckBox
    Friend WithEvents _topToolStripPanel As ToolStripPanel
    Friend WithEvents _rightToolStripPanel As ToolStripPanel
    Friend WithEvents _contentToolStripPanel As ToolStripContentPanel
    Friend WithEvents _vatCodesMenuItem As ToolStripMenuItem
    Friend WithEvents _updatesButton As Button
    Friend WithEvents _purchaseLicenseMenuItem As ToolStripMenuItem
    Friend WithEvents _renewButton As Button
    Friend WithEvents _exitMenuItem As ToolStripMenuItem
    Friend WithEvents _searchTextBox As mrTextbox.mrTextbox
    Friend WithEvents _searchButton As Button
    Friend WithEvents _helpButton As Button
    Friend WithEvents _expiredMovementsSearchButton As CButtonLib.CButton
    Friend WithEvents _findFunctionLabel As Label
    Friend WithEvents _fullMenuCheckBox As CheckBox
    Friend WithEvents _versionLabel As Label
    Friend WithEvents _extraMenuItem8 As ToolStripMenuItem
    Friend WithEvents _conversionMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' These Public fields can be read and written by any code holding a reference to this form, so
    ''' their values can change outside this class.
    ''' </summary>
    Public pubActiveForm As Form
    Public pubMainScreen As Screen
    ''' <summary>
    ''' These arrays are Nothing until assigned, so indexing them or reading Length before then
    ''' throws NullReferenceException.
    ''' </summary>
    Public pubArrColoriSfondo() As String
    Public pubArrColoriSfondoBTN() As String
    Public pubArrColoriSfondoBTN_MENU() As String
    Public pubArrColoriSfondoForm() As String
    ''' <summary>
    ''' This Integer starts at 0, so any comparison made before it is assigned treats the limit as
    ''' zero.
    ''' </summary>
    Public pubLimiteVideoWidth As Integer

    ''' <summary>
    ''' These flags start False.
    ''' </summary>
    Private _isInitialized As Boolean
    Private _isBusy As Boolean
    ''' <summary>
    ''' Being Public, this flag can be set by other forms before or after this one is shown.
    ''' </summary>
    Public pubStartSelAzienda As Boolean

    ''' <summary>
    ''' This buffer starts as Nothing, not an empty string: concatenating with &amp; treats Nothing
    ''' as empty, but calling Length or other String members on it throws until it is assigned.
    ''' </summary>
    Private _barcodeBuffer As String
    ''' <summary>
    ''' The Stopwatch is Nothing until an instance is created, so Start, Stop or Elapsed must not
    ''' run before that assignment.
    ''' </summary>
    Private _elapsedTimer As Stopwatch
    Private _isBusy2 As Boolean

End Class
End Namespace
