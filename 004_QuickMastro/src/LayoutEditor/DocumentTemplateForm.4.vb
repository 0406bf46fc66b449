' Button handlers of the layout editor form, working on the grid flexLayout and on the slot number
' _alignment (1 to 4), which the four slot buttons set and which many other handlers turn into a
' 0-based index by subtracting one. That index picks which logo or background image file is
' deleted or checked, which batch runs before a preview, and what is stored in _activeLayoutIndex
' before a CSV import or export. Import clears the grid, loads a semicolon-separated file, sorts,
' saves and reloads the view; export sorts by column 0, writes the grid, then re-sorts by column
' 12. The preset buttons load a pair of sheet files and open the print preview, which reads a
' layout key from the database. The grid is hidden while message boxes and dialogs are up and
' shown again afterwards.
Imports Apollo.ApolloAPI
Imports Data
Imports CsvSupport
Imports SessionState
Imports ReportPrinting2
Imports QuickMastro

Namespace LayoutEditor
Partial Class DocumentTemplateForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks for confirmation, then deletes the logo image of the current slot. The error handler is
    ''' armed before the prompt, so any failure from here on, the message box included, ends at
    ''' Err_cmd, which also shows the grid again.
    ''' </summary>
    Private Sub DeleteLayoutFile(sender As System.Object,
                                 e As System.EventArgs) _
                    Handles cmdNoLogo.Click
        'NO LOGO
        On Error GoTo Err_cmd
        Dim Immagine As String
        ' _alignment runs 1 to 4, so toSetting is 0 to 3; e.g. slot 2 gives 1 and picks
        ' AppState.SortLabel.
        Dim toSetting As Short = _alignment - 1
        ' The grid is hidden while the message boxes are up and made visible again on each exit
        ' path below.
        flexLayout.Visible = False
        Me.Refresh()
        If MsgBox(resxDataBase.StrRemoveLogo, MsgBoxStyle.Question + MsgBoxStyle.YesNo, resxDataBase.StrProgramName) = MsgBoxResult.No Then
            flexLayout.Visible = True

            Exit Sub
        End If
        ' For a value outside 0 to 3 no case matches and Immagine stays Nothing; File.Exists then
        ' returns False, nothing is deleted and the success message still appears.
        Select Case toSetting
            Case 0 : Immagine = AppState.ModeLabel
            Case 1 : Immagine = AppState.SortLabel
            Case 2 : Immagine = AppState.SearchLabel
            Case 3 : Immagine = AppState.ImportLabel

        End Select

        ' Kill runs only when the file exists, so a slot with no logo still reaches the success
        ' message.
        If IO.File.Exists(Immagine) Then Kill(Immagine)

        MsgBox(resxDataBase.StrRemoveLogoOK, MsgBoxStyle.Information, resxDataBase.StrProgramName)
        flexLayout.Visible = True

        Exit Sub
Err_cmd:
        ' Shows the error description and number, prefixed by PathNotFound.
        MsgBox(PathNotFound & Err.Description & vbCr & Err.Number, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, resxDataBase.StrErrorProgramName)
        flexLayout.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the five header text boxes from record 1 of the data opened by the batch call, then
    ''' closes it.
    ''' </summary>
    Private Sub LoadHeaderFields(sender As System.Object,
                                 e As System.EventArgs) _
                    Handles cmdDatiAzd.Click
        'INTESTAZIONE
        Dim StrClienteRagioneSociale As String
        Dim StrClienteCodiceFiscale As String
        Dim StrClientePartitaIVA As String
        Dim StrClienteIndirizzo As String
        Dim StrClienteCAP As String
        Dim StrClienteLocalita As String
        Dim StrClienteTelefono As String
        Dim StrClienteFax As String
        Dim StrClienteEmail As String

        ' Opens the data; Sx_Go(1) then positions on record 1, whose fields become the header.
        BatchRunner.RunUnorderedBatch("", True)
        'primo db sempre aperto in sola lettura non col file di ins
        '******* primo cliente: AZIENDA **************
        Sx_Go(1)

        txtIntestazione1.Text = Sx_GetString(CLN & CLN_.TITOLO).Trim
        StrClienteCodiceFiscale = Sx_GetString(CLN & CLN_.COD_FISCALE).Trim
        StrClienteRagioneSociale = Sx_GetString(CLN & CLN_.NOME).Trim
        StrClienteLocalita = Sx_GetString(CLN & CLN_.CITTA).Trim
        StrClienteIndirizzo = Sx_GetString(CLN & CLN_.INDIRIZZO).Trim
        StrClienteCAP = Sx_GetString(CLN & CLN_.CAP).Trim
        ' The address is wrapped in dashes only when present, so an empty address leaves no dashes
        ' behind.
        If StrClienteIndirizzo <> "" Then
            StrClienteIndirizzo = "- " & StrClienteIndirizzo & " -"
        End If

        txtIntestazione2.Text = StrClienteRagioneSociale

        ' Parts are joined with single spaces and no trimming; e.g. CAP "20100", city "Milano" and
        ' address "- Via Roma 1 -" give "20100 Milano - Via Roma 1 -".
        txtIntestazione3.Text = StrClienteCAP & " " & StrClienteLocalita & " " & StrClienteIndirizzo

        ' The fourth header line is always cleared here.
        txtIntestazione4.Text = ""

        StrClienteFax = Sx_GetString(CLN & CLN_.FAX).Trim
        If StrClienteFax <> "" Then StrClienteFax = "Fax " & StrClienteFax

        StrClienteTelefono = Sx_GetString(CLN & CLN_.TEL_UFFICIO).Trim
        If StrClienteTelefono <> "" Then StrClienteTelefono = "Tel. " & StrClienteTelefono

        ' Phone and fax are joined with no separator, e.g. "Tel. 02 123" and "Fax 02 456" give
        ' "Tel. 02 123Fax 02 456"; each prefix appears only when its value is non-empty.
        txtIntestazione5.Text = StrClienteTelefono & StrClienteFax

        StrClienteEmail = Sx_GetString(CLN & CLN_.EMAIL).Trim


        StrClientePartitaIVA = Sx_GetString(CLN & CLN_.PART_IVA).Trim
        StrClienteCodiceFiscale = Sx_GetString(CLN & CLN_.COD_FISCALE).Trim
        StrClienteRagioneSociale = Sx_GetString(CLN & CLN_.NOME).Trim

        ' Closes the data opened by the batch call, so every field must be read before this point.
        Sx_Close()

    End Sub


    ''' <summary>
    ''' Shows the settings help text; no state changes.
    ''' </summary>
    Private Sub ShowInfoMessage(sender As System.Object,
                                e As System.EventArgs) _
                    Handles cmdHelp.Click
        Dim testo As String
        testo = resxDataBase.StrHelpSettaggi
        MsgBox(testo, MsgBoxStyle.Information,
                      resxDataBase.StrHelpProgramName)
    End Sub

    ''' <summary>
    ''' EndEdit commits any pending cell edit before the import clears the grid; passing an empty
    ''' name makes ImportLayout ask for a file.
    ''' </summary>
    Private Sub ReloadLayout(sender As System.Object, e As System.EventArgs) Handles cmdImport.Click
        flexLayout.EndEdit()
        Me.Refresh()
        flexLayout.Visible = False
        ImportLayout("")
        flexLayout.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the grid to a CSV file chosen by the user. From the dialog onwards errors are ignored
    ''' by On Error Resume Next, so a failing export falls through to the restoring steps at the
    ''' end.
    ''' </summary>
    Private Sub ExportLayout(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdExport.Click
        'EXPORTA CSV
        Dim Appo1 As Short
        flexLayout.EndEdit()

        Me.Refresh()

        flexLayout.Visible = False

        ' Slot number to 0-based index, stored with the base sheet name as the active layout
        ' before exporting.
        Appo1 = _alignment - 1

        _activeLayoutIndex = Appo1

        _companyName = resxDataBase.StrBaseSheetMain

        Me.Refresh()

        Dim MyD As New SaveFileDialog()
        Dim MyAns As DialogResult

        With MyD
            .FileName = ""
            .Filter = resxDataBase.StrFileTypeCSV
            .Title = resxDataBase.StrExportDiValori
        End With

        On Error Resume Next

        MyAns = MyD.ShowDialog()

        Dim StrNomeFileCSV As String

        ' Export runs only on OK with a non-blank name; a cancel skips straight to the restore
        ' steps, which still re-sort by column 12.
        If MyAns = DialogResult.OK And MyD.FileName.Trim <> "" Then

            flexLayout.Visible = False

            ' Rows are written in ascending order of column 0.
            flexLayout.Sort_Manuale({0}, ComponentModel.ListSortDirection.Ascending)

            StrNomeFileCSV = MyD.FileName

            ' When ExportGridToFile returns True the message below is shown; on False nothing is
            ' reported.
            If ExcelExport.ExportGridToFile(StrNomeFileCSV, flexLayout, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
                flexLayout.Visible = False

                MsgBox(resxDataBase.StrExportDiValoriError, MsgBoxStyle.Information, resxDataBase.StrProgramName)
                flexLayout.Visible = True

            End If
        End If
        flexLayout.Visible = True

        ' Restores the order by column 12 and reapplies the row highlighting, whatever the outcome
        ' of the export.
        flexLayout.Sort_Manuale({12}, ComponentModel.ListSortDirection.Ascending)

        HighlightRows()


    End Sub

    ''' <summary>
    ''' Loads a semicolon-separated file into the grid, replacing its contents. With an empty name
    ''' the user picks the file; a cancelled dialog returns with the grid untouched.
    ''' </summary>
    Private Sub ImportLayout(Optional ByVal StrNomeFile As String = "")
        Dim iLayoutselct As Short

        iLayoutselct = +_alignment - 1
        'RICERCA SUL FILE!!
        If StrNomeFile = "" Then
            ' The dialog starts in a folder under the application directory.
            Dim MyD As New OpenFileDialog()
            Dim StrPath As String = ""

            If chkXLS_FT.Checked = True Then
                StrPath = My.Application.Info.DirectoryPath & "\" & resxDataBase.StrBaseExpoGraficaCSV
            Else
                StrPath = My.Application.Info.DirectoryPath & "\" & resxDataBase.StrBaseExpoGraficaCSV
            End If

            With MyD
                .InitialDirectory = StrPath
                .Title = resxDataBase.StrExportDiValori
            End With


            Dim MyAns As DialogResult

            ' On Error Resume Next stays in force for the rest of the procedure, so failures in
            ' the load, sort or save below are skipped without a message.
            On Error Resume Next
            MyAns = MyD.ShowDialog()
            StrNomeFile = MyD.FileName.Trim

            ' Only OK continues; any other result exits before the grid is touched.
            If MyAns = DialogResult.OK Then


            Else
                Exit Sub
            End If


        End If

        ' A blank name, such as OK with no file chosen, skips the load.
        If StrNomeFile <> "" Then


            _activeLayoutIndex = iLayoutselct
            _companyName = resxDataBase.StrBaseSheetMain
            ' Clear plus RowCount = 0 empties the grid so the loaded rows do not join old ones.
            flexLayout.Clear()
            flexLayout.RowCount = 0

            ' The file must use semicolons between fields, as ';' is the separator passed to
            ' LoadFileIntoGrid.
            ExcelExport.LoadFileIntoGrid(StrNomeFile, flexLayout, True, ";"c)

            flexLayout.Visible = True

            ' Set again after the load, so the sort, save and reload below see the current slot
            ' and base sheet name.
            _activeLayoutIndex = iLayoutselct
            _companyName = resxDataBase.StrBaseSheetMain

            SortGridByCode()

            ' The import-coordinates button is reset to white after a load.
            cmdImportCoord.BackColor = Color.White

            ' Saves the imported grid, then reloads the view through the cmdLoad handler.
            cmdSalva()

            ShowLoadedLayout(Me.cmdLoad, New System.EventArgs)

        End If

    End Sub

    Private Sub ImportLayoutRequested(sender As System.Object, e As System.EventArgs) Handles cmdImportCoord.Click


        ImportLayout()
    End Sub
    ''' <summary>
    ''' Same flow as the logo removal but for the slot's background image, chosen from the Kind,
    ''' View, Filter and Export labels.
    ''' </summary>
    Private Sub DeleteLayoutTemplate(sender As System.Object,
                                     e As System.EventArgs) _
                    Handles cmdNoSfondo.Click
        'NO SFONDO

        Dim Immagine As String

        Dim toSetting As Short = _alignment - 1

        'Questa cosa è stata scelta per adattare gli indice usciti da quess'evento con i layoutSelect del ninfante
        'ho un _alignment = 1 menre layout Select = 0 stesso record che sarebbe fatture 

        flexLayout.Visible = False

        If MsgBox(resxDataBase.StrRemoveBackGrDesign, MsgBoxStyle.Question + MsgBoxStyle.YesNo, resxDataBase.StrProgramName) = MsgBoxResult.No Then


            flexLayout.Visible = True

            Exit Sub
        End If
        ' The handler is armed only after the prompt. Errors from the Select and the Kill go to
        ' the message at Err_cmd, and the grid is made visible again there.
        On Error GoTo Err_cmd

        Select Case toSetting

            Case 0 : Immagine = AppState.KindLabel
            Case 1 : Immagine = AppState.ViewLabel
            Case 2 : Immagine = AppState.FilterLabel
            Case 3 : Immagine = AppState.ExportLabel

        End Select

        If IO.File.Exists(Immagine) Then Kill(Immagine)

        MsgBox(resxDataBase.StrRemoveBackGrDesignOK, MsgBoxStyle.Information, resxDataBase.StrProgramName)

        flexLayout.Visible = True

        Exit Sub


Err_cmd:

        MsgBox(PathNotFound & Err.Description & vbCr & Err.Number, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, resxDataBase.StrErrorProgramName)
        flexLayout.Visible = True

    End Sub

    ''' <summary>
    ''' Saves all settings when OK is pressed.
    ''' </summary>
    Private Sub ShowNoDataWarning(sender As System.Object,
                                  e As System.EventArgs) _
                    Handles cmdOK.Click
        'OK salva tutto
        Dim Esito As Boolean = False

        ' Esito becomes True only when SaveSettings returns False, so the confirmation shows only
        ' after a successful save.
        If Not SaveSettings() Then Esito = True

        If Not Esito Then

            flexLayout.Visible = False
            MsgBox(resxDataBase.StrSetOK, MsgBoxStyle.Information, resxDataBase.StrProgramName)
            flexLayout.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Commits edits and checks that the slot's background image exists, using the same
    ''' index-to-file mapping as DeleteLayoutTemplate; when the file is found nothing further
    ''' happens here.
    ''' </summary>
    Private Sub CheckLayoutFileExists(sender As System.Object,
                                      e As System.EventArgs) _
                    Handles cmdPaint.Click

        flexLayout.EndEdit()
        Me.Refresh()

        'shola lettura senza salvataggio

        Dim Immagine As String


        ' Outside 0 to 3 Immagine stays Nothing, File.Exists is False and the missing-background
        ' message is shown.
        Select Case _alignment - 1
            Case 0 : Immagine = AppState.KindLabel
            Case 1 : Immagine = AppState.ViewLabel
            Case 2 : Immagine = AppState.FilterLabel
            Case 3 : Immagine = AppState.ExportLabel
        End Select

        If Not IO.File.Exists(Immagine) Then
            MsgBox(resxDataBase.StrNoBackGround, MsgBoxStyle.Information, resxDataBase.StrProgramName)

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Delegates to Anteprima, which the preset buttons also call after loading their files.
    ''' </summary>
    Private Sub PreviewClick(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdPreview.Click
        Anteprima()
    End Sub

    ''' <summary>
    ''' Opens a modal draft print preview for the current slot. It runs the slot's batch, reads the
    ''' external layout key stored for AppState.ArchiveKey and passes it to PrintPreviewForm.
    ''' </summary>
    Private Sub Anteprima()

        flexLayout.EndEdit()
        Me.Refresh()


        Dim iLayoutselct As Integer = +_alignment - 1
        Dim bdLayoutCurrentPath As String = SelectLayout
        Dim StrKeyChiaveExt1 As String = ""

        ' Cases are 1-based, e.g. slot 3 (index 2) runs OpenReportExtraColumnBFTable; no batch
        ' runs for other values.
        Select Case iLayoutselct + 1
            Case 1 : BatchRunner.RunOrderFive("", True)
            Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select

        ' Indexes are closed before the query below is issued.
        Sx_CloseIndexes()

        'Apro Layout
        Dim iRc As Integer
        ' The filter matches the internal key of LYI against AppState.ArchiveKey, concatenated
        ' unquoted into the SQL text.
        Dim StrFiltro As String = dBase & "." & LYI & LYI_.CHIAVE_INT & "=" & AppState.ArchiveKey

        Dim sql = br & SelNameFields & LYI & "." & LYI_.CHIAVE_INT & Space(1) & StrComa & Space(1) & LYI & "." & LYI_.KEY_CHIAVE_EXT1 & br & StrFrom & Space(1) & LYI & br & StrWhere & Space(1) & StrFiltro
        iRc = Sx_Query(sql)

        Dim appo As Integer

        appo = Sx_QueryRecCount()

        ' After GoBottom the read below takes the last matching row when several match.
        Sx_GoBottom()
        ' With no records or no query rows, PathDefault is used as the key instead; Or evaluates
        ' both counts.
        If Sx_RecCount() = 0 Or appo = 0 Then
            'solo puntatori e decoder ma nessun modulo!!!
            StrKeyChiaveExt1 = PathDefault
        Else
            StrKeyChiaveExt1 = Sx_GetString(LYI & LYI_.KEY_CHIAVE_EXT1).Trim
        End If

        Sx_Close()

        ' Category is the 1-based slot, BaseAddress the key found above and DocumentType the
        ' current SelectLayout.
        Dim frmanteprimaLayout As New PrintPreviewForm

        With frmanteprimaLayout

            .Category = iLayoutselct + 1
            .BaseAddress = StrKeyChiaveExt1
            .DocumentType = SelectLayout
            ._isDraft = True

            ' ShowDialog blocks until the preview closes; the form is then closed and disposed
            ' here.
            .ShowDialog()
            .Close()
            .Dispose()

        End With

        frmanteprimaLayout = Nothing

    End Sub

    ''' <summary>
    ''' Each preset button joins two resource sheet names to _outputFolder, hands the pair to
    ''' LoadLayoutFile with True and -1, then opens the preview.
    ''' </summary>
    Private Sub BuildPreset1(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdProfessionisti1.Click
        'Professionisti ricevute

        Dim Fantasminoricevute As String = _outputFolder & resxDataBase.StrBaseSheetRICEVUTE
        Dim FantasminoricevuteDa As String = _outputFolder & resxDataBase.StrBaseSheetRICEVUTEPROF

        LoadLayoutFile(Fantasminoricevute, FantasminoricevuteDa, True, -1)

        Anteprima()
    End Sub

    Private Sub BuildPreset2(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdProfessionisti2.Click
        'Professionisti notule 

        Dim Fantasminonotule As String = _outputFolder & resxDataBase.StrBaseSheetNOTULE
        Dim FantasminonotuleDa As String = _outputFolder & resxDataBase.StrBaseSheetNOTULEPROF

        LoadLayoutFile(Fantasminonotule, FantasminonotuleDa, True, -1)

        Anteprima()
    End Sub

    ''' <summary>
    ''' Wired to cmdProfessionisti4; the next handler takes cmdProfessionisti3.
    ''' </summary>
    Private Sub BuildPreset3(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdProfessionisti4.Click
        'Professionisti servizi 

        Dim Fantasminoservizi As String = _outputFolder & resxDataBase.StrBaseSheetServizi
        Dim FantasminoserviziDa As String = _outputFolder & resxDataBase.StrBaseSheetServiziProf

        LoadLayoutFile(Fantasminoservizi, FantasminoserviziDa, True, -1)

        Anteprima()
    End Sub

    Private Sub BuildPreset4(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdProfessionisti3.Click
        'Professionisti fatture

        Dim Fantasminofatture As String = _outputFolder & resxDataBase.StrBaseSheetFatture
        Dim FantasminofattureDa As String = _outputFolder & resxDataBase.StrBaseSheetFattureProf

        LoadLayoutFile(Fantasminofatture, FantasminofattureDa, True, -1)
        Anteprima()

    End Sub

    ''' <summary>
    ''' Works only when combo entry 8 is selected; any other entry shows a message and loads
    ''' nothing.
    ''' </summary>
    Private Sub BuildPresetFromCombo(sender As System.Object,
                                     e As System.EventArgs) _
                    Handles cmdRicevuta1.Click

        If cmbLayout.SelectedIndex = 8 Then

            Dim FantasminoRegistro As String = _outputFolder & resxDataBase.StrBaseSheetREGISTRAZIONE
            Dim FantasminoRegistroDa As String = _outputFolder & resxDataBase.StrBaseSheetREGISTRAZIONETMP

            LoadLayoutFile(FantasminoRegistro, FantasminoRegistroDa, True, -1)

            Anteprima()

        Else

            MsgBox(resxDataBase.StrOnlyRegistrazione, MsgBoxStyle.Information, resxDataBase.StrProgramName)
        End If

    End Sub

    Private Sub BuildPreset5(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdServizi1.Click
        'Servizi Business One

        Dim FantasminoContratto As String = _outputFolder & resxDataBase.StrBaseSheetContratto
        Dim FantasminoContrattoDa As String = _outputFolder & resxDataBase.StrBaseSheetContrattoEmpty

        LoadLayoutFile(FantasminoContratto, FantasminoContrattoDa, True, -1)

        Anteprima()
    End Sub
    Private Sub BuildPreset6(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdServizi2.Click
        'servizi business standard

        Dim FantasminoAllegato1 As String = _outputFolder & resxDataBase.StrBaseSheetAllegato1
        Dim FantasminoAllegato1Da As String = _outputFolder & resxDataBase.StrBaseSheetAllegato1Empty

        LoadLayoutFile(FantasminoAllegato1, FantasminoAllegato1Da, True, -1)

        Anteprima()
    End Sub

    Private Sub BuildPreset7(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdServizi3.Click
        'servizi movimentazione
        Dim FantasminoAllegato2 As String = _outputFolder & resxDataBase.StrBaseSheetAllegato2
        Dim FantasminoAllegato2Da As String = _outputFolder & resxDataBase.StrBaseSheetAllegato2Empty

        LoadLayoutFile(FantasminoAllegato2, FantasminoAllegato2Da, True, -1)

        Anteprima()

    End Sub


    Private Sub BuildPreset8(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdCommerciale1.Click
        'commerciale 1
        Dim Fantasminocommerciale1 As String = _outputFolder & resxDataBase.StrBaseSheetComm1
        Dim Fantasminocommerciale1Da As String = _outputFolder & resxDataBase.StrBaseSheetComm1TMP

        LoadLayoutFile(Fantasminocommerciale1, Fantasminocommerciale1Da, True, -1)

        Anteprima()

    End Sub

    Private Sub BuildPreset9(sender As System.Object,
                             e As System.EventArgs) _
                    Handles cmdCommerciale2.Click
        'commerciale 2
        Dim Fantasminocommerciale2 As String = _outputFolder & resxDataBase.StrBaseSheetComm2
        Dim Fantasminocommerciale2Da As String = _outputFolder & resxDataBase.StrBaseSheetComm2TMP

        LoadLayoutFile(Fantasminocommerciale2, Fantasminocommerciale2Da, True, -1)

        Anteprima()
    End Sub


    Private Sub BuildPreset10(sender As System.Object,
                              e As System.EventArgs) _
                    Handles cmdCommerciale3.Click
        'commerciale 3
        Dim Fantasminocommerciale3 As String = _outputFolder & resxDataBase.StrBaseSheetComm3
        Dim Fantasminocommerciale3Da As String = _outputFolder & resxDataBase.StrBaseSheetComm3TMP

        LoadLayoutFile(Fantasminocommerciale3, Fantasminocommerciale3Da, True, -1)

        Anteprima()

    End Sub

    Private Sub BuildPreset11(sender As System.Object,
                              e As System.EventArgs) _
                    Handles cmdCommerciale4.Click
        'commerciale 4
        Dim Fantasminocommerciale4 As String = _outputFolder & resxDataBase.StrBaseSheetComm4
        Dim Fantasminocommerciale4Da As String = _outputFolder & resxDataBase.StrBaseSheetComm4TMP

        LoadLayoutFile(Fantasminocommerciale4, Fantasminocommerciale4Da, True, -1)

        Anteprima()
    End Sub
    ''' <summary>
    ''' Each slot button sets _alignment, hides the other three slot buttons, reloads the layout and
    ''' then runs the cmdSaveTMP handler as if that button were clicked.
    ''' </summary>
    Private Sub SelectSlot1(sender As System.Object,
                            e As System.EventArgs) _
                    Handles cmdRegistro1.Click
        'defoult

        _alignment = 1
        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False

        LoadLayout()

        ' Runs after LoadLayout and after _alignment is set, so the backup handler sees the new
        ' slot.
        CopyBackupFiles(Me.cmdSaveTMP, New System.EventArgs)

    End Sub

    Private Sub SelectSlot2(sender As System.Object,
                            e As System.EventArgs) _
                    Handles cmdRegistro2.Click
        ' Slot 2 becomes index 1 in the handlers that subtract one.
        _alignment = 2
        cmdRegistro1.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro4.Visible = False

        LoadLayout()

        CopyBackupFiles(Me.cmdSaveTMP, New System.EventArgs)

    End Sub

    Private Sub SelectSlot3(sender As System.Object,
                            e As System.EventArgs) _
                    Handles cmdRegistro3.Click
        ' Slot 3 becomes index 2, e.g. FilterLabel for the background image.
        _alignment = 3
        cmdRegistro2.Visible = False
        cmdRegistro1.Visible = False
        cmdRegistro4.Visible = False

        LoadLayout()

        CopyBackupFiles(Me.cmdSaveTMP, New System.EventArgs)

    End Sub

    Private Sub SelectSlot4(sender As System.Object,
                            e As System.EventArgs) _
                    Handles cmdRegistro4.Click
        ' These handlers do not show the hidden slot buttons again.
        _alignment = 4
        cmdRegistro2.Visible = False
        cmdRegistro3.Visible = False
        cmdRegistro1.Visible = False


        LoadLayout()

        CopyBackupFiles(Me.cmdSaveTMP, New System.EventArgs)

    End Sub

End Class
End Namespace
