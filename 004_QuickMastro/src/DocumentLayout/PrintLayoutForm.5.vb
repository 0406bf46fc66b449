' Handles the buttons of a print-layout form that apply stored layouts and open a draft print
' preview. Each preset button joins two file names to _dataFilePath, passes them to
' ApplyLayoutFile and then calls Anteprima. Anteprima reads the last record of the table chosen by
' BaseIndex and opens PrintPreviewForm with that value. The four register buttons set BaseIndex
' from 1 to 4 and then call ShowFormato and CopyTemplateFiles. ApplySelectedLayout and the reset
' both depend on BaseIndex and cmbLayout.SelectedIndex, so BaseIndex must be set before a preview
' or layout is applied.
Imports System.IO
Imports Apollo
Imports QuickMastro.MsgBoxOverrides

Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a path for the current BaseIndex and shows an information message when that file does
    ''' not exist. If BaseIndex is outside 1 to 4, Percorso stays Nothing, File.Exists returns False
    ''' and the message is shown.
    ''' </summary>
    Private Sub OnCheckTemplateClick(sender As Object, e As EventArgs) Handles cmdPaint.Click

        ' Ends any edit in progress in flexLayout and repaints the form before the path check
        ' runs.
        flexLayout.EndEdit()

        Me.Refresh()

        Dim Percorso As String

        Select Case BaseIndex
            Case 1 : Percorso = SessionState.AppState.RegionLabel
            Case 2 : Percorso = SessionState.AppState.DivisionLabel
            Case 3 : Percorso = SessionState.AppState.CategoryLabel
            Case 4 : Percorso = SessionState.AppState.RowLabel
        End Select

        If Not IO.File.Exists(Percorso) Then
            MsgBox(Resources2.StringTable.GetString2(175638), vbInformation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The preview button only delegates, so the preview behaves the same here as after a preset or
    ''' layout is applied.
    ''' </summary>
    Private Sub OnPreviewClick2(sender As Object, e As EventArgs) Handles cmdPreview.Click

        Anteprima()

    End Sub

    ''' <summary>
    ''' Builds the draft preview. It opens the table matching BaseIndex, reads a trimmed field from
    ''' the last record, or a fallback string when the table is empty, closes the table and shows
    ''' PrintPreviewForm modally with Category = BaseIndex and BaseAddress = that value.
    ''' </summary>
    Private Sub Anteprima()

        ' Ends the grid edit first so the preview is built after any pending cell change has been
        ' finished.
        flexLayout.EndEdit()

        Me.Refresh()

        Dim vp_Numero As String

        ' Each base index from 1 to 4 opens its own table. Any other value matches no case, and no
        ' table is opened here.
        Select Case BaseIndex

            Case 1 : Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2 : Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3 : Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4 : Data.BatchRunner.OpenReportExtraColumnATTable("", True)

        End Select

        ' Moving to the bottom makes the field read below come from the last record, not the
        ' first.
        ApolloAPI.sx_GoBottom()

        ' An empty table has no record to read, so a fixed string from the string table is used
        ' instead.
        If ApolloAPI.sx_RecCount = 0 Then
            vp_Numero = Resources2.StringTable.GetString2(175884)
        Else
            vp_Numero = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)).Trim
        End If

        ' The table is closed before the modal preview opens, so it is not held open while the
        ' dialog runs.
        ApolloAPI.sx_Close()

        Dim myParent = New ReportPrinting2.PrintPreviewForm

        myParent.Category = BaseIndex
        myParent.BaseAddress = vp_Numero
        myParent.DocumentType = Resources2.StringTable.GetString2(54278)
        myParent._isDraft = True
        ' ShowDialog blocks until the user closes the preview. Only then are Close and Dispose
        ' reached.
        myParent.ShowDialog()
        myParent.Close()
        myParent.Dispose()
        myParent = Nothing

    End Sub

    ''' <summary>
    ''' Preset handler. It joins a layout file and a model file to _dataFilePath, applies them with
    ''' True and -1, then previews. The preset handlers that follow work the same way and differ
    ''' only in the two file names.
    ''' </summary>
    Private Sub OnPreset1Click(sender As Object, e As EventArgs) Handles cmdProfessionisti1.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(182014)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(175948)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    Private Sub OnPreset2Click(sender As Object, e As EventArgs) Handles cmdProfessionisti2.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176014)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176064)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    ''' <summary>
    ''' This handler is wired to cmdProfessionisti4. OnPreset4Click is wired to cmdProfessionisti3,
    ''' and both use the same model file name.
    ''' </summary>
    Private Sub OnPreset3Click(sender As Object, e As EventArgs) Handles cmdProfessionisti4.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(182064)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176178)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    Private Sub OnPreset4Click(sender As Object, e As EventArgs) Handles cmdProfessionisti3.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176130)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176178)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    ''' <summary>
    ''' Applies its files only when cmbLayout is on index 8. Those are the same two files that
    ''' ApplySelectedLayout uses for index 8. On any other index it shows a message and stops.
    ''' </summary>
    Private Sub OnApplyClick(sender As Object, e As EventArgs) Handles cmdRicevuta1.Click

        If cmbLayout.SelectedIndex <> 8 Then
            MsgBox(Resources2.StringTable.GetString2(176458), vbInformation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176370)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176406)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    ''' <summary>
    ''' Uses the same pair of files as combo indices 1 and 5 in ApplySelectedLayout. The reset calls
    ''' it directly as its last layout step.
    ''' </summary>
    Private Sub OnPreset5Click(sender As Object, e As EventArgs) Handles cmdServizi1.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176642)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176676)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()


    End Sub

    Private Sub OnPreset6Click(sender As Object, e As EventArgs) Handles cmdServizi2.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176728)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176764)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    Private Sub OnPreset7Click(sender As Object, e As EventArgs) Handles cmdServizi3.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176816)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176852)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    ''' <summary>
    ''' Uses the same pair of files that ApplySelectedLayout uses for combo indices 2, 6, 3 and 7.
    ''' </summary>
    Private Sub OnPreset8Click(sender As Object, e As EventArgs) Handles cmdCommerciale1.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(176904)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(176948)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()


    End Sub

    Private Sub OnPreset9Click(sender As Object, e As EventArgs) Handles cmdCommerciale2.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(177008)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(177052)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()


    End Sub

    Private Sub OnPreset10Click(sender As Object, e As EventArgs) Handles cmdCommerciale3.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(177112)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(177156)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    Private Sub OnPreset11Click(sender As Object, e As EventArgs) Handles cmdCommerciale4.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(177216)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(177260)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    Private Sub OnPreset12Click(sender As Object, e As EventArgs) Handles cmdCommerciale5.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(173964)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(174008)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

    ''' <summary>
    ''' Selects base 1 and hides the other three register buttons, so only the chosen one stays
    ''' visible. The other three register handlers do the same for their own index.
    ''' </summary>
    Private Sub OnSelectLayoutOneClick(sender As Object, e As EventArgs) Handles cmdRegistro1.Click

        BaseIndex = 1

        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False

        ShowFormato()

        ' CopyTemplateFiles is called directly, not through a click, with cmdSaveTMP as the
        ' sender. It runs after ShowFormato, with BaseIndex already set.
        CopyTemplateFiles(cmdSaveTMP, New System.EventArgs)

    End Sub


    Private Sub OnSelectLayoutTwoClick(sender As Object, e As EventArgs) Handles cmdRegistro2.Click

        BaseIndex = 2

        cmdRegistro1.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False

        ShowFormato()

        CopyTemplateFiles(cmdSaveTMP, New System.EventArgs)

    End Sub

    Private Sub OnSelectLayoutThreeClick(sender As Object, e As EventArgs) Handles cmdRegistro3.Click

        BaseIndex = 3

        cmdRegistro2.Visible = False
        cmdRegistro1.Visible = False
        cmdRegistro4.Visible = False

        ShowFormato()

        CopyTemplateFiles(cmdSaveTMP, New System.EventArgs)

    End Sub


    Private Sub OnSelectLayoutFourClick(sender As Object, e As EventArgs) Handles cmdRegistro4.Click

        BaseIndex = 4

        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro1.Visible = False

        ShowFormato()

        CopyTemplateFiles(cmdSaveTMP, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Restores the layouts after a Yes answer. The default button is No, so pressing Enter
    ''' cancels. Two groups, keyed by ButtonPreviousText and ButtonDetailsText, each get a record
    ''' file copied, a companion file removed and RunProcess called. All four bases then get the
    ''' selected layout again.
    ''' </summary>
    Private Sub OnResetAllLayoutsClick(sender As Object, e As EventArgs) Handles cmdReset.Click

        If MsgBox(Resources2.StringTable.GetString2(177320), vbYesNo + vbQuestion + vbDefaultButton2, Resources2.StringTable.GetString2(1720)) = vbYes Then

            Dim vp_File, vp_Destinazione As String

            ' The source path is built by plain concatenation of client code, region, group text
            ' and a suffix, with no separator added between them.
            Dim vp_Origine As String = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.ButtonPreviousText + Resources2.StringTable.GetString2(177556)
            vp_Destinazione = SessionState.AppState.ReportExtraColumnAY

            Riga.FileTransfer.FileTransferModule.CopyRecordFile(vp_Origine, vp_Destinazione)

            vp_File = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonPreviousText + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(177568)

            ' Kill raises an error when no file matches, so the existence check keeps a missing
            ' file from stopping the reset.
            If IO.File.Exists(vp_File) Then Kill(vp_File)

            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonPreviousText, False, False, False)

            vp_Origine = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.ButtonDetailsText + Resources2.StringTable.GetString2(177556)
            vp_Destinazione = SessionState.AppState.ReportExtraColumnAK

            Riga.FileTransfer.FileTransferModule.CopyRecordFile(vp_Origine, vp_Destinazione)

            vp_File = SessionState.AppState.ClientCode + SessionState.AppState.ClientRegion + SessionState.AppState.SpacerTwenty + SessionState.AppState.ButtonDetailsText + SessionState.AppState.ClientNote + Resources2.StringTable.GetString2(177568)

            If IO.File.Exists(vp_File) Then Kill(vp_File)

            Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonDetailsText, False, False, False)

            ShowFormato()

            ' _isDirty2 stays False while the four layouts are applied again and is set to True
            ' afterwards.
            _isDirty2 = False

            Dim vp_I As Integer
            ' The loop overwrites BaseIndex, so it is saved here and restored afterwards. For
            ' example, if it was 3, the loop sets it to 1, 2, 3 and 4 and then it goes back to 3.
            Dim vp_Tipo As Short = BaseIndex

            For vp_I = 1 To 4
                BaseIndex = vp_I
                ' ApplySelectedLayout ends by calling Anteprima, so each pass opens a modal draft
                ' preview that must be closed before the next base is processed.
                ApplySelectedLayout(cmdSetLayout, New System.EventArgs)
            Next

            BaseIndex = vp_Tipo

            _isDirty2 = True

            ' The preset handler ignores its arguments, so passing Nothing is enough to apply that
            ' preset and open one more preview.
            OnPreset5Click(Nothing, Nothing)

            MsgBox(Resources2.StringTable.GetString2(108348), vbInformation, Resources2.StringTable.GetString2(1720))

        End If

    End Sub

    ''' <summary>
    ''' Applies the layout chosen in cmbLayout to the current base. It sets the import and format
    ''' fields for that choice, loads the files, deletes a per-base file and previews.
    ''' </summary>
    Private Sub ApplySelectedLayout(sender As Object, e As EventArgs) Handles cmdSetLayout.Click

