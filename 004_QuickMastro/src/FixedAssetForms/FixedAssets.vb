' Loads fixed-asset worksheets from a spreadsheet file into grids, lists each one in the
' cmbCespiti combo, and collects them into AssetGroup entries keyed by sheet name. Import reads
' the sheet names, then walks the years from 1950 up to the current year and loads every sheet
' whose name carries that year, so sheets load in year order. Grids from sheets with the same
' name, including sheets from different files, go into one group in _assetGroups, which Import
' appends to but never clears. When the form closes, it hands the shared spreadsheet cache to
' ExportAllFiles and then releases it.
Namespace FixedAssetForms
Partial Friend Class FixedAssets
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Emptied at the start of each Import call.
    ''' </summary>
    Dim _archiveNames As New List(Of String)
    ''' <summary>
    ''' An empty filePath falls back to the session's default file. A missing file is not an error:
    ''' the combo is cleared, nothing is loaded, and the progress dialog closes without a message.
    ''' </summary>
    Private Sub Import(Optional ByVal filePath As String = "")
        Dim yearPart, prefixPart, errorMessage As String
        Dim progress As New ProgressDialogs.ProgressForm

        progress.Text = "Ricerca Cespiti in corso..."
        progress.TopMost = True
        progress.ProgressBar.Style = ProgressBarStyle.Marquee
        progress.Show()
        progress.Refresh()
        Dim counter As Integer
        Dim sheetCount As Integer
        Dim sheetNames As List(Of String)
        Dim markerFound As Integer
        Dim fileName As String
        Dim yearNumber As Integer
        Dim sheetIndex As Integer

        Try
            _dataLoaded = False
            markerFound = 0
            If filePath = "" Then
                filePath = SessionState.AppState.DefaultFile
            End If
            _archiveNames.Clear()
            cmbCespiti.Items.Clear()
            counter = 0
            sheetCount = 0
            If System.IO.File.Exists(filePath) = True Then
                errorMessage = CsvSupport.ExcelExport.ReadSheetNames(filePath, sheetCount, sheetNames)
                If errorMessage <> "" Then
                    progress.Close()
                    QuickMastro.MsgBoxOverrides.MsgBox(errorMessage, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If
                _fileOpened = True
                Dim lastYear As Integer
                Dim lastSheet As Integer

                ' The last year is read from the four characters starting at position 7 of the
                ' session date text. Val gives 0 if they are not digits, and then the year loop
                ' never runs.
                lastYear = Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))
                ' The outer loop runs by year and the inner loop covers every sheet, so each sheet
                ' is tested once per year and loaded only in the pass for the year in its name.
                For yearNumber = 1950 To lastYear
                    lastSheet = sheetCount - 1
                    For sheetIndex = 0 To lastSheet
                        fileName = sheetNames(sheetIndex)
                        ' A sheet whose name matches this resource string, ignoring case, only
                        ' sets markerFound and is never loaded.
                        If fileName.ToUpper = Resources2.StringTable.GetString2(362392).ToUpper Then
                            markerFound = 1
                        Else
                            ' The year comes from characters 9 to 12 of the sheet name. For a
                            ' sheet named ABCDEFG_2021 this gives 2021, so the sheet loads in the
                            ' 2021 pass. Names that are too short or not numeric at those
                            ' characters give 0 and are never loaded.
                            If Val(Mid(fileName, 9, 4)) = yearNumber Then
                                progress.labeltop.Text = Resources2.StringTable.GetString2(371460) & Str(yearNumber) & " " & fileName
                                progress.labelfondo.Text = Resources2.StringTable.GetString2(371492)
                                progress.Refresh()
                                ' For ABCDEFG_2021, yearPart is the last four characters, 2021,
                                ' and prefixPart is the first seven, ABCDEFG.
                                yearPart = QuickMastro.DateFormatter.Right(fileName, 4)
                                prefixPart = QuickMastro.DateFormatter.Left(fileName, 7)
                                Dim sheetGrid As New UC_FLEXGRID.UC_DataGridView
                                errorMessage = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(filePath, fileName, sheetGrid)
                                ' The first unreadable sheet ends the whole import with a
                                ' message. Groups added before it stay in _assetGroups.
                                If errorMessage <> "" Then
                                    progress.Close()
                                    QuickMastro.MsgBoxOverrides.MsgBox(errorMessage, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                    Exit Sub
                                End If
                                Call FormatGrid(sheetGrid, True)
                                Dim description As String
                                Dim listLine As String
                                ' The description is read from row 0, column 1, after FormatGrid
                                ' has run on the grid.
                                description = sheetGrid.TextMatrix(0, 1)
                                ' Builds a fixed-width line of 75 characters. The description is
                                ' padded or cut to 50 characters, then comes a 10-character field
                                ' of three spaces, the year and padding, then the sheet name
                                ' padded or cut to 15.
                                listLine = Mid(description & Space(60), 1, 50) & Mid(Space(3) & yearPart & Space(10), 1, 10) & Mid(fileName & Space(20), 1, 15)
                                cmbCespiti.Items.Add(listLine)

                                counter = counter + 1
                                Dim newGroup As AssetGroup
                                ' Sheets are grouped by exact name. FindIndex returns -1 when no
                                ' group matches. _assetGroups is not cleared here: the caller
                                ' makes it once for all files, so a later file joins the groups.
                                counter = _assetGroups.FindIndex(Function(grp) grp.Code = fileName)
                                If counter >= 0 Then
                                    _assetGroups(counter).Grids.Add(sheetGrid)
                                Else
                                    newGroup = New AssetGroup
                                    newGroup.Code = fileName
                                    newGroup.Description = Mid(description & Space(60), 1, 50)
                                    newGroup.Grids.Add(sheetGrid)
                                    _assetGroups.Add(newGroup)
                                End If
                            End If
                        End If
                    Next
                Next
            End If
            progress.Close()
            progress.Refresh()
        Catch ex As Exception
            progress.Close()
            progress.Refresh()
            QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        End Try

    End Sub
    ''' <summary>
    ''' Parses the text of a resource string as an amount. It then shows the text, the amount
    ''' formatted with a format string from resources, and the amount through FormatDecimal with two
    ''' decimals.
    ''' </summary>
    Private Sub ShowTotal(sender As Object, e As EventArgs) Handles Button1.Click
        Dim message As String
        message = Resources2.StringTable.GetString2(372938)
        Dim amount As Decimal = Global.Formatting.AmountFormatter.ParseAmount(message)
        QuickMastro.MsgBoxOverrides.MsgBox(message & vbCrLf & amount.ToString(Resources2.StringTable.GetString2(1490)) & vbCrLf & Formatting.AmountFormatter.FormatDecimal(amount, 2), MsgBoxStyle.OkOnly, "")
    End Sub

    ''' <summary>
    ''' Runs only when a cache instance exists. ExportAllFiles is called before ReleaseAll, and the
    ''' shared instance is then set to Nothing so a later check finds none.
    ''' </summary>
    Private Sub ReleaseSession(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
            SessionHost.SpreadsheetCacheModule.Instance.ExportAllFiles("")
            SessionHost.SpreadsheetCacheModule.Instance.ReleaseAll()
            SessionHost.SpreadsheetCacheModule.Instance = Nothing
        End If

    End Sub

    Private Sub HandleCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexCespiti.CellContentClick

    End Sub



    ''' <summary>
    ''' Holds one entry per distinct sheet name. The constructor sets empty strings and a new list,
    ''' so Import can add a grid to a new group straight away.
    ''' </summary>
    Private Class AssetGroup
        Public Code As String
        Public Description As String
        Public Grids As List(Of UC_FLEXGRID.UC_DataGridView)
        Public Sub New()
            Code = ""
            Description = ""
            Grids = New List(Of UC_FLEXGRID.UC_DataGridView)
        End Sub
    End Class

End Class
End Namespace
