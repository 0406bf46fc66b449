' Shows a ledger grid and lets the user print it, export it to a spreadsheet file, or record a
' final code and then print. Printing works on a cloned copy of GridLibGio, so the white
' background and footer rows added for output never reach the on-screen grid. Company details for
' the printed headers are read from the first record of an Apollo table, opened and closed within
' the print handler. The clone is saved to a temporary spreadsheet, printed and then deleted. The
' confirm button updates a stored code, reloads the data through LoadLedgerReport and then runs
' the same print path.
Imports Activation
Imports AmountTools
Imports ApolloFormatting
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form

    Public WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents btnFiltroOpConto As System.Windows.Forms.Button
    Public WithEvents txtFiltroOperazConto As mrTextbox.mrTextbox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblDeskContoFiltro As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtFiltroCausale As mrTextbox.mrTextbox

    Public _filterTextOne As String = ""
    ''' <summary>
    ''' OnConfirmClick writes this value into the stored field, but only when that field is empty or
    ''' compares lower than it.
    ''' </summary>
    Public _endCode As String = ""
    Public _flagEight As Boolean = False
    Dim First As Boolean = True

    ''' <summary>
    ''' Theming and status bar styling run after InitializeComponent because they need the
    ''' designer-created controls to exist.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Call AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)
        Call AppHelpers.StyleStatusBar(StatusBar1)
        First = True
        _flagEight = False
        Call SizeToScreen()
        mskDataFiltro.Text = AppState.CurrencyCode
    End Sub

    ''' <summary>
    ''' Height leaves 60 pixels of the main screen free, and width follows the screen but is capped
    ''' at 1600, so a 1920-wide screen gives a 1600-wide form.
    ''' </summary>
    Private Sub SizeToScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then Me.Width = 1600
        Dim offset As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Column 4 is hidden while the box is checked and shown when it is cleared. Changes made while
    ''' the form is not yet visible are ignored, so the initial check state set during loading does
    ''' not alter the grid.
    ''' </summary>
    Private Sub ToggleNumberColumn(sender As Object, e As System.EventArgs) Handles chkNumDoc.CheckStateChanged
        If Me.Visible Then
            If chkNumDoc.Checked Then
                GridLibGio.ColHidden(4) = True
            Else
                GridLibGio.ColHidden(4) = False
            End If
        End If

    End Sub

    Private Sub OnCloseClick(sender As Object, e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the grid through LoadLedgerReport with both arguments empty, the same call the
    ''' confirm handler makes before printing.
    ''' </summary>
    Private Sub cmdFiltroData_Click(sender As Object, e As System.EventArgs) Handles cmdFiltroData.Click
        Call LoadLedgerReport("", "")
    End Sub

    ''' <summary>
    ''' The license gate comes first, so nothing is cloned or shown when the field is not editable.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As System.EventArgs) Handles cmdPrint.Click
        Dim FlxCloned As UC_FLEXGRID.UC_DataGridView
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(252476), False) = False Then Exit Sub
        FlxCloned = New UC_FLEXGRID.UC_DataGridView
        FlxCloned.Clone(GridLibGio)
        ' Every cell of the clone gets a white background so on-screen row colouring does not
        ' appear on paper.
        For ciclodefinale As Integer = 0 To FlxCloned.RowCount - 1
            FlxCloned.CellBack(ciclodefinale, 0, ciclodefinale, FlxCloned.ColumCount - 1) = Color.White
        Next
        ' The live grid is hidden and the progress widgets shown, and Refresh repaints them at
        ' once because the export below runs on the UI thread.
        GridLibGio.Visible = False
        labeltop.Visible = True
        labeltop.Text = StringTable.GetString2(130072)
        Me.myProgressBar.Visible = True
        Me.Refresh()
        ' The temp path is a random file name with its extension stripped and a fixed suffix
        ' added, placed in the system temp folder. Any file already at that path is removed first.
        Dim tmpfolder As String = System.IO.Path.GetRandomFileName
        tmpfolder = System.IO.Path.GetFileNameWithoutExtension(tmpfolder) + StringTable.GetString2(268026)
        tmpfolder = System.IO.Path.GetTempPath & tmpfolder
        If IO.File.Exists(tmpfolder) Then IO.File.Delete(tmpfolder)

        ' The batch call is made before the Apollo record pointer is moved to record 1, and the
        ' company fields are read from that record. The table is closed again before any grid
        ' work.
        BatchRunner.RunUnorderedBatch("", True)
        Call Apollo.ApolloAPI.sx_Go(1)
        Dim SrsNomeAzienda As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
        Dim SrsProg1 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
        Dim SrsProg2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
        Dim SrsProg3 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
        Dim SrsProg4 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
        Dim SrsProg5 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
        Dim SrsSiteWWW As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim()
        Dim SrsTelefono As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim()
        Dim SrsCitta As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim()
        Dim SrsEMAil As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim()
        Call Apollo.ApolloAPI.sx_Close()

        Dim SrsFax As String = ""
        ' Each header part gets a prefix only when its source field is non-empty, so an empty city
        ' leaves SrsFax empty instead of holding a bare prefix.
        If SrsCitta <> "" Then SrsFax = StringTable.GetString2(254102) & SrsCitta Else SrsFax = ""
        Dim SrsPiva1 As String = ""
        Dim SrsPivaMa As String = ""
        If SrsProg2.Trim <> "" Then SrsPiva1 = StringTable.GetString2(104250) & SrsProg2
        If SrsProg1.Trim <> "" Then SrsPivaMa = StringTable.GetString2(252540) & SrsProg1
        Dim SrsPiva As String = SrsPiva1 & StringTable.GetString2(45662) & SrsPivaMa
        Dim SrsIndirizzo As String = SrsProg3 & StringTable.GetString2(480) & SrsSiteWWW & StringTable.GetString2(59918) & SrsProg4 & StringTable.GetString2(480) & SrsProg5
        Dim Testata As String = StringTable.GetString2(594614)
        Dim Sottotitolo As String = ""
        ' When not opened from the detail view, the subtitle is characters 7 to 10 of
        ' AppState.CurrencyCode followed by a fixed suffix.
        If OpenedFromDetail = True Then
            Testata = StringTable.GetString2(594650)
        Else
            Sottotitolo = Mid(AppState.CurrencyCode, 7, 4) & StringTable.GetString2(666)
        End If
        If OpenedFromDetail = True Then
            Testata = StringTable.GetString2(594650)
        Else
            Sottotitolo = Mid(AppState.CurrencyCode, 7, 4) & StringTable.GetString2(666)
        End If

        Dim superripetizione As Integer = 0
        Dim rek As Boolean = True
        Dim intestazione1 As String = SrsPiva
        Dim intestazione2 As String = Testata
        Dim intestazione3 As String = ""
        Dim intestazione4 As String = SrsFax
        Dim intestazione5 As String = ""
        Dim intestazione6 As String = ""
        ' stampante starts as the column count, is passed to the save and print calls, and
        ' afterwards holds the value PrintExcelFile returns.
        Dim stampante As Integer = ColumnCount
        Dim sottotitoloStampa As String = Sottotitolo
        ' Footer rows are added only to the clone and only outside the detail view. The company
        ' line is repeated four times across one row, and columns 2 to 5 of each such row are
        ' left-aligned.
        If OpenedFromDetail = False Then
            Dim nota As String = ""
            Dim colonne As String = ColumnCount.ToString(StringTable.GetString2(894))
            ' The note row is added only when ShowHeaders is set, and it embeds the column count
            ' formatted with a fixed pattern.
            If ShowHeaders Then nota = StringTable.GetString2(946)
            FlxCloned.AddItem("", -1)
            FlxCloned.AddItem(StringTable.GetString2(594680), -1)
            FlxCloned.AddItem(StringTable.GetString2(594840), -1)
            FlxCloned.AddItem(StringTable.GetString2(386766) & AppState.SpacerThirty & StringTable.GetString2(11550) & AppState.SpacerThirty & StringTable.GetString2(11550) & AppState.SpacerThirty & StringTable.GetString2(11550) & AppState.SpacerThirty, -1)
            Call AppHelpers.StyleGridCells(FlxCloned, FlxCloned.RowCount - 1, 2, FlxCloned.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Dim riga As String = SrsPiva & StringTable.GetString2(480) & SrsIndirizzo
            FlxCloned.AddItem(StringTable.GetString2(386766) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga & StringTable.GetString2(11550) & riga, -1)
            Call AppHelpers.StyleGridCells(FlxCloned, FlxCloned.RowCount - 1, 2, FlxCloned.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            If nota <> "" Then
                Dim prefisso As String = StringTable.GetString2(984)
                Dim rigaNota As String = StringTable.GetString2(594926) & prefisso & StringTable.GetString2(594964) & colonne & StringTable.GetString2(595094) & nota
                FlxCloned.AddItem(StringTable.GetString2(386766) & rigaNota & StringTable.GetString2(11550) & rigaNota & StringTable.GetString2(11550) & rigaNota & StringTable.GetString2(11550) & rigaNota, -1)
                Call AppHelpers.StyleGridCells(FlxCloned, FlxCloned.RowCount - 1, 2, FlxCloned.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            ' The value AddItem returns is used as the new row's index. With a note, seven footer
            ' rows are added, so subtracting 6 lands on the blank first row; without one, six rows
            ' are added, so subtracting 5 does.
            Dim ultimaRiga As Integer = FlxCloned.AddItem(StringTable.GetString2(594680), -1)
            ' The alignment range counts back from the last footer row to the first footer row
            ' and covers columns 0 to 3.
            FlxCloned.CellAlign(ultimaRiga - If(nota <> "", 6, 5), 0, ultimaRiga, 3) = DataGridViewContentAlignment.MiddleLeft
        End If
        superripetizione += 1

        Dim superripetiz As Integer = 0
        ' The clone, with its headers and subtitle, is written to the temp path; superripetizione
        ' is 1 at this call.
        Call ExcelExport.SaveGridToSheet(tmpfolder, FlxCloned, superripetizione, rek, intestazione1, intestazione2, intestazione3, intestazione4, intestazione5, intestazione6, True, 1, stampante, sottotitoloStampa, superripetiz)
        labeltop.Visible = False
        Me.myProgressBar.Visible = False
        GridLibGio.Visible = True
        Me.Refresh()
        ' Printing happens only if the save produced the file, and the temp file is deleted
        ' straight after printing.
        If tmpfolder <> "" And IO.File.Exists(tmpfolder) Then
            Dim risultato As Integer = ExcelExport.PrintExcelFile(tmpfolder, stampante, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, False, False, rek, "")
            stampante = risultato
            IO.File.Delete(tmpfolder)
        End If
    End Sub

    ''' <summary>
    ''' Only a stored code that is empty or compares lower is overwritten, so the stored code can
    ''' move forward but is never lowered. For example, "00120" stored with _endCode "00135" becomes
    ''' "00135". The comparison is between strings, so "9" counts as higher than "10".
    ''' </summary>
    Private Sub OnConfirmClick(sender As Object, e As System.EventArgs) Handles cmdPrintAndBlock.Click
        Dim ultimostampato As String = _endCode
        If BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True) = True Then
            Call Apollo.ApolloAPI.sx_GoTop()
            Dim iltop As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129660)).Trim
            If iltop = "" Or iltop < ultimostampato Then Call Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(129660), 1024S, ByteConverter.ToDefaultBytes(ultimostampato))
            ' Commit runs before Close so the replacement is saved even when no replacement was
            ' made.
            Call Apollo.ApolloAPI.sx_Commit()
            Call Apollo.ApolloAPI.sx_Close()
        End If
        ' The grid is reloaded before printing so the print reflects the updated stored code.
        Call LoadLedgerReport("", "")
        cmdPrint_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The suggested file name joins characters 1–2, 4–5 and 7–10 of the current date-time text
    ''' without separators, so a text beginning "05/03/2024" yields "05032024".
    ''' </summary>
    Private Sub OnExportClick(sender As Object, e As System.EventArgs) Handles cmdXLS.Click
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(252476), False) = False Then Exit Sub
        Dim SaveFileDialog1 As New SaveFileDialog
        If OpenedFromDetail = True Then
            SaveFileDialog1.FileName = AppState.DefaultFileName & StringTable.GetString2(595112) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        Else
            SaveFileDialog1.FileName = AppState.DefaultFileName & StringTable.GetString2(595142) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        End If
        SaveFileDialog1.Filter = StringTable.GetString2(45016)
        SaveFileDialog1.Title = StringTable.GetString2(16970)
        ' From here on, runtime errors from the dialog, the export or the open call are skipped
        ' instead of raised.
        On Error Resume Next
        Dim res As DialogResult = SaveFileDialog1.ShowDialog
        If res = Windows.Forms.DialogResult.OK And SaveFileDialog1.FileName.Trim <> "" Then
            Dim Superripetizione As Integer = 0
            ' The live grid is exported directly, unlike printing, which uses a clone. A failed
            ' export ends the handler before the open prompt.
            If Not ExcelExport.ExportGridToFile(SaveFileDialog1.FileName, GridLibGio, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, Superripetizione) Then Exit Sub

            ' DefaultButton2 makes "No" the default, so pressing Enter does not open the file.
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Call AppHelpers.OpenFileExternally(SaveFileDialog1.FileName, "")
            End If
        End If
    End Sub
End Class
End Namespace
