' Declares the designer half of a partial Windows Forms dialog: its controls (a data grid,
' date-filter input, print, print-and-block, XLS and PDF export buttons, status bar and progress
' bar) and its public state fields, and releases the component container on disposal.
Namespace AccountOperations
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no method can attach to its events through a Handles clause.
    ''' </summary>
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents chkNumDoc As System.Windows.Forms.CheckBox
    Public WithEvents cmdFiltroData As System.Windows.Forms.Button
    Public WithEvents mskDataFiltro As mrTextbox.mrTextbox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblHelp As System.Windows.Forms.Label
    Public WithEvents cmdPrintAndBlock As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public SaveReportDialog As System.Windows.Forms.SaveFileDialog
    Public WithEvents cmdXLS As System.Windows.Forms.Button
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Public WithEvents myProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents GridLibGio As UC_FLEXGRID.UC_DataGridView
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
    Friend WithEvents frame2 As System.Windows.Forms.Panel
    Friend WithEvents frame1 As System.Windows.Forms.Panel
    Public WithEvents cmdPDF As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' These fields are public and mutable, so code outside the form can read or change them before
    ''' or after it is shown.
    ''' </summary>
    Public ColumnCount As Short
    Public _flagOne As Boolean
    Public _flagTwo As Boolean
    Public ShowHeaders As Boolean
    Public _flagFour As Boolean
    Public _flagFive As Boolean
    Public _flagSix As Boolean
    Public _flagSeven As Boolean
    ''' <summary>
    ''' Dim at class level makes this field private, unlike its public neighbours.
    ''' </summary>
    Dim _pageIndex As Short
    Public OpenedFromDetail As Boolean
    Public _flagTen As Boolean
    Public Origin As String
    Public _filterTextFour As String
    Dim _flagNine As Boolean

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit Dispose call passes True; a finalizer run passes False and must not
        ' touch other managed objects.
        If Disposing Then
            ' The check avoids a NullReferenceException when no container was ever assigned.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs in both cases, so the base form always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
End Namespace
