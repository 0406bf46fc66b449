' Runs two button actions of the fixed-asset form, both working on the workbook at
' AppState.DefaultFile through ExcelExport, which reads a named worksheet into the shared grid
' flexCespiti and writes it back. The lock/unlock action uses TryLoadAssetFile to choose a path.
' One path recomputes totals on every qualifying year sheet via ImportFiles and locks the grid;
' the other calls ImportRecords and unlocks it. Each path stamps a marker in the main sheet's
' top-left cell. The restore action copies AppState.BackupFile over the default file, but only if
' the backup's main sheet carries the marker that the locking path writes.
Imports System.IO
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports ProgressDialogs
Imports CsvSupport
Imports Activation

Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits Form



    ''' <summary>
    ''' The list is refreshed first so that the empty check below sees current items; with no items
    ''' the action stops before any workbook access.
    ''' </summary>
    Private Sub ImportButtonClick(sender As Object, e As EventArgs) Handles cmdLock_Unlock.Click
        Call RefreshCespitiList()

        If cmbCespiti.Items.Count = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(369460), MsgBoxStyle.Information, StringTable.GetString2(1720)) : Exit Sub
        End If

        ' From here on a runtime error jumps to quit, shows a message, and resumes at the
        ' statement after the one that failed.
        On Error GoTo quit

        ' The grid stays hidden while sheets are loaded into it one after another; it becomes
        ' visible again only if a selected asset sheet is reloaded further down.
        flexCespiti.Visible = False

        Call InitializeGrid()

        Dim esito As String
        Dim cRS As Boolean

        esito = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti)
        If esito <> "" Then
            MsgBoxOverrides.MsgBox(esito, vbCritical, StringTable.GetString2(1720))
            Exit Sub
        End If

        FormatGrid(flexCespiti, False)


        Dim frmProgress As New ProgressForm()

        ' The result picks the branch and also sets cRS, which later decides the lock state, the
        ' button caption and whether the grid and end-date box can be edited.
        If TryLoadAssetFile() = False Then

            frmProgress.ProgressBar.Maximum = 100
            frmProgress.ProgressBar.Minimum = 0
            frmProgress.labeltop.Text = StringTable.GetString2(369512)

            frmProgress.Text = StringTable.GetString2(369560)
            frmProgress.ProgressBar.Value = 20
            frmProgress.labelfondo.Text = StringTable.GetString2(364170)
            frmProgress.ProgressBar.Style = ProgressBarStyle.Marquee

            frmProgress.Show()
            frmProgress.Refresh()

            Call ImportFiles(frmProgress)

            ' True here means the form ends up locked.
            cRS = True

            Call InitializeGrid()

            esito = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti)
            If esito <> "" Then
                frmProgress.Close()
                MsgBoxOverrides.MsgBox(esito, vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            FormatGrid(flexCespiti, False)

            ' This marker in cell (0,0) is the value RestoreBackupClick checks before it accepts a
            ' backup; column 5 of that row keeps the end date that was entered.
            flexCespiti.TextMatrix(0, 0) = StringTable.GetString2(257388)
            flexCespiti.TextMatrix(0, 5) = mskFineData.Text

            frmProgress.ProgressBar.Value = 60
            ' Str puts a leading space before positive numbers, so with Value 60 and Maximum 100
            ' the label starts with " 60" followed by the suffix string.
            frmProgress.labelfondo.Text = Str(Int(frmProgress.ProgressBar.Value / frmProgress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)

            frmProgress.Show()
            frmProgress.Refresh()
        Else
            frmProgress.ProgressBar.Maximum = 100
            frmProgress.ProgressBar.Minimum = 0

            frmProgress.labeltop.Text = StringTable.GetString2(369632)

            frmProgress.Text = StringTable.GetString2(369706)
            frmProgress.ProgressBar.Value = 20
            frmProgress.labelfondo.Text = StringTable.GetString2(364170)
            frmProgress.ProgressBar.Style = ProgressBarStyle.Marquee

            frmProgress.Show()
            frmProgress.Refresh()

            Call ImportRecords(frmProgress)

            cRS = False

            Call InitializeGrid()

            esito = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti)
            If esito <> "" Then
                frmProgress.Close()
                MsgBoxOverrides.MsgBox(esito, vbCritical, StringTable.GetString2(1720))
                Exit Sub
            End If

            FormatGrid(flexCespiti, False)

            ' A different marker from the locking branch, so a main sheet saved by this branch
            ' fails the restore check.
            flexCespiti.TextMatrix(0, 0) = StringTable.GetString2(369804)
            flexCespiti.TextMatrix(1, 0) = StringTable.GetString2(480)

        End If

        ' The stamped main sheet is saved back before LoadRecords reads the workbook again.
        Call ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti, True, 0, True)

        LoadRecords("")

        If cmbCespiti.Items.Count >= 1 Then
            If Trim(cmbCespiti.Text) <> "" Then
                Dim cDesc As String
                Dim csel As String

                ' The combo text is fixed-width: the sheet name is read from character 61 onward,
                ' and the first 50 characters hold the description.
                csel = Trim(Mid(cmbCespiti.Text, 61, 75))
                cDesc = Trim(Mid(cmbCespiti.Text, 1, 50))

                Call InitializeGrid()

                esito = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, csel, flexCespiti)
                If esito <> "" Then
                    frmProgress.Close()
                    MsgBoxOverrides.MsgBox(esito, vbCritical, StringTable.GetString2(1720))
                    Exit Sub
                End If

                FormatGrid(flexCespiti, False)

                flexCespiti.Visible = True
            End If
        Else
            flexCespiti.Clear()
        End If

        ' Locked mode makes cells editable only from code and disables the end-date box; unlocked
        ' mode allows typing into the grid.
        If cRS Then
            _isLocked = True
            cmdLock_Unlock.Text = StringTable.GetString2(369820)
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            mskFineData.Enabled = False
        Else
            _isLocked = False
            cmdLock_Unlock.Text = StringTable.GetString2(369856)
            flexCespiti.EditMode = DataGridViewEditMode.EditOnKeystroke
            flexCespiti.Enabled = True
            mskFineData.Enabled = True
        End If

        Call InitializeForm()
        Call ConfigureAssetGrid()

        frmProgress.ProgressBar.Visible = False
        frmProgress.Refresh()
        frmProgress.Close()

