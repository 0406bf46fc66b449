' Declares the controls and the state fields of a Windows Forms data-entry window, with no methods
' of its own. The window has a main tab control and a second tab control grouping address,
' personal data, documents, notes and events. Alongside the controls it holds the current record's
' key strings, a new-record flag, search and filter text, and grid column and row indexes. Every
' field starts at its language default (False, 0 or Nothing) until it is assigned.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ETS_Istruttori
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any handler with a Handles clause for it
    ''' follows the field. Assigning a new control detaches those handlers from the old instance and
    ''' attaches them to the new one. Friend scope lets any code in the same assembly reach these
    ''' controls.
    ''' </summary>
    Friend WithEvents TabControlMenu As TabControl
    Friend WithEvents TabPageMenuSoci As TabPage
    Friend WithEvents TabPageMenuAnagrafica As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCodiceFiscale As mrTextbox.mrTextbox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtNome As mrTextbox.mrTextbox
    Friend WithEvents txtCognome As mrTextbox.mrTextbox
    Friend WithEvents btnSalva As CButtonLib.CButton
    Friend WithEvents btnAnnulla As CButtonLib.CButton
    Friend WithEvents txtEmail As mrTextbox.mrTextbox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTelefono As mrTextbox.mrTextbox
    Friend WithEvents Label9 As Label
    ''' <summary>
    ''' The registration dates here, and the event dates further down, are held in mrTextbox
    ''' controls rather than DateTimePicker. Their values arrive as text, not as DateTime values.
    ''' </summary>
    Friend WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
    Friend WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox
    Friend WithEvents Label15 As Label
    Friend WithEvents cmbTipologia As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents btnFiltra As CButtonLib.CButton
    Friend WithEvents txtFiltroTesto As mrTextbox.mrTextbox
    Friend WithEvents btnEliminaRecord As CButtonLib.CButton
    Friend WithEvents cmdCercaCF As CButtonLib.CButton
    Friend WithEvents cmbTipologiaFiltro As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents chkIncludiDimessi As CheckBox
    Friend WithEvents chkCessazione As CheckBox
    Friend WithEvents TabControlAdditional As TabControl
    Friend WithEvents TabPageIndi As TabPage
    Friend WithEvents txtCAP As mrTextbox.mrTextbox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtStato As mrTextbox.mrTextbox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtProvincia As mrTextbox.mrTextbox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtCitta As mrTextbox.mrTextbox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtIndirizzo As mrTextbox.mrTextbox
    Friend WithEvents Label11 As Label
    Friend WithEvents TabPageAna As TabPage
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rbMaschio As RadioButton
    Friend WithEvents RBFemmina As RadioButton
    Friend WithEvents txtPOB As mrTextbox.mrTextbox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSOB As mrTextbox.mrTextbox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCOB As mrTextbox.mrTextbox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDOB As mrTextbox.mrTextbox
    Friend WithEvents Label4 As Label
    Friend WithEvents TabPageDocu As TabPage
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnCertificato1 As CButtonLib.CButton
    Friend WithEvents btnCertificato2 As CButtonLib.CButton
    Friend WithEvents btnShowAlleg2 As CButtonLib.CButton
    Friend WithEvents DTPAllegato1 As mrTextbox.mrTextbox
    Friend WithEvents DTPAllegato2 As mrTextbox.mrTextbox
    Friend WithEvents chkPromemoria1 As CheckBox
    Friend WithEvents chkPromemoria2 As CheckBox
    Friend WithEvents btnShowAlleg1 As CButtonLib.CButton
    Friend WithEvents TabPageNote As TabPage
    Friend WithEvents txtNote As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents TabPageEventi As TabPage
    Friend WithEvents GB_Eventi As GroupBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txtDesk_Evento As mrTextbox.mrTextbox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtTitolo_Evento As mrTextbox.mrTextbox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbEventColor As ComboBox
    Friend WithEvents GB_EventiDays As GroupBox
    ''' <summary>
    ''' The event start and end times use DateTimePicker, unlike the event dates, so each time comes
    ''' out as a DateTime value.
    ''' </summary>
    Friend WithEvents DTP_EventoOra_INI As DateTimePicker
    Friend WithEvents chkEventoSettimanale As CheckBox
    Friend WithEvents Label32 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents DTP_EventoData_END As mrTextbox.mrTextbox
    Friend WithEvents Label29 As Label
    Friend WithEvents DTP_EventoData_INI As mrTextbox.mrTextbox
    Friend WithEvents chkEscludiFeste As CheckBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    ''' <summary>
    ''' The weekday choices are seven independent CheckBox controls rather than radio buttons. Any
    ''' combination of days, from none to all seven, can be checked at once.
    ''' </summary>
    Friend WithEvents chkDomenica As CheckBox
    Friend WithEvents chkSabato As CheckBox
    Friend WithEvents chkVenerdi As CheckBox
    Friend WithEvents chkGiovedi As CheckBox
    Friend WithEvents chkMercoledi As CheckBox
    Friend WithEvents chkMartedi As CheckBox
    Friend WithEvents chkLunedi As CheckBox
    Friend WithEvents btnSalvaEvento As CButtonLib.CButton
    Friend WithEvents GB_ABBONAMENTI As GroupBox
    Friend WithEvents btnStampa As CButtonLib.CButton
    Friend WithEvents Label33 As Label
    Friend WithEvents DTP_EventoOra_END As DateTimePicker
    Friend WithEvents txtCodiceFCI As mrTextbox.mrTextbox
    Friend WithEvents Label41 As Label
    Friend WithEvents txtCodUCI As mrTextbox.mrTextbox
    Friend WithEvents Label40 As Label
    Friend WithEvents btnExit As CButtonLib.CButton

    ''' <summary>
    ''' These three members are Public, so code outside the assembly can set them as well as read
    ''' them. Until assigned, pubIsNewRecord is False, while pubCODISTRU and pubCodAna are Nothing.
    ''' </summary>
    Public pubIsNewRecord As Boolean
    Public pubCODISTRU As String
    ''' <summary>
    ''' An Integer column index defaults to 0, which is also the index of a grid's first column. A
    ''' value of 0 alone cannot tell "never set" apart from "first column".
    ''' </summary>
    Private HiddenColumnIndex As Integer
    Public pubCodAna As String
    Private _sortIndex As Integer
    Private _searchText As String
    ''' <summary>
    ''' The original fiscal code and email are held separately from the text boxes. That keeps the
    ''' values the record had before editing available next to whatever the boxes currently show.
    ''' </summary>
    Private _originalFiscalCode As String
    Private _originalEmail As String
    Private _lastSearchText As String
    Private _selectedCity As String
    Private _selectedType As String
    ''' <summary>
    ''' Like the column indexes, _selectedRowIndex starts at 0, the first row's index, until it is
    ''' assigned.
    ''' </summary>
    Private _selectedRowIndex As Integer
    Private _currentEventCode As String
    ''' <summary>
    ''' DeleteColumnIndex and EditColumnIndex also default to 0. Until both are set, they equal each
    ''' other and HiddenColumnIndex.
    ''' </summary>
    Private DeleteColumnIndex As Integer
    Private EditColumnIndex As Integer
End Class
End Namespace
