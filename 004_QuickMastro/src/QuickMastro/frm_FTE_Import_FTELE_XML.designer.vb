Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Friend WithEvents tabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GB_IMPORTA As System.Windows.Forms.GroupBox
    Friend WithEvents txtDataReg As mrTextbox.mrTextbox
    Friend WithEvents RB_DataManuale As System.Windows.Forms.RadioButton
    Friend WithEvents RB_DataDoc As System.Windows.Forms.RadioButton
    Friend WithEvents LabelRegistro As System.Windows.Forms.Label
    Friend WithEvents btnContabilizza As System.Windows.Forms.Button
    Friend WithEvents GBFILTRO As System.Windows.Forms.GroupBox
    Friend WithEvents txtFiltroPartitaIVA As mrTextbox.mrTextbox
    Friend WithEvents LabelFiltroPIVA As System.Windows.Forms.Label
    Friend WithEvents chkShowContabilizzati As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RBRegSel4 As System.Windows.Forms.RadioButton
    Friend WithEvents RBRegSel2 As System.Windows.Forms.RadioButton
    Friend WithEvents RBRegSel3 As System.Windows.Forms.RadioButton
    Friend WithEvents RBRegSel1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkSelAll As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnRicarica As System.Windows.Forms.Button
    Friend WithEvents chkFiltroNoContabilizzati As System.Windows.Forms.CheckBox
    Friend WithEvents PanelProgressBar As System.Windows.Forms.Panel
    Friend WithEvents LabelProgressBottom As System.Windows.Forms.Label
    Friend WithEvents LabelProgressTop As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents DGWLista As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents TabPageImportFiles As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxReg As System.Windows.Forms.GroupBox
    Friend WithEvents RB_REG4 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REG2 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REG3 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_REG1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnAddFile As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnDeleteItem As System.Windows.Forms.Button
    Friend WithEvents btnImportFV As System.Windows.Forms.Button
    Friend WithEvents btnImportFA As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ListBoxImportFTE As System.Windows.Forms.ListBox
    Friend WithEvents TabParamFA As System.Windows.Forms.TabPage
    Friend WithEvents PanelPredefiniti As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxModPag As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodPagamento As mrTextbox.mrTextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gridModPag As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents btnSavePredefinitiFA As System.Windows.Forms.Button
    Friend WithEvents txtCodIVADIFF_ACQ As mrTextbox.mrTextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCodIVAACQ As mrTextbox.mrTextbox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCodCostoPred As mrTextbox.mrTextbox
    Friend WithEvents LabelCostoPred As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabParamFV As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCodIncassi As mrTextbox.mrTextbox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents gridIBAN As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents btnSavePredefinitiFV As System.Windows.Forms.Button
    Friend WithEvents txtCodIVAVEN As mrTextbox.mrTextbox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred1 As mrTextbox.mrTextbox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents panelBottoni As System.Windows.Forms.Panel
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRecord As System.Windows.Forms.Button
    Friend WithEvents btnChangeData As System.Windows.Forms.Button
    Friend WithEvents txtCodClienteCEE As mrTextbox.mrTextbox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCodTransFARC As mrTextbox.mrTextbox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtCodClienteFARC As mrTextbox.mrTextbox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtCodTransCEE As mrTextbox.mrTextbox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TabParam As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSavePredefiniti As System.Windows.Forms.Button
    Friend WithEvents btnAliqIVA As System.Windows.Forms.Button
    Friend WithEvents DGW_ABB_ALIQIVA As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents txtCodIVADIFF_VEN As mrTextbox.mrTextbox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCodIVA_INDETRAIB As mrTextbox.mrTextbox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RB_DataRicezione As System.Windows.Forms.RadioButton
    Friend WithEvents pictureClip As System.Windows.Forms.PictureBox
    Friend WithEvents chkShowSenzaPIVA As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred4 As mrTextbox.mrTextbox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred3 As mrTextbox.mrTextbox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred2 As mrTextbox.mrTextbox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicContributi As mrTextbox.mrTextbox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtCodRitenute As mrTextbox.mrTextbox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents chkEsitoRCNMC As System.Windows.Forms.CheckBox
    Friend WithEvents cmdStampa As System.Windows.Forms.Button
    Friend WithEvents chkOrdFiscale As System.Windows.Forms.CheckBox
    Friend WithEvents chkEsitoBlank As System.Windows.Forms.CheckBox
    Friend WithEvents btnPDF As System.Windows.Forms.Button
    Friend WithEvents groupCodiceValore As System.Windows.Forms.GroupBox
    Friend WithEvents gridCodiceValore As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents labelTotFiles As System.Windows.Forms.Label
    Friend WithEvents btnImportCO As System.Windows.Forms.Button
    Friend WithEvents TabParamCO As System.Windows.Forms.TabPage
    Friend WithEvents GBAliqRicavi As System.Windows.Forms.GroupBox
    Friend WithEvents gridAliqRicavi As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents gridAliqRicaviCO As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents txtCodRicavoPred_CO4 As mrTextbox.mrTextbox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred_CO3 As mrTextbox.mrTextbox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred_CO2 As mrTextbox.mrTextbox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents btnRegistraContiPredefinitiCO As System.Windows.Forms.Button
    Friend WithEvents txtCodIvaCorrispettivi As mrTextbox.mrTextbox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtCodRicavoPred_CO1 As mrTextbox.mrTextbox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncasso4 As mrTextbox.mrTextbox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncasso3 As mrTextbox.mrTextbox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncasso2 As mrTextbox.mrTextbox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncasso1 As mrTextbox.mrTextbox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cmdStampaMultipla As System.Windows.Forms.Button
    Friend WithEvents PanelScadenze As System.Windows.Forms.Panel
    Friend WithEvents rbSaldaFattura As System.Windows.Forms.RadioButton
    Friend WithEvents rbScadenzario As System.Windows.Forms.RadioButton
    Friend WithEvents chkScadenze As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDeselFTconRit As System.Windows.Forms.Button
    Friend WithEvents GB_CAMBIAREG As System.Windows.Forms.GroupBox
    Friend WithEvents cmdCambiaRegistroIVA As System.Windows.Forms.Button
    Friend WithEvents cmbNumRegNEW As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents btnSpostaFTAnnoSucc As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents gridAbbModInc As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents txtIdDispositivo3 As mrTextbox.mrTextbox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtIdDispositivo2 As mrTextbox.mrTextbox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtIdDispositivo1 As mrTextbox.mrTextbox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtIdDispositivoPrinc As mrTextbox.mrTextbox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents chkMostraTD1619 As System.Windows.Forms.CheckBox
    Friend WithEvents btnAbbAliqIVAAut As System.Windows.Forms.Button
    Friend WithEvents chkImportiZero As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoraSenzaIVA As System.Windows.Forms.CheckBox
    Friend WithEvents txtCodBolli As mrTextbox.mrTextbox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtCodCASSA As mrTextbox.mrTextbox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaElettr4 As mrTextbox.mrTextbox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaElettr3 As mrTextbox.mrTextbox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaElettr2 As mrTextbox.mrTextbox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaElettr1 As mrTextbox.mrTextbox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaTicket4 As mrTextbox.mrTextbox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaTicket3 As mrTextbox.mrTextbox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaTicket2 As mrTextbox.mrTextbox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtCodIncaTicket1 As mrTextbox.mrTextbox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents chkEscludeTotZero As System.Windows.Forms.CheckBox
    Friend WithEvents TabControlBottom As System.Windows.Forms.TabControl
    Friend WithEvents TabPageContabilizza As System.Windows.Forms.TabPage
    Friend WithEvents TabPageEdit As System.Windows.Forms.TabPage
    Friend WithEvents GroupBoxIVA As System.Windows.Forms.GroupBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents btnApplicaSostituzioneIVA As System.Windows.Forms.Button
    Friend WithEvents chkRicercaContiCancellati As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents gridAliqCosti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents cmdExportXLS As System.Windows.Forms.Button
    Friend WithEvents txtCodRicavoNonRit As mrTextbox.mrTextbox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents btnImportDCO As System.Windows.Forms.Button
    Friend WithEvents chkRicercaClientiNeiMastri As System.Windows.Forms.CheckBox

    Public pubIsFromMenu As Boolean '--> indica che la maschera proviene dal menu e non c'e' scelta acquisti o vendite
    Public pubIsCorrispettivi As Boolean  'indica che la maschera è aperta in modalita corrispettivi
    Public pubIsDocCommOnline As Boolean 'indica che la maschera è aperta in modalita DocumentoCommerciale ONLINE

    Public pubPerini As String
    Public pubPerend As String
    Public pubKeepAlive As Boolean

    Private _counterSix As Integer

    Public listaFATTURE As System.Collections.Generic.List(Of clsFTE_XML)
    Public listaCORRISPETTIVI As System.Collections.Generic.List(Of clsCORRI_XML)

    Private _textOne As String
    Private _ivaExclusionFilter As String
    Private _textThree As String

    Public listaCodIVA As New System.Collections.Generic.List(Of VatCodeEntry)

    Private _flagOne As Boolean
    Private _textFour As String
    Private _validationFailed As Boolean
    Private _importSource As String

    Public pubRegStart As Integer

    Private _ivaAccountMappings As New System.Collections.Generic.List(Of strcCodIVACodCONTI)

    Private _textSix As String
    Private _textSeven As String
    Private _textEight As String
    Private _textNine As String
    Private _textTen As String
    Private _textEleven As String
    Private _textTwelve As String
    Private _textThirteen As String
    Private _textFourteen As String
    Private _textFifteen As String
    Private _textSixteen As String
    Private _textSeventeen As String
    Private _textEighteen As String
    Private _textNineteen As String
    Private _textTwenty As String
    Private _textTwentyOne As String
    Private _textTwentyTwo As String
    Private _textTwentyThree As String

    Public pubIsStopTasks As Boolean

    Private _entryListOne As System.Collections.Generic.List(Of Ledger.Numbering.DocumentNumbering.NumberingKey)
    Private _entryListTwo As System.Collections.Generic.List(Of Ledger.Numbering.DocumentNumbering.NumberingKey)
    Private _importItemList As System.Collections.Generic.List(Of AccountEntry2)
    Private _textList As System.Collections.Generic.List(Of String)
    Private _currentRecord As Ledger.Numbering.DocumentNumbering.NumberingKey
    Private _entryTwo As Ledger.Numbering.DocumentNumbering.NumberingKey
    Private PendingRecords As System.Collections.Generic.List(Of DataFileTools.FileHelper.RecordEntry)
    Private IsImportRunning As Boolean

    Public pubAskDomanda As String
    Public prvAskOnce As Boolean

    Private _counterSeven As Integer
    Private _vatRecordArrayOne(50) As VatRowRecord
    Private _stringArrayOne(50) As String
    Private _vatRecordArrayTwo(50) As VatRowRecord
    Private _stringArrayTwo(50) As String
    Private _stringArrayThree As String()
    Private _stringArrayFour As String()
    Private _stringArrayFive As String()
    Private _stringArraySix As String()
End Class
End Namespace
