' Handles the layout designer's buttons for four layout slots, picked by _currentIndex (1 to 4,
' used as index 0 to 3). Reset copies a record file, deletes another, runs
' LicenseVerifier.RunProcess, reinitialises the form, then replays OnLayoutChanged for every slot
' before restoring the user's slot. OnLayoutChanged picks a template pair from the cmbLayout
' selection, resets the layout fields, loads the template with LoadLayoutFile, deletes the slot's
' picked file and refreshes the preview. The other handlers fill and highlight flexLayout, or copy
' a file chosen by the user into a per-slot path held in AppState.
Imports System.Windows.Forms
Imports QuickMastro
Imports SessionState
Imports Connections
Imports Riga.FileTransfer

Namespace LayoutDesigner
Partial Friend Class PrintLayoutForm
    Inherits Form

    Private Sub RestoreDefaultLayouts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        ' Nothing happens unless the user answers Yes; DefaultButton2 makes No the default, so
        ' pressing Enter cancels the reset.
        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(177320), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            Dim oldFile As String, targetFile As String
            ' The source path is the client code, region, ButtonPreviousText and a table string
            ' joined together, and CopyRecordFile writes it over the file named by
            ' AppState.ReportExtraColumnAY.
            Dim sourceFile As String = AppState.ClientCode & AppState.ClientRegion & AppState.ButtonPreviousText & Resources2.StringTable.GetString2(177556)
            targetFile = AppState.ReportExtraColumnAY
            FileTransferModule.CopyRecordFile(sourceFile, targetFile)
            oldFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonPreviousText & AppState.ClientNote & Resources2.StringTable.GetString2(177568)
            ' Exists is checked first because Kill raises an error when no file matches.
            If System.IO.File.Exists(oldFile) Then Kill(oldFile)
            LicenseVerifier.RunProcess(AppState.ButtonPreviousText, False, False, False)
            InitializeForm()
            ' _isLogoEnabled stays False for the whole replay below and is set back to True only
            ' after the loop.
            _isLogoEnabled = False
            Dim counter As Integer
            ' The loop moves _currentIndex through 1 to 4, so the user's slot is saved here and
            ' restored afterwards. OnLayoutChanged subtracts 1, so counter 1 rebuilds slot 0 and
            ' counter 4 rebuilds slot 3, each from the current cmbLayout selection.
            Dim savedIndex As Short = _currentIndex
            For counter = 1 To 4
                _currentIndex = CShort(counter)
                OnLayoutChanged(cmdSetLayout, New EventArgs())
            Next
            _currentIndex = savedIndex
            _isLogoEnabled = True
            ' Both arguments are Nothing, so the handler runs as if no control had raised it.
            OnGenerateLayout6Click(Nothing, Nothing)
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108348), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

#Region "RIAPRI IL LAYOUT FATTO IN PRECEDENZA"
    ''' <summary>
    ''' Loads one fixed template pair, with the same True and -1 arguments OnLayoutChanged uses, and
    ''' then redraws the preview.
    ''' </summary>
    Private Sub ExportPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServizi4.Click
        Dim StringName As String
        Dim StringTemp As String = _cellSeparator & Resources2.StringTable.GetString2(177580)
        StringName = _cellSeparator & Resources2.StringTable.GetString2(177636)
        LoadLayoutFile(StringTemp, StringName, True, -1)
        Anteprima()
    End Sub
#End Region

