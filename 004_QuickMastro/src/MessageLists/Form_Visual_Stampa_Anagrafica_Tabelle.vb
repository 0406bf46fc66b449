' Collects diagnostic rows in the grid FlexGrid from a series of maintenance passes over Apollo
' tables, then lets the user print them, export them to XLS, or turn client-code rows into a
' customer group. LoadAndShowData drives the sequence: archive, an optional balance rebuild,
' import, validation, normalisation, two-way table sync and a numbering-gap scan. Then, if the
' grid has rows, it puts a header row on top and shows the form modally. Each pass opens its
' tables through BatchRunner and closes them at the end. The current Apollo work area is shared
' state, so code calls sx_Select again before each read or write on a given table. _resultCode
' tells the caller how the dialog ended.
Imports Apollo
Imports Data
Imports AmountTools
Imports ControlTheming
Imports ClinicLedger
Imports CsvSupport
Imports Formatting
Imports Ledger.Batch
Imports Connections
Imports DataTransfer
Imports SessionState
Imports RecordMaintenance
Imports ApolloFormatting
Imports QuickMastro

Namespace MessageLists
Partial Friend Class Form_Visual_Stampa_Anagrafica_Tabelle
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read only in the Shown handler: True positions the form with the AppState item size and
    ''' count and paints it in the header colour; False lets PositionForm place it with its own
    ''' defaults.
    ''' </summary>
    Public _useCenteredLayout As Boolean = False
    ''' <summary>
    ''' -1 means no outcome yet. Proceed sets 0 and Cancel sets 27. FormClosing turns a remaining -1
    ''' into 27, so after the form closes a caller only sees 0 or 27.
    ''' </summary>
    Public _resultCode As Integer = -1
    Private CodiceGruppo As String
    ''' <summary>
    ''' Its only value is passed as the field-type argument of every sx_Replace call in this form.
    ''' </summary>
    Private Enum enuDataType
        _CHR = 1024
    End Enum
    ''' <summary>
    ''' After the designer setup, the grid is configured as a two-column list with full-row
    ''' selection and wrapped black-on-white text, and column 0 is set 8000 wide. ReadOnly is False,
    ''' but FlexGrid_BeforeEdit cancels every edit except in column 0 while the group button is
    ''' visible.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        With FlexGrid
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .[ReadOnly] = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black 'a nero
            .DefaultCellStyle.BackColor = Color.White 'a bianco

            .IsNewTable = False
            .FixedCols = 0
            .FixedRows = 0
            .Cols = 2
            .SetGridStyle = 1
            .ClearMergeCells(-1)
            .ColWidth(0) = 8000
        End With

    End Sub

    ''' <summary>
    ''' Builds a key from the current date and time and makes it unique in the temporary archive. It
    ''' then appends one record for each qualifying "TES" row of the grid, closes every table, hides
    ''' its own button and reports how many records it wrote.
    ''' </summary>
    Private Sub cmdCreaGruppoClienti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreaGruppoClienti.Click

        ' CStr(Today) is cut by position, assuming dd/mm/yyyy text: characters 7-10, 4-5 and 1-2
        ' give yyyy/mm/dd, which is 10 characters, and then 5 spaces pad it to 15.
        CodiceGruppo = Mid(Mid(CStr(Today), 7, 4) & "/" & Mid(CStr(Today), 4, 2) & "/" & Mid(CStr(Today), 1, 2) & Space(15), 1, 15)

        Dim NumReg As Short
        Dim i As Integer
        Dim UNAAAAMMGGHHMMSS As String
        Dim CodiceCliente As String
        Dim NonNumerico As Integer
        Dim objMyClassVB_6 As New DateFormatter

        'Apertura archivio temporaneo
        BatchRunner.RunSecondaryIndexedBatch("", True)

        ' A nonzero sx_Seek result means the key already exists. The loop then retries with one
        ' suffix character from "A" (65) to "z" (122), 58 candidates including the punctuation
        ' between "Z" and "a". If every candidate exists, the key keeps the last suffix tried.
        UNAAAAMMGGHHMMSS = "DBCat/" & objMyClassVB_6.Format(Today, "yyyymmdd") & "/" & objMyClassVB_6.Format(TimeOfDay, "hhmmss")
        If ApolloAPI.sx_Seek(UNAAAAMMGGHHMMSS) <> 0 Then
            For i = Asc("A") To Asc("z")
                UNAAAAMMGGHHMMSS = "DBCat/" & objMyClassVB_6.Format(Today, "yyyymmdd") & "/" & objMyClassVB_6.Format(TimeOfDay, "hhmmss") & Chr(i)
                If ApolloAPI.sx_Seek(UNAAAAMMGGHHMMSS) = 0 Then
                    Exit For
                End If
            Next i
        End If

        'Elenco clienti 
        Dim k As Short
        k = 0

        Dim rowCounter As Integer
        Dim CodiceTavola As String
        With FlexGrid

            ' Only rows whose column 0 trims to "TES" are considered. The client code is the first
            ' 7 characters of column 1.
            For rowCounter = 0 To .RowCount - 1
                CodiceTavola = Trim(.TextMatrix(rowCounter, 0))
                If CodiceTavola = "TES" Then
                    CodiceCliente = Trim(Mid(.TextMatrix(rowCounter, 1), 1, 7))
                    ' The code must be non-blank and numerically above 1,000,000. For example
                    ' "1234567" gives Val 1234567 and is appended, while "0012345" gives 12345 and
                    ' is skipped.
                    If CodiceCliente <> "" And Val(CodiceCliente) > 1000000 Then
                        ' The Counter65 area is selected before each append so the blank record
                        ' and both field writes land in that table. k counts only committed
                        ' appends.
                        ApolloAPI.sx_Select(BatchRunner.Counter65)
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(UNAAAAMMGGHHMMSS))
                        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(CodiceCliente))
                        ApolloAPI.sx_Commit()
                        k += 1
                    Else
                        NonNumerico = 1
                    End If
                End If
            Next rowCounter

        End With

        'Chiude archivi
        ApolloAPI.sx_CloseAll()

        ' Hiding the button also stops column-0 editing through FlexGrid_BeforeEdit, and the same
        ' list cannot be turned into a second group.
        cmdCreaGruppoClienti.Visible = False

        If k > 0 Then
            MsgBox("Creato gruppo di clienti contenenti in classe di analisi 1 '" & UNAAAAMMGGHHMMSS & "', comprendente n. " & k, MsgBoxStyle.Information, "")
        Else
            MsgBox("Non creato alcun gruppo clienti", MsgBoxStyle.Information, "")
        End If

    End Sub

    ''' <summary>
    ''' Prints a clone of the grid so the on-screen widths and fonts stay untouched. The clone gets
    ''' 8-point fonts, and its visible columns are scaled proportionally to fill the printable
    ''' width. It then goes to DGVPrinter with A4 portrait paper, narrow margins and a date footer.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click

        Dim UC_CELLS As UC_FLEXGRID.UC_DataGridView
        Dim i As Integer
        Dim theWidth As Integer
        theWidth = 0


        UC_CELLS = New UC_FLEXGRID.UC_DataGridView
        UC_CELLS.Clone(FlexGrid)


        With UC_CELLS
            .AutoSize = False
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, 8) = FontStyle.Regular

        End With
        UC_CELLS.ColumnHeadersDefaultCellStyle.Font = New Font("", 8)
        UC_CELLS.RowHeadersDefaultCellStyle.Font = New Font("", 8)


        ' Holds the original widths for column indexes 0 to 50. Only visible columns add to
        ' theWidth, which is the denominator of the scale factor.
        Dim intColumnWidth() As Integer
        ReDim intColumnWidth(50)

        With UC_CELLS
            For i = 0 To .ColumnCount - 1
                intColumnWidth(i) = .ColWidth(i)
                If Not .ColHidden(i) Then theWidth = theWidth + intColumnWidth(i)
            Next
            .DefaultCellStyle.BackColor = System.Drawing.Color.White
        End With

        ' Printer
        Dim printer As DGVPrinterHelper.DGVPrinter

        printer = New DGVPrinterHelper.DGVPrinter

        printer.SubTitleFont = New Font("", 8)
        printer.TitleFont = New Font("", 8)
        printer.FooterFont = New Font("", 8)
        ' RawKind 9 is A4 in the PaperKind enumeration.
        printer.PrintSettings.DefaultPageSettings.PaperSize.RawKind = 9
        printer.PageSettings.Margins.Left = 5
        printer.PageSettings.Margins.Right = 5
        printer.PageSettings.Margins.Top = 5
        printer.PageSettings.Margins.Bottom = 25
        printer.Title = AppState.PaddedSpacer
        printer.SubTitle = "Anagrafica: " & AppState.ImportNote
        printer.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
        printer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth
        printer.HeaderCellAlignment = StringAlignment.Near
        printer.Footer = "Data stampa: " & Today.ToShortDateString
        printer.FooterSpacing = 15


        printer.PageSettings.Landscape = False
        printer.PageNumbers = True
        printer.PageNumberInHeader = False
        printer.PageNumberAlignment = StringAlignment.Near

        ' Usable width is the page bounds minus both side margins and 50 more units. For example,
        ' 827 - (5 + 5 + 50) = 767. With visible columns totalling 8000, rF ≈ 0.0959, so an
        ' 8000-wide column becomes 767. Any exception here is swallowed, and columns not yet
        ' scaled keep their width.
        Try
            Dim newW As Double = printer.PageSettings.Bounds.Width - (printer.PageSettings.Margins.Right + printer.PageSettings.Margins.Left + 50)

            Dim rF As Double = newW / theWidth

            For x As Integer = 0 To UC_CELLS.ColumnCount - 1
                If Not UC_CELLS.ColHidden(x) Then
                    Dim nW As Integer = CInt(intColumnWidth(x) * rF)
                    UC_CELLS.ColWidth(x) = nW
                End If
            Next
        Catch ex As Exception

        End Try


        printer.PageText = "pag. "


        Dim thePrinter As String

        thePrinter = ""

        ' With no printer name, PrintDataGridView is used, which goes through DGVPrinter's dialog.
        ' A name would send the clone straight to that printer through PrintNoDisplay.
        If thePrinter <> "" Then
            printer.PrinterName = thePrinter
            printer.PageSettings.PrinterSettings.PrinterName = thePrinter
            printer.PrintNoDisplay(UC_CELLS)
        Else
            printer.PrintDataGridView(UC_CELLS)
        End If
        thePrinter = printer.PageSettings.PrinterSettings.PrinterName

        UC_CELLS = Nothing
    End Sub

    ''' <summary>
    ''' Gives the form the main menu's size and puts it at the top-left of the screen.
    ''' </summary>
    Public Sub MatchStartupSize()
        Me.Height = My.Forms.frm__MainMenu.Height
        Me.Width = My.Forms.frm__MainMenu.Width
        Me.Top = 0
        Me.Left = 0
    End Sub

    ''' <summary>
    ''' Escape (27) closes the form without setting _resultCode, so FormClosing records 27 as for
    ''' Cancel. Other keys pass through unchanged, and only a zero character is marked handled.
    ''' </summary>
    Private Sub Form_Visual_Stampa_Anagrafica_Tabelle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles Load: the form stays hidden while it is being loaded.
    ''' </summary>
    Private Sub Form_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        Me.Visible = False
    End Sub

    Public Sub ValidateInput()

    End Sub

    ''' <summary>
    ''' The order matters because each step opens and closes its own Apollo tables and most add rows
    ''' to FlexGrid. Balances are rebuilt only if the table holds 20,000 records or fewer, or the
    ''' user confirms; the question defaults to No. The form is shown modally only when the grid
    ''' ended up with at least one row.
    ''' </summary>
    Public Sub LoadAndShowData()

        LicenseVerifier.RunProcess("", False, False, False)
        AppUtilities.ArchiveDbFiles()

        Dim RenewOk, CountersOk As Boolean
        Dim Kc As Integer
        Dim ImportOk, OwnerOk, GapsFound As Boolean
        Dim OkPrint As Boolean = True

        BatchRunner.OpenReportExtraColumnAFTable("", True)

        Kc = ApolloAPI.sx_RecCount()

        ' The table is closed right after counting so the next batch step starts with no table
        ' open.
        ApolloAPI.sx_Close()

        If Kc > 20000 Then
            If MsgBox("Attenzione l'elaborazione verrà eseguita su più di 20.000 record, procedere?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.No Then
                OkPrint = False
            End If
        End If

        If OkPrint Then AdjustmentBatch.RebuildBalances(True, "", "", "", True, True, True, True)

        Dim theGrid As UC_FLEXGRID.UC_DataGridView = FlexGrid
        ImportOk = AppUtilities.ImportRecords(theGrid)

        If AppState.ReportOwnerText = "" Then
            theGrid = FlexGrid
            OwnerOk = LedgerUtilities.ValidateLinkedRecords(theGrid)
        End If

        NormalizeRecords()

        AppUtilities.ProcessRecords()

        ' AppState.CacheMinutes = 4 also picks LoadCheckupGrid instead of FillGridFromQuery
        ' further down.
        If AppState.CacheMinutes <> 4 Then AppUtilities.CheckOrderTypeRegisters(False)

        SyncRecords()

        If AppUtilities.HasBalanceDifferences() Then
            theGrid = FlexGrid
            AppUtilities.FillStatementGrid(theGrid)
        End If

        If AppState.IsVisibleTotals Then
            If AppState.CacheMinutes = 4 Then
                LedgerOperations.LoadCheckupGrid(FlexGrid)
            Else
                LedgerOperations.FillGridFromQuery(FlexGrid)
            End If
        End If

        GapsFound = FindNumberingGaps()
        CountersOk = CBool(ReadCounters())

        If AppState.IsVisibleTotals And AppState.IsInventoryTracked Then RenewOk = LedgerUtilities.RecalculateBalances("")

        ' RowCount - 1 < 0 only when the grid is empty. Otherwise a header row goes in at index 0
        ' above all diagnostic rows before ShowDialog blocks.
        If Not (FlexGrid.RowCount - 1 < 0) Then
            FlexGrid.AddItem("" & AppState.SpacerThirty & "" & AppState.CurrencyCode & "" & AppState.CurrencySymbol, 0)
            ShowDialog()
            Me.Refresh()
        Else
            MsgBox("", MsgBoxStyle.Information, "")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Walks the quaternary table in physical order and rewrites two fields where their conditions
    ''' hold. Indexes are closed first, so sx_Go(1) and sx_Skip follow record numbers. All changes
    ''' are committed once after the loop, then every table is closed and the licence process runs
    ''' with ButtonSelectText.
    ''' </summary>
    Public Function NormalizeRecords() As Boolean

        BatchRunner.RunQuaternaryOrderPass("", True)
        ApolloAPI.sx_CloseIndexes()
        ApolloAPI.sx_Go(1)

        Do
            ' The cursor area is selected again on every pass because sx_GetString and sx_Replace
            ' act on whichever area is current.
            ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            Dim NewType, Prefix As String
            Dim Position As Integer
            Dim Description, SubCode, RecordType As String
            Dim RecordCode As String = ApolloAPI.sx_GetString("")
            RecordType = ApolloAPI.sx_GetString("")
            SubCode = ApolloAPI.sx_GetString("").Trim
            Description = ApolloAPI.sx_GetString("").Trim

            If Mid(RecordType, 1, 1) = "" And Len(SubCode) = 1 Then
                Position = InStr(1, Description, "", CompareMethod.Text)
                Prefix = ""
                ' Padding Description with 40 spaces makes sure a character exists 4 places after
                ' the match. For a match at position 10, character 14 is taken, or a space if the
                ' description is shorter.
                If Position > 0 Then Prefix = Mid(Description & Space(40), Position + 4, 1)
                SubCode = Prefix & SubCode
                ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(SubCode))
            End If

            If Mid(RecordCode & Space(1), 1, 1) = "" And Mid(RecordType, 1, 1) <> "" Then
                ' Keeps characters 2 and 3 of the old type after the new prefix. For example "ABC"
                ' gives "BC", and a one-character type padded to three gives two spaces.
                NewType = "" & Mid(RecordType & Space(2), 2, 2)
                ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(NewType))
            End If

            ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
            ApolloAPI.sx_Skip(1)
        Loop

        ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_CloseAll()

        LicenseVerifier.RunProcess(AppState.ButtonSelectText, False, False, False)

    End Function

    ''' <summary>
    ''' Reconciles two tables in both directions, starting each pass at the first record that
    ''' matches AppState.ClientNote. Neither loop checks the key again, so each pass runs on to end
    ''' of file. Every mismatch adds the key at the top of the grid, and the result is True if
    ''' anything was deleted or blanked.
    ''' </summary>
    Public Function SyncRecords() As Boolean
        Dim IsChanged As Boolean = False

        BatchRunner.OpenSecondaryTable("", True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(""))

        BatchRunner.OpenReportExtraColumnXTable("", True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(""))
        ApolloAPI.sx_GoTop()

        Dim RecordKey As String

        ' ReportExtraColumnX was opened last, so this seek runs in that area; a nonzero result
        ' means the key was found.
        If ApolloAPI.sx_Seek(AppState.ClientNote) <> 0 Then
            Do
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                RecordKey = ApolloAPI.sx_GetString("")
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' Records in ReportExtraColumnXArea with no match in LastIndexThird are deleted and listed.
                If ApolloAPI.sx_Seek(RecordKey) = 0 Then
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
                    ApolloAPI.sx_Delete()
                    FlexGrid.AddItem("" & RecordKey & "", 0)
                    IsChanged = True
                End If

                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
                ApolloAPI.sx_Skip(1)
            Loop
        End If

        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
        ' Pack runs between the two passes, so records deleted in the first pass are gone before
        ' the second pass seeks into ReportExtraColumnXArea.
        ApolloAPI.sx_Pack()

        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        If ApolloAPI.sx_Seek(AppState.ClientNote) <> 0 Then
            Do
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do

                RecordKey = ApolloAPI.sx_GetString("")
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnXArea)
                ' Records in LastIndexThird with no match in ReportExtraColumnXArea keep their row but get a
                ' blanked field, and are listed.
                If ApolloAPI.sx_Seek(RecordKey) = 0 Then
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
                    ApolloAPI.sx_Commit()
                    FlexGrid.AddItem("" & RecordKey & "", 0)
                    IsChanged = True
                End If

                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Skip(1)
            Loop
        End If

        ApolloAPI.sx_CloseAll()

        Return IsChanged
    End Function

    ''' <summary>
    ''' Opens four tables in turn, reads one field from the current record of each, and closes each
    ''' one before opening the next, since every open makes its table the current area. The values
    ''' stay in locals.
    ''' </summary>
    Public Function ReadCounters() As Object

        BatchRunner.OpenReportExtraColumnAETable("", True)

        Dim Counter4, Counter3, Counter2 As String
        Dim Counter1 As String = ApolloAPI.sx_GetString("")
        ApolloAPI.sx_Close()

        BatchRunner.OpenCounterTable("", True)
        Counter2 = ApolloAPI.sx_GetString("")
        ApolloAPI.sx_Close()

        BatchRunner.OpenReportExtraColumnASTable("", True)
        Counter3 = ApolloAPI.sx_GetString("")
        ApolloAPI.sx_Close()

        BatchRunner.OpenReportExtraColumnATTable("", True)
        Counter4 = ApolloAPI.sx_GetString("")
        ApolloAPI.sx_Close()

    End Function

    ''' <summary>
    ''' Scans the secondary table from the top and lists missing sequence numbers. When a nonzero
    ''' number is neither equal to nor one above the previous, previous + 1 is added at the top of
    ''' the grid. For example 1, 2, 5 lists only 3, not 4. Duplicates pass silently, and a zero
    ''' resets the sequence so that the next 1 counts as in order.
    ''' </summary>
    Public Function FindNumberingGaps() As Boolean
        Dim GapFound As Boolean = False

        BatchRunner.OpenSecondaryTable("", True)
        ApolloAPI.sx_GoTop()

        Dim CurrentNumber As Integer
        Dim LastNumber As Integer

        Do
            ' An empty table exits here before any read. The Loop Until test stops the scan after
            ' the last record.
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            Dim NumberText As String = ApolloAPI.sx_GetString("")
            CurrentNumber = CInt(Val(AmountFormatter.NormalizeTextSafe(NumberText)))

            If Not (CurrentNumber = LastNumber + 1) And CurrentNumber <> 0 And Not (CurrentNumber = LastNumber) Then
                FlexGrid.AddItem("" & (LastNumber + 1).ToString(AppState.NumberFormat) & "", 0)
                GapFound = True
            End If

            If CurrentNumber = LastNumber + 1 And CurrentNumber + 1 = LastNumber + 1 Then
                FlexGrid.AddItem("" & (LastNumber + 1).ToString(AppState.NumberFormat) & "", 0)
                GapFound = True
            End If

            If Not (LastNumber = CurrentNumber) Then LastNumber = CurrentNumber

            ApolloAPI.sx_Skip(1)
        Loop Until ApolloAPI.sx_Eof() <> 0

        ApolloAPI.sx_CloseAll()

        Return GapFound
    End Function

    Public Sub RefreshLayout()

    End Sub

    ''' <summary>
    ''' Shows the form only when the grid has at least two rows, one more than LoadAndShowData
    ''' needs. It inserts the same header row at index 0; otherwise it reports that there are no
    ''' errors and closes.
    ''' </summary>
    Public Sub ShowGridDialog()

        Dim IsSynced As Boolean

        IsSynced = TransferModule.SyncGridRecords(FlexGrid)

        Me.Text = ""

        If FlexGrid.RowCount - 1 > 0 Then
            FlexGrid.AddItem("" & AppState.SpacerThirty & "" & AppState.CurrencyCode & "" & AppState.CurrencySymbol, 0)

            ShowDialog()
            Me.Refresh()
        Else
            MsgBox("Non ci sono errori, non posso stampare il riepilogo errori", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "")
            Me.Close()
        End If

    End Sub

    Public Sub ClearSelection()

    End Sub

    ''' <summary>
    ''' Appends a row at the end (-1), with the two texts in separate columns split by a tab. When
    ''' bold is requested, every cell of the new row gets bold at the grid's default font size.
    ''' </summary>
    Public Sub AddGridRow(ByVal Errore As String, Optional ByVal Errore2 As String = "", Optional ByVal IsBold As Boolean = False)
        Dim MyLine As Integer
        Dim MyFontSize As Integer

        MyLine = FlexGrid.AddItem(Errore & vbTab & Errore2, -1)

        If IsBold Then
            MyFontSize = FlexGrid.DefaultCellStyle.Font.Size
            FlexGrid.CellFont(MyLine, 0, MyLine, FlexGrid.ColumCount - 1, MyFontSize) = FontStyle.Bold
        End If

    End Sub

    Public Sub ReleaseResources()

    End Sub

    ''' <summary>
    ''' Edits are allowed only in column 0 and only while the group button is visible. The GoTo
    ''' skips the cancel, and every other edit is cancelled.
    ''' </summary>
    Private Sub FlexGrid_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexGrid.CellBeginEdit
        If eventArgs.ColumnIndex = 0 And cmdCreaGruppoClienti.Visible Then
            GoTo EventExitSub
        End If
        eventArgs.Cancel = True
