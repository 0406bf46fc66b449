' Handles three buttons on the fixed-asset form, all working on the grid flexCespiti and the combo
' cmbCespiti. Every handler first calls TryLoadAssetFile and branches on its result. The removal
' handler reads the worksheet named in the selected combo entry from
' SessionState.AppState.DefaultFile into the grid, deletes the row at _currentRow and writes the
' grid back. The two report handlers show a marquee progress dialog, set shared form state
' (_dataLoaded, _fontSize, _defaultPeriodDays, _statusMessage) and then call a report builder.
Option Explicit On
Option Strict On
Imports QuickMastro.MsgBoxOverrides


Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form










    ''' <summary>
    ''' The grid row that the removal handler deletes; that handler refuses values below 4, so rows
    ''' 0 to 3 are out of its reach.
    ''' </summary>
    Private _currentRow As Short






    '''''''''''''''''''''''''''''''
    '''''' cespiti
    '''''''''''''''''''''''''''''''
    Private Sub SaveAssetClick(ByVal a As Object, ByVal c As EventArgs) Handles cmdRemove.Click
        ' recx and recy are filled from fixed columns of the combo text once a valid selection is
        ' confirmed.
        Dim recx As String = ""
        Dim recy As String = ""

        ' When TryLoadAssetFile returns True, nothing is removed: the grid is shown, editable only
        ' through code, and an information message ends the handler.
        If TryLoadAssetFile() = True Then
            flexCespiti.Visible = True
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            MsgBox(Resources2.StringTable.GetString2(362834), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Removal continues only with a non-empty combo, non-blank text and a selected item; each
        ' failing case calls LoadRecords with an empty argument, shows a message and exits.
        With cmbCespiti
            If .Items.Count > 0 Then
                If Trim(cmbCespiti.Text) <> "" Then
                    If .SelectedIndex >= 0 Then
                        ' Up to 75 characters from position 61 give the worksheet argument and
                        ' characters 1 to 50 give recx, with Trim dropping the padding; for
                        ' example, a 70-character entry yields recy from characters 61 to 70.
                        recy = Trim(Mid(cmbCespiti.Text, 61, 75))
                        recx = Trim(Mid(cmbCespiti.Text, 1, 50))
                        InitializeGrid()
                        ' A non-empty result string signals a failed read, which is shown and
                        ' stops the handler before any row is removed.
                        Dim result As String = CsvSupport.ExcelExport.ReadWorksheetIntoGrid(SessionState.AppState.DefaultFile, recy, flexCespiti)

                        If result <> "" Then
                            MsgBox(result, MsgBoxStyle.Critical, CStr(Resources2.StringTable.GetString2(1720)))
                            Exit Sub
                        End If

                        FormatGrid(flexCespiti, False)
                    Else
                        LoadRecords("")
                        MsgBox(Resources2.StringTable.GetString2(362988) & recy & Resources2.StringTable.GetString2(480) & recx & Resources2.StringTable.GetString2(363060), MsgBoxStyle.Information, CStr(Resources2.StringTable.GetString2(1720)))
                        Exit Sub
                    End If
                Else
                    LoadRecords("")
                    MsgBox(Resources2.StringTable.GetString2(362988) & recy & Resources2.StringTable.GetString2(480) & recx & Resources2.StringTable.GetString2(363060), MsgBoxStyle.Information, CStr(Resources2.StringTable.GetString2(1720)))
                    Exit Sub
                End If
            Else
                LoadRecords("")
                MsgBox(Resources2.StringTable.GetString2(363070), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
        End With

        If _currentRow < 4 Then
            MsgBox(Resources2.StringTable.GetString2(366658), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        With flexCespiti
            ' This is reached only after the grid was reloaded from the selected worksheet.
            .RemoveItem(_currentRow)
        End With

        With cmbCespiti
            ' The combo text is parsed again, so the edited grid is written back to the same
            ' worksheet it was loaded from.
            recy = Trim(Mid(cmbCespiti.Text, 61, 75))
            recx = Trim(Mid(cmbCespiti.Text, 1, 50))
            CsvSupport.ExcelExport.WriteGridToWorksheet(SessionState.AppState.DefaultFile, recy, flexCespiti, True, 0, True)
        End With
    End Sub

    ''' <summary>
    ''' Builds the report with BuildReport at font size 8 while a progress dialog is open; if
    ''' TryLoadAssetFile returns False, the grid is cleared and a message shown instead.
    ''' </summary>
    Private Sub ReloadAssetsWithProgress(ByVal a As Object, ByVal c As EventArgs) Handles cmdVideoLibro.Click
        Dim frmLoadC4SOS As ProgressDialogs.ProgressForm
        If TryLoadAssetFile() = True Then
            RefreshCespitiList()
            frmLoadC4SOS = New ProgressDialogs.ProgressForm
            frmLoadC4SOS.ProgressBar.Maximum = 100
            frmLoadC4SOS.ProgressBar.Minimum = 0
            frmLoadC4SOS.labeltop.Text = Resources2.StringTable.GetString2(366798)
            frmLoadC4SOS.Text = Resources2.StringTable.GetString2(366854)
            frmLoadC4SOS.ProgressBar.Value = 20
            frmLoadC4SOS.labelfondo.Text = Resources2.StringTable.GetString2(364170)
            frmLoadC4SOS.ProgressBar.Style = ProgressBarStyle.Marquee
            ' Refresh right after Show paints the dialog at once, because the work below runs on
            ' the UI thread and would otherwise hold off its first paint.
            frmLoadC4SOS.Show()
            frmLoadC4SOS.Refresh()
            RefreshCombo("")

            _dataLoaded = True
            flexCespiti.Visible = True
            ' The combo stays disabled until the build returns, so the user cannot change the
            ' selection mid-build.
            cmbCespiti.Enabled = False
            _fontSize = 8
            ' Derived from the font size: 8 * 30 = 240 here, and 10 * 30 = 300 in the handler
            ' below.
            _defaultPeriodDays = CShort(_fontSize * 30)
            _statusMessage = Resources2.StringTable.GetString2(26250)
            Call BuildReport()
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            cmbCespiti.Enabled = True
            frmLoadC4SOS.ProgressBar.Visible = False
            frmLoadC4SOS.Refresh()
            frmLoadC4SOS.Close()
        Else
            flexCespiti.Clear()
            MsgBox(Resources2.StringTable.GetString2(366936), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            RefreshCombo("")
        End If
    End Sub

    ''' <summary>
    ''' Follows the handler above with three differences: the dialog appears before
    ''' RefreshCespitiList, the font size is 10, and BuildFixedAssetReport does the work. When
    ''' TryLoadAssetFile returns False, the grid stays visible and records are reloaded.
    ''' </summary>
    Private Sub RebuildAssetsWithProgress(ByVal a As Object, ByVal c As EventArgs) Handles cmdVideoLista.Click
        Dim frmLoadC4SOS As ProgressDialogs.ProgressForm
        If TryLoadAssetFile() = True Then
            frmLoadC4SOS = New ProgressDialogs.ProgressForm
            frmLoadC4SOS.ProgressBar.Maximum = 100
            frmLoadC4SOS.ProgressBar.Minimum = 0
            frmLoadC4SOS.labeltop.Text = Resources2.StringTable.GetString2(366798)
            frmLoadC4SOS.Text = Resources2.StringTable.GetString2(366854)
            frmLoadC4SOS.ProgressBar.Value = 20
            frmLoadC4SOS.labelfondo.Text = Resources2.StringTable.GetString2(364170)
            frmLoadC4SOS.ProgressBar.Style = ProgressBarStyle.Marquee
            frmLoadC4SOS.Show()
            frmLoadC4SOS.Refresh()
            RefreshCespitiList()
            RefreshCombo("")

            _dataLoaded = True
            flexCespiti.Visible = True
            cmbCespiti.Enabled = False
            _fontSize = 10
            _defaultPeriodDays = CShort(_fontSize * 30)
            _statusMessage = Resources2.StringTable.GetString2(26250)
            Call BuildFixedAssetReport()
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            cmbCespiti.Enabled = True
            frmLoadC4SOS.ProgressBar.Visible = False
            frmLoadC4SOS.Refresh()
            frmLoadC4SOS.Close()
        Else
            flexCespiti.Visible = True
            LoadRecords("")
            MsgBox(Resources2.StringTable.GetString2(366936), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

End Class
End Namespace
