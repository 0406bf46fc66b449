Namespace VatDesk
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class VatDeskForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private _components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _applyButton As System.Windows.Forms.Button
    Friend WithEvents _sample4Group As System.Windows.Forms.GroupBox
    Friend WithEvents _optionsPanel3 As System.Windows.Forms.Panel
    Friend WithEvents _sample3Group As System.Windows.Forms.GroupBox
    Friend WithEvents _optionsPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _sample2Group As System.Windows.Forms.GroupBox
    Friend WithEvents _optionsPanel1 As System.Windows.Forms.Panel
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _bankDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _cashDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _scorporoBox As System.Windows.Forms.TextBox
    Friend WithEvents _clientExtraRevChargeBox As System.Windows.Forms.TextBox
    Friend WithEvents _transExtraRevChargeBox As System.Windows.Forms.TextBox
    Friend WithEvents _accruedAssetBox As System.Windows.Forms.TextBox
    Friend WithEvents _accruedLiabilityBox As System.Windows.Forms.TextBox
    Friend WithEvents _deferredLiabilityBox As System.Windows.Forms.TextBox
    Friend WithEvents _deferredAssetBox As System.Windows.Forms.TextBox
    Friend WithEvents _defaultUndeductibleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _vatAcqBox As System.Windows.Forms.TextBox
    Friend WithEvents _vatSalesBox As System.Windows.Forms.TextBox
    Friend WithEvents _vatNonDeductibleBox As System.Windows.Forms.TextBox
    Friend WithEvents _cliCeeDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _customsDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _transitoryDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _transRevChargeDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _clientRevChargeDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _transportFaeDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _deferredVatDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _vatBalanceBox As System.Windows.Forms.TextBox
    Friend WithEvents _scheduleDeskBox As System.Windows.Forms.TextBox
    Friend WithEvents _vatAcqCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _vatSalesCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _vatNonDeductibleCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _cliCeeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _customsCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _transitoryCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _transRevChargeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _clientRevChargeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _transportFaeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _deferredVatCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _vatBalanceCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _scheduleCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _masterRiscAttInput As mrTextbox.mrTextbox
    Friend WithEvents _masterRiscPassInput As mrTextbox.mrTextbox
    Friend WithEvents txtMastroRateiAtt As mrTextbox.mrTextbox
    Friend WithEvents _masterRateiPassInput As mrTextbox.mrTextbox
    Friend WithEvents _cashAcqCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _transExtraRevChargeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _clientExtraRevChargeCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _scorporoCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _cashCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _bankCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _bankPriceInput As mrTextbox.mrTextbox
    Friend WithEvents _lossDeskInput As mrTextbox.mrTextbox
    Friend WithEvents _lossCodeInput As mrTextbox.mrTextbox
    Friend WithEvents _noteLabel20 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel14 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel27 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel13 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel20 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel19 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel18 As System.Windows.Forms.Label
    Friend WithEvents _lblIVADiff_0 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel17 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel16 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel7 As System.Windows.Forms.Label
    Friend WithEvents _deferredHelpLabel As System.Windows.Forms.Label
    Friend WithEvents _captionLabel15 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel14 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel1 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel1 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel0 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel4 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel5 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel6 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel7 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel8 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel9 As System.Windows.Forms.Label
    Friend WithEvents _diffLabel12 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel12 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel13 As System.Windows.Forms.Label
    Friend WithEvents _frame1Panel As System.Windows.Forms.Panel
    Friend WithEvents _tabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents _manu2Box As System.Windows.Forms.TextBox
    Friend WithEvents _manu1Box As System.Windows.Forms.TextBox
    Friend WithEvents _ownerCode1Input As mrTextbox.mrTextbox
    Friend WithEvents _ownerCode2Input As mrTextbox.mrTextbox
    Friend WithEvents _deductionRateInput As mrTextbox.mrTextbox
    Friend WithEvents _totalAssetsInput As mrTextbox.mrTextbox
    Friend WithEvents _indirectRate1Input As mrTextbox.mrTextbox
    Friend WithEvents _indirectRate2Input As mrTextbox.mrTextbox
    Friend WithEvents _assetsLabel As System.Windows.Forms.Label
    Friend WithEvents _captionLabel10 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel3 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel11 As System.Windows.Forms.Label
    Friend WithEvents _totalAssetsLabel As System.Windows.Forms.Label
    Friend WithEvents _valueLabel6 As System.Windows.Forms.Label
    Friend WithEvents _valueLabel0 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel4 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel6 As System.Windows.Forms.Label
    Friend WithEvents _valueLabel1 As System.Windows.Forms.Label
    Friend WithEvents _frame2Panel As System.Windows.Forms.Panel
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _incassoABox3 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoDBox3 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoABox2 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoDBox2 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoABox1 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoDBox1 As System.Windows.Forms.TextBox
    Friend WithEvents _incassoDBox As System.Windows.Forms.TextBox
    Friend WithEvents _incassoDInput As mrTextbox.mrTextbox
    Friend WithEvents _incassoDInput1 As mrTextbox.mrTextbox
    Friend WithEvents _incassoDInput2 As mrTextbox.mrTextbox
    Friend WithEvents _incassoAInput2 As mrTextbox.mrTextbox
    Friend WithEvents _incassoDInput3 As mrTextbox.mrTextbox
    Friend WithEvents _incassoAInput3 As mrTextbox.mrTextbox
    Friend WithEvents _titleLabel12 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel26 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel25 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel11 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel24 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel23 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel10 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel22 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel21 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel9 As System.Windows.Forms.Label
    Friend WithEvents _titleLabel8 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel2 As System.Windows.Forms.Label
    Friend WithEvents _captionLabel3 As System.Windows.Forms.Label
    Friend WithEvents _frame3Panel As System.Windows.Forms.Panel
    Friend WithEvents _secondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _mainTabs As System.Windows.Forms.TabControl
    Friend WithEvents _statusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents _optionPanels As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Friend WithEvents _primaryValueLabel As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _secondaryLabel5 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _diffLabel As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _costo74Box As System.Windows.Forms.TextBox
    Friend WithEvents _costo74CodeInput As mrTextbox.mrTextbox
    Friend WithEvents _label15Field As System.Windows.Forms.Label
    Friend WithEvents _glbTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _cashLimitInput As mrTextbox.mrTextbox
    Friend WithEvents _label16Field As System.Windows.Forms.Label
#End Region

    Private _pendingValue As String
    Private _lastValue As String
    Private _isBusy As Boolean
    Private _isClosing As Boolean
    Private _isDirty As Boolean
    Private _isReadOnly As Boolean
    Private _isExiting As Boolean
End Class
End Namespace