#Region "MODIFICA LAYOUT"
    Private Sub OnLayoutChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetLayout.Click
        Dim OriginalFRFile As String
        ' With Resume Next in ErrHandler, a failing step shows its message and the rest still
        ' runs, so the slot file is still deleted and the preview still redrawn.
        On Error GoTo ErrHandler
        Dim StringTemp As String
        Dim StringName As String
        ' Example: _currentIndex 3 gives index 2, which maps to ReviewLabel here and to
        ' StatusLabel in the second mapping below.
        Dim index As Short = _currentIndex - 1
        StringName = ""
        flexLayout.Visible = False
        ' Only the selections 2 and 6 use this first path, as the copy target for the template.
        Select Case index
        Case 0
            OriginalFRFile = AppState.NoteLabel
        Case 1
            OriginalFRFile = AppState.StampLabel
        Case 2
            OriginalFRFile = AppState.ReviewLabel
        Case 3
            OriginalFRFile = AppState.PriorityLabel
        End Select
        ' Selections come in pairs that share a template: 0 and 4, 1 and 5, 2 and 6, 3 and 7; 8
        ' stands alone. Any other value, -1 included, loads nothing, but the slot file is still
        ' deleted and the preview redrawn.
        LayoutIndex = cmbLayout.SelectedIndex
        Select Case cmbLayout.SelectedIndex
        Case 0, 4
            StringTemp = _cellSeparator & Resources2.StringTable.GetString2(175898)
            StringName = _cellSeparator & Resources2.StringTable.GetString2(175948)
            _layoutNameText = Resources2.StringTable.GetString2(59736)
            _lastFilterText = Resources2.StringTable.GetString2(690)
            _layoutLabelLeft = Resources2.StringTable.GetString2(1580)
            _backgroundPathText = Resources2.StringTable.GetString2(690)
            _exportPathText = Resources2.StringTable.GetString2(177688)
            _importPathText = Resources2.StringTable.GetString2(44972)
            _headerSetText = Resources2.StringTable.GetString2(690)
            _rightMarginValue = 1
            _leftMarginValue = 1
            _columnCount = 1
            _showHeader = 0
            ' The 0/4, 3/7 and 8 branches reset _rowCount; the 1/5 and 2/6 branches leave its
            ' earlier value in place.
            _rowCount = 0
            _pageCount = 0
            LoadLayoutFile(StringTemp, StringName, True, -1)
        Case 1, 5
            StringTemp = _cellSeparator & Resources2.StringTable.GetString2(176642)
            StringName = _cellSeparator & Resources2.StringTable.GetString2(176676)
            _layoutNameText = Resources2.StringTable.GetString2(1580)
            _layoutLabelLeft = Resources2.StringTable.GetString2(1580)
            _exportPathText = Resources2.StringTable.GetString2(177688)
            _importPathText = Resources2.StringTable.GetString2(1580)
            _lastFilterText = Resources2.StringTable.GetString2(690)
            _headerSetText = Resources2.StringTable.GetString2(690)
            _backgroundPathText = Resources2.StringTable.GetString2(690)
            _rightMarginValue = 0
            _leftMarginValue = 0
            _columnCount = 0
            _showHeader = 0
            _pageCount = 0
            LoadLayoutFile(StringTemp, StringName, True, -1)
        Case 2, 6
            StringTemp = _cellSeparator & Resources2.StringTable.GetString2(176904)
            StringName = _cellSeparator & Resources2.StringTable.GetString2(176948)
            ' The template is copied over the slot file with overwrite on, and WriteRecords(200,
            ' index) runs before the fields are reset. Selections 3 and 7 load the same template
            ' pair without this copy and set _pageCount to 1.
            System.IO.File.Copy(StringTemp, OriginalFRFile, True)
            WriteRecords(200, index)
            _layoutNameText = Resources2.StringTable.GetString2(1580)
            _layoutLabelLeft = Resources2.StringTable.GetString2(1580)
            _exportPathText = Resources2.StringTable.GetString2(177696)
            _importPathText = Resources2.StringTable.GetString2(1580)
            _showHeader = 0
            _rightMarginValue = 0
            _leftMarginValue = 0
            _columnCount = 0
            _lastFilterText = Resources2.StringTable.GetString2(690)
            _headerSetText = Resources2.StringTable.GetString2(690)
            _backgroundPathText = Resources2.StringTable.GetString2(690)
            _pageCount = 0
            LoadLayoutFile(StringTemp, StringName, True, -1)
        Case 3, 7
            StringTemp = _cellSeparator & Resources2.StringTable.GetString2(176904)
            StringName = _cellSeparator & Resources2.StringTable.GetString2(176948)
            _layoutNameText = Resources2.StringTable.GetString2(177704)
            _lastFilterText = Resources2.StringTable.GetString2(108170)
            _layoutLabelLeft = Resources2.StringTable.GetString2(177712)
            _backgroundPathText = Resources2.StringTable.GetString2(108170)
            _exportPathText = Resources2.StringTable.GetString2(177696)
            _importPathText = Resources2.StringTable.GetString2(1580)
            _rightMarginValue = 0
            _leftMarginValue = 0
            _columnCount = 0
            _showHeader = 0
            _rowCount = 0
            _pageCount = 1
            LoadLayoutFile(StringTemp, StringName, True, -1)
        Case 8
            StringTemp = _cellSeparator & Resources2.StringTable.GetString2(176370)
            StringName = _cellSeparator & Resources2.StringTable.GetString2(176406)
            ' Before loading, one table string in the template path is replaced by another; this
            ' branch also leaves _layoutLabelLeft and _exportPathText empty.
            StringTemp = StringTemp.Replace(Resources2.StringTable.GetString2(177726), Resources2.StringTable.GetString2(37208))
            _layoutNameText = Resources2.StringTable.GetString2(59736)
            _lastFilterText = Resources2.StringTable.GetString2(690)
            _layoutLabelLeft = ""
            _backgroundPathText = Resources2.StringTable.GetString2(690)
            _exportPathText = ""
            _importPathText = Resources2.StringTable.GetString2(1580)
            _rightMarginValue = 0
            _leftMarginValue = 0
            _columnCount = 0
            _showHeader = 0
            _rowCount = 0
            _pageCount = 0
            LoadLayoutFile(StringTemp, StringName, True, -1)
        End Select
        ' This second mapping names the same files that ImportLayoutFile writes, so changing a
        ' layout discards any file picked there. SignatureLabel is kept when index is outside 0 to
        ' 3.
        OriginalFRFile = AppState.SignatureLabel
        Select Case index
        Case 0
            OriginalFRFile = AppState.SignatureLabel
        Case 1
            OriginalFRFile = AppState.ApprovalLabel
        Case 2
            OriginalFRFile = AppState.StatusLabel
        Case 3
            OriginalFRFile = AppState.TypeLabel
        End Select
        ' Dir returns an empty string when nothing matches, so Kill runs only for an existing
        ' file.
        If Dir(OriginalFRFile) <> "" Then Kill(OriginalFRFile)
        Anteprima()
        Exit Sub
