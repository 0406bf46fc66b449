' Holds control fields for one part of the partial invoice entry form class, each declared
' WithEvents so handler methods in any part of the class can bind to its events through Handles
' clauses.
Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because the class itself is Friend, these Public fields are still reachable only from inside
    ''' this assembly, the same as the Friend ones.
    ''' </summary>
    Public WithEvents FlexFA As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexGC As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexFV As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdCancella As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Public WithEvents chkRatei As CheckBox
    Public WithEvents lblPartitaIVA As Label
    Public WithEvents frameRatei As GroupBox
    Public WithEvents FlexRatei As UC_FLEXGRID.UC_DataGridView
    Public WithEvents lblHelpRateo As Label
    Friend WithEvents GB_Salva As GroupBox
    Public WithEvents frameAllegati As GroupBox
    Public WithEvents cmdEraseAllegato As Button
    Public WithEvents cmdShowAllegato As Button
    Public WithEvents cmdAllegaIns As Button
    ''' <summary>
    ''' These are ToolStripStatusLabel items, so they belong to a status strip's item collection
    ''' rather than to the form's Controls collection.
    ''' </summary>
    Friend WithEvents _StatusBar1_Panel11 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As ToolStripStatusLabel
    Public WithEvents btnTotaleDinamico As Button

    Public WithEvents frameAvantiDietro As GroupBox
    Public WithEvents btnPrecNum As Button
    Public WithEvents btnNextNum As Button
    Public WithEvents cmdShowFTE As Button
    Public WithEvents txtDeskIVAACQ As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAACQ As mrTextbox.mrTextbox
    Public WithEvents Label5 As Label
    Public WithEvents txtDeskIVAVEN As mrTextbox.mrTextbox
    Public WithEvents txtCodIVAVEN As mrTextbox.mrTextbox
    Public WithEvents Label7 As Label
End Class
End Namespace