' On any error the description is shown and Resume Next goes on with the following statement, so
' the later steps still run after a failure.
On Error GoTo gestione_errore

        Dim vp_Str As String

        ' Zero-based copy of BaseIndex: base 1 gives 0 and base 4 gives 3.
        Dim vp_Tipo As Short = BaseIndex - 1

        Dim vp_File_aSave As String = ""

        Dim vp_Percorso As String

        flexLayout.Visible = False

        Select Case vp_Tipo
            Case 0 : vp_Percorso = SessionState.AppState.RegionLabel
            Case 1 : vp_Percorso = SessionState.AppState.DivisionLabel
            Case 2 : vp_Percorso = SessionState.AppState.CategoryLabel
            Case 3 : vp_Percorso = SessionState.AppState.RowLabel
        End Select

        LayoutIndex = cmbLayout.SelectedIndex

        ' Combo indices work in pairs: 0/4, 1/5, 2/6 and 3/7 share the same settings, and 8 stands
        ' alone. An index above 8, or -1 when nothing is selected, matches no case. The delete and
        ' preview below still run in that case.
        Select Case cmbLayout.SelectedIndex

            ' In this pair ConfigFlagThree, Two and Four are set to 1 and the other three flags to
            ' 0.
            Case 0, 4
                vp_Str = _dataFilePath + Resources2.StringTable.GetString2(175898)
                vp_File_aSave = _dataFilePath + Resources2.StringTable.GetString2(175948)
                ImportSettingThree = Resources2.StringTable.GetString2(59736)
                FormattedAmountA = Resources2.StringTable.GetString2(690)
                ImportSettingTwo = Resources2.StringTable.GetString2(1580)
                FormattedAmountB = Resources2.StringTable.GetString2(690)
                ImportSettingFour = Resources2.StringTable.GetString2(177688)
                ImportSettingOne = Resources2.StringTable.GetString2(44972)
                FormattedAmountC = Resources2.StringTable.GetString2(690)
                ConfigFlagThree = 1
                ConfigFlagTwo = 1
                ConfigFlagFour = 1
                ConfigFlagOne = 0
                ConfigFlagFive = 0
                ConfigFlagSix = 0
                ApplyLayoutFile(vp_Str, vp_File_aSave, False, -1)

            ' ConfigFlagFive is not set in this branch, so it keeps whatever value it had before.
            Case 1, 5
                vp_Str = _dataFilePath + Resources2.StringTable.GetString2(176642)
                vp_File_aSave = _dataFilePath + Resources2.StringTable.GetString2(176676)
                ImportSettingThree = Resources2.StringTable.GetString2(1580)
                ImportSettingTwo = Resources2.StringTable.GetString2(1580)
                ImportSettingOne = Resources2.StringTable.GetString2(1580)
                ImportSettingFour = Resources2.StringTable.GetString2(177688)
                FormattedAmountA = Resources2.StringTable.GetString2(690)
                FormattedAmountC = Resources2.StringTable.GetString2(690)
                FormattedAmountB = Resources2.StringTable.GetString2(690)
                ConfigFlagThree = 0
                ConfigFlagTwo = 0
                ConfigFlagFour = 0
                ConfigFlagOne = 0
                ConfigFlagSix = 0
                ApplyLayoutFile(vp_Str, vp_File_aSave, False, -1)

            ' ConfigFlagFive is again left unchanged here. The files are the same as for indices 3
            ' and 7.
            Case 2, 6
                vp_Str = _dataFilePath + Resources2.StringTable.GetString2(176904)
                vp_File_aSave = _dataFilePath + Resources2.StringTable.GetString2(176948)
                ImportSettingThree = Resources2.StringTable.GetString2(1580)
                ImportSettingTwo = Resources2.StringTable.GetString2(1580)
                ImportSettingOne = Resources2.StringTable.GetString2(1580)
                ImportSettingFour = Resources2.StringTable.GetString2(177696)
                ConfigFlagOne = 0
                ConfigFlagThree = 0
                ConfigFlagTwo = 0
                ConfigFlagFour = 0
                FormattedAmountA = Resources2.StringTable.GetString2(690)
                FormattedAmountC = Resources2.StringTable.GetString2(690)
                FormattedAmountB = Resources2.StringTable.GetString2(690)
                ConfigFlagSix = 0
                ApplyLayoutFile(vp_Str, vp_File_aSave, False, -1)

            ' Same files as indices 2 and 6, but with different import and amount settings, and
            ' ConfigFlagSix is set to 1.
            Case 3, 7
                vp_Str = _dataFilePath + Resources2.StringTable.GetString2(176904)
                vp_File_aSave = _dataFilePath + Resources2.StringTable.GetString2(176948)
                ImportSettingThree = Resources2.StringTable.GetString2(177704)
                FormattedAmountA = Resources2.StringTable.GetString2(108170)
                ImportSettingTwo = Resources2.StringTable.GetString2(177712)
                FormattedAmountB = Resources2.StringTable.GetString2(108170)
                ImportSettingFour = Resources2.StringTable.GetString2(177696)
                ImportSettingOne = Resources2.StringTable.GetString2(1580)
                ConfigFlagThree = 0
                ConfigFlagTwo = 0
                ConfigFlagFour = 0
                ConfigFlagOne = 0
                ConfigFlagFive = 0
                ConfigFlagSix = 1
                ApplyLayoutFile(vp_Str, vp_File_aSave, False, -1)

            Case 8
                vp_Str = _dataFilePath + Resources2.StringTable.GetString2(176370)
                vp_File_aSave = _dataFilePath + Resources2.StringTable.GetString2(176406)
                ' Swaps one substring of the built path for another before it is applied.
                ' ImportSettingTwo and ImportSettingFour are set to empty strings in this branch.
                vp_Str = vp_Str.Replace(Resources2.StringTable.GetString2(177726), Resources2.StringTable.GetString2(37208))
                ImportSettingThree = Resources2.StringTable.GetString2(59736)
                FormattedAmountA = Resources2.StringTable.GetString2(690)
                ImportSettingTwo = ""
                FormattedAmountB = Resources2.StringTable.GetString2(690)
                ImportSettingFour = ""
                ImportSettingOne = Resources2.StringTable.GetString2(1580)
                ConfigFlagThree = 0
                ConfigFlagTwo = 0
                ConfigFlagFour = 0
                ConfigFlagOne = 0
                ConfigFlagFive = 0
                ConfigFlagSix = 0
                ApplyLayoutFile(vp_Str, vp_File_aSave, False, -1)

        End Select

        ' BranchLabel is the default. For vp_Tipo outside 0 to 3 the path stays at BranchLabel.
        vp_Percorso = SessionState.AppState.BranchLabel

        Select Case vp_Tipo
            Case 0 : vp_Percorso = SessionState.AppState.BranchLabel
            Case 1 : vp_Percorso = SessionState.AppState.GroupLabel
            Case 2 : vp_Percorso = SessionState.AppState.SectionLabel
            Case 3 : vp_Percorso = SessionState.AppState.ColumnLabel
        End Select

        ' Dir returns an empty string when nothing matches, so Kill runs only when the per-base
        ' file exists.
        If Dir(vp_Percorso) <> "" Then
            Kill(vp_Percorso)
        End If

        ' The preview runs last, so it shows the layout that was just applied.
        Anteprima()

        ' Exit Sub keeps the normal path from falling into the error handler below.
        Exit Sub

gestione_errore:

        MsgBox(Err.Description, vbCritical, Resources2.StringTable.GetString2(182114))
        ' Goes back to the statement after the one that failed, so one bad step does not stop the
        ' rest of the method.
        Resume Next

    End Sub

    ''' <summary>
    ''' Preset handler for cmdServizi4. Like the others, it applies its two files and then previews.
    ''' </summary>
    Private Sub OnPreset13Click(sender As Object, e As EventArgs) Handles cmdServizi4.Click

        Dim vp_File, vp_FileModello As String

        vp_File = _dataFilePath + Resources2.StringTable.GetString2(177580)
        vp_FileModello = _dataFilePath + Resources2.StringTable.GetString2(177636)

        ApplyLayoutFile(vp_File, vp_FileModello, True, -1)

        Anteprima()

    End Sub

End Class
End Namespace