ErrHandler:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        ' Execution resumes at the statement after the one that failed.
        Resume Next
    End Sub
#End Region

#Region "CARICA LE TABELLE E PREPARA LE FINESTRE"
    ''' <summary>
    ''' Hides the load button, shows the grid, records the slot in _layoutKind and sets
    ''' _currentFilter. _isBusy is True only while LoadLayout runs, and the highlighting runs after
    ''' it.
    ''' </summary>
    Private Sub OnLoadLayoutClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        cmdLoad.Visible = False
        Dim index As Short = _currentIndex - 1
        flexLayout.Visible = True
        _layoutKind = index
        _currentFilter = Resources2.StringTable.GetString2(54286)
        _isBusy = True
        LoadLayout(index)
        _isBusy = False
        HighlightSelectedRows()
    End Sub

    ''' <summary>
    ''' Runs only while the grid is visible. A row whose column 10 matches either table string gets
    ''' columns 1 to 10 painted Honeydew. Other rows go back to white only if column 1 is still
    ''' Honeydew, so a row coloured some other way keeps its colour.
    ''' </summary>
    Private Sub HighlightSelectedRows()
        If flexLayout.Visible = True Then
            Dim Cntr As Integer
            With flexLayout
                For Cntr = 0 To .RowCount - 1
                    If .TextMatrix(Cntr, 10) = Resources2.StringTable.GetString2(16796) Or .TextMatrix(Cntr, 10) = Resources2.StringTable.GetString2(8578) Then
                        .CellBack(Cntr, 1, Cntr, 10) = Color.Honeydew
                    Else
                        If .Rows(Cntr).Cells(1).Style.BackColor = Color.Honeydew Then
                            .CellBack(Cntr, 1, Cntr, 10) = Color.White
                        End If
                    End If
                Next
            End With
        End If
    End Sub
#End Region

