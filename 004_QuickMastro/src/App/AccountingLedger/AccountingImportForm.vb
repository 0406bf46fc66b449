' Lists the current client's historical ledgers that qualify for import in a grid, and keeps a
' billing checkbox in step with its four sub-options. The constructor sets up both grids.
' PopulateFileGrid gathers the client's ledger subfolders and probes each one's source work file
' for the current two-digit period, then the previous one, then the next one. It filters the
' matches by the cause code in the matching body file and lays them out thirteen per column.
' _exportStep is 0 while the grid is rebuilt and 1 once it is filled.
Imports UC_FLEXGRID.UC_DataGridView
Imports System.IO
Imports System.Runtime.InteropServices
Imports SessionState.AppState
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports AmountTools
Imports Reports.Export
Imports Activation


Namespace App.AccountingLedger
Partial Friend Class AccountingImportForm
    Inherits System.Windows.Forms.Form


#Region "VariabiliGlobali"

    Public WithEvents Label17 As System.Windows.Forms.Label

#End Region


    ''' <summary>
    ''' Both grids get the same font, fixed header and row heights, programmatic editing and no
    ''' auto-sizing. FlexGrid starts with 30 non-read-only columns for the ledger list, while
    ''' flexSelezioni is a single read-only column.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        With FlexGrid
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = 7
            .DefaultCellStyle.Font = New Font(Font80, 16, FontStyle.Bold)
            .DefaultCellStyle.ForeColor = Color.Black
            .FixedRows = 0
            .Font = New Font(Font80, 16, FontStyle.Bold)

            .Cols = 30
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Sort mode is set after Cols, so it reaches only the columns that exist now; columns
            ' that PopulateFileGrid adds later are not changed here.
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        With flexSelezioni
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = 7
            .DefaultCellStyle.Font = New Font(Font80, 16, FontStyle.Bold)
            .DefaultCellStyle.ForeColor = Color.Black
            .FixedRows = 0
            .Font = New Font(Font80, 16, FontStyle.Bold)

            .Cols = 1
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = True
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 36
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For i As Integer = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    Private Sub PopulateFileGrid()
        Dim stringa, sDir1, sDir2, Crossmicro As String
        Dim sDir3, sDir4 As String
        Dim AppoggioFlex(1000, 1) As String
        Dim k As Integer
        Dim PuntatoreFl As Integer
        Dim ElencoNomiAz(1000) As String
        Dim oggi As String
        Dim Valore As String
        Dim ContatoreRegistri, IndiceStr As Integer
        Dim DirWork As String
        Dim TrovataKey As Short
        Dim DataFine As String
        Dim DataDichiarazione As String
        Dim DataRegistro As String
        Dim Causale As String
        Dim ColonnaRichiesta, Righe, IncolonnaFlex, IncolonnaFlexi As Integer
        Dim DirTrovata As Boolean

        Dim AppoggioNomi(1000) As String
        Dim MaxColonne As Integer
        Dim ProssimaColonna As Integer
        Dim ValoreCalcolato As Integer

        ' _exportStep stays 0 until the grid has been completely refilled at the end of this
        ' method.
        _exportStep = 0
        ' Mid with start 7 and length 4 takes four characters of the current date text as the year
        ' shown in the frame title.
        FrameRegistri.Text = "Registro Storico " & Mid(CurrentDateTimeText, 7, 4)
        FlexGrid.Clear()
        FlexGrid.Col = 0
        'CARICO I REGISTRI STORICI
        stringa = ClientCode & ClientRegion & "\"
        ' Dir keeps one shared enumeration state, so the whole folder listing is collected before
        ' the loop below starts new Dir calls on file paths. Dir with the Directory attribute also
        ' returns plain files, which the Directory.Exists test removes.
        DirWork = Dir(stringa, FileAttribute.Directory)
        ContatoreRegistri = 0
        Do While DirWork <> ""
            If DirWork <> "." And DirWork <> ".." Then
                If (System.IO.Directory.Exists(ClientCode & ClientRegion & DirWork)) Then
                    DirTrovata = True
                    ' Folder names longer than 12 characters are skipped, the same limit that is
                    ' checked again when the grid is filled.
                    If DirWork.Length > 12 Then
                        DirTrovata = False
                    End If
                    If DirTrovata Then
                        ContatoreRegistri = ContatoreRegistri + 1
                        ' Names are stored from index 1, so ContatoreRegistri is both the count
                        ' and the last used index.
                        ElencoNomiAz(ContatoreRegistri) = DirWork
                        ' A trailing R1 is removed because R1 and the file suffixes are appended
                        ' again below; for example, a folder ALFAR1 is stored as ALFA.
                        If DirWork.EndsWith("R1") Then
                            ElencoNomiAz(ContatoreRegistri) = DirWork.Substring(0, DirWork.Length - 2)
                        End If
                    End If
                End If
            End If
            DirWork = Dir()
        Loop
        ProssimaColonna = 1
        IndiceStr = 1
        DataDichiarazione = CurrentDateTimeText
        ' With the exit test at the bottom, the body runs at least once, even when no folder was
        ' found.
        Do
            ' Valore is the two characters at position 9 of the current date text. The candidate
            ' path is folder, R1, ReportSourceText, Valore and .wrk.
            Valore = Mid(CurrentDateTimeText, 9, 2)
            sDir1 = ClientCode & ClientRegion & Trim(ElencoNomiAz(ProssimaColonna)) & "R1" & ReportSourceText & Valore & ".wrk"
            Dim a1 As Integer

            ValoreCalcolato = 0
            If Dir(sDir1, FileAttribute.Normal) <> "" Then
                ' A result of 0 means the file could not be opened. The path is shown, all tables
                ' are closed and End stops the process.
                a1 = sx_Use(sDir1, "", False, 3)
                If a1 = 0 Then
                    MsgBox("Impossibile aprire il file " & sDir1, vbExclamation, "")
                    Call sx_CloseAll()
                    Call AppHelpers.ExitApplication(False, "")
                    End
                End If
                ' Only record 1 is read: field 3 is taken as the end date and field 7 as the
                ' ledger date.
                sx_Go(1)
                DataFine = sx_GetString(3).Trim
                DataRegistro = sx_GetString(7).Trim
                Causale = sx_GetString(1).Trim
                sx_Close()
                ' The current period is accepted when the end date is a valid date and its
                ' characters 7 to 10 equal those of CurrencyCode.
                If IsDate(DataFine) And Mid(DataFine, 7, 4) = Mid(CurrencyCode, 7, 4) Then
                    ValoreCalcolato = 1
                End If
            End If
            If ValoreCalcolato = 0 Then
                ' If the current period fails, the previous one is tried. For Valore 08, Val gives
                ' 8, minus 1 gives 7, and the 00 format restores 07.
                Valore = (Val(Mid(CurrentDateTimeText, 9, 2)) - 1).ToString("00")
                sDir1 = ClientCode & ClientRegion & Trim(ElencoNomiAz(ProssimaColonna)) & "R1" & ReportSourceText & Valore & ".wrk"
                If File.Exists(sDir1) Then
                    a1 = BatchRunner.TryOpenUniqueFile(sDir1, "", "I")
                    If a1 = 0 Then
                        MsgBox("Impossibile aprire il file " & sDir1, vbExclamation, "")
                        Call sx_CloseAll()
                        Call AppHelpers.ExitApplication(False, "")
                        End
                    End If
                    If a1 <> 0 Then
                        sx_Go(1)
                        DataFine = sx_GetString(3).Trim
                        DataRegistro = sx_GetString(7).Trim
                        sx_Close()
                        If IsDate(DataFine) And Mid(DataFine, 7, 4) = Mid(CurrencyCode, 7, 4) Then
                            ValoreCalcolato = 1
                        End If
                    End If
                End If
            End If
            If ValoreCalcolato = 0 Then
                ' As a last try the next period is used, so 08 becomes 09.
                Valore = (Val(Mid(CurrentDateTimeText, 9, 2)) + 1).ToString("00")
                sDir1 = ClientCode & ClientRegion & Trim(ElencoNomiAz(ProssimaColonna)) & "R1" & ReportSourceText & Valore & ".wrk"
                If File.Exists(sDir1) Then
                    a1 = BatchRunner.TryOpenUniqueFile(sDir1, "", "I")
                    If a1 <> 0 Then
                        sx_Go(1)
                        DataFine = sx_GetString(3).Trim
                        DataRegistro = sx_GetString(7).Trim
                        sx_Close()
                        ' With UnitOfMeasure SUC, both dates must be valid, DataDichiarazione must
                        ' pass IsValidCode, and characters 9 and 10 of the end date must equal the
                        ' new Valore. Otherwise any file that opens is accepted without a year
                        ' check.
                        If UnitOfMeasure = "SUC" And IsDate(DataFine) And IsDate(DataRegistro) Then
                            If IsDate(DataFine) And AppHelpers.IsValidCode(DataDichiarazione) Then
                                If Val(Mid(DataFine, 9, 2)) = Val(Valore) Then
                                    ValoreCalcolato = 1
                                End If
                            End If
                        Else
                            ValoreCalcolato = 1
                        End If
                    End If
                End If
            End If
            ' A period that passed the date checks is kept only if its body file exists. Field 5
            ' of that file's record 1 is read as a cause code.
            If ValoreCalcolato = 1 Then
                sDir1 = ClientCode & ClientRegion & Trim(ElencoNomiAz(ProssimaColonna)) & "R1" & ReportBodyText & Valore & ".wrk"
                If File.Exists(sDir1) Then
                    a1 = BatchRunner.TryOpenUniqueFile(sDir1, "", "I")
                    If a1 = 0 Then
                        MsgBox("Impossibile aprire il file " & sDir1, vbExclamation, "")
                        Call sx_CloseAll()
                        Call AppHelpers.ExitApplication(False, "")
                    End If
                    sx_Go(1)
                    Causale = sx_GetString(5).Trim
                    sx_Close()

                    If LicenseChecks.mod_gestione_calendario = "Invertito" Then
                        If Not Causale = "I" Then
                            ValoreCalcolato = 0
                        End If
                    Else
                        If Causale = "I" Then
                            ValoreCalcolato = 0
                        End If
                    End If
                Else
                    ValoreCalcolato = 0
                End If
            End If
            If ValoreCalcolato = 1 Then
                ' The destination company typed in txtAziendaDestina is left out. Each survivor is
                ' stored as name, dot, period (for example ALFA.07), from index 1.
                If Trim(ElencoNomiAz(ProssimaColonna)) <> Trim(txtAziendaDestina.Text) Then
                    AppoggioNomi(IndiceStr) = ElencoNomiAz(ProssimaColonna) & "." & Valore
                    IndiceStr = IndiceStr + 1
                End If
            End If
            ProssimaColonna = ProssimaColonna + 1
            If ProssimaColonna > ContatoreRegistri Then Exit Do
        Loop
        Valore = Mid(CurrentDateTimeText, 9, 2)
        ' IndiceStr points one past the last stored entry, so this is the number of accepted
        ' ledgers.
        ContatoreRegistri = IndiceStr - 1
        If ContatoreRegistri = 0 Then
            ' The message does not stop the method; with zero entries the layout below places
            ' nothing.
            MsgBox("Impossibile Proseguire sull`azienda " & UCase(ClientCode) _
                      & " Non Esistono più registri storici", vbExclamation, Titolo)
        End If
        ExportTasks.QuickSortRows(AppoggioNomi, 0, ContatoreRegistri)
        For PuntatoreFl = 1 To ContatoreRegistri
            AppoggioNomi(PuntatoreFl) = Trim(AppoggioNomi(PuntatoreFl))
            ' Each entry is split back into its two-digit period and its base name, which is
            ' everything except the last three characters (the dot and the period).
            Valore = Microsoft.VisualBasic.Right(AppoggioNomi(PuntatoreFl), 2)
            AppoggioFlex(PuntatoreFl, 0) = AppoggioNomi(PuntatoreFl)
            k = Len(AppoggioNomi(PuntatoreFl))
            Crossmicro = Mid(AppoggioNomi(PuntatoreFl), 1, k - 3)
            sDir2 = ClientCode & ClientRegion & Crossmicro & "R1" & ReportBodyText & Valore & ".wrk"
            If File.Exists(sDir2) Then
                TrovataKey = BatchRunner.TryOpenUniqueFile(sDir2, "", "I")
                If TrovataKey = 0 Then
                    MsgBox("Impossibile aprire il file " & sDir2, vbInformation, Titolo)
                Else
                    sx_Go(1)
                    sDir3 = sx_GetString(indirizzoFile1)
                    sDir4 = sx_GetString(peperoncino)
                End If
                sx_Close()
            End If
            ' Every entry gets the flag V, and the first character of the flag becomes part of the
            ' cell text.
            AppoggioFlex(PuntatoreFl, 1) = "V"
        Next
        IncolonnaFlex = 1
        MaxColonne = 0
        ' Worked example for 30 entries: Int(30/12) is 2, 30/13 is not zero so MaxColonne is 3,
        ' and the grid gets 4 columns. Entries then fill 13, 13 and 4 cells, leaving the last
        ' column empty. With 0 entries, MaxColonne stays 0 and one empty column remains.
        Righe = Int(ContatoreRegistri / 12)
        If (ContatoreRegistri / 13) <> 0 Then
            MaxColonne = Righe + 1
        End If
        ' There are 13 rows per column. Entries fill column 0 from top to bottom, then column 1,
        ' and so on.
        FlexGrid.RowCount = 13
        FlexGrid.Cols = MaxColonne + 1
        IncolonnaFlex = 1
        For ColonnaRichiesta = 0 To MaxColonne
            FlexGrid.ColAlignment(ColonnaRichiesta) = DataGridViewContentAlignment.MiddleLeft
            FlexGrid.ColWidth(ColonnaRichiesta) = 160
            For IncolonnaFlexi = 0 To 12
                If Not (IncolonnaFlex > ContatoreRegistri) Then
                    oggi = Trim(AppoggioFlex(IncolonnaFlex, 0))
                    k = Len(oggi)
                    Valore = Microsoft.VisualBasic.Right(oggi, 2)
                    ' Appending three spaces keeps the text long enough for Mid. The result is the
                    ' name without its .NN suffix.
                    oggi = Mid(oggi & Space(3), 1, k - 3)
                    If oggi <> "" Then
                        If Len(oggi) > 12 Then
                            MsgBox("Nome File di Lavoro troppo lungo!!!" & vbCrLf & oggi, vbExclamation, Titolo)
                            Call AppHelpers.ExitApplication(False, "")
                        Else
                            ' The cell shows the name minus its last four characters, padded to
                            ' 11, then the flag, V and the period. For example, ALFA2024 gives k 4
                            ' and ALFA, seven spaces, VV07.
                            k = Len(oggi) - 4
                            ' se trovata la ditta carica nella flex 
                            FlexGrid.TextMatrix(IncolonnaFlexi, ColonnaRichiesta) = UCase(Mid(oggi, 1, k) & Space(11 - k)) & Mid(AppoggioFlex(IncolonnaFlex, 1), 1, 1) & "V" & Valore
                            If AppoggioFlex(IncolonnaFlex, 1) = "R" Then
                                ' An entry flagged R gets a light red background.
                                FlexGrid.CellBack(IncolonnaFlexi, ColonnaRichiesta, IncolonnaFlexi, ColonnaRichiesta) = System.Drawing.ColorTranslator.FromOle(RGB(243, 200, 200))
                            End If
                        End If
                        ' The source index advances only after a non-empty name has been placed,
                        ' so blank entries leave no gap in the grid.
                        IncolonnaFlex = IncolonnaFlex + 1
                    End If
                End If
            Next
        Next
        ' Setting _exportStep to 1 marks the grid as filled, and the current cell returns to the
        ' top-left.
        _exportStep = 1
        FlexGrid.Row = 0
        FlexGrid.Col = 0

        lblDisco.Text = "Disco di Lavoro " & UCase(ClientCode)
    End Sub
    ''' <summary>
    ''' Checking the billing box enables its frame and checks the four CheckFtVen boxes, indexes 0
    ''' to 3. Unchecking it clears those boxes.
    ''' </summary>
    Private Sub OnFatturazioneCheckedChanged(sender As Object, e As EventArgs) Handles chkFatturazione.CheckStateChanged
        Dim cont As Integer
        If chkFatturazione.CheckState = CheckState.Checked Then
            frameFatturaz.Enabled = True
            For cont = 0 To 3
                CheckFtVen(cont).CheckState = CheckState.Checked
            Next
        Else
            ' The boxes are unchecked while the frame is still enabled, and the frame is disabled
            ' only afterwards.
            For cont = 0 To 3
                CheckFtVen(cont).CheckState = CheckState.Unchecked
            Next
            frameFatturaz.Enabled = False
        End If
    End Sub
End Class
End Namespace
