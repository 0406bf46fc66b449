' Declares the controls and the job-tracking state of a Windows Forms backup window as the
' designer half of a partial class, and releases its component container on disposal. Instance
' fields hold controls and per-window data, while the Shared fields are one copy for every
' instance of the form.
Imports System.ComponentModel
Namespace BackupTool
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class BackupForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    Public HelpToolTip As System.Windows.Forms.ToolTip
    Public WithEvents cmdEmpty As System.Windows.Forms.Button
    Public WithEvents cmdPathBackup2 As System.Windows.Forms.Button
    Public WithEvents FrameProgressBar As System.Windows.Forms.GroupBox
    Public WithEvents cmdBckGlobale As System.Windows.Forms.Button
    Public WithEvents cmdPathBackup As System.Windows.Forms.Button
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents FrameMain As System.Windows.Forms.GroupBox
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtPathBackup2 As mrTextbox.mrTextbox
    Friend WithEvents txtPathBackup As mrTextbox.mrTextbox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtSiglaAzienda As mrTextbox.mrTextbox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelVeloce As System.Windows.Forms.Label
    Friend WithEvents cmbUltimiAnni As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioSoloUna As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTutte As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxMain As System.Windows.Forms.GroupBox

    Public Progress As Integer
    ''' <summary>
    ''' Being Shared, this single flag starts False and is common to every instance.
    ''' </summary>
    Private Shared IsInitialized As Boolean = False

    Private _pendingFiles As List(Of String)

    Private Shared MaxProgress As Integer = 100

    ''' <summary>
    ''' Bounds of 8 give nine slots, indexes 0 through 8, and each slot stays Nothing until a list
    ''' is assigned to it.
    ''' </summary>
    Private Shared _jobQueues(8) As List(Of BackupEntry)
    ''' <summary>
    ''' These Shared lists are created once for the class, so their contents outlive any single form
    ''' instance.
    ''' </summary>
    Private Shared _pendingJobs As List(Of BackupEntry) = New List(Of BackupEntry)
    Private Shared _completedJobs As List(Of BackupEntry) = New List(Of BackupEntry)
    ''' <summary>
    ''' Nine counters, all starting at zero, covering the same 0 to 8 index range as the queues
    ''' above.
    ''' </summary>
    Private Shared _jobCounts(8) As Integer
    Private _options As ProgressDialogs.ProgressForm

    ''' <summary>
    ''' WithEvents lets Handles clauses on this class receive the worker's events.
    ''' </summary>
    Friend WithEvents My_BgWorker As BackgroundWorker

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only when Disposing is True; the base Dispose runs in
        ' both cases.
        If Disposing Then
            If Not _components Is Nothing Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
End Namespace