#Region "COMANDO PER SELEZIONARE IL LOGO"
    ''' <summary>
    ''' Copies a file chosen by the user to the slot's path (SignatureLabel, ApprovalLabel,
    ''' StatusLabel or TypeLabel). If the user picks that path itself, the file is deleted instead.
    ''' Cancelling changes nothing, and the grid is shown again.
    ''' </summary>
    Private Sub ImportLayoutFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogo.Click
        Dim StringTemp As String
        Dim index As Short = _currentIndex - 1
        flexLayout.Visible = False
        On Error GoTo Errore
        Dim fileDialog As OpenFileDialog = New OpenFileDialog
        Dim answer As DialogResult
        With fileDialog
            .FileName = ""
            .Filter = Resources2.StringTable.GetString2(177734)
            .Title = Resources2.StringTable.GetString2(177774)
        End With
        ' From here on every error is skipped silently, except that a failed copy is shown in a
        ' message. The Errore handler covers only the dialog setup above.
        On Error Resume Next
        answer = fileDialog.ShowDialog()
        If answer = DialogResult.OK And fileDialog.FileName.Trim <> "" Then
            Dim FileNameTemp As String = fileDialog.FileName.Trim
            Select Case index
            Case 0
                StringTemp = AppState.SignatureLabel
            Case 1
                StringTemp = AppState.ApprovalLabel
            Case 2
                StringTemp = AppState.StatusLabel
            Case 3
                StringTemp = AppState.TypeLabel
            End Select
            ' The comparison uses UCase, so two paths that differ only in letter case count as the
            ' same file and are not copied onto themselves.
            If UCase(FileNameTemp) <> UCase(StringTemp) And FileNameTemp <> "" Then
                ' Err is cleared so the check below sees only an error raised by the copy.
                Err.Clear()
                System.IO.File.Copy(FileNameTemp, StringTemp, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(175618) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number, MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(2244))
            Else
                If Dir(StringTemp) <> "" Then Kill(StringTemp)
            End If
        End If
        flexLayout.Visible = True
        Exit Sub
Errore:
        ' Errors raised during the dialog setup are skipped as well, so the method simply carries
        ' on.
        Resume Next
    End Sub

    ''' <summary>
    ''' Works like ImportLayoutFile, but writes to the NoteLabel, StampLabel, ReviewLabel or
    ''' PriorityLabel paths, which selections 2 and 6 of OnLayoutChanged also overwrite with a
    ''' template. It first shows an information message.
    ''' </summary>
    Private Sub ExportLayoutFile(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSfondo.Click
        Dim StringTemp As String
        Dim index As Short = _currentIndex - 1
        flexLayout.Visible = False
        On Error GoTo ErrHandler
        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(177852), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Dim directory As String = My.Application.Info.DirectoryPath & Resources2.StringTable.GetString2(178426)
        ' The dialog opens in a subfolder of the application directory. If that folder is missing,
        ' it opens in a fixed path from the string table instead.
        If Dir(directory, FileAttribute.Directory) = "" Then directory = Resources2.StringTable.GetString2(178466)
        Dim fileDialog As OpenFileDialog = New OpenFileDialog
        Dim answer As DialogResult
        With fileDialog
            .InitialDirectory = directory
            .FileName = ""
            .Filter = Resources2.StringTable.GetString2(177734)
            .Title = Resources2.StringTable.GetString2(178476)
        End With
        ' This replaces ErrHandler, so errors from the dialog onward are ignored, except a failed
        ' copy, which is reported. Only errors raised before this point reach the message below.
        On Error Resume Next
        answer = fileDialog.ShowDialog()
        If answer = DialogResult.OK And fileDialog.FileName.Trim <> "" Then
            Dim FileNameTemp As String = fileDialog.FileName.Trim
            Select Case index
            Case 0
                StringTemp = AppState.NoteLabel
            Case 1
                StringTemp = AppState.StampLabel
            Case 2
                StringTemp = AppState.ReviewLabel
            Case 3
                StringTemp = AppState.PriorityLabel
            End Select
            If UCase(FileNameTemp) <> UCase(StringTemp) And FileNameTemp <> "" Then
                Err.Clear()
                System.IO.File.Copy(FileNameTemp, StringTemp, True)
                If Err.Number <> 0 Then MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(175618) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number, MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(2244))
            Else
                If Dir(StringTemp) <> "" Then Kill(StringTemp)
            End If
        End If
        flexLayout.Visible = True
        Exit Sub
ErrHandler:
        ' Error number 32755 is passed over silently; any other error that reaches here is shown
        ' with its description and number.
        If Err.Number <> 32755 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(175618) & Err.Description & Resources2.StringTable.GetString2(480) & Err.Number, MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(2244))
        End If
    End Sub
#End Region
End Class
End Namespace
