' Imports a customer's accounts, articles and orders from semicolon-separated files, driven by the
' main form or by a set of settings copied from a second tab. StartImport checks the three file
' paths, loads each file into its grid through LoadGrids, trims the grids down to what the orders
' reference, and then runs SynchronizeAccounts, ImportArticles and ImportOrders in that order,
' stopping at the first step that fails. The browse handlers and OnFormLoad fill the path boxes
' and call ValidateFilePaths after each change. _isApplyingSettings is raised only while
' CopySettingsFromJson calls RunImport.
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Data
Imports ApolloFormatting
Imports CsvSupport.ExcelExport
Imports Apollo.ApolloAPI

Namespace AccountImport4
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

''' <summary>
''' Each failure path puts frameBarradistato and frmImporta back to their normal visibility before
''' leaving, so the form is never left with the import frame hidden.
''' </summary>
Private Sub StartImport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
    Dim ok As Boolean

    frmImporta.Visible = False
    _isApplyingSettings = False
    If ValidateFilePaths() Then

        ' Settings are read only after the paths pass ValidateFilePaths, so nothing is loaded for
        ' an import that cannot start.
        LoadRegistrySettings()

        frameBarradistato.Visible = True
        ok = LoadGrids()


        If ok Then
            If Not SynchronizeAccounts() Then
                frameBarradistato.Visible = False
                frmImporta.Visible = True
                Exit Sub
            End If
            If Not ImportArticles() Then
                frameBarradistato.Visible = False
                frmImporta.Visible = True
                Exit Sub
            End If
            ' ImportOrders runs last because it depends on the accounts and articles that the two
            ' earlier steps have already processed.
            ImportOrders()

        End If

        frameBarradistato.Visible = False
    Else
        MsgBoxOverrides.MsgBox(StringTable.GetString2(129500), MsgBoxStyle.Information, StringTable.GetString2(1720))

    End If


    frmImporta.Visible = True

End Sub

