' Declares the controls and instance state of a Windows Forms form and holds no methods: every
' member is a field. The control fields are Friend WithEvents, so any handler written with a
' Handles clause binds to whatever control object the field holds at the time. The Public fields
' are how code holding a reference to the form exchanges values with it. They cover flags such as
' pubIsNotaCredito and pubIsCumulativa, strings for an imported file, four string lists, an exit
' code and two cumulative-invoice writer objects. The Private fields are working storage that only
' the class itself can touch, and every field starts at its type's default until something assigns
' it.
Imports System.Web.Services
Imports ICSharpCode.SharpZipLib.Zip
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.RtfRendering
Imports MigraDoc.Rendering
Imports Newtonsoft.Json
Imports QuickMastro.Funzioni_XML_FE
Imports QuickMastro.Funzioni_XML_FE.Funzioni_Fattura
Imports QuickMastro.Funzioni_XML_FE.Funzioni_Fattura_Ricezione
Imports QuickMastro.Funzioni_XML_FE.Funzioni_Privacy
Imports QuickMastro.Funzioni_XML_FE.Strutture
Imports QuickMastro.lm_cmbMsg
Imports QuickMastro.QM_CRM_CLASS
Imports QuickMastro.QM_FIRMADIGITALE_API
Imports QuickMastro.SCC_GLOBAL_1_7
Imports QuickMastro.SCCSystem
Imports QuickMastro.XML_CLASS
Imports QuickMastro.ZAPPING

