Namespace App.VatRegister
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

    'Form esegue l'override dei metodi Dispose per pulire l'elenco dei
    'componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents chkSelSenzaXML As System.Windows.Forms.CheckBox
    Public ExportSaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cmdXML As CButtonLib.CButton
    Friend WithEvents cmdXMLCumulativa As CButtonLib.CButton
    Friend WithEvents cmdCreaNotaCredito As CButtonLib.CButton
    Friend WithEvents TabControlBottoni As System.Windows.Forms.TabControl
    Friend WithEvents TabPageRicerca As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTabella As System.Windows.Forms.TabPage
    Friend WithEvents TabPageAzioni As System.Windows.Forms.TabPage
    Friend WithEvents ContextMenuStripAzioni As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TabPageFattura As System.Windows.Forms.TabPage
    Friend WithEvents TabPageTSConad As System.Windows.Forms.TabPage
    Friend WithEvents btnFatturaElettronicaMassiva As CButtonLib.CButton
    Friend WithEvents btnCancellaXMLMultipla As CButtonLib.CButton
    Friend WithEvents tabLegenda As System.Windows.Forms.TabPage
    Friend WithEvents Label15 As System.Windows.Forms.Label

    Public _exportFileName As String
    Public _exportFolder As String
    Public _vatNumberFilter As String
    Public DateStamp As String
    Public _searchText As String
    Public _monthFilter As Short
    Public _includePaid As Boolean
    Public _filterFlag As Boolean
    Public _dataValue1 As String
    Public _dataValue2 As String
    Public _optionFlag As Boolean
    Public _showDetails As Boolean
    Public _sendByEmail As Boolean
    Private _pageIndex As Short
    Private _pageCount As Short
    Private _currentRow As Short
    Private _typeFilter As Short
    Private ColumnProfile As Short
    Private ActionMode As String
    Private _isSorted As Boolean
    Private HideDetailColumns As Boolean
    Private SearchColumn As Short
    Private HiddenColumnIndex As Short
    Private ValueColumnIndex As Short
End Class
End Namespace