''' <summary>
''' Returns False only when the accounts or orders file has too few columns. In every other case it
''' returns True, with the accounts grid and possibly the articles grid filtered by what the orders
''' reference.
''' </summary>
Private Function LoadGrids() As Boolean

    Dim RowTrovato As Integer
    Dim RigaOrdine As Integer
    Dim Cliente As String
    Dim i As Integer
    Dim AppCodiceArticolo As String
    Dim Riga As Integer
    Dim ArrNodiPrimaNota() As Short
    Dim ArrCodiciArticolo() As String
    Dim TrovaArt As Boolean
    Dim RowProcessare As Integer

    LoadGrids = True

    labeltop.Text = StringTable.GetString2(139672)
    ProgressBar.Value = 10
    ' Str gives a leading space for positive numbers. With Value 10 and Maximum 100, Int(0.1 *
    ' 100) is 10, so the label begins " 10".
    labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) + StringTable.GetString2(118050)
    ' Refresh and DoEvents let the label and progress bar repaint before the next file load blocks
    ' the UI thread.
    Me.Refresh()
    System.Windows.Forms.Application.DoEvents()

    With flexConti

        .Cols = 0
        .FixedRows = 0
        .FixedCols = 0
        .Clear()

        LoadFileIntoGrid(txtPercorsoConti.Text, flexConti, False, ";"c)
        ' The accounts file must have at least 45 columns. A file with fewer is rejected before
        ' any filtering is done.
        If .Cols < 45 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(129786) & txtPercorsoConti.Text & StringTable.GetString2(139746) + Str(.ColumCount) + StringTable.GetString2(139930), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            LoadGrids = False
            Exit Function
        End If

    End With

    labeltop.Text = StringTable.GetString2(140038)
    ProgressBar.Value = 30
    labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) + StringTable.GetString2(118050)
    Me.Refresh()
    System.Windows.Forms.Application.DoEvents()

    With flexArticoli
        .FixedRows = 0
        .FixedCols = 0
        .Clear()

        LoadFileIntoGrid(txtPercorsoArticoli.Text, flexArticoli, False, ";"c)
    End With




    labeltop.Text = StringTable.GetString2(140118)
    ProgressBar.Value = 60
    labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) + StringTable.GetString2(118050)
    Me.Refresh()
    System.Windows.Forms.Application.DoEvents()


    With flexOrdini
        .Clear()
        .RowCount = 0

        .FixedCols = 0
        .FixedRows = 0

        LoadFileIntoGrid(txtPercorsoOrdini.Text, flexOrdini, False, ";"c)

        ' The orders file needs at least 83 columns, since later steps read fixed column positions
        ' such as the article codes in columns 5 to 19.
        If .Cols < 83 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(129786) & txtPercorsoOrdini.Text & StringTable.GetString2(140194) + Str(.Cols) + StringTable.GetString2(140378), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            LoadGrids = False
            Exit Function
        End If

    End With


    ReDim ArrNodiPrimaNota(300000)

    For i = 0 To UBound(ArrNodiPrimaNota)
        ArrNodiPrimaNota(i) = -1
    Next


    ' Keeps only the accounts whose trimmed code in column 0 appears in column 0 of the orders
    ' grid, so accounts without orders are not imported.
    With flexConti
        RowTrovato = 0
        Do While RowTrovato <= .RowCount - 1

            Cliente = Trim(.TextMatrix(RowTrovato, 0))

            RigaOrdine = flexOrdini.FindRow(Cliente, -1, 0, False, True)

            If RigaOrdine < 0 Then

                ' The row index is not advanced after RemoveItem, because the following row shifts
                ' up into the same position.
                .RemoveItem(RowTrovato)
            Else
                RowTrovato = RowTrovato + 1
            End If

        Loop
    End With

    ' Starts with room for 300001 codes and grows when needed, one per matching code cell in the orders, so the same article
    ' may be stored more than once. It is only filled and read when chkSoloArtInOrdini is checked;
    ' otherwise every article row is kept.
    ReDim ArrCodiciArticolo(300000)
    If chkSoloArtInOrdini.Checked Then

        For i = 0 To UBound(ArrCodiciArticolo)
            ArrCodiciArticolo(i) = StringTable.GetString2(8578)
        Next


        RowProcessare = 0

        With flexOrdini


            ' Each order row can carry up to 15 article codes, one in each of columns 5 to 19.
            ' Only codes that exist in column 0 of the articles grid are recorded.
            For RowTrovato = 0 To .RowCount - 1

                For i = 5 To 19
                    AppCodiceArticolo = Trim(.TextMatrix(RowTrovato, i))

                    If AppCodiceArticolo <> "" Then
                        Riga = flexArticoli.FindRow(AppCodiceArticolo, -1, 0, False, True)

                        If Riga >= 0 Then
                            If RowProcessare > UBound(ArrCodiciArticolo) Then
                                ' The array doubles from the current count. When the 300002nd code
                                ' arrives, RowProcessare is 300001 and the new upper bound becomes
                                ' 600002. The new slots are filled with the sentinel so the
                                ' end-of-data check below still works.
                                ReDim Preserve ArrCodiciArticolo(RowProcessare * 2)
                                For k As Integer = RowProcessare To UBound(ArrCodiciArticolo)
                                    ArrCodiciArticolo(k) = StringTable.GetString2(8578)
                                Next
                            End If
                            ArrCodiciArticolo(RowProcessare) = AppCodiceArticolo
                            RowProcessare = RowProcessare + 1
                        End If

                    End If

                Next
            Next RowTrovato

        End With


        ' Removes every article row whose code was not recorded from the orders. Rows with an
        ' empty code are always removed, because TrovaArt stays False for them.
        With flexArticoli
            RowTrovato = 0
            Do While RowTrovato <= .RowCount - 1
                AppCodiceArticolo = Trim(.TextMatrix(RowTrovato, 0))

                TrovaArt = False

                If AppCodiceArticolo <> "" Then
                    For i = 0 To UBound(ArrCodiciArticolo)


                        ' The sentinel marks the end of the filled part, so the search stops there
                        ' instead of scanning every slot.
                        If ArrCodiciArticolo(i) = StringTable.GetString2(8578) Then Exit For

                        If ArrCodiciArticolo(i) = AppCodiceArticolo Then
                            TrovaArt = True
                            Exit For
                        End If

                    Next

                End If

                If TrovaArt Then
                    RowTrovato = RowTrovato + 1
                Else
                    .RemoveItem(RowTrovato)
                End If
            Loop

        End With


    End If

End Function

''' <summary>
''' The dialog opens in the folder of the default articles path. ValidateFilePaths runs even when
''' the dialog is cancelled, so the form state always matches the current text.
''' </summary>
Private Sub BrowseArticlesFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPercorsoArticoli.Click
    FilePicker.Title = StringTable.GetString2(140488)
    FilePicker.InitialDirectory = System.IO.Path.GetDirectoryName(_basePath & StringTable.GetString2(140586) + AppState.ClientNote & StringTable.GetString2(37214))
    FilePicker.Filter = StringTable.GetString2(140600)
    If FilePicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoArticoli.Text = FilePicker.FileName
    ValidateFilePaths()
End Sub

Private Sub BrowseAccountsFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPercorsoConti.Click
    FilePicker.Title = StringTable.GetString2(140652)
    FilePicker.InitialDirectory = System.IO.Path.GetDirectoryName(_basePath & StringTable.GetString2(129598) + AppState.ClientNote & StringTable.GetString2(37214))
    FilePicker.Filter = StringTable.GetString2(140600)
    If FilePicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoConti.Text = FilePicker.FileName
    ValidateFilePaths()
End Sub

Private Sub BrowseOrdersFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPercorsoOrdini.Click
    FilePicker.Title = StringTable.GetString2(140740)
    FilePicker.InitialDirectory = System.IO.Path.GetDirectoryName(_basePath & StringTable.GetString2(88928) + AppState.ClientNote & StringTable.GetString2(37214))
    FilePicker.Filter = StringTable.GetString2(140600)
    If FilePicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoOrdini.Text = FilePicker.FileName
    ValidateFilePaths()
End Sub

''' <summary>
''' Pressing Escape closes the form. A key code of 0 marks the key press as handled so it is not
''' processed further.
''' </summary>
Private Sub OnKeyPressCloseOnEscape(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    Dim Tastino As Short = Asc(e.KeyChar)
    If Tastino = Keys.Escape Then Me.Close()
    e.KeyChar = Chr(Tastino)
    If Tastino = 0 Then e.Handled = True
End Sub

''' <summary>
''' Copies the check boxes and register choice from the JSON tab into the main controls, so
''' RunImport works with the same settings as a normal import.
''' </summary>
Private Sub CopySettingsFromJson(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport_JSON.Click
    chkAggiornaArticoli.Checked = chkAggiornaArticoli_JSON.Checked
    chkAggiornaConti.Checked = chkAggiornaConti_JSON.Checked
    chkIgnoraMsgEsistenti.Checked = chkIgnoraMsgEsistenti_JSON.Checked
    chkIgnoraVariazDenomiazione.Checked = chkIgnoraVariazDenomiazione_JSON.Checked
    chkNumerazioneOrdini.Checked = chkNumerazioneOrdini_JSON.Checked
    chkSoloArtInOrdini.Checked = chkSoloArtInOrdini_JSON.Checked

    cmbRegistro.SelectedIndex = cmbRegistro_JSON.SelectedIndex
    ' The flag is raised only for the length of RunImport, so code reached from it can tell this
    ' path apart from the cmdImport button, where StartImport clears the flag.
    _isApplyingSettings = True
    RunImport()
    _isApplyingSettings = False
End Sub

Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ResizeToScreen()
    _isApplyingSettings = False
    ' All default file paths begin with this upper-cased prefix, built from the client code,
    ' client region, a fixed text and AppState.SpacerTwenty.
    _basePath = UCase(AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(129642) & AppState.SpacerTwenty)
    txtPercorsoConti.Text = _basePath & StringTable.GetString2(129598) + AppState.ClientNote & StringTable.GetString2(37214)
    txtPercorsoOrdini.Text = _basePath & StringTable.GetString2(88928) + AppState.ClientNote & StringTable.GetString2(37214)
    txtPercorsoArticoli.Text = _basePath & StringTable.GetString2(140834) + AppState.ClientNote & StringTable.GetString2(37214)
    ' Both register combos get the same four entries and start on the first one, so the two tabs
    ' stay index-compatible for the copy in CopySettingsFromJson.
    cmbRegistro.Items.Clear()
    cmbRegistro.Items.Add(StringTable.GetString2(16796))
    cmbRegistro.Items.Add(StringTable.GetString2(16802))
    cmbRegistro.Items.Add(StringTable.GetString2(46092))
    cmbRegistro.Items.Add(StringTable.GetString2(44972))
    cmbRegistro.SelectedIndex = 0

    txtPercorsoJSON.Text = _basePath & StringTable.GetString2(88928) + AppState.ClientNote & StringTable.GetString2(140854)
    cmbRegistro_JSON.Items.Clear()
    cmbRegistro_JSON.Items.Add(StringTable.GetString2(16796))
    cmbRegistro_JSON.Items.Add(StringTable.GetString2(16802))
    cmbRegistro_JSON.Items.Add(StringTable.GetString2(46092))
    cmbRegistro_JSON.Items.Add(StringTable.GetString2(44972))
    cmbRegistro_JSON.SelectedIndex = 0

    ' Runs once after the defaults are set, so the form's initial state reflects the default
    ' paths.
    ValidateFilePaths()
End Sub


''' <summary>
''' Trims the value and turns one fixed string-table text into an empty string. For example, "  x "
''' comes back as "x".
''' </summary>
Private Function NormalizeField(ByVal testo As String) As String
    testo = Trim(testo)
    If testo = StringTable.GetString2(1580) Then testo = ""
    Return testo
End Function

''' <summary>
''' No InitialDirectory is set here, so the shared FilePicker opens wherever the last browse handler
''' pointed it.
''' </summary>
Private Sub BrowseJsonFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPercorsoJSON.Click
    FilePicker.Title = StringTable.GetString2(140868)
    FilePicker.Filter = StringTable.GetString2(140946)
    If FilePicker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then txtPercorsoJSON.Text = FilePicker.FileName
    ValidateFilePaths()
End Sub


''' <summary>
''' Writes a fixed text to a new temporary file and starts an external program with that file path
''' as its argument. Any failure is shown in a message box and also written to the console.
''' </summary>
Private Sub ShowTextInEditor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJSON.Click

    Try

        Dim testo As String = StringTable.GetString2(141004)
        Dim percorsoTemp As String = System.IO.Path.GetTempFileName()
        System.IO.File.WriteAllText(percorsoTemp, testo)

        Dim infoProcesso As New ProcessStartInfo(StringTable.GetString2(150788), percorsoTemp)
        System.Diagnostics.Process.Start(infoProcesso)

    Catch ex As Exception
        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Console.WriteLine(StringTable.GetString2(150814) & ex.Message)
    End Try

End Sub

''' <summary>
''' Acts only while the form is visible, so CheckedChanged events raised while the form is not yet
''' shown leave the table untouched.
''' </summary>
Private Sub RunApolloReplace(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvertiColli.CheckedChanged
    Dim txtCaption As String

    If Me.Visible Then
        If BatchRunner.OpenReportExtraColumnAGTable(StringTable.GetString2(70), True) Then
            ' The caption and AppState.BatchNote start with their unchecked values and are
            ' overridden only when chkInvertiColli is checked. The chosen caption is then written
            ' as bytes into the current record.
            sx_Go(5)
            If Not sx_Eof() Then

                txtCaption = StringTable.GetString2(360)


                AppState.BatchNote = StringTable.GetString2(63552)

                If chkInvertiColli.Checked Then
                    txtCaption = StringTable.GetString2(106)
                    AppState.BatchNote = StringTable.GetString2(30576)

                End If

                sx_Replace(StringTable.GetString2(77994), &H400, ByteConverter.ToDefaultBytes(txtCaption))

            End If
            ' The table is closed whenever it was opened, even when the positioned record is past
            ' the end and nothing is written.
            sx_Close()
        End If
    End If
End Sub

End Class
End Namespace
