' Holds the constructor, state fields, grid-row lookup and button handlers of an account form. On
' construction the form themes its controls and status bar, reads the last record of a work area,
' and may close itself before the grid is set up. EditGridRow hands the row's code to a lookup
' form through shared AppState fields and reads the chosen code, description and lot back from
' them. The attachment picker and the cancel button only change form flags and control visibility
' before the form closes or carries on.
Imports Resources2
Imports SessionState

Namespace Accounting4
Partial Class AccountForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        ' The submit flag is cleared before the work-area check, so it is already false if that
        ' check closes the form.
        ShouldSubmit = False
        ' This runs before InitializeGrid, so a form that closes here never sets up its grid.
        LoadAndCloseIfDone()
        InitializeGrid()
    End Sub

    Public SkipReload As Boolean = False
    Dim _configText As String = StringTable.GetString2(135300)
    Dim InitialRowCount As Integer = 60
    Dim Confirmed As Boolean = False
    Dim IsAborted As Boolean = False
    Dim ItemCount As Integer = 0
    Dim LastDateValue As String = ""
    Dim _customerCode As String = ""
    Dim _periodText As String = ""
    Dim IsLoadedFromSource As Boolean = False
    Dim _isCancelled As Boolean = False

    Public WithEvents cmdCancella As Button
    Public WithEvents lblSaldoConto As Label
    Public WithEvents lblSaldoContoDare As Label
    Public WithEvents lblSaldoContoTesto As Label
    Public WithEvents StatusBar1 As StatusStrip
    Public WithEvents _StatusBar1_Panel1 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel5 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel6 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel7 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel8 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel9 As ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel10 As ToolStripStatusLabel
    Public WithEvents frameAvantiDietro As GroupBox
    Public WithEvents btnPrecNum As Button
    Public WithEvents btnNextNum As Button
    Public WithEvents PdfButton As Button
    Public WithEvents btnAddRighe As Button
    Public WithEvents LabelHelp As Label

    Private Sub LoadAndCloseIfDone()
        Dim code As String = StringTable.GetString2(894)
        ' The work area is opened with an empty name and True, and the cursor moves to the last
        ' record, so the field read below comes from that final record.
        Data.BatchRunner.OpenWorkArea("", True)
        Apollo.ApolloAPI.sx_GoBottom()
        code = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854)))
        ' The work area is closed before the comparison, so it is released whether or not the form
        ' closes.
        Apollo.ApolloAPI.sx_Close()
        ' The normalized value is passed through IncrementWithLimits, and the form closes only
        ' when the result equals a fixed string-table entry.
        If Formatting.AmountFormatter.IncrementWithLimits(code) = StringTable.GetString2(30804) Then Close()
    End Sub

    Private Function EditGridRow(ByVal row As Short) As Integer
        ' The return value is always the row number passed in, and the grid cells are updated as a
        ' side effect.
        EditGridRow = row
        Dim code As String = FlexConti.TextMatrix(row, 0)
        ' The cell text goes through a string-table substitution before it becomes the lookup key.
        code = Replace(code, StringTable.GetString2(1308), StringTable.GetString2(480))
        Dim lookup As New AccountLookup.AccountLookupForm()
        ' The lookup form reads its key and parameters from these shared AppState fields, so they
        ' must be set before LookupItemCode runs.
        AppState.CurrentCode = code
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupMode = True
        AppState.LookupParam1 = StringTable.GetString2(16796)
        AppState.LookupParam2 = StringTable.GetString2(16802)
        AppState.LookupParam3 = StringTable.GetString2(46092)
        AppState.LookupParam4 = StringTable.GetString2(44972)
        AppState.LookupParam5 = StringTable.GetString2(45954)
        AppState.LookupParam6 = StringTable.GetString2(46104)
        AppState.LookupParam7 = StringTable.GetString2(46098)
        AppState.LookupParam8 = StringTable.GetString2(45960)
        lookup.ActionCode = ""
        ' The dialog opens only when the direct lookup returns empty and the description still
        ' holds the value set before the lookup.
        If lookup.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookup.ShowDialog(Me)
            End If
        End If
        lookup.Close()
        FlexConti.TextMatrix(row, 0) = AppState.CurrentCode
        FlexConti.TextMatrix(row, 1) = AppState.CurrentDescription
        ' Key code 27 is Escape, so the row is blanked and the balance labels are hidden. Any
        ' other key writes the chosen code and description and shows the lot in the balance label.
        If AppState.LastKeyCode = 27 Then
            FlexConti.TextMatrix(row, 0) = StringTable.GetString2(480)
            FlexConti.TextMatrix(row, 1) = StringTable.GetString2(480)
            lblSaldoConto.Visible = False
            lblSaldoContoDare.Visible = False
            lblSaldoContoTesto.Visible = False
        Else
            FlexConti.TextMatrix(row, 0) = AppState.CurrentCode
            FlexConti.TextMatrix(row, 1) = AppState.CurrentDescription
            lblSaldoContoTesto.Text = AppState.CurrentDescription
            lblSaldoContoDare.Text = AppState.CurrentLot
            lblSaldoConto.Visible = True
            lblSaldoContoDare.Visible = True
            lblSaldoContoTesto.Visible = True
        End If
    End Function

    Private Sub ClearGrid()
        With FlexConti
            .Clear()
            ' Clear empties the grid, so a single fixed header row is set again afterwards.
            .FixedRows = 1
        End With
    End Sub

    Private Sub BrowseAttachment(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllegaIns.Click
        ' The path is cleared first, and the earlier attachment is put back if the dialog is cancelled.
        Dim earlierPath As String = AttachmentPath
        AttachmentPath = ""
        Dim fileName As String
        With _openFileDialog
            ' The file name is reset so that a cancelled dialog leaves it empty and the earlier
            ' path is restored.
            .FileName = ""
            .Title = StringTable.GetString2(88228)
            .ShowDialog()
            fileName = Trim(.FileName)
        End With
        If fileName <> "" Then
            ' Only a picked file clears the filter flag and shows the erase and show buttons.
            IsFiltered = False
            AttachmentPath = fileName
            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True
        Else
            AttachmentPath = earlierPath
        End If
    End Sub

    Private Sub ConfirmAndClose(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' The close counts as confirmed when the form is locked, was loaded from a source, or has
        ' no items, as set on the next lines.
        If IsLocked Or IsLoadedFromSource Then
            Confirmed = True
        End If
        If ItemCount = 0 Then Confirmed = True
        ' The lock and confirmation flags are set before Close, so they already hold these values
        ' while the form closes.
        IsLocked = True
        Close()
    End Sub
End Class
End Namespace
