' Declares the controls of an import form (buttons, path text boxes, three grids, OK/error picture
' boxes, a progress bar and status-bar labels) and its private state: folder paths, text values, a
' count, a selection string and a list of RecordEntry items. Dispose releases the designer
' component container before the base form cleans up.
Imports Accounting
Imports DataFileTools.FileHelper
Namespace AccountImport3
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ImportForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach to these controls
    ''' through Handles clauses.
    ''' </summary>
    Public WithEvents chkAggiornaConti As System.Windows.Forms.CheckBox
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents cmdPercorsoConti As System.Windows.Forms.Button
    Public WithEvents cmdPercorsoPrimaNota As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents lblHelp As System.Windows.Forms.Label
    Public WithEvents lblHelp2 As System.Windows.Forms.Label
    Public WithEvents frameHelp As System.Windows.Forms.GroupBox
    Public WithEvents flexConti As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtPercorsoConti As mrTextbox.mrTextbox
    Public WithEvents txtPercorsoMovimenti As mrTextbox.mrTextbox
    Public WithEvents flexTuttaLaPrimaNota As UC_FLEXGRID.UC_DataGridView
    Public WithEvents FlexPrimaNota As UC_FLEXGRID.UC_DataGridView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents imageContiOK As System.Windows.Forms.PictureBox
    Public WithEvents ImageFattureOK As System.Windows.Forms.PictureBox
    Public WithEvents imageContiError As System.Windows.Forms.PictureBox
    Public WithEvents imageFattureError As System.Windows.Forms.PictureBox
    Public WithEvents frmBilancio As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Public WithEvents frameBarradistato As System.Windows.Forms.GroupBox
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Unlike the Public controls above, this check box is Friend, so it is visible only within
    ''' this assembly.
    ''' </summary>
    Friend WithEvents chkSeparatoreDecimaliVirgola As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Class-level Dim fields are Private, so only members of this partial class can read or change
    ''' them.
    ''' </summary>
    Dim _accountsFolder As String
    Dim _movementsFolder As String
    Dim _currentDescription As String
    Dim _statusText As String
    Dim _dateText As String
    Dim _amountText As String
    Dim _lastMessage As String

    Dim TIPO_IMPORT_Scelto As String
    Dim _existingCount As Integer
    Dim _currentFile As String
    ''' <summary>
    ''' Starts as Nothing until a list is assigned to it.
    ''' </summary>
    Dim _journalEntries As List(Of RecordEntry)

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit Dispose call (Disposing = True) releases managed components; a
        ' finalizer call passes False and skips them.
        If Disposing Then
            ' The container is Nothing if no components were created, so calling Dispose on it
            ' unguarded would throw NullReferenceException.
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        ' The base Form.Dispose still has to run so the form's controls and window handle are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
