Imports System.Xml

Namespace TrimesterForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DeclarationForm
    Inherits Form

    Public _helpToolTip As ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new control to one of
    ''' these fields detaches its handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _annoImpostaBox As mrTextbox.mrTextbox
    Friend WithEvents _frame4Group As GroupBox
    Friend WithEvents _partitaIvaControllanteBox As mrTextbox.mrTextbox
    Friend WithEvents _ultimoMeseBox As mrTextbox.mrTextbox
    Friend WithEvents _liqDelGruppoBox As mrTextbox.mrTextbox
    Friend WithEvents _label1 As Label
    Friend WithEvents _label8Item2 As Label
    Friend WithEvents _label8Four As Label
    Friend WithEvents _frameGruppo As GroupBox
    Friend WithEvents _dataImpegnoBox As mrTextbox.mrTextbox
    Friend WithEvents _codFiscaleIntermediarioBox As mrTextbox.mrTextbox
    Friend WithEvents _label7 As Label
    Friend WithEvents _label5 As Label
    Friend WithEvents _label27 As Label
    Friend WithEvents _frame3Group As GroupBox
    Friend WithEvents _codFiscSocDichiaranteBox As mrTextbox.mrTextbox
    Friend WithEvents _codCaricaDicBox As mrTextbox.mrTextbox
    Friend WithEvents _codFiscaleDichiaranteBox As mrTextbox.mrTextbox
    Friend WithEvents _label2 As Label
    Friend WithEvents _label8Item0 As Label
    Friend WithEvents _label4 As Label
    Friend WithEvents _frame1Group As GroupBox
    Friend WithEvents _codFiscaleContribBox As mrTextbox.mrTextbox
    Friend WithEvents _partitaIvaContribBox As mrTextbox.mrTextbox
    Friend WithEvents _label6 As Label
    Friend WithEvents _label48 As Label
    Friend WithEvents _contribFrame As GroupBox
    Friend WithEvents _frameFrontespizioGroup As GroupBox
    Friend WithEvents _sstab1Page1 As TabPage
    Friend WithEvents _frameQuadroVpGroup As GroupBox
    Friend WithEvents _tabVp1 As TabPage
    ''' <summary>
    ''' This TabControl's pages are twelve monthly tabs, _tabVp1 to _tabVp12, plus the quarterly
    ''' pages declared further down.
    ''' </summary>
    Friend WithEvents _ssTabPage1 As TabControl
    Friend WithEvents _tabVp2 As TabPage
    Friend WithEvents _tabVp3 As TabPage
    Friend WithEvents _tabVp4 As TabPage
    Friend WithEvents _tabVp5 As TabPage
    Friend WithEvents _tabVp6 As TabPage
    Friend WithEvents _tabVp7 As TabPage
    Friend WithEvents _tabVp8 As TabPage
    Friend WithEvents _tabVp9 As TabPage
    Friend WithEvents _tabVp10 As TabPage
    Friend WithEvents _tabVp11 As TabPage
    Friend WithEvents _tabVp12 As TabPage
    Friend WithEvents _gridVp1 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBoxVp1 As GroupBox
    Friend WithEvents _label11 As Label
    Friend WithEvents _label10 As Label
    Friend WithEvents _label9 As Label
    Friend WithEvents _label8 As Label
    ''' <summary>
    ''' There is no _eventiVp1Box. The events box for month 1 is txtEventiVp1, declared further
    ''' down, so a search on the _eventiVpNBox pattern misses it.
    ''' </summary>
    Friend WithEvents _subForniVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _label12 As Label
    Friend WithEvents _groupBox1 As GroupBox
    Friend WithEvents _groupBox2 As GroupBox
    Friend WithEvents _label13 As Label
    Friend WithEvents _label14 As Label
    Friend WithEvents _label15 As Label
    Friend WithEvents _label16 As Label
    Friend WithEvents _label17 As Label
    Friend WithEvents _eventiVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp2 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox3 As GroupBox
    Friend WithEvents _groupBox4 As GroupBox
    Friend WithEvents _label18 As Label
    Friend WithEvents _label19 As Label
    Friend WithEvents _label20 As Label
    Friend WithEvents _label21 As Label
    Friend WithEvents _label22 As Label
    Friend WithEvents _eventiVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp3 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox5 As GroupBox
    Friend WithEvents _groupBox6 As GroupBox
    Friend WithEvents _label23 As Label
    Friend WithEvents _label24 As Label
    Friend WithEvents _label25 As Label
    Friend WithEvents _label26 As Label
    Friend WithEvents _label28 As Label
    Friend WithEvents _eventiVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp4 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox7 As GroupBox
    Friend WithEvents _groupBox8 As GroupBox
    Friend WithEvents _label29 As Label
    Friend WithEvents _label30 As Label
    Friend WithEvents _label31 As Label
    Friend WithEvents _label32 As Label
    Friend WithEvents _label33 As Label
    Friend WithEvents _eventiVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp5 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox9 As GroupBox
    Friend WithEvents _groupBox10 As GroupBox
    Friend WithEvents _label34 As Label
    Friend WithEvents _label35 As Label
    Friend WithEvents _label36 As Label
    Friend WithEvents _label37 As Label
    Friend WithEvents _label38 As Label
    Friend WithEvents _eventiVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp6 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox11 As GroupBox
    Friend WithEvents _groupBox12 As GroupBox
    Friend WithEvents _label39 As Label
    Friend WithEvents _label40 As Label
    Friend WithEvents _label41 As Label
    Friend WithEvents _label42 As Label
    Friend WithEvents _label43 As Label
    Friend WithEvents _eventiVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp7 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox13 As GroupBox
    Friend WithEvents _groupBox14 As GroupBox
    Friend WithEvents _label44 As Label
    Friend WithEvents _label45 As Label
    Friend WithEvents _label46 As Label
    Friend WithEvents _label47 As Label
    Friend WithEvents _label49 As Label
    Friend WithEvents _eventiVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp8 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox15 As GroupBox
    Friend WithEvents _groupBox16 As GroupBox
    Friend WithEvents _label50 As Label
    Friend WithEvents _label51 As Label
    Friend WithEvents _label52 As Label
    Friend WithEvents _label53 As Label
    Friend WithEvents _label54 As Label
    Friend WithEvents _eventiVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp9 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox17 As GroupBox
    Friend WithEvents _groupBox18 As GroupBox
    Friend WithEvents _label55 As Label
    Friend WithEvents _label56 As Label
    Friend WithEvents _label57 As Label
    Friend WithEvents _label58 As Label
    Friend WithEvents _label59 As Label
    Friend WithEvents _eventiVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _gridVp10 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox19 As GroupBox
    Friend WithEvents _groupBox20 As GroupBox
    Friend WithEvents _label60 As Label
    Friend WithEvents _label61 As Label
    Friend WithEvents _label62 As Label
    Friend WithEvents _label63 As Label
    ''' <summary>
    ''' Months 11 and 12 use txt..., vp11... and vp12... names instead of the _xxxVpNBox and _labelN
    ''' pattern used for months 1 to 10. Loops or searches built on that pattern skip these two
    ''' months.
    ''' </summary>
    Friend WithEvents vp11InfoLabel As Label
    Friend WithEvents _gridVp11 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents vp11GroupBox As GroupBox
    Friend WithEvents vp11DetailsGroupBox As GroupBox
    Friend WithEvents vp11PeriodLabel As Label
    Friend WithEvents vp11TotalLabel As Label
    Friend WithEvents vp11CodeLabel As Label
    Friend WithEvents vp11NameLabel As Label
    Friend WithEvents vp12InfoLabel As Label
    ''' <summary>
    ''' The month 12 grid is named gridVp122, not _gridVp12.
    ''' </summary>
    Friend WithEvents gridVp122 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents vp12GroupBox As GroupBox
    Friend WithEvents txtCodFornitura2 As mrTextbox.mrTextbox
    Friend WithEvents fileIdentityGroupBox As GroupBox
    Friend WithEvents signatureGroupBox As GroupBox
    Friend WithEvents supplierCountryLabel As Label
    Friend WithEvents supplierIdLabel As Label
    Friend WithEvents supplierNameLabel As Label
    Friend WithEvents titleLabel As Label
    Friend WithEvents txtProgressivoUnivoco2 As mrTextbox.mrTextbox
    Friend WithEvents txtTipologiaFile2 As mrTextbox.mrTextbox
    Friend WithEvents txtIdentificativoSogg2 As mrTextbox.mrTextbox
    Friend WithEvents txtCodPaese2 As mrTextbox.mrTextbox
    Friend WithEvents btnTest2 As Button
    Friend WithEvents btnStampaMod2 As Button
    Friend WithEvents notesTextBox As TextBox
    Friend WithEvents cmdHelpUltimoMese2 As Button
    ''' <summary>
    ''' These two radio buttons clear each other only if both sit in the same parent container.
    ''' </summary>
    Friend WithEvents RB_PredInterm2 As RadioButton
    Friend WithEvents RB_PredContrib2 As RadioButton
    Friend WithEvents trimestreTab As TabPage
    Friend WithEvents vp12GroupBox2 As GroupBox
    Friend WithEvents vp12DetailsGroupBox As GroupBox
    Friend WithEvents vp12TitleLabel As Label
    Friend WithEvents vp12SubtitleLabel As Label
    Friend WithEvents _label75 As Label
    Friend WithEvents _label76 As Label
    Friend WithEvents _label77 As Label
    ''' <summary>
    ''' The quarterly sets run from Trim1 to Trim5, and the Trim5 set is declared before Trim1. Each
    ''' set has events, supply, quarter and month boxes plus a grid, matching the monthly sets.
    ''' </summary>
    Friend WithEvents _eventiTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _gridTrim5 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _tabTrim1 As TabPage
    Friend WithEvents _tabTrim2 As TabPage
    Friend WithEvents _tabTrim3 As TabPage
    Friend WithEvents _tabTrim4 As TabPage
    Friend WithEvents _groupBox27 As GroupBox
    Friend WithEvents _groupBox28 As GroupBox
    Friend WithEvents _label78 As Label
    Friend WithEvents _label79 As Label
    Friend WithEvents _label80 As Label
    Friend WithEvents _label81 As Label
    Friend WithEvents _label82 As Label
    Friend WithEvents _eventiTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _gridTrim1 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox29 As GroupBox
    Friend WithEvents _groupBox30 As GroupBox
    Friend WithEvents _label83 As Label
    Friend WithEvents _label84 As Label
    Friend WithEvents _label85 As Label
    Friend WithEvents _label86 As Label
    Friend WithEvents _label87 As Label
    Friend WithEvents _eventiTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _gridTrim2 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox31 As GroupBox
    Friend WithEvents _groupBox32 As GroupBox
    Friend WithEvents _label88 As Label
    Friend WithEvents _label89 As Label
    Friend WithEvents _label90 As Label
    Friend WithEvents _label91 As Label
    Friend WithEvents _label92 As Label
    Friend WithEvents _eventiTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _gridTrim3 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _groupBox33 As GroupBox
    Friend WithEvents _groupBox34 As GroupBox
    Friend WithEvents _label93 As Label
    Friend WithEvents _label94 As Label
    Friend WithEvents _label95 As Label
    Friend WithEvents _label96 As Label
    Friend WithEvents _label97 As Label
    Friend WithEvents _eventiTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _gridTrim4 As UC_FLEXGRID.UC_DataGridView
    ''' <summary>
    ''' Each month and each quarter set has one _straord box with its own label. Months 1 to 12 come
    ''' first, then Trim1 to Trim5.
    ''' </summary>
    Friend WithEvents _label98 As Label
    Friend WithEvents _straordVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _label99 As Label
    Friend WithEvents _straordVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _label100 As Label
    Friend WithEvents _straordVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _label101 As Label
    Friend WithEvents _straordVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _label102 As Label
    Friend WithEvents _straordVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _label103 As Label
    Friend WithEvents _straordVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _label104 As Label
    Friend WithEvents _straordVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _label105 As Label
    Friend WithEvents _straordVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _label106 As Label
    Friend WithEvents _straordVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _label107 As Label
    Friend WithEvents _straordVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _label108 As Label
    Friend WithEvents _straordVp11Box As mrTextbox.mrTextbox
    Friend WithEvents _label109 As Label
    Friend WithEvents _straordVp12Box As mrTextbox.mrTextbox
    Friend WithEvents _label110 As Label
    Friend WithEvents _straordTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _label111 As Label
    Friend WithEvents _straordTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _label112 As Label
    Friend WithEvents _straordTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _label113 As Label
    Friend WithEvents _straordTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _label114 As Label
    Friend WithEvents _straordTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _exitButton As Button
    Friend WithEvents _flagConfermaCheck As CheckBox
    Friend WithEvents _gestioneManualeCheckBox As CheckBox

    ''' <summary>
    ''' These are Public fields, not properties, so writes to them raise no event and run no
    ''' validation.
    ''' </summary>
    Public FirstText As String
    Public SecondText As String
    ''' <summary>
    ''' At class level, Dim makes these fields Private. The Booleans start False and the Strings
    ''' start Nothing, not "", until assigned.
    ''' </summary>
    Dim _hasPendingChanges As Boolean
    Dim _isAlternateLayout As Boolean
    Dim _taxYear As String
    Dim _contribTaxCode As String
    Dim _codeFormatA As String
    Dim _codeFormatB As String
    Dim _apolloStatus As String

    ''' <summary>
    ''' An XPath query that uses prefixed names needs a namespace manager with those prefixes
    ''' registered. This field is Nothing until one is constructed.
    ''' </summary>
    Dim _namespaceManager As XmlNamespaceManager

End Class
End Namespace
