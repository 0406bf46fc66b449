' Declares, as fields of a Windows Forms dialog, the controls of a print-layout screen and a few
' private values that hold its state. The controls are arranged in group boxes and panels across
' three tab pages under one TabControl, alongside a data grid, custom text boxes, two file dialogs
' and a seven-label status strip. Every control field is Nothing until something assigns it, so
' any code that touches these controls must run after that assignment. The private String,
' Integer, Short and Boolean fields start at their type defaults, and any member of the class can
' read or change them.
Namespace DocumentLayout
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private and declared without WithEvents, so no Handles clause can target it; it stays
    ''' Nothing until assigned.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public and declared without WithEvents, so code outside the form can reach it directly and
    ''' its events need AddHandler rather than Handles.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Friend lets any code in the same assembly read or replace these controls. WithEvents means
    ''' that assigning a new instance moves the Handles-bound handlers to the new control and
    ''' unhooks them from the old one.
    ''' </summary>
    Friend WithEvents captionLabel5 As System.Windows.Forms.Label
    Friend WithEvents captionLabel4 As System.Windows.Forms.Label
    ''' <summary>
    ''' A GroupBox carries its children with it: when the frame is disabled or hidden, so are the
    ''' controls inside it, so enabling a button inside a disabled frame has no visible effect.
    ''' </summary>
    Friend WithEvents optionsFrame2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' VB names ignore case, so this field hides the inherited Form.CancelButton property; setting
    ''' the button that Esc triggers needs MyBase.CancelButton.
    ''' </summary>
    Friend WithEvents cancelButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The four numbered register buttons are separate fields, not an array, so looping over them
    ''' needs an explicit list built from these fields.
    ''' </summary>
    Friend WithEvents registerButton4 As System.Windows.Forms.Button
    Friend WithEvents registerButton3 As System.Windows.Forms.Button
    Friend WithEvents registerButton2 As System.Windows.Forms.Button
    Friend WithEvents registerButton1 As System.Windows.Forms.Button
    Friend WithEvents buttonsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents resetButton As System.Windows.Forms.Button
    Friend WithEvents previewButton2 As System.Windows.Forms.Button
    Friend WithEvents layoutFrame1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These are also independent variables, so each button's events must be bound on its own,
    ''' through Handles or AddHandler.
    ''' </summary>
    Friend WithEvents servicesButton4 As System.Windows.Forms.Button
    Friend WithEvents commercialButton5 As System.Windows.Forms.Button
    Friend WithEvents professionalButton4 As System.Windows.Forms.Button
    Friend WithEvents commercialButton1 As System.Windows.Forms.Button
    Friend WithEvents commercialButton2 As System.Windows.Forms.Button
    Friend WithEvents commercialButton3 As System.Windows.Forms.Button
    Friend WithEvents commercialButton4 As System.Windows.Forms.Button
    Friend WithEvents servicesButton1 As System.Windows.Forms.Button
    Friend WithEvents servicesButton2 As System.Windows.Forms.Button
    Friend WithEvents servicesButton3 As System.Windows.Forms.Button
    Friend WithEvents professionalButton1 As System.Windows.Forms.Button
    Friend WithEvents professionalButton2 As System.Windows.Forms.Button
    Friend WithEvents professionalButton3 As System.Windows.Forms.Button
    Friend WithEvents receiptButton1 As System.Windows.Forms.Button
    Friend WithEvents captionLabel6 As System.Windows.Forms.Label
    Friend WithEvents quickChoiceFrame As System.Windows.Forms.GroupBox
    Friend WithEvents deferredInvoiceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents setLayoutButton As System.Windows.Forms.Button
    Friend WithEvents layoutComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents documentTypeTextBox As mrTextbox.mrTextbox
    Friend WithEvents captionLabel11 As System.Windows.Forms.Label
    Friend WithEvents captionLabel10 As System.Windows.Forms.Label
    Friend WithEvents label3Item28 As System.Windows.Forms.Label
    Friend WithEvents label3Item0 As System.Windows.Forms.Label
    Friend WithEvents letterheadFrame As System.Windows.Forms.GroupBox
    Friend WithEvents importCoordButton As System.Windows.Forms.Button
    Friend WithEvents xlsFtButton As System.Windows.Forms.Button
    Friend WithEvents xlsFtCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' From here on the types are unqualified, so Label, GroupBox, Button and the rest resolve only
    ''' through namespace imports. Removing that import breaks these declarations.
    ''' </summary>
    Friend WithEvents captionLabel1 As Label
    Friend WithEvents xlsFrame As GroupBox
    Friend WithEvents tab1Panel As Panel
    Friend WithEvents tabPage0 As TabPage
    Friend WithEvents okButton As Button
    Friend WithEvents companyDataButton As Button
    Friend WithEvents headerTextBox1 As mrTextbox.mrTextbox
    Friend WithEvents headerTextBox2 As mrTextbox.mrTextbox
    Friend WithEvents headerTextBox3 As mrTextbox.mrTextbox
    Friend WithEvents headerTextBox4 As mrTextbox.mrTextbox
    Friend WithEvents headerTextBox5 As mrTextbox.mrTextbox
    Friend WithEvents headerTextBox6 As mrTextbox.mrTextbox
    Friend WithEvents bottomTextBox1 As mrTextbox.mrTextbox
    Friend WithEvents bottomTextBox2 As mrTextbox.mrTextbox
    Friend WithEvents bottomTextBox3 As mrTextbox.mrTextbox
    Friend WithEvents label8Item0 As Label
    Friend WithEvents label8Item31 As Label
    Friend WithEvents label8Item24 As Label
    Friend WithEvents tab2Panel As Panel
    Friend WithEvents tabPage1 As TabPage
    Friend WithEvents restoreTempButton As Button
    Friend WithEvents saveTempButton As Button
    Friend WithEvents filterButton As Button
    Friend WithEvents filterFieldTextBox As mrTextbox.mrTextbox
    Friend WithEvents noBackgroundButton As Button
    Friend WithEvents noLogoButton As Button
    Friend WithEvents updateRecordButton As Button
    Friend WithEvents loadButton As Button
    Friend WithEvents backgroundButton As Button
    Friend WithEvents logoButton As Button
    Friend WithEvents previewButton As Button
    Friend WithEvents exportButton As Button
    Friend WithEvents importButton As Button
    Friend WithEvents paintButton As Button
    ''' <summary>
    ''' OpenDialog and SaveDialog are declared without WithEvents, so no Handles clause can bind to
    ''' their events; handlers have to be attached with AddHandler.
    ''' </summary>
    Public OpenDialog As OpenFileDialog
    Public SaveDialog As SaveFileDialog
    Friend WithEvents leftMarginTextBox As mrTextbox.mrTextbox
    Friend WithEvents topMarginTextBox As mrTextbox.mrTextbox
    Friend WithEvents label8Item2 As Label
    Friend WithEvents label8Item1 As Label
    Friend WithEvents filterFieldLabel As Label
    Friend WithEvents adjustLabel As Label
    Friend WithEvents documentTypeFrame As GroupBox
    Friend WithEvents layoutGrid As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents note55Label As Label
    Friend WithEvents note47Label As Label
    Friend WithEvents tab3Panel As Panel
    Friend WithEvents customizeTabPage As TabPage
    ''' <summary>
    ''' A TabPage appears only after it is added to the TabControl's TabPages collection. A panel
    ''' appears only after it is added to its page's Controls.
    ''' </summary>
    Friend WithEvents mainTabControl As TabControl
    ''' <summary>
    ''' The seven status labels appear only once they are in the StatusStrip's Items collection;
    ''' declaring them places nothing on screen.
    ''' </summary>
    Friend WithEvents statusPanel1 As ToolStripStatusLabel
    Friend WithEvents statusPanel2 As ToolStripStatusLabel
    Friend WithEvents statusPanel3 As ToolStripStatusLabel
    Friend WithEvents statusPanel4 As ToolStripStatusLabel
    Friend WithEvents statusPanel5 As ToolStripStatusLabel
    Friend WithEvents statusPanel6 As ToolStripStatusLabel
    Friend WithEvents statusPanel7 As ToolStripStatusLabel
    Friend WithEvents statusBar As StatusStrip
    ''' <summary>
    ''' WithEvents accepts only a class or interface type, so these label collections are reference
    ''' types whose events Handles clauses can bind to.
    ''' </summary>
    Friend WithEvents captionLabel3 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents captionLabel8 As FormControls.ControlCollections.LabelCollection
    Friend WithEvents rightGroupBox As GroupBox

    ''' <summary>
    ''' A Short holds -32768 to 32767 and starts at 0, so code that reads ExportMode before anything
    ''' assigns it sees 0.
    ''' </summary>
    Private ExportMode As Short
    ''' <summary>
    ''' One As clause applies to every name in the list, so all of these are String and hold Nothing
    ''' until assigned.
    ''' </summary>
    Private _comboListItems, ExportStatus, FormattedAmountA, ImportSettingThree As String
    Private ImportSettingTwo, ImportSettingFive, ImportSettingFour, ImportSettingOne As String
    Private FormattedAmountC As String
    ''' <summary>
    ''' Each name shares the Integer type and starts at 0 until assigned.
    ''' </summary>
    Private ConfigFlagOne, ConfigFlagTwo, ConfigFlagThree, ConfigFlagFour, ConfigFlagFive As Integer
    Private ConfigFlagSix As Integer
    ''' <summary>
    ''' Starts False and keeps that value until code sets it.
    ''' </summary>
    Private _isDirty2 As Boolean
    ''' <summary>
    ''' A Short like ExportMode, so it starts at 0 and cannot go past 32767 without an overflow
    ''' exception.
    ''' </summary>
    Private BaseIndex As Short
    ''' <summary>
    ''' Starts False until assigned.
    ''' </summary>
    Private _isLandscape As Boolean
End Class
End Namespace
