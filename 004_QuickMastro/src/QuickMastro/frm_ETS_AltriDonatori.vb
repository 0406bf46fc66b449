' Declares the controls and private state of a Windows Forms window. The window pairs a filterable
' list (a UC_DataGridView grid with a text box, filter combo boxes and an include checkbox) with a
' tabbed edit area and a second grid for subscriptions. Every control is a Friend WithEvents
' field, so any code in the assembly can reach it, and handlers written with a Handles clause
' attach automatically whenever the field is assigned. The Private fields at the end hold state
' that the rest of the partial class must set and read. None of them is initialized here.
Namespace QuickMastro
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_ETS_AltriDonatori
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring a control as a field does not place it on the form. Its parent and position are
    ''' fixed only when it is added to a container's Controls collection, so the order of these
    ''' declarations has no effect on the layout.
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
    ''' The date fields named DTP_ are mrTextbox.mrTextbox rather than DateTimePicker. Any date they
    ''' hold must therefore be read and written through that control's own members, not through a
    ''' Value property of type Date.
    ''' </summary>
    Friend WithEvents DTP_FineIscrizione As mrTextbox.mrTextbox
    Friend WithEvents DTP_InizioIscrizione As mrTextbox.mrTextbox
    Friend WithEvents Label15 As Label
    ''' <summary>
    ''' This grid and gridAbbonamenti below share the same UC_DataGridView type, so code written for
    ''' one list grid can be reused on the other.
    ''' </summary>
    Friend WithEvents gridLista As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents cmbTipologia As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents btnFiltra As CButtonLib.CButton
    Friend WithEvents txtFiltroTesto As mrTextbox.mrTextbox
    Friend WithEvents btnEliminaRecord As CButtonLib.CButton
    Friend WithEvents cmdCercaCF As CButtonLib.CButton
    Friend WithEvents cmbTipologiaFiltro As ComboBox
    Friend WithEvents Label20 As Label
    Friend WithEvents chkIncludiDimessi As CheckBox
    Friend WithEvents chkRecesso As CheckBox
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
    ''' <summary>
    ''' When both radio buttons share one parent container, WinForms clears the other automatically
    ''' on each check. That leaves at most one of them checked, though both can start unchecked.
    ''' </summary>
    Friend WithEvents rbMaschio As RadioButton
    Friend WithEvents RBFemmina As RadioButton
    Friend WithEvents txtPOB As mrTextbox.mrTextbox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSOB As mrTextbox.mrTextbox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCOB As mrTextbox.mrTextbox
    Friend WithEvents Label5 As Label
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
    Friend WithEvents TabPageMailing As TabPage
    Friend WithEvents chkAutorizzaSMS As CheckBox
    Friend WithEvents chkAutorizzaEMAIL As CheckBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txtSMS As mrTextbox.mrTextbox
    Friend WithEvents Label23 As Label
    Friend WithEvents txtEmailList As mrTextbox.mrTextbox
    Friend WithEvents Label22 As Label
    Friend WithEvents TabPageAbbona As TabPage
    Friend WithEvents gridAbbonamenti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents GB_ABBONAMENTI As GroupBox
    Friend WithEvents btnStampa As CButtonLib.CButton
    Friend WithEvents GB_NewAbb As GroupBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtNoteNewAbb As mrTextbox.mrTextbox
    Friend WithEvents Label24 As Label
    Friend WithEvents cmbListaAbbonamenti As ComboBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txtTotaleNewAbb As mrTextbox.mrTextbox
    Friend WithEvents DTP_END_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents DTP_INI_NEWABB As mrTextbox.mrTextbox
    Friend WithEvents Label29 As Label
    Friend WithEvents cmbModPagamento As ComboBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents TabPageCancella As TabPage
    Friend WithEvents btnDeleteRecords As CButtonLib.CButton
    Friend WithEvents txtEndID As mrTextbox.mrTextbox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtStartID As mrTextbox.mrTextbox
    Friend WithEvents Label28 As Label
    Friend WithEvents btnCreaCodFiscale As CButtonLib.CButton
    Friend WithEvents DTP_DOB As mrTextbox.mrTextbox
    Friend WithEvents btnSalvaAbbonamento As CButtonLib.CButton
    Friend WithEvents cmbAbbonamentoFiltro As ComboBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents txtSingolaRataNewAbb As mrTextbox.mrTextbox
    Friend WithEvents btnExit As CButtonLib.CButton

    ''' <summary>
    ''' An Integer field starts at 0 until assigned. An unset record id therefore cannot be told
    ''' apart from an assigned 0 by its value alone.
    ''' </summary>
    Private _recordId As Integer
    ''' <summary>
    ''' The Public fields can be written from outside the form, for example before it is shown. They
    ''' start at False or Nothing until something assigns them.
    ''' </summary>
    ''' <summary>
    ''' This is Nothing, not an empty string, until assigned. Calling a String method on it before
    ''' then raises NullReferenceException.
    ''' </summary>
    Private _donorId As Integer
    ''' <summary>
    ''' This also defaults to 0, which is the first valid position in a zero-based list, unlike the
    ''' -1 that WinForms list controls use for no selection.
    ''' </summary>
    Private _selectedIndex As Integer
    ''' <summary>
    ''' These String fields are Nothing until assigned. String.IsNullOrEmpty treats Nothing and an
    ''' empty string alike, but calling an instance member such as Length or Trim on Nothing raises
    ''' NullReferenceException.
    ''' </summary>
    Private _editedFiscalCode As String
    Private _currentSearchText As String
    Private _pendingFileName As String
    Private _importPath As String
    Private _exportPath As String
    Private _tempText As String
    Private _pageIndex As Integer
    ''' <summary>
    ''' The list is Nothing until a New List is assigned. Calling Add on it, or looping over it with
    ''' For Each, before then raises NullReferenceException.
    ''' </summary>
    Private _subscriptions As List(Of Mod_VARIE_ETS.clsAbbonamenti)
    ''' <summary>
    ''' Like the other Integer fields, this stays 0 until some code sets it. A 0 here is read the
    ''' same way as an empty result.
    ''' </summary>
    Private _totalCount As Integer
    Private _lastSavedId As Integer

End Class
End Namespace