Namespace QuickMastro
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Typed as IContainer with no initializer, so it holds Nothing until code creates a container;
    ''' any disposal code that walks it has to test for Nothing first, or closing the form before
    ''' that assignment throws NullReferenceException.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents fields are visible to any code in the same assembly, not only to this
    ''' form. Assigning a different control to such a field detaches Handles-bound handlers from the
    ''' old control and attaches them to the new one; setting it to Nothing leaves those handlers
    ''' attached to no control.
    ''' </summary>
    Friend WithEvents Label54 As System.Windows.Forms.Label
    ''' <summary>
    ''' Most editable text inputs use mrTextbox.mrTextbox, but a few, such as txt_Allegato_NomeFile
    ''' and txtRappresentanteFiscale, are plain System.Windows.Forms.TextBox, so code that handles
    ''' them generically can rely only on members both types share.
    ''' </summary>
    Friend WithEvents txt_DatiTrasm_TrasmEmail As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiTrasm_TrasmTel As mrTextbox.mrTextbox
    Friend WithEvents _Label8_TrasmTel As System.Windows.Forms.Label
    Friend WithEvents _Label8_TrasmEmail As System.Windows.Forms.Label
    Friend WithEvents FrameTrasmittente As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Unlike the controls around it, this field is Public and declared without WithEvents, so no
    ''' Handles clause can bind to its events; handlers need AddHandler, and any code with a
    ''' reference to the form can replace or configure the dialog.
    ''' </summary>
    Public CommonDialogOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents FrameLoaded As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Allegato_NomeFile As System.Windows.Forms.TextBox
    Friend WithEvents txt_Allegato_Descrizione As mrTextbox.mrTextbox
    Friend WithEvents _Label8_40 As System.Windows.Forms.Label
    Friend WithEvents Frame25 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A RadioButton with AutoCheck on, the default, unchecks only the other RadioButtons that
    ''' share its direct parent container, so grouping depends on which GroupBox or Panel each one
    ''' sits in, not on field names.
    ''' </summary>
    Friend WithEvents OptionPA As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _Label8_41 As System.Windows.Forms.Label
    Friend WithEvents Frame14 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TabPage is shown only while it sits in a TabControl's TabPages collection; removing a page
    ''' from that collection hides it but keeps its child controls and the values they hold.
    ''' </summary>
    Friend WithEvents _ssTabFatture_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents txtRappresentanteFiscaleCess As System.Windows.Forms.TextBox
    Friend WithEvents FrameRappFiscaleCessionario As System.Windows.Forms.GroupBox
    Friend WithEvents txtStabileOrganizzazioneCess As System.Windows.Forms.TextBox
    Friend WithEvents FrameStabileOrgCessionario As System.Windows.Forms.GroupBox
    Friend WithEvents txtStabileOrganizzazione As System.Windows.Forms.TextBox
    Friend WithEvents FrameStabileOrgCedente As System.Windows.Forms.GroupBox
    Friend WithEvents txtSoggEmittente As System.Windows.Forms.TextBox
    Friend WithEvents FrameSoggEmittente As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The txt_Cess_ inputs hold free text, so any length, format or required-field rule for values
    ''' such as the country code, CAP or province has to be applied by the code that reads them.
    ''' </summary>
    Friend WithEvents txt_Cess_CodPaese As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Cognome As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Nome As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Denominaz As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_NumCivico As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Indirizzo As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Comune As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_CAP As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Nazione As mrTextbox.mrTextbox
    Friend WithEvents txt_Cess_Prov As mrTextbox.mrTextbox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents _Label8_8 As System.Windows.Forms.Label
    Friend WithEvents _Label8_7 As System.Windows.Forms.Label
    Friend WithEvents _Label8_5 As System.Windows.Forms.Label
    Friend WithEvents _Label8_4 As System.Windows.Forms.Label
    Friend WithEvents _Label8_2 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRappresentanteFiscale As System.Windows.Forms.TextBox
    Friend WithEvents FrameRappFiscaleCedente As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With ThreeState left False, the default, a CheckBox cannot enter the Indeterminate state, so
    ''' Checked alone gives its value.
    ''' </summary>
    Friend WithEvents chk_CedPre_SocioUnico As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CedPre_InLiquidaz As System.Windows.Forms.CheckBox
    Friend WithEvents txt_CedPre_ProvREA As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_NumREA As mrTextbox.mrTextbox
    ''' <summary>
    ''' The capital amount is entered as text; CDbl and Decimal.Parse follow the current culture's
    ''' separators, so the same text, for example 1.000,50, can parse to different values or fail
    ''' depending on the machine's regional settings.
    ''' </summary>
    Friend WithEvents txt_CedPre_CapitaleSociale As mrTextbox.mrTextbox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_CedPre_IdPaese As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_CodId As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_CognomeContrib As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_NumCivico As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_NomeContrib As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_DenominazContrib As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Indirizzo As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Comune As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_CAP As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_CodFiscale As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Prov As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Nazione As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Email As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_Telefono As mrTextbox.mrTextbox
    Friend WithEvents txt_CedPre_FAX As mrTextbox.mrTextbox
    Friend WithEvents _Label8_Fax_Ced As System.Windows.Forms.Label
    Friend WithEvents _Label8_Email_Ced As System.Windows.Forms.Label
    Friend WithEvents _Label8_Tel_Cedente As System.Windows.Forms.Label
    Friend WithEvents Label_Rif_CED As System.Windows.Forms.Label
    Friend WithEvents _Label8_12 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents _Label8_3 As System.Windows.Forms.Label
    Friend WithEvents _Label8_1 As System.Windows.Forms.Label
    Friend WithEvents _Label8_0 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblRagione As System.Windows.Forms.Label
    Friend WithEvents _Label8_6 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Frame2 is a Panel while every other FrameN field is a GroupBox; a Panel displays no caption,
    ''' but both act as parent containers for RadioButton grouping.
    ''' </summary>
    Friend WithEvents Frame2 As System.Windows.Forms.Panel
    Friend WithEvents tabINTESTAZIONE As System.Windows.Forms.TabPage
    Friend WithEvents FrameRitenuta As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ComboBox reports SelectedIndex -1 and SelectedItem Nothing when no entry is chosen, and
    ''' with the default DropDown style the user can type text that matches no item, so Text and
    ''' SelectedItem can disagree.
    ''' </summary>
    Friend WithEvents cmb_DatiGen_TipoCassaPrev As System.Windows.Forms.ComboBox
    Friend WithEvents txt_DatiGen_AliqContrib As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiGen_PrevRifAmm As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiGen_ImponibContrib As mrTextbox.mrTextbox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents FrameCassaPrev As System.Windows.Forms.GroupBox
    Friend WithEvents FrameDatiDDT As System.Windows.Forms.GroupBox
    Friend WithEvents txt_DatiGen_NumFtPrinc As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiGen_DataFTPrinc As mrTextbox.mrTextbox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents FrameFattPrinc As System.Windows.Forms.GroupBox
    Friend WithEvents FrameSconto As System.Windows.Forms.GroupBox
    Friend WithEvents chkBolloVirtuale As System.Windows.Forms.CheckBox
    Friend WithEvents txt_DatiGen_ImpBollo As mrTextbox.mrTextbox
    Friend WithEvents LabelBollo As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its txt_ prefix this field is a CheckBox, so its state is read and set through
    ''' Checked; its Text property is only the caption beside the box.
    ''' </summary>
    Friend WithEvents txt_DatiGen_Art73 As System.Windows.Forms.CheckBox
    Friend WithEvents txt_DatiGen_Divisa As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiGen_Totale As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiGen_Arrotonda As mrTextbox.mrTextbox
    Friend WithEvents LabelArrotondamento As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents FrameDatiGenerali As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowDatiDDT As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowScontoMagg As System.Windows.Forms.CheckBox
    Friend WithEvents tabDATI_GENERALI As System.Windows.Forms.TabPage
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Frame17 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Frame16 As System.Windows.Forms.GroupBox
    Friend WithEvents tabDatiBeniServizi As System.Windows.Forms.TabPage
    Friend WithEvents FrameScadenze As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_DatiPag_CondPagamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.GroupBox
    Friend WithEvents _ssTabFatture_Pagamento As System.Windows.Forms.TabPage
    Friend WithEvents FlexCollegate As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FrameFATTCOLL As System.Windows.Forms.GroupBox
    Friend WithEvents FrameDRICEZ As System.Windows.Forms.GroupBox
    Friend WithEvents flexConvenzione As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FrameDCONV As System.Windows.Forms.GroupBox
    Friend WithEvents flexContratto As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FrameDC As System.Windows.Forms.GroupBox
    Friend WithEvents FrameDOA As System.Windows.Forms.GroupBox
    Friend WithEvents txt_DatiGen_RifFaseSAL As mrTextbox.mrTextbox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents LabelHelp1 As System.Windows.Forms.Label
    Friend WithEvents labelDATISAL As System.Windows.Forms.Label
    Friend WithEvents FrameOrdConvSAL As System.Windows.Forms.GroupBox
    Friend WithEvents _ssTabFatture_DatiOrdContratti As System.Windows.Forms.TabPage
    Friend WithEvents txt_DatiVeicoli_DataImm As mrTextbox.mrTextbox
    Friend WithEvents txt_DatiVeicoli_TotPercorso As mrTextbox.mrTextbox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Frame18 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDatiTrasporto As System.Windows.Forms.TextBox
    Friend WithEvents FrameDatiTrasporto As System.Windows.Forms.GroupBox
    Friend WithEvents FrameTrasporto As System.Windows.Forms.GroupBox
    Friend WithEvents _ssTabFatture_Trasporto As System.Windows.Forms.TabPage
    ''' <summary>
    ''' ssTabFatture is the only TabControl field; its SelectedIndex counts pages from 0 in TabPages
    ''' order, so inserting or reordering pages shifts the index that identifies each page.
    ''' </summary>
    Friend WithEvents ssTabFatture As System.Windows.Forms.TabControl
    Friend WithEvents _Label8_29 As System.Windows.Forms.Label
    Friend WithEvents txtAnnotazioni3 As mrTextbox.mrTextbox
    Friend WithEvents txtAnnotazioni2 As mrTextbox.mrTextbox
    Friend WithEvents txtAnnotazioni1 As mrTextbox.mrTextbox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' All action buttons except btnRicercaCessionario and btnRicercaCedente are
    ''' CButtonLib.CButton; those two are standard System.Windows.Forms.Button controls, so members
    ''' specific to CButton are not available on them.
    ''' </summary>
    Friend WithEvents cmdCreaXML As CButtonLib.CButton
    Friend WithEvents cmdEXIT As CButtonLib.CButton
    Friend WithEvents cmdNewProg As CButtonLib.CButton
    Friend WithEvents cmdModProgFT As CButtonLib.CButton
    Friend WithEvents cmdRemoveAllegato As CButtonLib.CButton
    Friend WithEvents cmdShowAllegato As CButtonLib.CButton
    Friend WithEvents cmdAllegaFile As CButtonLib.CButton
    Friend WithEvents cmdEraseFT As CButtonLib.CButton
    Friend WithEvents cmdImportFattura As CButtonLib.CButton
    Friend WithEvents cmdLinkShow As CButtonLib.CButton
    Friend WithEvents cmdStabOrgCESSIONARIO As CButtonLib.CButton
    Friend WithEvents cmdStabRappEmitt As CButtonLib.CButton
    Friend WithEvents cmdAddRigaRIT As CButtonLib.CButton
    Friend WithEvents CmdAddRigheDDT As CButtonLib.CButton
    Friend WithEvents cmdAliqIVA As CButtonLib.CButton
    Friend WithEvents cmdAddRighe As CButtonLib.CButton
    Friend WithEvents cmdDatiTrasporto As CButtonLib.CButton
    Friend WithEvents btnRicercaCessionario As System.Windows.Forms.Button
    Friend WithEvents btnRicercaCedente As System.Windows.Forms.Button
    Friend WithEvents btnImportaXMLEsterno As CButtonLib.CButton
    Friend WithEvents cmdCreaXML_MANUALE As CButtonLib.CButton
    Friend WithEvents cmdSbloccaNumDoc As CButtonLib.CButton
    Friend WithEvents cmdAddRigaScadenze As CButtonLib.CButton
    Friend WithEvents frameAnnotazioniCausale As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDatiFTRettificata As System.Windows.Forms.GroupBox
    Friend WithEvents txtNumDoc_Rettificato As mrTextbox.mrTextbox
    Friend WithEvents txtElementi_Rettificati As mrTextbox.mrTextbox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' These two RadioButtons exclude each other only if they share a parent container, and if both
    ''' start unchecked, code reading them sees neither option selected.
    ''' </summary>
    Friend WithEvents RB_CodArticoliInXML As System.Windows.Forms.RadioButton
    Friend WithEvents RB_CodContoArticoliInXML As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxImportFT As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAggiungiScontrino As CButtonLib.CButton
    Friend WithEvents txtNumScontrino As mrTextbox.mrTextbox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnCreaFornitura As CButtonLib.CButton
    Friend WithEvents chkAccorpaDescrizioni As System.Windows.Forms.CheckBox
