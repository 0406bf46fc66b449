' Declares the designer half of a Windows Forms dialog for VAT rates: command buttons, a grid,
' text boxes for a rate and its descriptions, an OptionArt74 group with two more rate boxes, and a
' status strip. It also holds public fields that other code can set or read. Dispose releases the
' designer's component container before the base form cleans up.
Namespace App.VatDetails
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class VatRateForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call; on the finalizer path
        ' (Disposing False), managed objects must not be touched.
        If Disposing Then
            ' The container stays Nothing when no component needing it was created, so this check
            ' avoids a null reference.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' Runs on both paths, so the base Form always frees its own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this tooltip.
    ''' </summary>
    Public _helpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdAdd As System.Windows.Forms.Button
    Public WithEvents cmdModify As System.Windows.Forms.Button
    Public WithEvents cmdSel As System.Windows.Forms.Button
    Public WithEvents LabelHelp As System.Windows.Forms.Label
    Public WithEvents frmIva As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents txtaliquota As mrTextbox.mrTextbox
    Public WithEvents txtDescrizione As mrTextbox.mrTextbox
    Public WithEvents txtFullDescrizione As mrTextbox.mrTextbox
    Public WithEvents lblFullDesk As System.Windows.Forms.Label
    Public WithEvents lblDesk As System.Windows.Forms.Label
    Public WithEvents lblAliq As System.Windows.Forms.Label
    Public WithEvents frmDetails As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar2_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar2 As System.Windows.Forms.StatusStrip
    Public WithEvents OptionArt74 As FormControls.ControlCollections.RadioButtonCollection
    ''' <summary>
    ''' Friend members are visible only inside this assembly, unlike the Public controls above.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FlexConti As UC_FLEXGRID.UC_DataGridView
    Friend WithEvents FrameArt74 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAliqAgricOrdinaria As mrTextbox.mrTextbox
    Friend WithEvents txtAliqCompensazione As mrTextbox.mrTextbox

    ''' <summary>
    ''' None of these fields has an initializer, so the Booleans start False and the Strings start
    ''' Nothing.
    ''' </summary>
    Public ShowActiveOnly As Boolean
    Public AddCollectedItems As Boolean
    Public ExitRequested As Boolean
    Public SkipMatchedItems As Boolean
    Public SkipUnmatchedItems As Boolean
    Public SelectedCode As String
    Public SelectedDescription As String
    Public SelectedNatureCode As String
    Public bFromOpenCont As Boolean
    Public CurrentFilter As String
    Public IsClosing As Boolean

    Private _flagEight As Boolean
    ''' <summary>
    ''' A Short holds only -32768 to 32767; assigning a larger value overflows.
    ''' </summary>
    Private _codeNumber As Short
    Public SelectedOrdinaryAgriRate As String
    Private _flagNine As Boolean
    Private _flagSeven As Boolean
    ' Title of the form's message boxes, and the open mode (the append lock) its rate table is written in.
    Private ReadOnly SyranorTitle As String = Resources2.StringTable.GetString2(1720)
    ''' <summary>
    ''' Read once per instance from the string table; ReadOnly keeps it fixed afterwards.
    ''' </summary>
    Private ReadOnly cFILEATECO As String = Resources2.StringTable.GetString2(70)
    Private _currentRecNo As Integer
End Class
End Namespace
