' Loads asset rows from Excel workbooks into the flexCespiti grid, writes a selected asset's sheet
' back, imports sheets into storage and clears records of type Z from the Apollo tables. Most
' handlers first call TryLoadAssetFile and, when it returns True, restore the grid and combo, show
' an informational message and stop. Workbook paths are built from AppState.ClientCode,
' ClientRegion, SpacerTwenty, "CES", ARTXLSX and a suffix. The ExcelExport helpers report failure
' as a non-empty message string, which callers show before abandoning the operation. Deleting
' depreciation disables its own button and enables posting, so the two run in that order.
Imports System.IO
Imports QuickMastro.MsgBoxOverrides
Imports Data
Imports DataMaintenance
Imports CsvSupport
Imports SessionState
Imports ApolloFormatting
Imports TaxRates
Imports ProgressDialogs
Namespace FixedAssetForms
Partial Friend Class FixedAssets
    Inherits System.Windows.Forms.Form
#Region "Flex Scadenzario"
    Public WithEvents labeltop As System.Windows.Forms.Label
    Public WithEvents labelfondo As System.Windows.Forms.Label
#End Region
    ''' <summary>
    ''' Builds a filtered listing in flexCespiti from every numbered workbook found. Each sheet
    ''' except one named fifteen spaces is read into the scratch grid FlexTmp. From row 4 down, rows
    ''' whose column 1 contains idlibro, and none of CHIUSURA, AMMORTAMENTI or CESP.EST., are
    ''' copied. idlibro is passed ByRef and upper-cased in place, so the caller's variable changes
    ''' too.
    ''' </summary>
    Private Sub ImportRecordsIntoGrid(ByRef idlibro As String)
        Dim NumeroRighe As Integer
        Dim ind As Integer
        Dim stmp As String
        Dim i As Integer, k As Integer, r As Integer, j As Integer
        Dim NumeroColonne As Integer
        Dim riga As String
        Dim rigaTesto As String
        Dim intestazione As String
        Dim FileTrovato As Integer
        Dim uc As String
        Dim ct As Integer
        Dim Myriga As List(Of String)
        Dim y As Integer = -1
        FlexTmp.Text = flexCespiti.Text
        FlexTmp.Clear()
        InitializeGrid()
        flexCespiti.RowCount = 0
        flexCespiti.DefaultCellStyle.Font = New System.Drawing.Font(Font.Name, 10)
        Dim tc As Integer = 0
        idlibro = UCase(idlibro)
        ' LINFA.PiacerePenso separates cells in the text given to AddItem. The title row takes the
        ' four characters from position 7 of CurrentDateTimeText, and cells 2 to 4 are merged.
        ind = flexCespiti.AddItem(Mid$(AppState.CurrentDateTimeText, 7, 4) & LINFA.PiacerePenso & AppState.SpacerThirty & "", -1)
        flexCespiti.SetMergeCells(ind, 2, 4)
        ' The suffix runs inclusively from 0 up to the numeric value of four characters from
        ' position 9. For example, a value of 3 probes suffixes 0, 1, 2 and 3. Val gives 0 for
        ' non-numeric text, so only suffix 0 is then tried.
        For ct = 0 To Val(Mid$(AppState.CurrentDateTimeText, 9, 4))
            uc = ct.ToString("")
            riga = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & "CES" & AppState.ARTXLSX & uc) & ""
            If File.Exists(riga) Then
                FileTrovato = 1
                ' Resetting y for each workbook makes the header repeat for each sheet's first
                ' matching row, including sheet 0 of the next file.
                y = -1
                Dim messaggio As String = ExcelExport.ReadSheetNames(riga, k, Myriga)
                If messaggio <> "" Then
                    MsgBox(messaggio, MsgBoxStyle.Critical, msgTitle)
                    Exit Sub
                Else
                    For i = 0 To k - 1
                        Dim mcr As String = Myriga(i)
                        If UCase(Space(15)) <> mcr.ToUpper Then
                            messaggio = ExcelExport.ReadWorksheetIntoGrid(riga, mcr, FlexTmp)
                            If messaggio = "" Then
                                With FlexTmp
                                    FormatGrid(FlexTmp, False)
                                    ' Rows 0 to 3 are never copied; row 0 supplies the header
                                    ' text.
                                    For r = 4 To .RowCount - 1
                                        stmp = UCase(.TextMatrix(r, 1))
                                        If stmp.Trim <> "" Then
                                            rigaTesto = ""
                                            intestazione = ""
                                            stmp = Trim(stmp)
                                            ' Both sides are upper-cased, so the match ignores
                                            ' case. With idlibro "AUTO", "CESPITE AUTO" is copied
                                            ' but "CHIUSURA AUTO" is not.
                                            If stmp.Contains(idlibro) And Not stmp.Contains("CHIUSURA") And Not stmp.Contains("AMMORTAMENTI") And Not stmp.Contains("CESP.EST.") Then
                                                tc = tc + 1
                                                ' The header is emitted only once per sheet, just
                                                ' before that sheet's first copied row.
                                                If y <> i Then
                                                    y = i
                                                    For j = 0 To .ColumnCount - 1
                                                        If j > 0 Then intestazione = intestazione & LINFA.PiacerePenso
                                                        intestazione = intestazione & .TextMatrix(0, j)
                                                    Next j
                                                    ind = flexCespiti.AddItem(intestazione, -1)
                                                    ' NumeroColonne is set only when a header row is
                                                    ' added. A header always precedes a sheet's first
                                                    ' data row, so it is set before the data-row font
                                                    ' call uses it.
                                                    NumeroColonne = flexCespiti.ColumnCount - 1
                                                    flexCespiti.CellFont(ind, 0, ind, NumeroColonne, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                                                End If
                                                For j = 0 To .ColumnCount - 1
                                                    If j > 0 Then rigaTesto = rigaTesto & LINFA.PiacerePenso
                                                    rigaTesto = rigaTesto & .TextMatrix(r, j)
                                                Next j
                                                ind = flexCespiti.AddItem(rigaTesto, -1)
                                                flexCespiti.CellFont(ind, 0, ind, NumeroColonne, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Regular
                                            End If
                                        End If
                                    Next r
                                End With
                            End If
                        End If
                    Next
                End If
            End If
        Next ct
        If Err.Number <> 0 Then MsgBox("Cespiti " & Err.Description, vbOKOnly, msgTitle)
        ind = flexCespiti.AddItem(LINFA.Rigaccapo, -1)
        ' Str puts a leading space before a non-negative number, so 5 copied rows give "TOTALI 5
        ' Righe".
        stmp = "TOTALI" & Str(tc) & " Righe"
        ' The total text fills cells 1 and 2, which are then merged.
        ind = flexCespiti.AddItem(LINFA.PiacerePenso & stmp & LINFA.PiacerePenso & stmp, -1)
        flexCespiti.SetMergeCells(ind, 1, 2)
        NumeroRighe = flexCespiti.RowCount - 1
    End Sub
    ''' <summary>
    ''' Although it is named for a selection change, this handles cmdAppendeRiga.Click. It reloads
    ''' the selected asset's sheet from AppState.DefaultFile into flexCespiti, appends a
    ''' LINFA.Rigaccapo row and writes the grid back to the same sheet.
    ''' </summary>
    Private Sub OnComboSelectionChanged(sender As Object, e As EventArgs) Handles cmdAppendeRiga.Click
        Dim DescrizioneCespite As String
        Dim Conto As String
        If TryLoadAssetFile() Then
            flexCespiti.Visible = True
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            MsgBox("Non è possibile analizzare un arco di esercizio." & Chr(13) &
                              "Effettuare il passaggio ad Memorizzazione singola, oppure posizionasi su un singolo esercizio.", vbInformation, msgTitle)
            Exit Sub

        End If
        With cmbCespiti
            If .Items.Count > 0 Then
                If cmbCespiti.Text.Trim <> "" Then
                    If .SelectedIndex >= 0 Then
                        ' The combo text is fixed-width: characters 1 to 50 hold the description,
                        ' and the account starts at position 61. The account code is also the
                        ' sheet name read at 127 and written at 152.
                        Conto = Trim$(Mid$(cmbCespiti.Text, 61, 75))
                        DescrizioneCespite = Trim$(Mid$(cmbCespiti.Text, 1, 50))
                        Dim messaggio As String
                        Dim ind As Integer
                        Dim Myriga As List(Of String)
                        ' ReadSheetNames is used here only for its error message; the returned
                        ' count and name list are not used.
                        messaggio = ExcelExport.ReadSheetNames(AppState.DefaultFile, ind, Myriga)
                        If messaggio <> "" Then
                            MsgBox(messaggio, MsgBoxStyle.Critical, msgTitle)
                            Exit Sub
                        Else
                            InitializeGrid()
                            messaggio = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, Conto, flexCespiti)
                            If messaggio <> "" Then
                                MsgBox(messaggio, MsgBoxStyle.Critical, msgTitle)
                                Exit Sub
                            End If
                            FormatGrid(flexCespiti, False)
                        End If
                    End If
                Else
                    ' A blank combo text with items present reloads the records and reports that
                    ' the asset's code is missing from the chart of accounts.
                    LoadRecords("")
                    MsgBox("Uscente dal CESPITE " & Conto & LINFA.Rigaccapo & DescrizioneCespite & LINFA.Rigaccapo & "Controllare il Piano dei Conti, manca il CODICE Anagrafico del Cespite.", vbInformation, msgTitle)
                    Exit Sub
                End If
            Else
                LoadRecords("")
                MsgBox("Non sono stati creati ancora i Cespiti", vbInformation, msgTitle)
                Exit Sub
            End If
        End With
        With flexCespiti
            .AddItem(LINFA.Rigaccapo, -1)
        End With
        With cmbCespiti
            ' Conto and DescrizioneCespite are read again from the combo text, so the write
            ' targets the sheet that was loaded.
            Conto = Trim$(Mid$(cmbCespiti.Text, 61, 75))
            DescrizioneCespite = Trim$(Mid$(cmbCespiti.Text, 1, 50))
            ExcelExport.WriteGridToWorksheet(AppState.DefaultFile, Conto, flexCespiti, True, 0, True)
        End With
    End Sub
    ''' <summary>
    ''' Handles cmdCancellaAmmti. When ReadStoredValue returns "Z", it only reports that
    ''' depreciation is not consolidated. Otherwise, after the guard and a Yes answer, it deletes
    ''' type Z records and flags record 1 of the amount table with MA_CAUSALE "F3". Outside the "Z"
    ''' case, the form is reinitialised whatever the answer.
    ''' </summary>
    Private Sub OnPostAccountingClick(sender As Object, e As EventArgs) Handles cmdCancellaAmmti.Click
        RefreshCespitiList()
        Dim Ammortamento As String = LINFA.Rigaccapo
        Ammortamento = DatabaseMaintenance.ReadStoredValue()
        If Ammortamento = "Z" Then
            MsgBox("Ammortamenti non consolidati", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, msgTitle)
        Else
            If TryLoadAssetFile() = True Then
                If MsgBox("Cancellazioni Ammortamenti " & Chr(13) &
                              "Iniziamo i lavori?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, msgTitle) = vbYes Then
                    DeleteMarkedRecords()
                    BatchRunner.OpenReportAmountColumnTable("", True)
                    Apollo.ApolloAPI.sx_Go(1)
                    ' Record 1 of the file opened by OpenReportAmountColumnTable has MA_CAUSALE set to "F3".
                    Apollo.ApolloAPI.sx_Replace("MA_CAUSALE", 1024, ByteConverter.ToDefaultBytes("F3"))
                    Apollo.ApolloAPI.sx_Close()
                    ' Disabling delete and enabling posting enforces delete-before-post ordering.
                    cmdCancellaAmmti.Enabled = False
                    cmdContabilizzaAmm.Enabled = True
                End If
            Else
                MsgBox("Non è possibile cancellare un arco di esercizio." & Chr(13) &
                              "Effettuare il passaggio ad Memorizzazione singola, oppure posizionasi su un singolo esercizio.", vbInformation, msgTitle)
            End If
            InitializeForm()
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            flexCespiti.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Scans the table opened by OpenReportQuantityColumnTable and deletes each record whose
    ''' trimmed CA_TIPO is "Z". It then reduces CY_TOTAL of record 1 in the table from
    ''' RunUnorderedBatch by the number deleted, and stamps CY_CODMEM with CurrentDateTimeText. For
    ''' example, 3 deletions turn a CY_TOTAL of 10 into 7.
    ''' </summary>
    Public Sub DeleteMarkedRecords()
        ' On any error the handler shows the description and number, then Resume Next continues
        ' with the following statement, so the remaining steps still run.
        On Error GoTo Fine

        BatchRunner.OpenReportQuantityColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Dim causale As String
        Dim ct As Integer = 0
        Do While Not Apollo.ApolloAPI.sx_Eof()
            ' The work area BatchRunner.LastIndexThird is selected again before each read, delete
            ' and skip, so those calls act on that table.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            causale = Apollo.ApolloAPI.sx_GetString("CA_TIPO").Trim
            If causale = "Z" Then
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Delete()
                ct = ct + 1
            End If
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        ' Packing after the scan removes the deleted records from the file before it is closed.
        Apollo.ApolloAPI.sx_Pack()
        Apollo.ApolloAPI.sx_Close()
        BatchRunner.RunUnorderedBatch("", True)
        Apollo.ApolloAPI.sx_Go(1)
        ' CInt rounds CY_TOTAL to a whole number before the count is subtracted.
        Dim riga1 As Integer = CInt(Apollo.ApolloAPI.sx_GetDouble("CY_TOTAL"))
        riga1 = riga1 - ct
        Apollo.ApolloAPI.sx_PutDouble("CY_TOTAL", riga1)

        Apollo.ApolloAPI.sx_Replace("CY_CODMEM", 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
        Apollo.ApolloAPI.sx_Close()
        Exit Sub
Fine:
        MsgBox(Err.Description & LINFA.Rigaccapo & Err.Number, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, msgTitle)
        Resume Next
    End Sub
    ''' <summary>
    ''' Handles cmdHelp by showing a fixed informational message with an empty title.
    ''' </summary>
    Private Sub OnShowAboutClick(sender As Object, e As EventArgs) Handles cmdHelp.Click
        Dim messaggio As String = "Non conoscavi mai F1" &
                                  vbCrLf & "Premendo i tasti griglia di ricerca" &
                                  vbCrLf & "tu comprenderai subito....*****" &
                                  vbCrLf & "Paolo Verdi"
        MsgBox(messaggio, MsgBoxStyle.Information, "")
    End Sub
    ''' <summary>
    ''' Handles cmdRipresaCespiti. After the guard, it sets up a TaxRateForm for the CESPITI
    ''' accounts and repeatedly acts on its ExitCode. 10000 rebuilds the grid with factor 1 and 5000
    ''' with factor 0.5; any other code ends the loop.
    ''' </summary>
    Private Sub OnOpenEntriesDialogClick(sender As Object, e As EventArgs) Handles cmdRipresaCespiti.Click
        If TryLoadAssetFile() Then
            flexCespiti.Visible = True
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            MsgBox("Non è possibile analizzare un arco di esercizio." & Chr(13) &
                              "Effettuare il passaggio ad Memorizzazione singola, oppure posizionasi su un singolo esercizio.", vbInformation, msgTitle)
            Exit Sub

        End If
        Call RefreshCespitiList()
        Dim nr As Integer
        Dim Masch As String
        Dim uscita As New TaxRateForm
        With uscita
            .SelectedCode = "CESPITI"
            .AccountPrefix1 = ""
            .AccountPrefix2 = "CESPITI"
            .IncludeAllAccounts = False
            ' The dialog is shown first only when SelectedDescription is "MASCHERINA"; otherwise
            ' the loop reads the ExitCode the form holds after setup.
            If .SelectedDescription = "MASCHERINA" Then
                .ShowDialog()
            End If
        End With

        Do
            With uscita
                nr = .ExitCode

                'PER NUMERO MASSIMO DI RIGHE DA PRELEVARE
                Masch = .SelectedCode
                Select Case nr
                    Case 10000, 5000
                        .Visible = False : .Refresh()
                        Me.Visible = True

                        If nr = 10000 Then
                            RebuildAssetGrid(1, uscita.FlexConti)
                        Else
                            RebuildAssetGrid(0.5D, uscita.FlexConti)
                        End If

                        'Aggiungere 0.5 nel caso di radutrre al 50%*****
                        MsgBox("Importazione conclusa", vbInformation, msgTitle)
                    Case Else
                        Exit Do
                End Select
                ' Both forms are hidden before the dialog is reopened, and the loop ends once
                ' FlexConti has no rows left.
                Me.Visible = False
                .Visible = False
                .RefreshTotals()
                If .FlexConti.RowCount = 0 Then Exit Do
                ' ExitCode is reset to 0, so closing the dialog without choosing an action ends
                ' the loop on the next pass.
                .ExitCode = 0
                .ShowDialog()
            End With
        Loop
        ' Every exit path from the loop reaches here, closing the dialog and showing this form
        ' again.
        uscita.Close()
        Me.Visible = True
    End Sub
    ''' <summary>
    ''' Handles cmdClearAnno. After the TryLoadAssetFile guard, it runs the Excel import with a
    ''' progress window.
    ''' </summary>
    Private Sub OnRunImportClick(sender As Object, e As EventArgs) Handles cmdClearAnno.Click
        RefreshCespitiList()
        If TryLoadAssetFile() Then
            flexCespiti.Visible = True
            RefreshCombo("")
            flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically
            MsgBox("Non è possibile analizzare un arco di esercizio." & Chr(13) &
                              "Effettuare il passaggio ad Memorizzazione singola, oppure posizionasi su un singolo esercizio.", vbInformation, msgTitle)
            Exit Sub

        End If
        RunImportWithProgress()
    End Sub


    ''' <summary>
    ''' Imports from the workbook whose suffix is AppState.ClientNote every sheet whose name, from
    ''' position 9, holds the same four characters found at position 7 of CurrentDateTimeText. A
    ''' sheet named fifteen spaces is skipped. The first import error closes the progress window and
    ''' stops; sheets already imported stay imported.
    ''' </summary>
    Private Sub RunImportWithProgress()
        Dim frmdicrezioni As New ProgressForm
        With frmdicrezioni
            .ProgressBar.Maximum = 100
            .ProgressBar.Minimum = 0
            .labeltop.Text = "Cespiti Caricamento da Excel *** Consigliato ad inizio anno"
            .Text = "Inizio "
            .ProgressBar.Value = 20
            .labelfondo.Text = "Note Cespiti Excel"
            ' With marquee style the bar animates continuously, so the value set above is not
            ' shown as progress.
            .ProgressBar.Style = ProgressBarStyle.Marquee
            .Show() : .Refresh()
        End With
        Dim r As List(Of String)
        Dim i As Integer, ind As Integer
        Dim L As String, a, CercxFILE As String
        Dim Articolo As String
        a = AppState.ClientNote
        L = AppState.ClientCode &
                AppState.ClientRegion &
            Trim$(AppState.SpacerTwenty & "CES" & AppState.ARTXLSX & a) & ""


        If File.Exists(L) Then
            ind = 1
            Dim messaggio As String = ExcelExport.ReadSheetNames(L, i, r)
            If messaggio <> "" Then
                frmdicrezioni.Close()
                MsgBox(messaggio, MsgBoxStyle.Critical, msgTitle)
                Exit Sub
            End If
            For Each Itm As String In r
                If Space(15).ToUpper = Itm.ToUpper Then
                    Continue For
                End If
                ' Mid returns an empty string for names shorter than 9 characters. For a sheet
                ' named "ABCDEFGH1234", this takes "1234".
                Articolo = Mid(Itm, 9, 4)
                If Articolo = Mid(AppState.CurrentDateTimeText, 7, 4) And Itm <> "" Then
                    CercxFILE = ExcelExport.ImportWorksheet(L, Itm)
                    If CercxFILE <> "" Then
                        frmdicrezioni.Close()
                        MsgBox(CercxFILE, MsgBoxStyle.Critical, msgTitle)
                        Exit Sub
                    End If
                    ind = -1
                End If
            Next
            ' The records and combo are reloaded only after every matching sheet has imported.
            LoadRecords("")
            RefreshCombo("")
            frmdicrezioni.ProgressBar.Visible = False : frmdicrezioni.Refresh()
            frmdicrezioni.Close()
            MsgBox("Caricamento da Excel " & AppState.ClientNote & " Caricato",
               MsgBoxStyle.Information, msgTitle)
        Else
            frmdicrezioni.Close()
            ' When the workbook is missing, the message shows the path that was tried.
            MsgBox("Caricamento da Excel " & L, MsgBoxStyle.Information, msgTitle)
        End If

    End Sub


End Class
End Namespace