' Keeps the normal path from running into the error handler.
Exit Sub
quit:
        MsgBoxOverrides.MsgBox(Err.Description & StringTable.GetString2(1866) & Err.Number, vbExclamation, StringTable.GetString2(2244))

        Resume Next
    End Sub

    ''' <summary>
    ''' Goes through every worksheet except the main one and recomputes and saves totals on sheets
    ''' whose year-like suffix passes the limits below; the progress form is only used for its
    ''' labels.
    ''' </summary>
    Private Sub ImportFiles(ByRef FRMW As ProgressForm)

' Errors inside are skipped silently, so problems reach the user only through the non-empty result
' strings returned by ExcelExport.
On Error Resume Next
Err.Clear()

        Dim cSQLString As String
        Dim i As Integer, ReturnedString As String
        Dim p As Integer, h As List(Of String), stringa1 As String

        ' On success i holds the sheet count and h the sheet names that the loop reads; a
        ' non-empty return is an error text.
        cSQLString = ExcelExport.ReadSheetNames(AppState.DefaultFile, i, h)

        If cSQLString <> "" Then
            MsgBoxOverrides.MsgBox(cSQLString, vbCritical, StringTable.GetString2(1720)) : Exit Sub
        End If

        For p = 0 To i - 1
            ReturnedString = h.Item(p)

            ' Compared case-insensitively so the main sheet is never processed as a year sheet.
            If StringTable.GetString2(362392).ToUpper = ReturnedString.ToUpper Then Continue For

            ' The percentage counts processed positions, e.g. p = 1 of i = 4 sheets shows 50.
            FRMW.labelfondo.Text = StringTable.GetString2(368652) & (((p + 1) / i) * 100).ToString(StringTable.GetString2(1586)) & StringTable.GetString2(368680) & ReturnedString
            FRMW.Refresh()

            Call InitializeGrid()

            cSQLString = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, ReturnedString, flexCespiti)
            If cSQLString <> "" Then
                MsgBoxOverrides.MsgBox(cSQLString, vbCritical, StringTable.GetString2(1720))
                Exit For
            End If

            FormatGrid(flexCespiti, False)

            Dim ContatoreDati As Int16

            ' InStr returns 0 when the separator is absent, so stringa1 then takes the first four
            ' characters of the name.
            ContatoreDati = InStr(1, ReturnedString, StringTable.GetString2(1308))

            ' Takes the four characters after the separator; the padding leaves room for four
            ' characters when the separator sits near the end, e.g. separator at position 3 gives
            ' characters 4 to 7.
            stringa1 = Mid(ReturnedString & Space(4), ContatoreDati + 1, 4)

            Dim flagtipo As Boolean
            flagtipo = False

            Dim mrStr1 As String
            ' Characters 7 to 10 of the stored value form the second limit used in the comparison
            ' below.
            mrStr1 = Mid(AppState.CurrencySymbol, 7, 4)

            ' Val reads only a leading number and returns 0 for non-numeric text, so an unparsable
            ' suffix compares as 0.
            If (AppState.UnitOfMeasure = StringTable.GetString2(360) And Val(stringa1) <= Val(mrStr1)) Then flagtipo = True

            ' A sheet is processed when its suffix is within the limit built from the string-table
            ' prefix and AppState.ClientNote, or when flagtipo allows it.
            If Val(stringa1) <= Val(StringTable.GetString2(59736) & AppState.ClientNote) Or flagtipo = True Then

                Call InitializeGrid()

                cSQLString = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, ReturnedString, flexCespiti)
                If cSQLString <> "" Then
                    MsgBoxOverrides.MsgBox(cSQLString, vbCritical, StringTable.GetString2(1720))
                    Exit For
                End If

                FormatGrid(flexCespiti, False)

                ' Totals are computed on the freshly reloaded grid and then written back to the
                ' same sheet name.
                ComputeAssetTotals(ReturnedString)

                ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, ReturnedString, flexCespiti, True, 0, True)

            End If

        Next p

    End Sub

    ''' <summary>
    ''' Without the permission from LicenseChecks nothing happens and no message is shown; a missing
    ''' backup or a true TryLoadAssetFile result each give their own message.
    ''' </summary>
    Private Sub RestoreBackupClick(sender As Object, e As EventArgs) Handles cmdRipresaSaldi.Click
        Call RefreshCespitiList()
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(362164), False) = True Then
            If File.Exists(AppState.BackupFile) Then
                If TryLoadAssetFile() = False Then

                    Dim leggo As String
                    leggo = ExcelExport.ReadWorksheetIntoGrid(AppState.BackupFile, StringTable.GetString2(362392), flexCespiti)
                    If leggo <> "" Then
                        MsgBoxOverrides.MsgBox(leggo, vbCritical, StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    FormatGrid(flexCespiti, False)

                    Dim preleggo As String
                    preleggo = flexCespiti.TextMatrix(0, 0).Trim

                    ' Accepts only a backup whose main sheet carries the marker written by the
                    ' locking branch of ImportButtonClick.
                    If preleggo <> StringTable.GetString2(257388) Then
                        Call flexCespiti.Clear()
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(369892), vbInformation, StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(370128), vbOKCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                        If File.Exists(AppState.BackupFile) Then

                            Dim frmProgress As New ProgressForm()
                            frmProgress.ProgressBar.Maximum = 100
                            frmProgress.ProgressBar.Minimum = 0

                            frmProgress.labeltop.Text = StringTable.GetString2(370272)

                            frmProgress.Text = StringTable.GetString2(370320)
                            frmProgress.ProgressBar.Value = 20
                            frmProgress.labelfondo.Text = StringTable.GetString2(364170)
                            frmProgress.ProgressBar.Style = ProgressBarStyle.Marquee

                            frmProgress.Show()
                            frmProgress.Refresh()

                            ' The third argument makes the copy overwrite the current default
                            ' file, so every sheet is replaced by the backup's contents.
                            File.Copy(AppState.BackupFile, AppState.DefaultFile, True)

                            leggo = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti)
                            If leggo <> "" Then
                                frmProgress.Close()
                                MsgBoxOverrides.MsgBox(leggo, vbCritical, StringTable.GetString2(1720))
                                Exit Sub
                            End If

                            FormatGrid(flexCespiti, False)

                            ' Restamps the main sheet with the unlocked marker before saving, so
                            ' the restored data is treated as open.
                            flexCespiti.TextMatrix(0, 0) = StringTable.GetString2(369804)

                            Call ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, StringTable.GetString2(362392), flexCespiti, True, 0, True)
                            _isLocked = False

                            frmProgress.Refresh()

                            LoadCespitiRows()

                            frmProgress.Refresh()

                            LoadRecords("")

                            flexCespiti.EditMode = DataGridViewEditMode.EditOnKeystroke
                            frmProgress.Visible = False
                            frmProgress.Refresh()
                            frmProgress.Close()
                        End If
                    End If
                Else
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(370424), vbInformation, StringTable.GetString2(1720))
                End If
            Else
                MsgBoxOverrides.MsgBox(StringTable.GetString2(370496), vbInformation, StringTable.GetString2(1720))
            End If
        End If
    End Sub
End Class
End Namespace