#End Region

    ''' <summary>
    ''' Being Private, _textValue0 and the numbered _textValue fields can change only inside this
    ''' class, so tracing one of their values means finding its assignments within the class.
    ''' </summary>
    Private _textValue0 As String
    Private _textValueS As String
    ''' <summary>
    ''' pubIsInversione and pubNumProgInversione are set independently from outside, so a True flag
    ''' with pubNumProgInversione still Nothing is a reachable combination that code using the
    ''' number has to allow for.
    ''' </summary>
    Public pubIsInversione As Boolean
    Public pubNumProgInversione As String
    ''' <summary>
    ''' The four _Imported strings are separate Public fields with nothing tying them together;
    ''' while the same form instance is reused, each keeps its earlier value until overwritten.
    ''' </summary>
    Public pubFileXML_Imported As String
    Public pubNumDoc_Imported As String
    Public pubWorkAnno_Imported As String
    Public pubIdSdi_Imported As String
    ''' <summary>
    ''' Each list starts as Nothing, so calling Add throws NullReferenceException until a New
    ''' List(Of String) is assigned. The four lists are unrelated objects, so if they are read by a
    ''' shared index every writer must add to all four in step, or an index valid in one list can be
    ''' out of range in another.
    ''' </summary>
    Public Publst_NumUnivFTXML As System.Collections.Generic.List(Of String)
    Public Publst_NumFattura As System.Collections.Generic.List(Of String)
    Public Publst_DataFattura As System.Collections.Generic.List(Of String)
    Public Publst_Semplificata As System.Collections.Generic.List(Of String)
    ''' <summary>
    ''' This and the other array fields in this class start as Nothing. Check before indexing or
    ''' reading Length.
    ''' </summary>
    ''' <summary>
    ''' Double defaults to 0.0, so an amount that was never set reads the same as a zero amount.
    ''' Binary rounding applies too: 0.1 + 0.2 gives 0.30000000000000004, so round money values
    ''' before comparing them.
    ''' </summary>
    Public pubMessagiMassivi As String
    ''' <summary>
    ''' Short holds -32768 to 32767. With VB's default overflow checking, assigning 40000 from an
    ''' Integer throws OverflowException instead of wrapping.
    ''' </summary>
    ''' <summary>
    ''' String fields start as Nothing, not an empty string. VB's = operator and Len treat Nothing
    ''' like an empty string, but instance members such as Trim or Length throw on Nothing.
    ''' </summary>
    Public PubNumUnivFTXML As String
    ''' <summary>
    ''' PubNumFattura and PubDataFattura are strings, so a date here is text in whatever format its
    ''' writer used; comparing such dates as strings puts 10/01 before 9/01, because the comparison
    ''' stops at the first differing character.
    ''' </summary>
    Public PubNumFattura As String
    Public PubDataFattura As String
    ''' <summary>
    ''' Each Byte element ranges from 0 to 255, and CByte(256) throws OverflowException rather than
    ''' wrapping to 0.
    ''' </summary>
    Private _fileBytes As Byte()
    ''' <summary>
    ''' VB array bounds are upper indexes, not counts: ReDim _amounts(4) creates five elements,
    ''' indexes 0 to 4, all 0.0, so a loop from 0 to _amounts.Length runs one past the end while one
    ''' to UBound(_amounts) stays inside.
    ''' </summary>
    Private _amounts As Double()
    ''' <summary>
    ''' A String array sized with ReDim or New has every element set to Nothing, so ReDim
    ''' _descriptions(2) yields three Nothing entries rather than three empty strings.
    ''' </summary>
    Private _descriptions As String()
    Private _shortCodes As Short()
    ''' <summary>
    ''' A two-dimensional array. GetLength(0) and GetLength(1) give its two sizes, and Length is
    ''' their product, so a 5-by-3 array has Length 15. ReDim Preserve can only resize the last
    ''' dimension.
    ''' </summary>
    ''' <summary>
    ''' Same rules as the String(,) above. Its elements are Object, so reading them as numbers or
    ''' text needs a conversion that can fail at run time.
    ''' </summary>
    Private _lineKeys As String()
    ''' <summary>
    ''' _lineKeys, _lineNames and _lineValues are independent arrays; a ReDim on one does not resize
    ''' the others, so any code that pairs them by index must size all three together.
    ''' </summary>
    Private _lineNames As String()
    Private _lineValues As String()
    ''' <summary>
    ''' _textValue1 to _textValue65 are declared one per field rather than as an array, so no loop
    ''' can walk them; each has to be read or written by its own name.
    ''' </summary>
    Private _textValue1 As String
    Private _textValue2 As String
    Private _textValue3 As String
    Private _textValue4 As String
    Private _textValue5 As String
    Private _textValue6 As String
    Private _textValue7 As String
    Private _textValue8 As String
    Private _textValue9 As String
    Private _textValue10 As String
    Private _textValue11 As String
    Private _textValue12 As String
    Private _textValue13 As String
    Private _textValue14 As String
    Private _textValue15 As String
    Private _textValue16 As String
    Private _textValue17 As String
    Private _textValue18 As String
    Private _textValue19 As String
    Private _textValue20 As String
    Private _textValue21 As String
    Private _textValue22 As String
    Private _textValue23 As String
    Private _textValue24 As String
    Private _textValue25 As String
    Private _textValue26 As String
    Private _textValue27 As String
    Private _textValue28 As String
    Private _textValue29 As String
    ''' <summary>
    ''' Boolean fields default to False, so a flag that was never assigned reads the same as one
    ''' explicitly cleared, and the value alone cannot show whether it was ever set.
    ''' </summary>
    Private _flag1 As Boolean
    Private _flag2 As Boolean
    Private _flag3 As Boolean
    Private _textValue30 As String
    Private _textValue31 As String
    Private _textValue32 As String
    Private _textValue33 As String
    Private _textValue34 As String
    Private _textValue35 As String
    Private _textValue36 As String
    Private _textValue37 As String
    Private _textValue38 As String
    Private _textValue39 As String
    Private _textValue40 As String
    Private _textValue41 As String
    Private _textValue42 As String
    Private _textValue43 As String
    Private _textValue44 As String
    Private _textValue45 As String
    Private _textValue46 As String
    Private _textValue47 As String
    Private _textValue48 As String
    Private _textValue49 As String
    Private _textValue50 As String
    Private _textValue51 As String
    Private _textValue52 As String
    Private _textValue53 As String
    Private _textValue54 As String
    Private _textValue55 As String
    Private _textValue56 As String
    Private _textValue57 As String
    Private _textValue58 As String
    Private _textValue59 As String
    Private _textValue60 As String
    Private _textValue61 As String
    Private _textValue62 As String
    Private _textValue63 As String
    Private _textValue64 As String
    Private _textValue65 As String
    ''' <summary>
    ''' Declared As String() with no size, _textArray1 is Nothing rather than an empty array; an
    ''' array created with New String() {} has Length 0 and UBound -1, which loops handle without
    ''' error.
    ''' </summary>
    Private _textArray1 As String()
    Private _textValue66 As String
    Private _textArray2 As String()
    Private _textValue67 As String
    Private _textValue68 As String
    ''' <summary>
    ''' ReDim _textGrid(2, 1) gives 3 rows and 2 columns, with GetUpperBound(0) = 2 and
    ''' GetUpperBound(1) = 1; ReDim Preserve _textGrid(2, 3) keeps the data, while changing the
    ''' first bound together with Preserve throws.
    ''' </summary>
    Private _textGrid As String(,)
    Private _textArray3 As String()
    ''' <summary>
    ''' pub_Uscita_code is 0 until assigned, so a reader cannot tell an explicit 0 from a value that
    ''' was never set.
    ''' </summary>
    Public pub_Uscita_code As Integer
    Public pubNomeFileXML As String
    ''' <summary>
    ''' pubIsNotaCredito and pubIsCumulativa are independent Public flags, so any combination of the
    ''' two, including both True, can be set from outside the form.
    ''' </summary>
    Public pubIsNotaCredito As Boolean
    Private _textValue69 As String
    ''' <summary>
    ''' Short arithmetic mixed with an Integer widens to Integer, so _registerNumber + 1 at 32767
    ''' yields 32768 without error, and the overflow surfaces only when that result is stored back
    ''' into the Short.
    ''' </summary>
    Private _registerNumber As Short
    Private _flag6 As Boolean
    Public pubIsCumulativa As Boolean
    ''' <summary>
    ''' Both writer objects start as Nothing and are not tied to pubIsCumulativa: the flag can be
    ''' True while both are Nothing, or both may be set at once, so each needs a Nothing test before
    ''' its members are used.
    ''' </summary>
    Public pubFatturaCumulativa As clsFatturaXML_Ordinaria_Write
    Public pubFatturaCumulativaSemplificata As clsFatturaXML_Semplificata_Write
End Class
End Namespace
