' Lets the user load a customer or account ledger file into the FlexConti grid, map its columns to
' 28 field combo boxes, pick a ledger from the accounts table, and confirm the import. The
' constructor and Load handler size the form and set up the grid, which stays hidden until a file
' is chosen. The cmdFile handler fills the grid, the combo boxes and comboMastro, then calls
' LoadSettings. Confirming via the button or F10 checks the chosen ledger number, runs
' ImportRecords and closes the form only when that returns 0.
Imports Apollo.ApolloAPI
Imports QuickMastro.MsgBoxOverrides
Imports SessionState

Namespace AccountImport2
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        FitToScreen()
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen minus a margin, with width capped at 1600; a 1920x1080
    ''' screen gives 1880 capped to 1600 wide and 980 high. It runs from both the constructor and
    ''' Load.
    ''' </summary>
    Private Sub FitToScreen()
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100

        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)


        FlexConti.Clear()

    End Sub

    Private Sub CloseForm(eventSender As Object, eventArgs As EventArgs) Handles cmdExit.Click
        ' Chiusura pagina
        Me.Close()
    End Sub

    Private Sub LoadMastroFile(eventSender As Object, eventArgs As EventArgs) Handles cmdFile.Click
        ' Selezione del file (mastro analitica clienti/conti) x importazione
        Dim NameFile As String
        Dim J As Object
        Dim i As Object
        Dim strTmpC As Object
        Dim intSoloRighe As Object
        Dim strRow As Object
        Dim intSep As Object

        ' Any runtime error in this handler jumps to the single information message at
        ' CmdFileError, so a half-loaded grid is left as it is.
        On Error GoTo CmdFileError

        With CommonDialogOpen

            If OptClienti.Checked = True Then
                .Title = Resources2.StringTable.GetString2(560790)
            Else
                .Title = Resources2.StringTable.GetString2(560834)
            End If

            .Filter = Resources2.StringTable.GetString2(45016)

            If OptClienti.Checked = True Then
                .Title = Resources2.StringTable.GetString2(560790)
            Else
                .Title = Resources2.StringTable.GetString2(560834)
            End If

            .FileName = ""
            .ShowDialog()

            ' The name is upper-cased, so the binary InStr checks below compare the table strings
            ' against the upper-case path.
            NameFile = Trim(UCase(CommonDialogOpen.FileName))
        End With

        intSoloRighe = 0

        ' A cancelled dialog leaves an empty name and ends here before anything is changed.
        If NameFile = "" Then Exit Sub


        ' When the file does not exist, the grid and field combos are left untouched, but the
        ' ledger list below is still rebuilt and LoadSettings still runs.
        If Dir(NameFile) <> "" Then

            FlexConti.RowCount = 0

            With FlexConti
                .Cols = 0
                .FixedRows = 0
                .FixedCols = 0

                .Clear()
            End With

            ' SE FILE XLS O TXT

            If InStr(1, NameFile, Resources2.StringTable.GetString2(129612), CompareMethod.Binary) <> 0 And Trim(txtSeparatore.Text) = Resources2.StringTable.GetString2(17202) Then
                CsvSupport.ExcelExport.LoadFileIntoGrid(NameFile, FlexConti, True, ";"c)
                ' intSoloRighe marks that the spreadsheet loader already filled the grid, so the
                ' separator-based text load below is skipped.
                intSoloRighe = 1
            End If

            If InStr(1, NameFile, Resources2.StringTable.GetString2(37214), CompareMethod.Binary) <> 0 Then
                CsvSupport.ExcelExport.LoadFileIntoGrid(NameFile, FlexConti, True, ";"c)
                intSoloRighe = 1
            End If

            ' SE FILE TXT

            If intSoloRighe = 0 Then
                ' The grid's clip separators are swapped for the user's separator only while
                ' LoadGrid runs, then restored.
                intSep = FlexConti.ClipSeparators

                FlexConti.ClipSeparators = Trim(txtSeparatore.Text) & Resources2.StringTable.GetString2(2238)
                FlexConti.LoadGrid(NameFile, Trim(txtSeparatore.Text))
                FlexConti.ClipSeparators = intSep
            End If

            For i = 0 To 27
                GetFieldComboBoxes()(i).Items.Clear()
            Next i

            For i = 0 To 27
                GetFieldComboBoxes()(i).Items.Add(Resources2.StringTable.GetString2(63552))
            Next i

            ' STOCCO LE RIGHE SU FLEX E SUI COMBO
            With FlexConti
                strRow = ""
                ' Builds a row of column numbers (1..Cols joined by a table separator) and adds
                ' one option per column to every field combo. With 3 columns each combo holds 4
                ' items: the fixed first entry, then columns 1, 2 and 3 at indexes 1 to 3.
                For J = 1 To .Cols
                    strTmpC = CStr(J)
                    strRow = strRow + strTmpC + Resources2.StringTable.GetString2(11550)

                    For i = 0 To 27
                        GetFieldComboBoxes()(i).Items.Add(Resources2.StringTable.GetString2(157414) + strTmpC)
                    Next i
                Next J
                ' The numbering row goes in at index 0, above the file's data rows.
                .AddItem(strRow, 0)
                .FixedRows = 0
            End With

            ' IMPOSTO DEFAULT DEI COMBO
            For i = 0 To 27
                ' Index 0 is the fixed first entry added before the column options.
                GetFieldComboBoxes()(i).SelectedIndex = 0
            Next i

            FlexConti.Visible = True
            frameTop.Visible = True
        End If


        If OptClienti.Checked = True Then
            ' strRow is reused here as the ledger type to match, chosen by the customer/account
            ' option.
            strRow = Resources2.StringTable.GetString2(58)
            lblMastro.Text = Resources2.StringTable.GetString2(560088)
        Else
            strRow = Resources2.StringTable.GetString2(330)
            lblMastro.Text = Resources2.StringTable.GetString2(560882)
        End If

        comboMastro.Items.Clear()

        Data.BatchRunner.OpenReportOutputTextTable("", True)
        sx_GoTop()
        ' Scans the accounts table from the top. It keeps only codes whose first character matches
        ' one of two table strings and whose ANMASTRO equals strRow.
        Do Until sx_Eof
            Dim WsAccount_Code = sx_GetString("ANCODICE")
            Dim WsAccount_Desc = sx_GetString("ANDESCRI").Trim
            Dim WsAccount_Type = sx_GetString("ANMASTRO")

            If Resources2.StringTable.GetString2(16796) = Mid(WsAccount_Code, 1, 1) Or Resources2.StringTable.GetString2(16802) = Mid(WsAccount_Code, 1, 1) Then
                If strRow = WsAccount_Type Then
                    ' Each entry is code, two spaces, the description padded or cut to 30
                    ' characters, two spaces, then the ledger type. ConfirmSelection reads the
                    ' number back from this text.
                    comboMastro.Items.Add(WsAccount_Code + Space(2) + Mid(WsAccount_Desc + Space(30), 1, 30) + Space(2) + WsAccount_Type)
                End If
            End If

            sx_Skip(1)
        Loop
        sx_Close()

        If comboMastro.Items.Count > 0 Then
            comboMastro.SelectedIndex = 0
        End If

        LoadSettings()

        Exit Sub

CmdFileError:

        MsgBox(Resources2.StringTable.GetString2(560920), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub

    Private Sub ConfirmSelection(eventSender As Object, eventArgs As EventArgs) Handles cmdRegistra.Click
        If Activation.LicenseChecks.AskConfirmation(Resources2.StringTable.GetString2(561048), False) Then
            Dim NumeroMastro As Integer = 0
            If comboMastro.SelectedIndex >= 0 Then
                ' Val of the first three characters of the selected entry gives the ledger number;
                ' "401  ..." gives 401, and text that does not start with digits gives 0.
                NumeroMastro = Val(Mid(comboMastro.Items(comboMastro.SelectedIndex).ToString, 1, 3))
            End If

            ' No selection or a non-positive number stops the import with a warning.
            If NumeroMastro <= 0 Then

                MsgBox(Resources2.StringTable.GetString2(561080), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If

            Dim RetVal As Integer = ImportRecords()

            ' Any non-zero result from ImportRecords keeps the form open.
            If RetVal = 0 Then
                Me.Close()
            End If

        End If
    End Sub

    Private Sub HandleKeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Shift holds the modifier bits of KeyData shifted down by 16. It is not used by the cases
        ' below.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F6
                Dim Row As Integer = FlexConti.Row
                ' Row 0 is the column-number row inserted by LoadMastroFile, so it cannot be
                ' removed here.
                If Row > 0 Then
                    FlexConti.RemoveItem(Row)

                    ' A blank row is appended for each removed row, so the grid's row count stays
                    ' the same.
                    FlexConti.AddItem("", -1)

                End If
                KeyCode = 0
            Case System.Windows.Forms.Keys.F10
                ' F10 goes through the same confirmation and ledger check as the cmdRegistra
                ' button.
                ConfirmSelection(cmdRegistra, New System.EventArgs())
                KeyCode = 0
            Case System.Windows.Forms.Keys.F4

                KeyCode = 0
                Dim ConsoleDialog As New Invoicing2.AccountEntryForm

                ConsoleDialog.ShowDialog()
                ConsoleDialog.Dispose()

            Case System.Windows.Forms.Keys.Escape
                If MsgBox(Resources2.StringTable.GetString2(97992), CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Information, MsgBoxStyle), Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                    Me.Close()
                End If
                KeyCode = 0
        End Select

    End Sub

    Private Sub OnFormLoad(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        Dim fontSize As Integer

        FitToScreen()

        FlexConti.Visible = False

        ' The path is built from the license owner folder and client note, with a fixed file name
        ' appended.
        _dataFilePath = AppState.LicenseOwner & "\" & AppState.ClientNote & "_tracciatoMastro.xls"

        fontSize = 10
        With FlexConti
            .IsOnHeaderClick_AvvisoRiordina = True

            .AllowUserToOrderColumns = False
            .ColumnHeadersHeight = 34
            ' The same table font name at size 10 is used for cells, column headers and row
            ' headers.
            .DefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(Resources2.StringTable.GetString2(26250), fontSize)
            .GridColor = System.Drawing.Color.LightGray

            .SetGridStyle = 3
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            .ColumnCount = 1
            .RowCount = 1
            .ClearMergeCells(-1)
            ' ReadOnly is set again here, so the final state is read-only. Editing is also limited
            ' to programmatic changes by EditMode above.
            .ReadOnly = True
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False

            ' The grid starts with no rows; LoadMastroFile fills it.
            .RowCount = 0

            .FixedRows = 0
            .FixedCols = 0
        End With

        ' The default separator is the same table string that LoadMastroFile compares against
        ' before using the spreadsheet loader.
        txtSeparatore.Text = Resources2.StringTable.GetString2(17202)

        OptClienti.Checked = True

        ' The mapping frame stays hidden until a file has been loaded.
        frameTop.Visible = False

    End Sub

    Private Overloads Sub OnFormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        If UnloadMode = CloseReason.UserClosing Then
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub RebuildIndexFiles()

        Dim StrErrore As String = ""
        Dim ind, ind1 As Integer

        Dim NomeFileTmp As String = AppState.ClientCode + AppState.ClientRegion + Trim(AppState.SpacerTwenty) + AppState.WebsiteUrl + AppState.ClientNote + Resources2.StringTable.GetString2(177568)

        ' Any file already at the computed temporary path is deleted before the indexes are
        ' rebuilt.
        If Dir(NomeFileTmp) <> "" Then Kill(NomeFileTmp)

        ' A zero result from sx_Use is treated as failure: the destination text is shown in a
        ' message and nothing else is done.
        If sx_Use(AppState.ReportDestinationText, Resources2.StringTable.GetString2(31624), 2, 3) = 0 Then
            MsgBox(Resources2.StringTable.GetString2(37632) + AppState.ReportDestinationText, MsgBoxStyle.OkOnly, "")
            Exit Sub
        Else

            Dim indexPath As String = AppState.WebsiteUrl + AppState.ArchiveKey

            ' Two index tags are built on the same path, and a zero result from either one shows
            ' the message below. Either way, sx_CloseAll runs afterwards.
            ind = sx_IndexTag(indexPath, Resources2.StringTable.GetString2(30350), Resources2.StringTable.GetString2(103644), 0, 0, "")
            ind1 = sx_IndexTag(indexPath, Resources2.StringTable.GetString2(61350), Resources2.StringTable.GetString2(561218), 0, 0, "")

            If (ind = 0) Or (ind1 = 0) Then
                MsgBox(Resources2.StringTable.GetString2(561372) + AppState.ReportDestinationText, MsgBoxStyle.OkOnly, "")
            End If

            sx_CloseAll()
        End If

        If Trim(StrErrore) <> "" Then
            ' ERRORE!
        End If

    End Sub
End Class
End Namespace
