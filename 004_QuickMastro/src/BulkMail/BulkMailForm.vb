' Declares a Windows form's status bar labels, attachment file dialog, background worker, and
' fields for run state, schedule items and one contact's details. InitializeComponent only creates
' the component container and passes the form to FormLayoutBuilder.Build, since no control is
' created in this file.
Namespace BulkMail
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class BulkMailForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so any Handles clauses for these labels attach whenever the field is
    ''' assigned and detach when it is replaced.
    ''' </summary>
    Friend WithEvents _StatusBarMain_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBarMain_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBarMain_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBarMain As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' Public and not WithEvents, so its events can only be wired with AddHandler.
    ''' </summary>
    Public AttachmentDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Private _storedTextA As String
    Private _currentIndex As Integer
    Public IsNewMessage As Boolean
    Public EscapeKeyChar As Short
    Public BccPending As Boolean
    Public HasFailures As Boolean
    Private ContactIndex As Integer
    Private _isRunning As Boolean
    Private _storedCountC As Integer
    Public ScheduleItems As List(Of QuickMastro.Mod_VARIE_ETS.clsScadenzario)
    Private _mailOptions As ProgressDialogs.ProgressForm
    ''' <summary>
    ''' Its DoWork handler runs on a thread-pool thread, so it must not touch controls directly.
    ''' </summary>
    Friend WithEvents My_BgWorker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' These contact fields start as Nothing, not empty strings, until assigned.
    ''' </summary>
    Private ContactCity As String
    Private ContactRegion As String
    Private ContactPostalCode As String
    Private ContactCountry As String
    Private ContactPhone As String
    Private ContactNotes As String
    Private ContactCompany As String
    Private ContactEmail As String
    Private ContactId As String
    Private ContactTitle As String
    Private ContactAddress As String
    Private ContactFax As String
    Private ContactMobile As String
    Private ContactWebsite As String
    Private ContactBirthDate As String
    Private ContactCode As String
    Private ContactStatus As String
    Private ContactTag As String
    Private ContactFirstName As String
    Private ContactLastName As String

    ''' <summary>The designer layout is lost; the declared controls are built and placed by FormLayoutBuilder.</summary>
    Private Sub InitializeComponent()
        _components = New System.ComponentModel.Container()
        Invoicing8.FormLayoutBuilder.Build(Me)
    End Sub

End Class
End Namespace
