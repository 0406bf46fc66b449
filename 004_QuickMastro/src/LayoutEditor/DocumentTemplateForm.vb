' Declares the controls and working state of a Windows Forms dialog for editing document layouts.
' A three-page tab control holds group boxes of action buttons, header and footer text boxes, a
' document-type frame and a layout grid, alongside file dialogs, a tooltip and a status strip of
' seven labels. Because the controls are WithEvents fields, any Handles clause in the partial
' class can bind to their events. The plain fields at the end hold layout, company and display
' settings that the form's code shares.
Namespace LayoutEditor
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class DocumentTemplateForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public and not WithEvents, so outside code can set hints directly, but its events cannot be
    ''' bound with Handles. One ToolTip instance can supply hints for any number of controls.
    ''' </summary>
    Public Hints As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches the Handles-bound handlers from the
    ''' old instance and attaches them to the new one. Replacing a control through its field
    ''' therefore keeps its handlers working.
    ''' </summary>
    Friend WithEvents _headingLabel5 As System.Windows.Forms.Label
    Friend WithEvents _headingLabel4 As System.Windows.Forms.Label
    Friend WithEvents _secondFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _cancelButton As System.Windows.Forms.Button
    Friend WithEvents _registrationButton4 As System.Windows.Forms.Button
    Friend WithEvents _registrationButton3 As System.Windows.Forms.Button
    Friend WithEvents _registrationButton2 As System.Windows.Forms.Button
    Friend WithEvents _registrationButton1 As System.Windows.Forms.Button
    Friend WithEvents _buttonsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _resetButton As System.Windows.Forms.Button
    Friend WithEvents _previewButton2 As System.Windows.Forms.Button
    Friend WithEvents _firstFrame As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The numbered button families (commercial 1 to 5, services 1 to 4, professional 1 to 4,
    ''' receipt 1) are separate fields, not array slots. Code must name each button individually,
    ''' and the number is not an index.
    ''' </summary>
    Friend WithEvents _servicesButton4 As System.Windows.Forms.Button
    Friend WithEvents _commercialButton5 As System.Windows.Forms.Button
    Friend WithEvents _professionalButton4 As System.Windows.Forms.Button
    Friend WithEvents _commercialButton1 As System.Windows.Forms.Button
    Friend WithEvents _commercialButton2 As System.Windows.Forms.Button
    Friend WithEvents _commercialButton3 As System.Windows.Forms.Button
    Friend WithEvents _commercialButton4 As System.Windows.Forms.Button
    Friend WithEvents _servicesButton1 As System.Windows.Forms.Button
    Friend WithEvents _servicesButton2 As System.Windows.Forms.Button
    Friend WithEvents _servicesButton3 As System.Windows.Forms.Button
    Friend WithEvents _professionalButton1 As System.Windows.Forms.Button
    Friend WithEvents _professionalButton2 As System.Windows.Forms.Button
    Friend WithEvents _professionalButton3 As System.Windows.Forms.Button
    Friend WithEvents _receiptButton1 As System.Windows.Forms.Button
    Friend WithEvents _headingLabel6 As System.Windows.Forms.Label
    Friend WithEvents _shortcutFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _setLayoutButton As System.Windows.Forms.Button
    Friend WithEvents _layoutComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Every text-entry field on the form uses mrTextbox.mrTextbox rather than the standard
    ''' TextBox.
    ''' </summary>
    Friend WithEvents _documentTypeTextBox As mrTextbox.mrTextbox
    Friend WithEvents _headingLabel11 As System.Windows.Forms.Label
    Friend WithEvents _headingLabel10 As System.Windows.Forms.Label
    Friend WithEvents _labelThree28 As System.Windows.Forms.Label
    Friend WithEvents _labelThree0 As System.Windows.Forms.Label
    Friend WithEvents _letterheadFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _importCoordButton As System.Windows.Forms.Button
    Friend WithEvents _helpButton As System.Windows.Forms.Button
    Friend WithEvents _xlsFtButton As System.Windows.Forms.Button
    Friend WithEvents _xlsFtCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _headingLabel1 As System.Windows.Forms.Label
    Friend WithEvents _xlsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _tab1Panel As System.Windows.Forms.Panel
    Friend WithEvents _tab1Page0 As System.Windows.Forms.TabPage
    Friend WithEvents _okButton As System.Windows.Forms.Button
    Friend WithEvents _companyDataButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The six header lines and three footer lines are distinct fields. Reading or clearing them
    ''' all means listing each field explicitly.
    ''' </summary>
    Friend WithEvents _headerTextBox1 As mrTextbox.mrTextbox
    Friend WithEvents _headerTextBox2 As mrTextbox.mrTextbox
    Friend WithEvents _headerTextBox3 As mrTextbox.mrTextbox
    Friend WithEvents _headerTextBox4 As mrTextbox.mrTextbox
    Friend WithEvents _headerTextBox5 As mrTextbox.mrTextbox
    Friend WithEvents _headerTextBox6 As mrTextbox.mrTextbox
    Friend WithEvents _footerTextBox1 As mrTextbox.mrTextbox
    Friend WithEvents _footerTextBox2 As mrTextbox.mrTextbox
    Friend WithEvents _footerTextBox3 As mrTextbox.mrTextbox
    Friend WithEvents _labelEight0 As System.Windows.Forms.Label
    Friend WithEvents _labelEight31 As System.Windows.Forms.Label
    Friend WithEvents _labelEight24 As System.Windows.Forms.Label
    Friend WithEvents _tab2Panel As System.Windows.Forms.Panel
    Friend WithEvents _tab2Page As System.Windows.Forms.TabPage
    Friend WithEvents _restoreTmpButton As System.Windows.Forms.Button
    Friend WithEvents _saveTmpButton As System.Windows.Forms.Button
    Friend WithEvents _filterButton As System.Windows.Forms.Button
    Friend WithEvents _filterFieldTextBox As mrTextbox.mrTextbox
    Friend WithEvents _noBackgroundButton As System.Windows.Forms.Button
    Friend WithEvents _noLogoButton As System.Windows.Forms.Button
    Friend WithEvents _updateRecordButton As System.Windows.Forms.Button
    Friend WithEvents _loadButton As System.Windows.Forms.Button
    Friend WithEvents _backgroundButton As System.Windows.Forms.Button
    Friend WithEvents _logoButton As System.Windows.Forms.Button
    Friend WithEvents _previewButton As System.Windows.Forms.Button
    Friend WithEvents _exportButton As System.Windows.Forms.Button
    Friend WithEvents _importButton As System.Windows.Forms.Button
    Friend WithEvents _paintButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Like Hints, the two dialogs are Public and not WithEvents, so other classes can configure
    ''' them directly. Any event on them needs AddHandler instead of Handles.
    ''' </summary>
    Public OpenFileChooser As System.Windows.Forms.OpenFileDialog
    Public SaveFileChooser As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _filterFieldLabel As System.Windows.Forms.Label
    Friend WithEvents _adjustLabel As System.Windows.Forms.Label
    Friend WithEvents _documentTypeFrame As System.Windows.Forms.GroupBox
    Friend WithEvents _layoutGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents _noteLabel55 As System.Windows.Forms.Label
    Friend WithEvents _noteLabel47 As System.Windows.Forms.Label
    Friend WithEvents _tab3Panel As System.Windows.Forms.Panel
    Friend WithEvents _personalizeTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _mainTabControl As System.Windows.Forms.TabControl
    ''' <summary>
    ''' The seven status labels are separate fields. Code addressing them must name each one,
    ''' because no collection groups them.
    ''' </summary>
    Friend WithEvents _statusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents _infoLabel As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _detailLabel As FormControls.ControlCollections.LabelCollection
    Friend WithEvents _groupBoxRight As System.Windows.Forms.GroupBox
    Friend WithEvents _documentTypeBox As mrTextbox.mrTextbox
    Friend WithEvents _captionLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level Dim fields are Private. This two-dimensional Object array is Nothing until code
    ''' assigns it, and each element is untyped, so a value read from it needs a conversion before
    ''' typed use.
    ''' </summary>
    Dim _layoutData As Object(,)

    ''' <summary>
    ''' As a Short it ranges from -32768 to 32767. Under VB's default overflow checking, assigning a
    ''' larger Integer raises an OverflowException at runtime.
    ''' </summary>
    Private _activeLayoutIndex As Short

    ''' <summary>
    ''' String fields start as Nothing. VB's = operator treats Nothing as equal to an empty string,
    ''' but calling a member such as Length on Nothing throws.
    ''' </summary>
    Dim _comboListItems As String
    Dim _companyName As String
    Dim _companyAddress As String
    Dim _companyPhone As String
    Dim _companyEmail As String
    Dim _companyNote As String
    Dim _imagePath As String
    Dim _backgroundPath As String
    Dim _captionText As String

    ''' <summary>
    ''' Integer fields start at 0 and Boolean fields at False. For example, _isInitialized reads
    ''' False until some code sets it.
    ''' </summary>
    Dim _fontSize As Integer
    Dim _footerMode As Integer
    Dim _headerMode As Integer
    Dim _captionMode As Integer
    Dim _marginBottom As Integer
    Dim _columnCount As Integer
    Dim _isInitialized As Boolean
    ''' <summary>
    ''' Short, unlike the Integer settings above, so it shares the -32768 to 32767 range and
    ''' overflow behaviour of _activeLayoutIndex.
    ''' </summary>
    Dim _alignment As Short
    Dim _backgroundVisible As Boolean

End Class
End Namespace
