' Handles the layout editor's buttons that reset, apply, preview and import document layouts, each
' tied to one of four slots taken from _alignment (1 to 4, used as index 0 to 3). Applying a
' layout sets the form's font and mode fields from the cmbLayout choice, loads a layout database
' through LoadLayoutFile, deletes the slot's logo file and redraws the preview with Anteprima. The
' logo import writes to the same slot path that the apply step deletes, and the background import
' writes to a second set of slot paths. Resetting runs the apply step once for each slot and then
' restores the current slot. Showing a loaded layout fills the grid and highlights spacer rows.
Imports Connections
Imports QuickMastro
Imports Riga.FileTransfer
Imports SessionState

Namespace LayoutEditor
Partial Friend Class DocumentTemplateForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Font name for detail text, set by ApplyLayoutStep for each choice: Kodchasan Medium for
    ''' choices 3 and 7, and Arial for 0 to 2, 4 to 6 and 8.
    ''' </summary>
    Private _detailFont As String

	''' <summary>
	''' Runs only after a confirmed Yes, with No as the default button. It copies the deleted-record
	''' file to AppState.DeletedDatabasePath, removes the layout database and reloads with
	''' LoadLayout, then rebuilds every slot.
	''' </summary>
	Private Sub ResetLayouts(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReset.Click

        Dim i As Integer
        Dim z0,z1 As String
        Dim result As MsgBoxResult = MsgBoxOverrides.MsgBox(CStr(159), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, LNG_APPLICATION_TITLE)
        If result = MsgBoxResult.Yes Then

            ' The source path joins client code, region, zoom text and the deleted-record database
            ' name with no separator between them.
            z1 = AppState.ClientCode & AppState.ClientRegion & AppState.ButtonZoomText & CStr(DATABASE_DELETED)
            z0 = AppState.DeletedDatabasePath
            Call FileTransferModule.CopyRecordFile(z1, z0)

            z0 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonZoomText & AppState.ClientNote & CStr(DATABASE_LAYOUT)

            ' The layout database is deleted only when it exists, so a missing file causes no
            ' error here.
            If System.IO.File.Exists(z0) Then Kill(z0)
            LicenseVerifier.RunProcess(AppState.ButtonZoomText, False, False, False)


            Call LoadLayout()

            ' Stays False for the whole loop, so any code that reads it during the four
            ' ApplyLayoutStep calls sees the form as uninitialized. It is set back only after
            ' _alignment is restored.
            _isInitialized = False

            ' ApplyLayoutStep reads its slot from _alignment, so each pass sets it to 1 to 4 and
            ' the user's slot is put back afterwards. Example: with slot 2 selected, the loop
            ' applies slots 1, 2, 3 and 4, then leaves _alignment at 2.
            Dim savedAlignment As Short = _alignment
            For i = 1 To 4
                _alignment = i
                ' The same cmbLayout choice is applied to every slot, and each pass deletes that
                ' slot's logo file.
                Call ApplyLayoutStep(cmdSetLayout, New System.EventArgs())
            Next
            _alignment = savedAlignment

            _isInitialized = True

            Call BuildPreset5(Nothing, Nothing)

            MsgBoxOverrides.MsgBox(LNG_STRING_MSG_BOX_DATA_LAYOUT_HAS_BEEN_RESET, MsgBoxStyle.Information, LNG_APPLICATION_TITLE)
        End If
	End Sub
	''' <summary>
	''' Loads the temporary and services databases from the output folder, passing True as the third
	''' argument, then redraws the preview.
	''' </summary>
	Private Sub ShowPreview(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdServizi4.Click
        Dim z1, z0 As String
        z0 = _outputFolder & "\" & DATABASE_TEMP
        z1 = _outputFolder & "\" & DATABASE_SERVIZI
        LoadLayoutFile(z0, z1, True, -1)
        Anteprima()
    End Sub
	''' <summary>
	''' Applies the cmbLayout choice to the slot given by _alignment. Indexes come in pairs that
	''' share settings (0/4, 1/5, 2/6, 3/7), and 8 uses the empty layout database. Each branch
	''' passes background.png in the output folder as the second argument to LoadLayoutFile.
	''' </summary>
	Private Sub ApplyLayoutStep(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetLayout.Click
        ' On any error the handler shows the description and Resume Next continues with the next
        ' statement, so the file deletion and Anteprima still run after a failed load.
        On Error GoTo ERRORE
        Dim zSource, appzSource, z0 As String, idx As Short
        idx = _alignment - 1
        Dim appDest As String = ""

        ' The grid stays hidden when this handler ends; ShowLoadedLayout makes it visible again.
        flexLayout.Visible = False

        Select Case idx
            Case 0
                appzSource = AppState.KindLabel
            Case 1
                appzSource = AppState.ViewLabel
            Case 2
                appzSource = AppState.FilterLabel
            Case 3
                appzSource = AppState.ExportLabel
        End Select

        ' Stored before the branching. An index with no matching case loads no layout file but
        ' still deletes the slot file and redraws the preview.
        SelectedLayoutIndex = CShort(cmbLayout.SelectedIndex)
	Select Case cmbLayout.SelectedIndex
Case 0, 4

            zSource = _outputFolder & "\" & DATABASE_LAYOUT
            appDest = _outputFolder & "\" & "background.png"

            ' Choice 0/4 is the only one that sets the header, footer and caption modes to 1; the
            ' other branches set them to 0.
            _companyPhone = "Courier New"
            _companyAddress = "Arial"
            _companyEmail = "Arial"
            _detailFont = "Arial"
            _imagePath = "Times New Roman"
            _backgroundPath = "Courier New"
            _captionText = "Arial"

            _headerMode = 1
            _footerMode = 1
            _captionMode = 1

            _fontSize = 0
            _marginBottom = 0
            _columnCount = 0

            Call LoadLayoutFile(zSource, appDest, False, -1)

        Case 1, 5

            zSource = _outputFolder & "\" & DATABASE_LAYOUT2
            appDest = _outputFolder & "\" & "background.png"

            _companyPhone = "Arial"
            _companyEmail = "Arial"
            _imagePath = "Times New Roman"
            _backgroundPath = "Arial"

            _companyAddress = "Arial"
            _captionText = "Arial"
            _detailFont = "Arial"

            _headerMode = 0
            _footerMode = 0
            _captionMode = 0

            _fontSize = 0
            _columnCount = 0

            Call LoadLayoutFile(zSource, appDest, False, -1)

        Case 2, 6

            zSource = _outputFolder & "\" & DATABASE_LAYOUT3
            appDest = _outputFolder & "\" & "background.png"

            _companyPhone = "Arial"
            _companyEmail = "Arial"
            _imagePath = "Arial"
            _backgroundPath = "Arial"

            _fontSize = 0
            _headerMode = 0
            _footerMode = 0
            _captionMode = 0
            _companyAddress = "Arial"
            _captionText = "Arial"
            _detailFont = "Arial"
            _columnCount = 0

            Call LoadLayoutFile(zSource, appDest, False, -1)

        ' Loads the same database as choices 2 and 6 but uses Terminal and Kodchasan Medium fonts.
        ' It is the only branch that sets _columnCount to 1.
        Case 3, 7

            zSource = _outputFolder & "\" & DATABASE_LAYOUT3
            appDest = _outputFolder & "\" & "background.png"

            _companyPhone = "Terminal"
            _companyAddress = "Kodchasan Medium"
            _companyEmail = "Arial"
            _detailFont = "Kodchasan Medium"
            _imagePath = "Arial"
            _backgroundPath = "Arial"
            _headerMode = 0
            _footerMode = 0
            _captionMode = 0
            _fontSize = 0
            _marginBottom = 0
            _columnCount = 1

            Call LoadLayoutFile(zSource, appDest, False, -1)

        ' Choice 8 loads the empty layout database and sets the email and image fields to empty
        ' strings.
        Case 8

            zSource = _outputFolder & "\" & DATABASE_LAYOUT_EmptyDB
            appDest = _outputFolder & "\" & "background.png"

            _companyPhone = "Courier New"
            _companyAddress = "Arial"
            _companyEmail = ""
            _detailFont = "Arial"
            _imagePath = ""
            _backgroundPath = "Arial"
            _headerMode = 0
            _footerMode = 0
            _captionMode = 0
            _fontSize = 0
            _marginBottom = 0
            _columnCount = 0

            Call LoadLayoutFile(zSource, appDest, False, -1)

    End Select


        ' The slot index picks the logo path that ImportLayoutFile writes to. The default value
        ' covers an idx outside 0 to 3.
        z0 = AppState.ModeLabel
        Select Case idx
            Case 0
                z0 = AppState.ModeLabel
            Case 1
                z0 = AppState.SortLabel
            Case 2
                z0 = AppState.SearchLabel
            Case 3
                z0 = AppState.ImportLabel
        End Select

        ' Dir returns an empty string when the file is absent, so Kill runs only on an existing
        ' file.
        If Dir(z0) <> "" Then
            Kill(z0) 'cancello il file
        End If


        Anteprima()
        Exit Sub

ERRORE:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, LNG_APPLICATION_TITLE)
        Resume Next
    End Sub
	''' <summary>
	''' Hides the Load button, shows the grid, stores the zero-based slot in _activeLayoutIndex and
	''' fills the grid for that slot.
	''' </summary>
	Private Sub ShowLoadedLayout(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoad.Click

        Dim x As Short
		cmdLoad.Visible = False
        x = _alignment - 1
		flexLayout.Visible = True
		_activeLayoutIndex = x

        _companyName = "0,0,1.1,1.1"

        ' _autoSave is True only while LoadLayoutGrid runs and is cleared right after it.
        _autoSave = True
        Call LoadLayoutGrid(x)
        _autoSave = False

        Call HighlightRows()
    End Sub
	''' <summary>
	''' Paints columns 1 to 10 Honeydew on each row whose column 10 holds either spacer marker. A
	''' row without a marker is set back to White only if column 1 is still Honeydew, so other
	''' custom colours are kept. Does nothing while the grid is hidden.
	''' </summary>
	Private Sub HighlightRows()
        Dim i As Integer
        With flexLayout
        If flexLayout.Visible = True Then
            For i = 0 To .RowCount - 1
                If .TextMatrix(i, 10) = STRING_SPACE_FIELD Or .TextMatrix(i, 10) = STRING_SPACE_FIELD2 Then
                    .CellBack(i, 1, i, 10) = Color.Honeydew
                Else
                    If .Rows(i).Cells(1).Style.BackColor = Color.Honeydew Then
                        .CellBack(i, 1, i, 10) = Color.White
                    End If
                End If
            Next i
        End If
        End With
    End Sub
	''' <summary>
	''' Lets the user pick an image and copies it, overwriting, to the current slot's logo path
	''' (ModeLabel, SortLabel, SearchLabel or ImportLabel for slots 0 to 3). The grid is hidden
	''' during the dialog and shown again even when the dialog is cancelled.
	''' </summary>
	Private Sub ImportLayoutFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLogo.Click
        Dim zSource, zDestination As String, idx As Short
        Dim iResult As System.Windows.Forms.DialogResult

        idx = _alignment - 1

        flexLayout.Visible = False

        On Error GoTo ERRORE

        Dim dlg As New OpenFileDialog With {
            .FileName = "",
           .Filter = LNG_STRING_BMPFILTER,
           .Title = LNG_STRING_MSG_BOX_DATA_LOGO_SELECT_IMAGE
        }
        ' This overrides the GoTo above, so any error from here on, including an unmatched slot,
        ' is skipped silently, except that a failed copy is shown in a message.
        On Error Resume Next
        iResult = dlg.ShowDialog()

        If iResult = System.Windows.Forms.DialogResult.OK And dlg.FileName.Trim <> "" Then
            zSource = dlg.FileName.Trim

            Select Case idx
                Case 0
                    zDestination = AppState.ModeLabel
                Case 1
                    zDestination = AppState.SortLabel
                Case 2
                    zDestination = AppState.SearchLabel
                Case 3
                    zDestination = AppState.ImportLabel
            End Select

            ' The paths are compared without regard to case. When the chosen file is the slot's
            ' own file, even if only the letter case differs, nothing is copied and the else
            ' branch deletes that file.
            If UCase(zSource) <> UCase(zDestination) And zSource <> "" Then
                ' Cleared so the check below reports only a failure of this copy, not an earlier
                ' error passed over by Resume Next.
                Err.Clear()
                System.IO.File.Copy(zSource, zDestination, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, LNG_APPLICATION_TITLE)
            Else
                If Dir(zDestination) <> "" Then
                    Kill(zDestination)
                End If
            End If

        End If

        flexLayout.Visible = True

        Exit Sub
ERRORE:
        Resume Next
End Sub
	''' <summary>
	''' Follows the same flow as ImportLayoutFile but writes to the slot's background path
	''' (KindLabel, ViewLabel, FilterLabel or ExportLabel). It shows an information message first
	''' and opens the dialog in the application's repo subfolder.
	''' </summary>
	Private Sub ImportLayoutFromFolder(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSfondo.Click

        Dim zSource, zDestination As String, idx As Short
        Dim iResult As System.Windows.Forms.DialogResult
        idx = _alignment - 1

        flexLayout.Visible = False

        On Error GoTo ERRORE
        MsgBoxOverrides.MsgBox(LNG_STRING_MSG_BOX_DATA_IMPORT_BACKGROUND, MsgBoxStyle.Information, LNG_APPLICATION_TITLE)


        Dim DirStart As String
        DirStart = My.Application.Info.DirectoryPath & "\repo"

        ' Dir with the Directory attribute returns an empty string when the folder is missing, and
        ' the dialog then starts at the root of drive C.
        If Dir(DirStart, FileAttribute.Directory) = "" Then
            DirStart = "c:\"
        End If


        Dim dlg As New OpenFileDialog With {
            .InitialDirectory = DirStart,
           .FileName = "",
           .Filter = LNG_STRING_BMPFILTER,
           .Title = LNG_STRING_MSG_BOX_DATA_BACKGROUND_SELECT_IMAGE
        }
        On Error Resume Next
        iResult = dlg.ShowDialog()

        If iResult = System.Windows.Forms.DialogResult.OK And dlg.FileName.Trim <> "" Then
            zSource = dlg.FileName.Trim

            Select Case idx
                Case 0
                    zDestination = AppState.KindLabel
                Case 1
                    zDestination = AppState.ViewLabel
                Case 2
                    zDestination = AppState.FilterLabel
                Case 3
                    zDestination = AppState.ExportLabel
            End Select
            ' As in ImportLayoutFile, choosing the destination file itself deletes it instead of
            ' copying it.
            If UCase(zSource) <> UCase(zDestination) And zSource <> "" Then
                Err.Clear()
                System.IO.File.Copy(zSource, zDestination, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, LNG_APPLICATION_TITLE)
            Else
                If Dir(zDestination) <> "" Then
                    Kill(zDestination)
                End If
            End If
        End If

        'MOSTRARE IL FLEXLAYOUT
        flexLayout.Visible = True

        Exit Sub
' Only errors raised before the Resume Next above reach this point (a failed copy is shown where
' it happens). The sub then ends with the grid still hidden.
ERRORE:
        If Err.Number <> 32755 Then
            MsgBoxOverrides.MsgBox(CStr(316) & Err.Description & ". (" & Err.Number, MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(2244))
        End If
    End Sub

End Class
End Namespace
