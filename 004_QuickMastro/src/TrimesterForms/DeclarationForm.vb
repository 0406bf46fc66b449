' Declares, as fields of the partial DeclarationForm class, the controls the form holds and a
' small set of private state values. The controls are grouped into the front-page group boxes,
' twelve Vp tab pages, four Trim tab pages and a file identity and signature area. The Friend
' WithEvents fields let handlers declared with Handles clauses bind to each control's events. The
' plain fields at the end hold strings, flags and an XmlNamespaceManager, which is why System.Xml
' is imported.
Imports System.Xml

Namespace TrimesterForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DeclarationForm
    Inherits Form

    ''' <summary>
    ''' Public and declared without WithEvents, so no Handles clause can bind to this ToolTip's
    ''' events; it is also reachable from outside the assembly, unlike the Friend controls.
    ''' </summary>
    Public _helpToolTip As ToolTip
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches the
    ''' Handles-bound handlers from the old control and attaches them to the new one, so replacing a
    ''' control at run time keeps its handlers.
    ''' </summary>
    Friend WithEvents _annoImpostaBox As mrTextbox.mrTextbox
    Friend WithEvents _frame4Group As GroupBox
    Friend WithEvents _partitaIvaControllanteBox As mrTextbox.mrTextbox
    Friend WithEvents _ultimoMeseBox As mrTextbox.mrTextbox
    Friend WithEvents _liqDelGruppoBox As mrTextbox.mrTextbox
    Friend WithEvents _label8Item2 As Label
    Friend WithEvents _label8Four As Label
    Friend WithEvents _dataImpegnoBox As mrTextbox.mrTextbox
    Friend WithEvents _codFiscaleIntermediarioBox As mrTextbox.mrTextbox
    Friend WithEvents _frame3Group As GroupBox
    Friend WithEvents _codFiscSocDichiaranteBox As mrTextbox.mrTextbox
    Friend WithEvents _codCaricaDicBox As mrTextbox.mrTextbox
    Friend WithEvents _codFiscaleDichiaranteBox As mrTextbox.mrTextbox
    Friend WithEvents _label8Item0 As Label
    Friend WithEvents _frame1Group As GroupBox
    Friend WithEvents _codFiscaleContribBox As mrTextbox.mrTextbox
    Friend WithEvents _partitaIvaContribBox As mrTextbox.mrTextbox
    Friend WithEvents _contribFrame As GroupBox
    Friend WithEvents _frameFrontespizioGroup As GroupBox
    Friend WithEvents _sstab1Page1 As TabPage
    Friend WithEvents _frameQuadroVpGroup As GroupBox
    ''' <summary>
    ''' Twelve Vp tab pages are declared, _tabVp1 through _tabVp12; each page's fields repeat the
    ''' same name pattern with the page number inside the name.
    ''' </summary>
    Friend WithEvents _tabVp1 As TabPage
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
    ''' <summary>
    ''' Pages 1 to 10 each get four text boxes named mese, trimestre, subForni and eventi plus the
    ''' page number; pages 11 and 12 have no such group and use the labels, group boxes and grid
    ''' declared below instead.
    ''' </summary>
    Friend WithEvents _subForniVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _meseVp10Box As mrTextbox.mrTextbox
    ''' <summary>
    ''' The vp11 fields are all labels and group boxes, so page 11 shows no editable field of its
    ''' own other than _straordVp11Box.
    ''' </summary>
    Friend WithEvents vp11InfoLabel As Label
    Friend WithEvents vp11GroupBox As GroupBox
    Friend WithEvents vp11DetailsGroupBox As GroupBox
    Friend WithEvents vp11PeriodLabel As Label
    Friend WithEvents vp11TotalLabel As Label
    Friend WithEvents vp11CodeLabel As Label
    Friend WithEvents vp11NameLabel As Label
    Friend WithEvents vp12InfoLabel As Label
    ''' <summary>
    ''' gridVp122 is the only grid control declared here, and it has the UC_DataGridView type rather
    ''' than the standard DataGridView.
    ''' </summary>
    Friend WithEvents gridVp122 As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents vp12GroupBox As GroupBox
    ''' <summary>
    ''' This block of fields ends in 2 and belongs to the file identity, signature and button area
    ''' rather than to any numbered Vp or Trim page.
    ''' </summary>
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
    ''' Windows Forms makes radio buttons mutually exclusive only when they share a parent
    ''' container, so RB_PredInterm2 and RB_PredContrib2 toggle each other only if they are placed
    ''' in the same one.
    ''' </summary>
    Friend WithEvents RB_PredInterm2 As RadioButton
    Friend WithEvents RB_PredContrib2 As RadioButton
    Friend WithEvents trimestreTab As TabPage
    Friend WithEvents vp12GroupBox2 As GroupBox
    Friend WithEvents vp12DetailsGroupBox As GroupBox
    Friend WithEvents vp12TitleLabel As Label
    Friend WithEvents vp12SubtitleLabel As Label
    ''' <summary>
    ''' Five Trim box groups exist, numbered 1 to 5, but only four _tabTrim pages are declared, so
    ''' the Trim5 boxes have no page field of their own.
    ''' </summary>
    Friend WithEvents _eventiTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _tabTrim1 As TabPage
    Friend WithEvents _tabTrim2 As TabPage
    Friend WithEvents _tabTrim3 As TabPage
    Friend WithEvents _tabTrim4 As TabPage
    Friend WithEvents _eventiTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _eventiTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _subForniTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _trimestreTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _meseTrim4Box As mrTextbox.mrTextbox
    ''' <summary>
    ''' Seventeen straord boxes are declared, one for each Vp page 1 to 12 and one for each Trim
    ''' group 1 to 5; pages 11 and 12 get only this box.
    ''' </summary>
    Friend WithEvents _straordVp1Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp2Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp3Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp4Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp5Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp6Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp7Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp8Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp9Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp10Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp11Box As mrTextbox.mrTextbox
    Friend WithEvents _straordVp12Box As mrTextbox.mrTextbox
    Friend WithEvents _straordTrim1Box As mrTextbox.mrTextbox
    Friend WithEvents _straordTrim2Box As mrTextbox.mrTextbox
    Friend WithEvents _straordTrim3Box As mrTextbox.mrTextbox
    Friend WithEvents _straordTrim4Box As mrTextbox.mrTextbox
    Friend WithEvents _straordTrim5Box As mrTextbox.mrTextbox
    Friend WithEvents _exitButton As Button
    ''' <summary>
    ''' Check boxes default to unchecked, so both flags read False until they are set.
    ''' </summary>
    Friend WithEvents _flagConfermaCheck As CheckBox
    Friend WithEvents _gestioneManualeCheckBox As CheckBox

    ''' <summary>
    ''' These public strings stay Nothing until a caller assigns them, so code reading them must
    ''' handle Nothing and not assume an empty string.
    ''' </summary>
    Public FirstText As String
    Public SecondText As String
    ''' <summary>
    ''' A class-level Dim is private in Visual Basic, so these fields are visible only inside
    ''' DeclarationForm; both Boolean flags start as False.
    ''' </summary>
    Dim _hasPendingChanges As Boolean
    Dim _isAlternateLayout As Boolean
    ''' <summary>
    ''' These string fields are private and start as Nothing until code in the class assigns them.
    ''' </summary>
    Dim _taxYear As String
    Dim _contribTaxCode As String
    Dim _codeFormatA As String
    Dim _codeFormatB As String
    Dim _apolloStatus As String

    ''' <summary>
    ''' Nothing until an instance is created and assigned; an XmlNamespaceManager maps prefixes to
    ''' namespace URIs for XPath queries, and prefixes must be added to it before any query that
    ''' uses them.
    ''' </summary>
    Dim _namespaceManager As XmlNamespaceManager

End Class
End Namespace