EventExitSub:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Proposes a file name of DefaultFileName plus characters 1-2, 4-5 and 7-10 of
    ''' CurrentDateTimeText, so text in dd/mm/yyyy form adds ddmmyyyy. On Error Resume Next means
    ''' only error 2 from the dialog leaves early, and any other error falls through to the result
    ''' check. After a successful export the user can open the file; the question defaults to No.
    ''' </summary>
    Private Sub ExportButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExportButton.Click

        Dim SaveFileDlg As New SaveFileDialog
        Dim DialogResult As DialogResult


        SaveFileDlg.FileName = AppState.DefaultFileName & "" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

        SaveFileDlg.Filter = "file XLS (*.xls)|*.xls"

        SaveFileDlg.Title = "XLS file report"

        On Error Resume Next
        DialogResult = SaveFileDlg.ShowDialog()
        If Err.Number = 2 Then
            Exit Sub
        End If

        If DialogResult = Windows.Forms.DialogResult.OK And SaveFileDlg.FileName.Trim <> "" Then

            Dim selectedPathFile As String
            selectedPathFile = SaveFileDlg.FileName

            If ExcelExport.ExportGridToFile(selectedPathFile, FlexGrid, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then

                If MsgBox("Vuoi visualizzare il tracciato?", vbQuestion + vbYesNo + vbDefaultButton2, "") = vbYes Then
                    AppHelpers.OpenFileExternally(SaveFileDlg.FileName, "")
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only if the report date column table opens. One scan sets three flags from the code
    ''' field, then a row is appended for each flag still False, and the table is closed before the
    ''' licence process runs with FormSubheadText.
    ''' </summary>
    Public Function EnsureSettingRows() As Boolean

        Dim TrovatoFattoreG As Boolean = False
        Dim trovatoCliSoggettoDaRagsoc2 As Boolean = False
        Dim TrovatoMercato As Boolean = False

        EnsureSettingRows = False

        If BatchRunner.OpenReportDateColumnTable("", True) Then

            ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
            ApolloAPI.sx_GoTop()

            Do While Not ApolloAPI.sx_Eof()
                Dim ContoCliFor As String

                ContoCliFor = ApolloAPI.sx_GetString("").Trim

                If ContoCliFor = "" Then
                    TrovatoFattoreG = True
                End If

                If ContoCliFor = "" Then
                    trovatoCliSoggettoDaRagsoc2 = True
                End If

                If ContoCliFor = "" Then
                    TrovatoMercato = True
                End If

                ApolloAPI.sx_Skip(1)
            Loop

            ' The outer test only guards the block; each missing flag still adds its own row.
            If Not TrovatoFattoreG Or Not trovatoCliSoggettoDaRagsoc2 Or Not TrovatoMercato Then
                If Not TrovatoFattoreG Then
                    inserisciCampiCliforFattoreG("")
                End If
                If Not trovatoCliSoggettoDaRagsoc2 Then
                    inserisciCampiCliforFattoreG("")
                End If

                If Not TrovatoMercato Then
                    inserisciCampiCliforFattoreG("")
                End If
            End If
            ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
            ApolloAPI.sx_Close()

            LicenseVerifier.RunProcess(AppState.FormSubheadText, False, False, False)
        End If

    End Function

    ''' <summary>
    ''' Appends one blank row and fills 20 fields in call order, then commits that row on its own.
    ''' The code, description and note are upper-cased, the last two hold the two flags, and the
    ''' other fields are written blank.
    ''' </summary>
    Private Sub inserisciCampiCliforFattoreG(ByVal p_campo As String)

        ' The area is selected again before the append, so the row goes to the ReportDateColumnArea
        ' table.
        ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)

        ApolloAPI.sx_AppendBlank()

        Dim FlagPrimo As String = ""
        Dim FlagSecondo As String = ""
        Dim Descrizione As String = ""
        Dim Nota As String = ""

        If p_campo = "" Then
            Descrizione = ""
            Nota = ""
            FlagPrimo = ""
        End If

        If p_campo = "" Then
            Descrizione = ""
            Nota = ""
            FlagPrimo = ""
        End If

        If p_campo = "" Then
            Descrizione = ""
            Nota = ""
            FlagSecondo = ""
        End If

        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(UCase(p_campo)))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(UCase(Trim(Descrizione))))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(UCase(Trim(Nota))))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(""))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(FlagPrimo))
        ApolloAPI.sx_Replace("", enuDataType._CHR, ByteConverter.ToDefaultBytes(FlagSecondo))
        ApolloAPI.sx_Commit()
    End Sub

    ''' <summary>
    ''' A header colour counted as dark by IsDarkColor with threshold 175 switches the controls'
    ''' foreground to white so text stays readable.
    ''' </summary>
    Private Sub Form_Visual_Stampa_Anagrafica_Tabelle_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If _useCenteredLayout Then
            AppUtilities.PositionForm(Me, AppState.ItemSize, AppState.ItemCount, False)
            Me.BackColor = AppState.HeaderColor
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
        Else
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub

    ''' <summary>
    ''' 0 is the only outcome that means proceed.
    ''' </summary>
    Private Sub cmdExitAndProceed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExitAndProceed.Click
        _resultCode = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives the same 27 that Escape or any other close without a choice ends with.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        _resultCode = 27
        Me.Close()
    End Sub

    ''' <summary>
    ''' This runs for every close, so _resultCode is never left at -1 once the form closes.
    ''' </summary>
    Private Sub Form_Visual_Stampa_Anagrafica_Tabelle_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If _resultCode = -1 Then
            _resultCode = 27
        End If
    End Sub
End Class
End Namespace
