' Lists the folders found under the base path AppState.ClientCode & AppState.ClientRegion in a
' grid, lets the user pick one, and deletes that folder's files for one year, for a range of
' years, or the whole folder. When the form is shown, pulisciCampi fills the year boxes and
' popolaGriglia scans the folders and fills the grid. Each change of grid cell calls
' popolaAzienda, which reads records through the sx_ routines and sets lblAzienda. cmdCancella (or
' F9) passes the code in lblAzienda to idleCancella_Anno. The three option buttons and the two
' year boxes are shared state read by both the grid fill and the delete, and changing either
' refills the grid.
Imports Apollo.ApolloAPI
Imports ControlTheming
Imports Data
Imports Dialogs
Imports Maintenance2
Imports RalveTra
Imports Reports.Export
Imports Resources2
Imports ReturnReceiptSubmission
Imports SessionState
Namespace YearDataCleanup
''' <summary>
''' Handlers share no fields; each reads the option buttons, the year boxes and lblAzienda directly
''' when it runs.
''' </summary>
Friend Class CleanupForm
	Inherits System.Windows.Forms.Form

    Private Sub CleanupForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' F9 runs the same path as clicking cmdCancella. KeyAscii is then set to 0 so the Escape test
    ''' below (key code 27) cannot also close the form on the same key press.
    ''' </summary>
    Private Sub CleanupForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyAscii As Short = CShort(e.KeyCode)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.F9
                cmdCancella_Click(cmdCancella, EventArgs.Empty)

                KeyAscii = 0
        End Select
        If KeyAscii = 27 Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' pulisciCampi must run before popolaGriglia, because in single-year mode the grid fill reads
    ''' the year from txtAnnoSelezione.
    ''' </summary>
    Private Sub CleanupForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        pulisciCampi()
        popolaGriglia()
        Me.FlexGrid.Focus()
    End Sub


    ''' <summary>
    ''' Sets up the grid as 30 unsortable columns with no fixed rows, editing on keystroke and
    ''' single-cell selection. popolaGriglia later sets the real row and column counts.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        With FlexGrid
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = UC_FLEXGRID.ENUM_GRID_STYLE.DELIMITED

            .DefaultCellStyle.Font = New System.Drawing.Font("Calibri", 16, FontStyle.Bold)
            .DefaultCellStyle.ForeColor = Color.Black

            .FixedRows = 0

            .Font = New System.Drawing.Font("Calibri", 16, FontStyle.Bold)
            .Cols = 30
            .Clear()
            .ClearMergeCells(-1)

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next i
        End With
    End Sub

    ''' <summary>
    ''' lblAzienda is only filled by picking a grid cell, so an empty label means nothing has been
    ''' chosen yet.
    ''' </summary>
    Private Sub cmdCancella_Click(sender As Object, e As EventArgs) Handles cmdCancella.Click

        If Trim(lblAzienda.Text) = "" Then
            MsgBoxOverrides.MsgBox("Selezionare Azienda....", vbCritical + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' ***************
        '      cancella anno 
        ' *************

        If idleCancella_Anno() = 0 Then
            ' idleCancella_Anno also returns 0 when the user answers No to its confirmation,
            ' because a Function returns its default of 0 on Exit Function, so the form closes in
            ' that case too.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failure to build the path or to launch the process is skipped,
    ''' and the message and Close still run. Shell style 2 starts the window minimized with focus.
    ''' </summary>
    Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
        Dim sJ, sApp As Object
        On Error Resume Next
        sJ = AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(313500)
        sApp = "explorer.exe" + sJ
        Shell(StringTable.GetString2(313534) & sApp, 2)
        MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), vbInformation + vbOKOnly, StringTable.GetString2(1720))
        Me.Close()
    End Sub
    ''' <summary>
    ''' Both year boxes start with the same text, so range mode first covers a single year until
    ''' txtAnnoFinoAl is edited.
    ''' </summary>
    Private Sub pulisciCampi()
        txtAnnoSelezione.Enabled = True
        txtAnnoSelezione.Text = StringTable.GetString2(59736) & AppState.ClientNote
        txtAnnoFinoAl.Text = txtAnnoSelezione.Text
    End Sub


    ''' <summary>
    ''' Three modes, chosen by the option buttons: delete everything for the folder, delete one
    ''' year, or delete years from a table-defined start up to txtAnnoFinoAl.
    ''' </summary>
    Private Function idleCancella_Anno() As Integer
        ' Any runtime error jumps to the handler below. Errors 13 and 73 show a message and resume
        ' at the next statement; any other error shows a message and returns its number.
        On Error GoTo ERR_lDeleteAziende
        Dim MsgTrovati As MsgBoxResult
        Dim sSaveDir As String
        Dim wFileControllo As String
        Dim wFilespec As String
        Dim J As Integer
        Dim wAzienda As String

        ' The folder code is the first eight characters of the label, matching the eight
        ' characters that the grid handlers copy into it.
        wAzienda = Trim(Mid(lblAzienda.Text, 1, 8))

        If OptCancelloTutto.Checked = True Then
            MsgTrovati = MsgBoxOverrides.MsgBox("Confermi Cancellazione Definitiva di tutti i file e contenuti della Cartella Azienda =" & wAzienda, vbQuestion + vbYesNo, StringTable.GetString2(1720))
            If MsgTrovati = vbNo Then Exit Function
        Else
            MsgTrovati = MsgBoxOverrides.MsgBox(StringTable.GetString2(313658) & wAzienda, vbQuestion + vbYesNo, StringTable.GetString2(1720))
            If MsgTrovati = vbNo Then Exit Function
        End If

        ' The dialog is modal, so no file is touched until the user dismisses it.
        Dim FRM As New MessageDialog
        FRM.lblTesto.Text = "Cancellazione Files  --> Azienda = " & wAzienda
        FRM.ShowDialog()
        FRM.Close()

        ' Runs before any Kill or directory removal below. popolaAzienda ends with the same call
        ' after its reads.
        Call sx_CloseAll()
        Dim DirAzienda As String
        DirAzienda = wAzienda & StringTable.GetString2(313882)

        Dim DirAnno As String
        ' Takes characters 3 and 4 of the year, e.g. "2023" gives "23". The loop below replaces
        ' this value on each pass.
        DirAnno = Mid(txtAnnoSelezione.Text, 3, 2)

        If Not OptCancelloTutto.Checked Then
            Dim aDa As String
            Dim aAl As String
            ' In range mode the start comes from a string-table entry and the end is the last two
            ' digits of txtAnnoFinoAl. In single mode both ends are the same, e.g. "2021" gives
            ' iDa = iAl = 21 and one pass.
            If OptCancellaFinoAl.Checked Then
                aDa = StringTable.GetString2(118936)
                aAl = Mid(txtAnnoFinoAl.Text, 3, 2)
            End If
            If OptOnlyONE.Checked Then
                aDa = Mid(txtAnnoSelezione.Text, 3, 2)
                aAl = aDa
            End If

            ' Val of a blank or non-numeric string is 0. J.ToString("00") pads back to two digits,
            ' so J = 5 gives "05" in the file names.
            Dim iDa As Integer = Val(aDa)
            Dim iAl As Integer = Val(aAl)
            For J = iDa To iAl
                DirAnno = J.ToString("00")


                Dim prefisso As Integer
                Dim ext As String

                '************************
                '  Guarda ? file Esistenti nella Cartella di      : MOY.8CHR.2002 oppure MOY.8CHR.02
                '************************

                wFilespec = AppState.ClientCode & AppState.ClientRegion & DirAzienda & StringTable.GetString2(313896) & DirAnno & StringTable.GetString2(313902)
                ' The second file is looked for only when the first one existed and was deleted.
                If Dir(wFilespec) <> "" Then
                    Kill(wFilespec)

                    ' InStr returns 0 when there is no comma, and Mid then starts at position 1,
                    ' so the extension falls back to the first three characters of the entry.
                    prefisso = InStr(1, StringTable.GetString2(182240), ",", Microsoft.VisualBasic.CompareMethod.Text)
                    ext = Mid(StringTable.GetString2(182240), prefisso + 1, 3)
                    wFilespec = AppState.ClientCode & AppState.ClientRegion & DirAzienda & DirAnno & StringTable.GetString2(313910) & ext
                    If Dir(wFilespec) <> "" Then Kill(wFilespec)
                End If

                ' A ".PWD" sibling folder keeps its own copy of the year file. That copy is
                ' removed on every pass before the folder itself is tried.
                sSaveDir = AppState.ClientCode & AppState.ClientRegion & DirAzienda & ".PWD"
                If Dir(sSaveDir, vbDirectory) <> "" Then
                    wFilespec = sSaveDir & StringTable.GetString2(313896) & DirAnno & StringTable.GetString2(313902)
                    If Dir(wFilespec) <> "" Then Kill(wFilespec)
                    ' RmDir only succeeds on an empty folder. Otherwise the error is ignored and
                    ' the loop continues.
                    On Error Resume Next
                    RmDir(sSaveDir)
                    On Error GoTo ERR_lDeleteAziende
                End If

                ' Called once per year in the range, after that year's single files are gone.
                Call DatabaseMaintenance.DeleteProjectFolders(DirAzienda, DirAnno, True)

            Next J
        Else
            ' Full mode removes the folder tree, a second tree whose name joins LicenseOwner, "20"
            ' and the folder code, and the data held by ReceiptSubmitter.
            Call DatabaseMaintenance.DeleteDirectoryTree(AppState.ClientCode & AppState.ClientRegion & DirAzienda)
            Call DatabaseMaintenance.DeleteDirectoryTree(AppState.ClientCode & AppState.ClientRegion & AppState.LicenseOwner & "20" & DirAzienda)
            Call ReceiptSubmitter.DeleteSavedData()
        End If

        ' Runs in both modes. In year modes the whole folder goes only if the control file is no
        ' longer there. In full mode both tree deletions run a second time.
        wFileControllo = AppState.ClientCode & AppState.ClientRegion & DirAzienda & StringTable.GetString2(313946)
        If Dir(wFileControllo) = "" Or OptCancelloTutto.Checked Then
            Call DatabaseMaintenance.DeleteDirectoryTree(AppState.ClientCode & AppState.ClientRegion & DirAzienda)
            Call DatabaseMaintenance.DeleteDirectoryTree(AppState.ClientCode & AppState.ClientRegion & AppState.LicenseOwner & "20" & DirAzienda)
        End If

        ' If this file is absent, the folder path without the last character of DirAzienda is
        ' removed. RmDir raises an error on a non-empty folder, and the handler then returns that
        ' error number, so the form stays open.
        wFilespec = Trim(AppState.ClientCode & AppState.ClientRegion & DirAzienda & StringTable.GetString2(172906))
        If Dir(wFilespec) = "" Then
            wFilespec = AppState.ClientCode & AppState.ClientRegion & Mid(DirAzienda, 1, Len(DirAzienda) - 1)
            If Dir(wFilespec, vbDirectory) <> "" Then
                RmDir(wFilespec)
            End If
        End If
        idleCancella_Anno = 0
        MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), vbInformation + vbOKOnly, StringTable.GetString2(1720))
        Exit Function

ERR_lDeleteAziende:
        ' wFilespec in these messages is the last path built before the error, which shows where
        ' it happened.
        If Err.Number = 13 Or Err.Number = 73 Then
            MsgBoxOverrides.MsgBox("Carattere non ammesso nella Selezione dell'Anno    " & Err.Description & Chr(13) & "Errore Riscontrato ---> ERR# " & Str(Err.Number) & StringTable.GetString2(480) & wFilespec, vbOKOnly, "LDeleteAziende")
            Resume Next
        End If
        idleCancella_Anno = Err.Number
        MsgBoxOverrides.MsgBox(Err.Description & Chr(13) & "Errore Riscontrato ---> ERR# " & Str(Err.Number) & StringTable.GetString2(480) & wFilespec, vbCritical + vbOKOnly, "LDeleteAziende")
        Exit Function

    End Function

    ''' <summary>
    ''' Fills the grid in five steps: collect sub-folder names, keep those holding the data file for
    ''' the chosen year prefix, sort them, read status flags in single-year mode, then lay the names
    ''' out 13 per column.
    ''' </summary>
    Private Sub popolaGriglia()
        Dim Y, X, T, W As Integer
        Dim WSelect As String
        Dim Appo As String
        Dim I As Integer
        Dim K As Short
        Dim TrovatoDir As String
        Dim w_Trovato As Boolean
        Dim aAnni(1000, 1) As Object
        Dim iFiles() As Object

        ReDim iFiles(1000)
        Dim aDirs(1000) As String

        ' The form is disabled and the grid hidden during the scan. The early exit for "no match"
        ' re-enables both before returning.
        Me.Enabled = False
        FlexGrid.Visible = False
        FlexGrid.Clear()

        TrovatoDir = Dir(AppState.ClientCode & AppState.ClientRegion & StringTable.GetString2(314112), FileAttribute.Directory)

        I = 0
        Do While TrovatoDir <> ""
            If TrovatoDir <> "," And TrovatoDir <> StringTable.GetString2(226704) Then
                If (GetAttr(AppState.ClientCode & AppState.ClientRegion & TrovatoDir) And FileAttribute.Directory) = FileAttribute.Directory Then
                    w_Trovato = True
                    If Len(TrovatoDir) > 12 Then w_Trovato = False
                    If w_Trovato = True Then
                        I += 1
                        aDirs(I) = TrovatoDir
                    End If
                End If
            End If
            TrovatoDir = Dir()
        Loop
        ' Y and T start at 1 to match the 1-based arrays. T always points at the next free slot in
        ' iFiles.
        Y = 1
        T = 1

        ' WSelect is "20" in every mode except single-year, where it is the two digits of the
        ' year, e.g. "2022" gives "22".
        WSelect = "20"

        If OptCancellaFinoAl.Checked Then
            WSelect = "20"
        End If
        If OptOnlyONE.Checked Then
            WSelect = Mid(txtAnnoSelezione.Text, 3, 2)
        End If

        Do
            If Dir(AppState.ClientCode & AppState.ClientRegion & Trim(aDirs(Y)) & "." & AppState.ReportSourceText & WSelect & StringTable.GetString2(90252)) <> "" Then
                iFiles(T) = aDirs(Y)
                T += 1
            End If
            Y += 1
            If Y > I Then Exit Do
        Loop

        '*********************
        T -= 1
        ' Only single-year mode reports no match. Other modes fall through and leave the cleared
        ' grid empty.
        If T = 0 And OptOnlyONE.Checked Then
            FlexGrid.Visible = True
            Me.Enabled = True
            MsgBoxOverrides.MsgBox("Non Trovato Azienda con   Base Dati =  " & txtAnnoSelezione.Text & StringTable.GetString2(314212), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If


        ' The sort is given bounds 0 and T. Index 0 of iFiles is never filled by the scan.
        Call ExportTasks.QuickSortRows(iFiles, 0, T)

        If T > 0 Then
            For I = 1 To T
                aAnni(I, 0) = iFiles(I)

                ' For each folder this opens the year file, reads two fields of record 1 and
                ' stores a flag. One table value is used when the first field differs from entry
                ' 480, another when only the second differs, and entry 480 otherwise.
                If OptOnlyONE.Checked Then
                    Appo = AppState.ClientCode & AppState.ClientRegion & Trim(iFiles(I)) & "." & AppState.ReportBodyText & WSelect & StringTable.GetString2(90252)
                    K = BatchRunner.TryOpenUniqueFile(Appo, "", StringTable.GetString2(396))
                    If K = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + Appo, vbOKOnly, "")

                    sx_Go(1)
                    Dim w_descrizione As String = sx_GetString(StringTable.GetString2(265202))
                    Dim w_codice_errore As String = sx_GetString(StringTable.GetString2(265218))
                    sx_Close()
                    aAnni(I, 1) = StringTable.GetString2(480)
                    If w_descrizione <> StringTable.GetString2(480) Then
                        aAnni(I, 1) = StringTable.GetString2(314376)
                    Else
                        If (w_codice_errore <> StringTable.GetString2(480)) Then
                            aAnni(I, 1) = StringTable.GetString2(450)
                        End If
                    End If
                End If
            Next I

            '*****************************
            '   Carico Griglia con Anni da Cancellare
            '*****************************

            Dim Nr As Object
            Dim Nc, Nq As Object
            Dim wMese As String
            Dim iMese As Object

            ' Layout: 13 rows and Nq + 1 columns, filled column by column. For example T = 30
            ' gives Nc = 2 and Nq = 3, so four columns are filled with 13 + 13 + 4 names.
            Nc = Int(T / 12)
            If T / 13 <> 0 Then Nq = Nc + 1
            FlexGrid.RowCount = 13
            FlexGrid.Cols = Nq + 1

            Nr = 1
            For X = 0 To Nq
                FlexGrid.ColAlignment(X) = DataGridViewContentAlignment.MiddleLeft
                FlexGrid.ColWidth(X) = 120
                For W = 0 To 12
                    If Nr <= T Then
                        wMese = Trim(aAnni(Nr, 0))
                        iMese = Len(wMese)


                        If wMese <> "" Then
                            If Len(wMese) > 12 Then
                                MsgBoxOverrides.MsgBox("Anno dErrato  ---> " & wMese, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Else
                                iMese = Len(wMese) - 4
                                ' The cell holds the name without its last four characters, padded
                                ' to 11 and upper-cased, then the first character of the flag. For
                                ' example "ABC12345.XYZ" gives "ABC12345" plus three spaces plus
                                ' the flag. The leading eight characters are what the selection
                                ' handlers copy.
                                FlexGrid.TextMatrix(W, X) = UCase(Mid(wMese, 1, iMese) & Space(11 - (iMese))) & Mid(aAnni(Nr, 1), 1, 1)
                                If aAnni(Nr, 1) = StringTable.GetString2(314376) Then
                                    ' The grid indexer takes (column, row), the reverse of
                                    ' TextMatrix(row, column). Names flagged with table entry
                                    ' 314376 get a pink background.
                                    FlexGrid(X, W).Style.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(243, 200, 200))
                                End If
                            End If
                            Nr += 1
                        End If
                    End If
                Next W
            Next X
        End If


        FlexGrid.Visible = True
        ' Selecting the top-left cell raises SelectionChanged, and popolaAzienda is also called
        ' directly to load that entry.
        If (T > 0) Then
            FlexGrid.CurrentCell = FlexGrid(0, 0)
            Call popolaAzienda()
        End If

        Me.Enabled = True

    End Sub

    Private Sub OptCancellaFinoAl_CheckedChanged(sender As Object, e As EventArgs) Handles OptCancellaFinoAl.CheckedChanged
        ' Only the button that became checked triggers a refill, so one switch does not refill
        ' twice. The Visible test skips events raised while the form is being built.
        If sender.Checked And Me.Visible Then popolaGriglia()
    End Sub

    Private Sub OptCancelloTutto_CheckedChanged(sender As Object, e As EventArgs) Handles OptCancelloTutto.CheckedChanged
        If sender.Checked And Me.Visible Then popolaGriglia()
    End Sub

    Private Sub OptOnlyONE_CheckedChanged(sender As Object, e As EventArgs) Handles OptOnlyONE.CheckedChanged
        If sender.Checked And Me.Visible Then popolaGriglia()
    End Sub

    Private Sub txtAnnoFinoAl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAnnoFinoAl.Validating
        If Me.Visible Then

            Dim stat As Boolean = e.Cancel
            ' Normalizes the entry to four digits before refilling: "23" becomes "0023" and
            ' non-numeric text becomes "0000".
            txtAnnoFinoAl.Text = Val(txtAnnoFinoAl.Text).ToString("0000")
            popolaGriglia()
            ' e.Cancel is captured before the refill and put back after, so refreshing the grid
            ' never changes whether focus may leave the box.
            e.Cancel = stat
        End If
    End Sub

    Private Sub txtAnnoSelezione_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAnnoSelezione.Validating
        If Me.Visible Then
            Dim stat As Boolean = e.Cancel
            txtAnnoSelezione.Text = Val(txtAnnoSelezione.Text).ToString("0000")
            popolaGriglia()
            e.Cancel = stat
        End If
    End Sub

    Private Sub FlexGrid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FlexGrid.KeyPress
        ' Enter does the same as a click: it takes the first eight characters of the current cell
        ' as the folder code.
        If e.KeyChar = Chr(13) Then If FlexGrid.CurrentCell IsNot Nothing Then lblAzienda.Text = Trim(Mid(FlexGrid.TextMatrix(FlexGrid.CurrentCell.RowIndex, FlexGrid.CurrentCell.ColumnIndex), 1, 8))
    End Sub

    ''' <summary>
    ''' Blank cells are ignored, so clicking an empty cell keeps the previous choice.
    ''' </summary>
    Private Sub FlexGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexGrid.CellClick
        Dim w_Sel As String
        w_Sel = Me.FlexGrid.TextMatrix(e.RowIndex, e.ColumnIndex)
        If Trim(w_Sel) <> "" Then
            lblAzienda.Text = Trim(Mid(w_Sel, 1, 8))
        End If
    End Sub

    ''' <summary>
    ''' Loads details for the selected cell. It exits without changes when no cell is selected, when
    ''' the cell is blank, or when the current-year data file is missing, so lblAzienda is only
    ''' updated at the end of a full run.
    ''' </summary>
    Private Sub popolaAzienda()
        Dim wTipoStampa As String
        Dim K As Integer
        Dim wAzienda As Object
        If (FlexGrid.CurrentCell Is Nothing) OrElse FlexGrid.CurrentCell.RowIndex < 0 Then
            Exit Sub
        End If

        Dim AppoAzienda As String = FlexGrid.TextMatrix(FlexGrid.CurrentCell.RowIndex, FlexGrid.CurrentCell.ColumnIndex)
        If Trim(AppoAzienda) = "" Then Exit Sub
        Dim w_Len As Integer = Len(AppoAzienda)
        ' Drops the trailing flag character that popolaGriglia appended to the cell.
        AppoAzienda = Mid(AppoAzienda, 1, w_Len - 1)
        ' The year used here is characters 9 and 10 of AppState.CurrentDateTimeText, not the year
        ' typed in the form.
        Dim tAnno As String = Mid(AppState.CurrentDateTimeText, 9, 2)
        Dim RemoteFilename As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppoAzienda) & StringTable.GetString2(313882) & AppState.ReportSourceText & tAnno & StringTable.GetString2(90252)
        Dim RemoteFilename_Errore As String = AppState.ClientCode & AppState.ClientRegion & Trim(AppoAzienda) & StringTable.GetString2(313882) & AppState.ReportBodyText & tAnno & StringTable.GetString2(90252)

        If System.IO.File.Exists(RemoteFilename) Then
            K = BatchRunner.TryOpenUniqueFile(RemoteFilename, "", StringTable.GetString2(396))
            If K = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & RemoteFilename, vbExclamation, StringTable.GetString2(314510))
            End If
        Else
            Exit Sub
        End If


        Dim wTipoAzienda As Object = sx_GetString(StringTable.GetString2(79034))
        Dim w_RagioneSociale As String = sx_GetString(StringTable.GetString2(79042))
        Dim wLenRagSociale As String = sx_GetString(StringTable.GetString2(79050)).Trim
        Dim wCCNL As String = sx_GetString(StringTable.GetString2(104080))
        Dim w_Provincia As String = sx_GetString(StringTable.GetString2(104088))
        Dim wTabellaCCNL As Object = sx_GetString(StringTable.GetString2(314540))
        Dim wTipoUnita As String = sx_GetString(StringTable.GetString2(251538))
        Dim wArticoli As String = sx_GetString(StringTable.GetString2(314550))
        Dim wrifEsterno As String = sx_GetString(StringTable.GetString2(314560))
        Dim wGruppoAzienda As String = sx_GetString(StringTable.GetString2(314570))
        Dim wNumeroFiles As Object
        Dim wNumRecip As Object
        wNumeroFiles = sx_GetDouble(StringTable.GetString2(134990))
        wNumRecip = sx_GetString(StringTable.GetString2(251364))
        ' Val turns a blank or non-numeric field into 0 for AppState.CacheMinutes.
        AppState.CacheMinutes = Val(wNumRecip)

        sx_Go(2)
        wTipoStampa = sx_GetString(StringTable.GetString2(308544))
        sx_Close()

        Dim wAnnoSuccessivo_String As String
        wAnnoSuccessivo_String = AppState.ClientCode & AppState.ClientRegion & Trim(AppoAzienda) & StringTable.GetString2(313882) & AppState.ButtonBrowseText & tAnno & StringTable.GetString2(90252)

        ' The third file is opened only if it exists. The record is then moved to the bottom and
        ' its field is read.
        If Dir(wAnnoSuccessivo_String) <> "" Then
            K = sx_Use(wAnnoSuccessivo_String, StringTable.GetString2(314580), 0, 3)
            If K = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & wAnnoSuccessivo_String, vbOKOnly, "")
            End If
        End If

        sx_GoBottom()
        wAzienda = sx_GetString(StringTable.GetString2(135010))
        sx_Close()

        If Dir(RemoteFilename_Errore) <> "" Then
            K = sx_Use(RemoteFilename_Errore, StringTable.GetString2(314590), 0, 3)
            If K = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & RemoteFilename_Errore, vbExclamation, StringTable.GetString2(314510))
            End If
        End If

        sx_Go(1)

        Dim w_DatiAzienda As String = sx_GetString(StringTable.GetString2(265202))
        Dim w_Codfisc As Object = sx_GetString(StringTable.GetString2(265218))
        Dim w_Partital As String = sx_GetString(StringTable.GetString2(314600))
        Dim w_IndirDest As String = sx_GetString(StringTable.GetString2(314616))

        ' All files opened during the lookup are released before the label is set.
        sx_CloseAll()

        lblAzienda.Text = Trim(Mid(FlexGrid.TextMatrix(FlexGrid.CurrentCell.RowIndex, FlexGrid.CurrentCell.ColumnIndex), 1, 8))
    End Sub

    ''' <summary>
    ''' Fires on every change of current cell, including arrow-key moves and the selection set by
    ''' popolaGriglia, so lblAzienda follows the highlighted cell.
    ''' </summary>
    Private Sub FlexGrid_SelectionChanged(sender As Object, e As EventArgs) Handles FlexGrid.SelectionChanged
        popolaAzienda()
    End Sub
End Class
End Namespace
