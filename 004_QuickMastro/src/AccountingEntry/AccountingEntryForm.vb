' Declares the designer half of a Windows Forms dialog: its control fields, a component container
' and the cleanup that releases them. Every control is declared WithEvents, so event handlers
' elsewhere in this partial class can attach through Handles clauses that name these fields. The
' textboxes come in families named Codice, Descrizione, Importo, DareAvere and DeskAgg, each
' suffixed 0 through 8, plus AttivoCode boxes suffixed 0 through 6. A few public string fields and
' two private flags carry state alongside the controls.
Namespace AccountingEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountingEntryForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only when called through Dispose(); on the finalizer path it is False
        ' and managed objects such as the container must not be touched, so only the base cleanup
        ' runs.
        If Disposing Then
            ' Skips the call when the container was never created, which would otherwise raise a
            ' NullReferenceException during disposal.
            If Not (Components Is Nothing) Then
                Components.Dispose()
            End If
        End If
        ' Runs in both cases so the base Form releases its window handle and child controls;
        ' leaving it out would leak them even when the container was disposed.
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private Components As System.ComponentModel.IContainer

    Friend WithEvents AllineaButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Each of the five textbox families has nine members suffixed 0 to 8; renaming or removing one
    ''' breaks every Handles clause or statement that refers to it by name.
    ''' </summary>
    Friend WithEvents DeskAggTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox7 As mrTextbox.mrTextbox
    Friend WithEvents CodiceTextbox8 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox7 As mrTextbox.mrTextbox
    Friend WithEvents DescrizioneTextbox8 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox7 As mrTextbox.mrTextbox
    Friend WithEvents ImportoTextbox8 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox7 As mrTextbox.mrTextbox
    Friend WithEvents DareAvereTextbox8 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox7 As mrTextbox.mrTextbox
    Friend WithEvents DeskAggTextbox8 As mrTextbox.mrTextbox
    ''' <summary>
    ''' Label suffixes are not contiguous, so the number in a name gives no position or count.
    ''' </summary>
    Friend WithEvents FieldLabel12 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel11 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel8 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel7 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel13 As System.Windows.Forms.Label
    Friend WithEvents ContiFrame As System.Windows.Forms.GroupBox
    Friend WithEvents SuRedditoCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents EraseButton As System.Windows.Forms.Button
    Friend WithEvents ButtonFrame As System.Windows.Forms.GroupBox
    Friend WithEvents MaskTextbox As mrTextbox.mrTextbox
    Friend WithEvents FourthFrame As System.Windows.Forms.GroupBox
    Friend WithEvents DocTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FirstFrame As System.Windows.Forms.GroupBox
    Friend WithEvents DeskMaskTextbox As mrTextbox.mrTextbox
    ''' <summary>
    ''' This family has seven members, suffixed 0 to 6, two fewer than the families above.
    ''' </summary>
    Friend WithEvents AttivoCodeTextbox0 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox1 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox2 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox3 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox4 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox5 As mrTextbox.mrTextbox
    Friend WithEvents AttivoCodeTextbox6 As mrTextbox.mrTextbox
    Friend WithEvents FieldLabel3 As System.Windows.Forms.Label
    Friend WithEvents FieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents DeskFrame As System.Windows.Forms.GroupBox
    Friend WithEvents DocTypeLabel As System.Windows.Forms.Label
    Friend WithEvents FifthFrame As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ToolStripStatusLabel items show only after being added to a StatusStrip's Items collection;
    ''' declaring the field alone displays nothing.
    ''' </summary>
    Friend WithEvents StatusPanel1Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel2Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel3Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel4Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel5Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel6Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel7Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusPanel8Label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents CompensoTerziCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Plain public fields rather than properties: they start as Nothing, raise no change
    ''' notification, and any code holding the form can read or overwrite them.
    ''' </summary>
    Public MaskValue As String
    Public DeskValue As String
    Public CodeValue As String
    Public DescriptionValue As String
    Public AmountValue As String
    Public DareAvereValue As String

    ''' <summary>
    ''' Both start as False and, being private, can be changed only by code in this class, including
    ''' its other partial parts.
    ''' </summary>
    Private InternalFlag1 As Boolean
    Private InternalFlag2 As Boolean
End Class
End Namespace
