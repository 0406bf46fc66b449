' Declares the controls and state of an account lookup form: a master-account combo box, four
' category check boxes, a description filter box, column-choice radio buttons and a three-panel
' status strip. Public fields hold filter criteria, an owner form reference and selected values
' that callers can read or set directly. Private fields keep paging, sort and boundary state.
' Disposal releases the designer component container before the base form.
Imports Ledger.Numbering

Namespace AccountLookup
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, which means Dispose was
        ' called explicitly rather than from the finalizer.
        If disposing Then
            ' The container may never have been created, so the Nothing check prevents a
            ' NullReferenceException.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's own window resources are always
        ' released.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This field is declared without WithEvents, so no Handles clause can attach to the tooltip's
    ''' events.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdFiltro As System.Windows.Forms.Button
    Public WithEvents comboMastro As System.Windows.Forms.ComboBox
    Public WithEvents CheckPassivita As System.Windows.Forms.CheckBox
    Public WithEvents CheckAttivita As System.Windows.Forms.CheckBox
    Public WithEvents CheckRicavi As System.Windows.Forms.CheckBox
    Public WithEvents CheckCosti As System.Windows.Forms.CheckBox
    Public WithEvents lblDescrizione As System.Windows.Forms.Label
    Public WithEvents lblMastro As System.Windows.Forms.Label
    Public WithEvents lblHelp2 As System.Windows.Forms.Label
    Public WithEvents lblHelp1 As System.Windows.Forms.Label
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents txtFiltroDescrizione As mrTextbox.mrTextbox
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents optShowEMAIL As System.Windows.Forms.RadioButton
    Public WithEvents optShowCitta As System.Windows.Forms.RadioButton
    Public WithEvents OptShowCap As System.Windows.Forms.RadioButton
    Public WithEvents OptShowProv As System.Windows.Forms.RadioButton
    Public WithEvents lblColonna As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FrameFiltro As System.Windows.Forms.Panel
    Friend WithEvents FramePatrimoniale As System.Windows.Forms.GroupBox
    Friend WithEvents panelAnaComune As System.Windows.Forms.Panel

    ''' <summary>
    ''' These public fields have no validation, so any value that other code assigns is stored as
    ''' given.
    ''' </summary>
    Public _ownerForm As System.Windows.Forms.Form
    Public _displayOrder As Short
    Public _filterCode As String
    Public _filterValue As String
    Public _filterDescription As String
    Public _filterSpecial As String
    Public _filterNote As String
    Public _subjectText As String
    Public _includeInactive As Boolean

    Public SelectedNote As String
    Public ActionCode As String
    Public _groupText As String
    Public _exportPath As String
    Public _reportTitle As String
    Public _accountCode As String
    Public _accountDescription As String
    Public _periodText As String
    Public _provinceText As String
    Public _cityText As String
    Public _postcodeText As String

    Public IsEditing As Boolean

    ''' <summary>
    ''' The paging, sort and boundary flags are private, so only code inside this class can change
    ''' them; they start at zero and False.
    ''' </summary>
    Private _pageIndex As Integer
    Private _pageCount As Integer
    Private SortMode As Short
    Private _attivitaDone As Boolean

    Private ReachedFirst As Boolean
    Private ReachedLast As Boolean

    Public _showColumn10 As Boolean


End Class
End Namespace
