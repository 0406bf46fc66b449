' Declares part of a Windows Forms dialog: its status bar panels, navigation and action buttons,
' and the per-row and form-wide state that the rest of the class reads. Both constructors build
' the designer controls first and then apply theming and status bar styling, so the controls exist
' before they are styled. On load, the displayed document type is derived from the account code
' prefix. PrepareNewRecord then runs the reset and load steps that ready the form for a new entry.
Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel11 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel12 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel13 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents _StatusBar1_Panel14 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents frameAvantiDietro As System.Windows.Forms.GroupBox
    Public WithEvents btnPrecNum As System.Windows.Forms.Button
    Public WithEvents btnNextNum As System.Windows.Forms.Button
    Public WithEvents cmdPDF As System.Windows.Forms.Button
    Public WithEvents btnAddRighe As System.Windows.Forms.Button
    Public WithEvents btnDuplicaReg As System.Windows.Forms.Button
    Public WithEvents btnSblocca As System.Windows.Forms.Button

    Public IsModified As Boolean = False
    Public IsDeferred As Boolean = False
#Region "VARIABILI"

    ''' <summary>
    ''' Parallel arrays declared with upper bound 2000, so each holds 2001 slots indexed 0 to 2000.
    ''' The same index refers to the same row in all four.
    ''' </summary>
    Private DefaultRowCount As Integer = 40
    Private CreditAmounts(2000) As String
    Private _rowDescriptions(2000) As String
    Private ItemIds(2000) As Long
    Private _keyPrefixes(2000) As String
    Public AllowCloseOnly As Boolean = False
    Private IsCloseConfirmed As Boolean = False
    Private IsLoaded As Boolean = True
    Private SelectedIndex As Integer = 0
    Private SecondaryAccountCode As String = ""
    Public IsAccepted As Boolean = False
    Public CurrentMode As String = Resources2.StringTable.GetString2(63552)
    Private HasAttachment2 As Boolean = False
    Public CustomerId As String = ""
    Private ExportPath As String = String.Empty
    ''' <summary>
    ''' Shadows the inherited Control.Tag, so inside this class Tag reads and writes this private
    ''' field rather than the base property.
    ''' </summary>
    Private Shadows Tag As Object = Nothing
    Private FilePath As String = String.Empty
    Private FileName As String = ""
    Public AttachmentPath As String = ""

    Public Formatter As New QuickMastro.DateFormatter
    Private IsEditing As Boolean = False
#End Region
    Public Sub New(ByVal tagValue As Object)
        MyBase.New()
        Me.InitializeComponent()
        ' Stores the constructor argument in the shadowing private field, not in the form's public
        ' Tag property.
        Tag = tagValue
        Me.ApplyFormLayout()
    End Sub
    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.ApplyFormLayout()
    End Sub

    ''' <summary>
    ''' Must run after InitializeComponent, since it reaches StatusBar1 and HelpButton2.
    ''' </summary>
    Private Sub ApplyFormLayout()
        ControlTheming.AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        IsAutomatic = False
        ' When CacheMinutes is 4 or 8, the helper button is made visible. Any other value leaves
        ' its designer visibility unchanged.
        If SessionState.AppState.CacheMinutes = 4 Or SessionState.AppState.CacheMinutes = 8 Then
            HelpButton2.Visible = True
        End If

    End Sub
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Trims the prefix and then pads it with five spaces; for example, " AB " becomes "AB"
        ' followed by five spaces.
        DisplayDocumentType = Trim(AccountCodePrefix) & Space(5)
    End Sub

    ''' <summary>
    ''' Calls the form reset, the view refresh, the record reload and the next-number lookup, in
    ''' that order.
    ''' </summary>
    Public Sub PrepareNewRecord()
        ResetForm()
        RefreshInvoiceView()

        ResetAndLoadRecords()
        LoadNextProgressNumber()
    End Sub
End Class
End Namespace
