' Declares the fields of a designer-generated Windows Forms class: its controls and its working
' state. The controls are declared WithEvents so that event handlers can bind to them through
' Handles clauses. The state covers diagnostic flags and counters, public file and folder fields
' that outside code can set, and twenty-three contact and address strings that each have a twin
' with a Saved prefix. It also holds class-level XML objects. The fields only hold state; the
' class's methods read and assign them. Imports System.Xml lets the XML field types at the end be
' written without qualification.
Imports System.Xml

Namespace App.Forms.FiscalRepresentative
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ContributorForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' HelpTips is Public and not WithEvents, so outside code can call SetToolTip on it to attach
    ''' hint text to any of these controls, but no Handles clause can name its events.
    ''' </summary>
    Public HelpTips As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Handles clauses require WithEvents. Assigning a new control to one of these fields detaches
    ''' the handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _rejectedLabel As Label
    ''' <summary>
    ''' Every control field is Friend, so code anywhere in the same assembly can reach and change
    ''' these controls directly, not only this form.
    ''' </summary>
    Friend WithEvents _unselectedLabel As Label
    Friend WithEvents _selectedLabel As Label
    ''' <summary>
    ''' A GroupBox carries its children with it: hiding or disabling the group hides or disables
    ''' every control placed inside it.
    ''' </summary>
    Friend WithEvents _searchSummaryGroup As GroupBox
    Friend WithEvents _selectAllButton As Button
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 while no item is selected, so code that indexes a list with it
    ''' must handle that value.
    ''' </summary>
    Friend WithEvents _monthCombo As ComboBox
    ''' <summary>
    ''' The four trim buttons are separate fields; one method can serve all four by listing them in
    ''' a single Handles clause and telling them apart through its sender argument.
    ''' </summary>
    Friend WithEvents _trimButton4 As Button
    Friend WithEvents _trimButton3 As Button
    Friend WithEvents _trimButton2 As Button
    Friend WithEvents _trimButton1 As Button
    Friend WithEvents _ordinaryFtCheck As CheckBox
    Friend WithEvents _noCapErrorCheck As CheckBox
    Friend WithEvents _provinceErrorCheck As CheckBox
    Friend WithEvents _firstSemesterButton As Button
    Friend WithEvents _missingDataCheck As CheckBox
    Friend WithEvents _cancellationButton As Button
    Friend WithEvents _residentSubjectCheck As CheckBox
    ''' <summary>
    ''' Radio buttons that share a parent container clear each other when one is checked, so
    ''' _dtrOption and _dteOption act as an exclusive pair only if they sit in the same container.
    ''' </summary>
    Friend WithEvents _dtrOption As RadioButton
    Friend WithEvents _dteOption As RadioButton
    Friend WithEvents _emptyFiscalCodeCheck As CheckBox
    Friend WithEvents _invalidVatCheck As CheckBox
    Friend WithEvents _selectNoteCheck As CheckBox
    Friend WithEvents _faiCheck As CheckBox
    Friend WithEvents _faeCheck As CheckBox
    Friend WithEvents _processButton As Button
    Friend WithEvents _farcCheck As CheckBox
    Friend WithEvents _dataField1 As mrTextbox.mrTextbox
    Friend WithEvents _textLabel2 As Label
    Friend WithEvents _textLabel As Label
    Friend WithEvents _imageButtonBox As PictureBox
    Friend WithEvents _loadGroup As GroupBox
    Friend WithEvents _printButton As Button
    Friend WithEvents _vatRateButton As Button
    Friend WithEvents _exitButton As Button
    Friend WithEvents _buttonsGroup As GroupBox
    Friend WithEvents _sourceGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _tablePanel1 As Panel
    ''' <summary>
    ''' A TabPage is shown only after it is added to a TabControl's TabPages collection; its
    ''' position there, not the number in the field name, decides its tab index.
    ''' </summary>
    Friend WithEvents _tabPage0 As TabPage
    Friend WithEvents _sectionLabel10 As Label
    Friend WithEvents _frame6Group As GroupBox
    Friend WithEvents _variationsGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _tablePanel2 As Panel
    Friend WithEvents _tabPage1 As TabPage
    Friend WithEvents _passiveGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _sectionLabel25 As Label
    Friend WithEvents _passivePanel As Panel
    Friend WithEvents _sectionLabel26 As Label
    Friend WithEvents _tabPage2 As TabPage
    Friend WithEvents _sectionLabel29 As Label
    Friend WithEvents _frame10Group As GroupBox
    Friend WithEvents _nonVariationPassiveGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _tabPage3 As TabPage
    Friend WithEvents _rejectProcessingLabel As Label
    Friend WithEvents _importDocButton As Button
    Friend WithEvents _frame5Group As GroupBox
    Friend WithEvents _tabPage4 As TabPage
    Friend WithEvents _dataGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _providerGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _summaryGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _tabPage5 As TabPage
    Friend WithEvents _openPathButton As Button
    Friend WithEvents _noDeductibleSectionCheck As CheckBox
    Friend WithEvents _includeDeclarantCheck As CheckBox
    Friend WithEvents _subjectSurnameBox As mrTextbox.mrTextbox
    Friend WithEvents _subjectNameBox As mrTextbox.mrTextbox
    Friend WithEvents _subjectCompanyNameBox As mrTextbox.mrTextbox
    Friend WithEvents _subjectFiscalCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _subjectRoleCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _sectionLabel24 As Label
    Friend WithEvents _sectionLabel23 As Label
    Friend WithEvents _sectionLabel22 As Label
    Friend WithEvents _sectionLabel21 As Label
    Friend WithEvents _sectionLabel15 As Label
    Friend WithEvents _frame3Group As GroupBox
    Friend WithEvents _taxRepSurnameBox As mrTextbox.mrTextbox
    Friend WithEvents _taxRepNameBox As mrTextbox.mrTextbox
    Friend WithEvents _taxRepCompanyBox As mrTextbox.mrTextbox
    Friend WithEvents _taxRepIdBox As mrTextbox.mrTextbox
    Friend WithEvents _taxRepCountryCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _sectionLabel19 As Label
    Friend WithEvents _sectionLabel18 As Label
    Friend WithEvents _sectionLabel16 As Label
    Friend WithEvents _sectionLabel7 As Label
    Friend WithEvents _sectionLabel6 As Label
    Friend WithEvents _frame9Group As GroupBox
    Friend WithEvents _siteAddressBox As mrTextbox.mrTextbox
    Friend WithEvents _siteMunicipalityBox As mrTextbox.mrTextbox
    Friend WithEvents _siteProvinceBox As mrTextbox.mrTextbox
    Friend WithEvents _siteCountryBox As mrTextbox.mrTextbox
    Friend WithEvents _detailLabel11 As Label
    Friend WithEvents _sectionLabel1 As Label
    Friend WithEvents _detailLabel16 As Label
    Friend WithEvents _detailLabel15 As Label
    Friend WithEvents _detailLabel14 As Label
    Friend WithEvents _detailLabel13 As Label
    Friend WithEvents _frame4Group As GroupBox
    Friend WithEvents _referenceYearBox As mrTextbox.mrTextbox
    Friend WithEvents _transmissionProgressiveBox As mrTextbox.mrTextbox
    Friend WithEvents _fileUrlBox As mrTextbox.mrTextbox
    Friend WithEvents _detailLabel1 As Label
    Friend WithEvents _sectionLabel13 As Label
    Friend WithEvents _frame8Group As GroupBox
    Friend WithEvents _contributorSurnameBox As mrTextbox.mrTextbox
    Friend WithEvents _contributorNameBox As mrTextbox.mrTextbox
    Friend WithEvents _contribuzalmeTorminationBox As mrTextbox.mrTextbox
    Friend WithEvents _contributorFiscalCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _contributorVatBox As mrTextbox.mrTextbox
    Friend WithEvents _contributorCountryCodeBox As mrTextbox.mrTextbox
    Friend WithEvents _prevHouseNumberBox As mrTextbox.mrTextbox
    Friend WithEvents _prevAddressBox As mrTextbox.mrTextbox
    Friend WithEvents _prevMunicipalityBox As mrTextbox.mrTextbox
    Friend WithEvents _prevPostcodeBox As mrTextbox.mrTextbox
    Friend WithEvents _prevProvinceBox As mrTextbox.mrTextbox
    Friend WithEvents _prevCountryBox As mrTextbox.mrTextbox
    Friend WithEvents _detailLabel12 As Label
    Friend WithEvents _detailLabel10 As Label
    Friend WithEvents _detailLabel9 As Label
    Friend WithEvents _detailLabel8 As Label
    Friend WithEvents _detailLabel0 As Label
    Friend WithEvents _sectionLabel50 As Label
    Friend WithEvents _sectionLabel3 As Label
    Friend WithEvents _reasonLabel As Label
    Friend WithEvents _anagraficaFrame As GroupBox
    Friend WithEvents _entratelFileButton As Button
    Friend WithEvents _intermediaryInfoLabel2 As Label
    ''' <summary>
    ''' A Panel, unlike a GroupBox, has no caption and can scroll its contents when AutoScroll is
    ''' set.
    ''' </summary>
    Friend WithEvents _frame2Panel As Panel
    Friend WithEvents _sstabPage6 As TabPage
    ''' <summary>
    ''' CheckBox.Checked starts False unless set otherwise; with ThreeState enabled, CheckState can
    ''' also be Indeterminate, and Checked reports True in that state.
    ''' </summary>
    Friend WithEvents _cancelAllFilesCheck As CheckBox
    Friend WithEvents _createAnnullaXmlButton As Button
    Friend WithEvents _fileIdBox As mrTextbox.mrTextbox
    Friend WithEvents _contentTypeLabel As Label
    Friend WithEvents _fileIdFrame As GroupBox
    Friend WithEvents _annullaGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _sstabPage7 As TabPage
    ''' <summary>
    ''' _mainTabs.SelectedIndex is zero-based and is -1 only when no tab is selected, for example
    ''' when the control has no pages.
    ''' </summary>
    Friend WithEvents _mainTabs As TabControl
    ''' <summary>
    ''' ToolStripStatusLabel is a ToolStripItem, not a Control, so these panels appear only after
    ''' they are added to a strip's Items collection, such as that of _statusBar.
    ''' </summary>
    Friend WithEvents _statusPanel1 As ToolStripStatusLabel
    Friend WithEvents _statusPanel2 As ToolStripStatusLabel
    Friend WithEvents _statusPanel3 As ToolStripStatusLabel
    Friend WithEvents _statusPanel4 As ToolStripStatusLabel
    Friend WithEvents _statusPanel5 As ToolStripStatusLabel
    Friend WithEvents _statusPanel6 As ToolStripStatusLabel
    Friend WithEvents _statusPanel7 As ToolStripStatusLabel
    Friend WithEvents _statusPanel8 As ToolStripStatusLabel
    ''' <summary>
    ''' A StatusStrip docks to the bottom of the form by default, so it takes space from the bottom
    ''' edge of the client area.
    ''' </summary>
    Friend WithEvents _statusBar As StatusStrip
    Friend WithEvents _topLabel As Label
    Friend WithEvents _barFrame As GroupBox
    Friend WithEvents _infoLabel8 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _intermediaryInfo As FormControls.ControlCollections.LabelCollection
    ''' <summary>
    ''' _statusPanel is a separate field from the eight numbered panels, so text set on it does not
    ''' reach any of _statusPanel1 to _statusPanel8.
    ''' </summary>
    Friend WithEvents _statusPanel As ToolStripStatusLabel


#Region "Variabili diagnosi"
    ''' <summary>
    ''' Dim at class level is Private, so these fields are visible only inside this class, including
    ''' its other partial files. Booleans here start False.
    ''' </summary>
    Dim _errorRaised As Boolean
    ''' <summary>
    ''' _pendingFileName starts as Nothing. A test such as = "" treats Nothing as empty, so that
    ''' test alone cannot tell an unassigned name from an empty one.
    ''' </summary>
    Dim _pendingFileName As String
    ''' <summary>
    ''' Public fields can be set from outside the form, so any caller can change them before or
    ''' while the form runs.
    ''' </summary>
    Public PrimaryFileName As String
    ''' <summary>
    ''' Because these are public fields rather than properties, an outside assignment runs no
    ''' validation and raises no change notification; the form sees the new value only when its code
    ''' next reads the field.
    ''' </summary>
    Public SecondaryFileName As String
    Public OutputFolder As String


    ''' <summary>
    ''' No lock guards these flags. Reads and writes stay consistent only while all access happens
    ''' on one thread, as it does for Windows Forms event handlers on the UI thread.
    ''' </summary>
    Dim _isProcessing As Boolean
    Dim _isValidated As Boolean
    Dim _selectedPeriod As String
    ''' <summary>
    ''' _dataRowCount is Integer and can count up to 2,147,483,647, unlike the Short counters
    ''' further down, which stop at 32,767.
    ''' </summary>
    Dim _dataRowCount As Integer


    ''' <summary>
    ''' String fields start as Nothing, not an empty string. The &amp; operator and comparisons with
    ''' "" treat Nothing as empty, but member calls such as .Trim or .Length throw until a value is
    ''' assigned.
    ''' </summary>
    Dim RegionCode As String
    Dim FiscalCode As String
    Dim VatNumber As String
    Dim FullAddress As String
    Dim SecondAddressLine As String
    Dim FirstAddressLine As String
    Dim ContactName As String
    Dim CityCode As String
    Dim PostalCode As String
    Dim SecondaryContact As String
    Dim ProvinceAbbreviation As String
    Dim RegionName As String
    Dim ReferenceName As String
    Dim ReferenceCode As String

    Dim ReferenceNote As String
    Dim ReferenceAddress As String
    Dim ReferenceProvince As String

    Dim ReferenceCountry As String
    Dim BeneficiaryName As String

    Dim BeneficiaryCode As String
    Dim BeneficiaryAddress As String
    Dim BeneficiaryCity As String


    Dim BeneficiaryProvince As String
    ''' <summary>
    ''' Each of the twenty-three fields above, from RegionCode to BeneficiaryProvince, has a twin
    ''' below that adds the Saved prefix. A field added to one set without its twin in the other
    ''' breaks that one-to-one match.
    ''' </summary>
    Dim SavedRegionCode As String
    Dim SavedFiscalCode As String
    Dim SavedVatNumber As String
    Dim SavedFullAddress As String
    Dim SavedSecondAddressLine As String

    Dim SavedFirstAddressLine As String
    Dim SavedContactName As String

    Dim SavedCityCode As String
    Dim SavedPostalCode As String
    Dim SavedSecondaryContact As String


    Dim SavedProvinceAbbreviation As String
    Dim SavedRegionName As String
    Dim SavedReferenceName As String
    Dim SavedReferenceCode As String
    Dim SavedReferenceNote As String

    Dim SavedReferenceAddress As String
    Dim SavedReferenceProvince As String
    Dim SavedReferenceCountry As String
    Dim SavedBeneficiaryName As String
    Dim SavedBeneficiaryCode As String
    Dim SavedBeneficiaryAddress As String
    Dim SavedBeneficiaryCity As String
    Dim SavedBeneficiaryProvince As String
    ''' <summary>
    ''' Short holds at most 32,767. With the default integer overflow checks, a count or index past
    ''' that throws OverflowException instead of wrapping.
    ''' </summary>
    Dim _selectedIndex As Short
    ''' <summary>
    ''' These four strings also start as Nothing, so a call such as .Trim or .Length on them throws
    ''' until they are assigned.
    ''' </summary>
    Dim _categoryText As String
    Dim _groupCode As String
    Dim _subgroupCode As String
    Dim _referenceCode As String

    ''' <summary>
    ''' Same Short limit as above. A block, item, column or file count beyond 32,767 raises
    ''' OverflowException on assignment or increment.
    ''' </summary>
    Dim _blockCount As Short
    Dim _itemCount As Short
    Dim _columnCount As Short
    Dim _fileCount As Short

    Dim _annulmentMode As Boolean
    Dim _currentSessionKey As String


#End Region



#Region "Variabili per xml devono essere globali"
    ''' <summary>
    ''' An XmlProcessingInstruction belongs to the XmlDocument that created it. Inserting it into a
    ''' different document throws ArgumentException, so it must be created again whenever a new
    ''' document is built.
    ''' </summary>
    Dim _stylesheetInstruction As XmlProcessingInstruction
    ''' <summary>
    ''' _currentNode keeps a reference to its OwnerDocument. While this field holds a node, that
    ''' whole document stays in memory.
    ''' </summary>
    Dim _currentNode As XmlNode

    ''' <summary>
    ''' XPath queries that use prefixed names must receive this manager in SelectNodes or
    ''' SelectSingleNode, otherwise the prefix is unresolved. Build it from the current document's
    ''' NameTable and rebuild it when the document changes.
    ''' </summary>
    Dim _namespaceManager As XmlNamespaceManager


#End Region
End Class
End Namespace
