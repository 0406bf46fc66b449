' Holds a Windows Forms window's declared state: event-bound controls, public fields that callers
' can read or set, and private flags. Only Dispose has logic, releasing the component container
' before base cleanup.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports MigraDoc
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Shapes
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables

Namespace ArticleCostEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Public _toolTip As ToolTip
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach to these check boxes' events.
    ''' </summary>
    Public WithEvents chkSoggARitenuta As CheckBox
    Public WithEvents chkDistintaBase As CheckBox
    Public _exportFileDialog As SaveFileDialog
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel

    ''' <summary>
    ''' These public strings start as Nothing until something assigns them.
    ''' </summary>
    Public SelectedCode As String
    Public SelectedDescription As String
    Public _eanFilter As String
    Public _supplierFilter As String
    Public _groupFilter As String
    Public _extraFilter As String
    Public IsClosing As Boolean
    Public _visibleRowCount As Short


    Private _allowCellEdit As Boolean

    Private _isAddingArticle As Boolean
    Private _lastRowIndex As Short
    Private CellEditInProgress As Boolean
    Private _recordCount As Integer, _currentRecordIndex As Integer
    Private _filtroGruppoAttivo As String, _codiceEsenzione As String
    Public RowsOffset As Integer
    Private SearchMode As Short
    Private _selectedColumn As Integer
    ''' <summary>
    ''' Three Boolean flags share one declaration, and each starts as False.
    ''' </summary>
    Private _isBusy As Boolean, TopBoundaryLocked As Boolean, BottomBoundaryLocked As Boolean
    Private _isLoading As Boolean

    Public IsLookupMode As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call. During finalization the container
        ' is skipped because the objects it holds may already be finalized.
        If Disposing Then
            ' The container may never have been created, so Nothing is skipped.
            If _components IsNot Nothing Then _components.Dispose()
        End If
        ' The base disposal runs in both cases.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
