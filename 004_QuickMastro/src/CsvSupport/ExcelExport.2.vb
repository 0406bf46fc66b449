' Moves data between grid controls and spreadsheet workbooks through GemBox.Spreadsheet. Grids can
' be written into named worksheets or exported to PDF, CSV and Excel files, and worksheets can be
' read back into grids or removed. A workbook can span a sequence of files. The first file holds a
' sheet named NUMERO MAX PAGINE whose cell H1 counts the files, and file i (from 2) takes the
' first file's name with i before the extension, so Rep.xlsx is followed by Rep2.xlsx.
' ReadSheetNames, WriteGridToWorksheet, ExtractSheet and ReadWorksheetIntoGrid load and store
' through SessionHost.SpreadsheetCacheModule.Instance when it is set, and use disk otherwise; the
' other exporters use disk only. Each grid exporter builds a string DataTable from the visible
' rows, inserts it at A1, and then applies fonts, alignment, merges, colours and borders cell by
' cell. A shown header row moves every grid row down one sheet row.
Imports System.IO
Imports GemBox.Spreadsheet

Namespace CsvSupport
    Partial Module ExcelExport

        ''' <summary>
        ''' Collects the upper-cased, trimmed names of the non-blank sheets in a workbook and in all
        ''' its continuation files. Returns "" on success, the not-Excel message for a path without
        ''' ".XLS", or the exception text followed by a new line and the path. After a failure,
        ''' iSheetCount and lstNames keep whatever was set before the exception. iSheetCount counts
        ''' every sheet, blank names included, so it can be larger than lstNames.Count.
        ''' </summary>
        Public Function ReadSheetNames(ByVal sFile As String, ByRef iSheetCount As Integer, ByRef lstNames As List(Of String)) As String
            ' Contains(".XLS") already matches .XLSX and .XLSM paths, so in effect the test
            ' rejects only a path with no ".XLS" anywhere in it. The match is by substring, not by
            ' ending, so "a.xls.bak" also passes.
            If sFile.ToUpper.Contains(".XLS") = False And sFile.ToUpper.Contains(".XLSX") = False And sFile.ToUpper.Contains(".XLSM") = False Then Return "Il file non è un documento Excel: "
            Dim ics As Integer
            Try
                Dim ef As ExcelFile
                ' The license is set before any workbook is opened, as in each method of the
                ' module that loads or creates one.
                SpreadsheetInfo.SetLicense(LicenseKey)

                ' 18/09/2024
                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                    ' With the cache active, the workbook comes from the cache rather than from
                    ' disk; the False argument is passed to GetFile as given.
                    ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                Else
                    ' Without the cache, the file is read from disk with XlsDefault options
                    ' whatever its extension.
                    ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                End If

                ' The count starts with the first file's sheets and grows by the sheet count of
                ' each continuation file read below.
                iSheetCount = ef.Worksheets.Count
                ' ics starts at 1, meaning a single file, and changes only when an index sheet is
                ' found.
                ics = 1 ' la prima  è la suffisso predefinito 
                For iz As Integer = 0 To ef.Worksheets.Count - 1
                    If ef.Worksheets(iz).Name.ToUpper.Contains("NUMERO MAX PAGINE") Then
                        ' Any sheet whose name contains the marker counts as the index sheet, and
                        ' its cell H1 holds the number of files; if several match, the last one
                        ' scanned wins. Val turns the cell text into a number, so " 3" gives 3 and
                        ' non-numeric text gives 0, which leaves the continuation loop below
                        ' unexecuted.
                        ics = Val(ef.Worksheets(iz).Rows(0).Cells(7).Value)
                    End If
                Next

                ' lstNames is replaced, not appended to, so any list the caller passed in is
                ' dropped.
                lstNames = New List(Of String)
                Dim iMan As Integer = 0
                For Each wsX As ExcelWorksheet In ef.Worksheets

                    ' A sheet whose trimmed name is empty is counted in iSheetCount but left out
                    ' of the list.
                    If wsX.Name.ToUpper.Trim = "" Then Continue For

                    lstNames.Add(wsX.Name.ToUpper.Trim)

                Next

                ' Files 2 to ics are opened in order. A load failure on any of them ends the
                ' method through the Catch, with the names gathered so far already in lstNames.
                If ics > 1 Then ' Non è più 1 quindi devo continuare
                    ' Removing the file name leaves the folder with its trailing separator:
                    ' "C:\Data\Rep.xlsx" gives "C:\Data\".
                    Dim spercorso As String = sFile.Replace(IO.Path.GetFileName(sFile), "")
                    For i = 2 To ics

                        ' A continuation name is folder, base name, file number and extension;
                        ' file 3 of "C:\Data\Rep.xlsx" is "C:\Data\Rep3.xlsx".
                        Dim ssviliscy As String = spercorso & IO.Path.GetFileNameWithoutExtension(sFile) & i.ToString & IO.Path.GetExtension(sFile)

                        ' 18/09/2024
                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                            ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(ssviliscy, False)
                        Else
                            ef = ExcelFile.Load(ssviliscy, LoadOptions.XlsDefault)
                        End If

                        ' Each continuation file adds all its sheets to the total, while only the
                        ' non-blank names reach the list.
                        iSheetCount += ef.Worksheets.Count
                        For Each wsX As ExcelWorksheet In ef.Worksheets
                            If wsX.Name.ToUpper.Trim = "" Then Continue For
                            lstNames.Add(wsX.Name.ToUpper.Trim)
                        Next
                    Next

                End If
                Return "" ' ONKLYOK

            Catch ex As Exception

                ' The path is added on a second line so the caller can tell which file of the
                ' sequence failed.
                Return ex.Message & vbCrLf & sFile

            End Try
        End Function

        '18/09/2024
        Public Function ExistsInCache(ByVal sFile As String) As Boolean
            ' Answers False whenever no cache instance exists, so a path counts as cached only
            ' while the cache is active; otherwise the cache's own Contains decides.
            If SessionHost.SpreadsheetCacheModule.Instance Is Nothing Then Return False Else Return SessionHost.SpreadsheetCacheModule.Instance.Contains(sFile)
        End Function

        ''' <summary>
        ''' Writes the visible grid rows into the worksheet named sSheet, adding the sheet when it
        ''' is absent, inside a workbook that may span several files. The index sheet is used to
        ''' find the file that holds the sheet. When that file has more than MaxSheetsPerFile + 1
        ''' sheets it is split in two, and the count in H1 grows by one. An existing sheet is
        ''' overwritten from A1 after rows and columns beyond the grid size are removed. Returns ""
        ''' on success; on failure it shows the exception with the step reached and returns its
        ''' text.
        ''' </summary>
        Public Function WriteGridToWorksheet(ByVal sFile As String, ByVal sSheet As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bAppend As Boolean = True, Optional ByVal iTitleRows As Integer = 0, Optional ByVal bLandscape As Boolean = True) As String

            ' Same substring test as in ReadSheetNames: any path containing ".XLS" passes.
            If sFile.ToUpper.Contains(".XLS") = False And sFile.ToUpper.Contains(".XLSX") = False And sFile.ToUpper.Contains(".XLSM") = False Then Return "Il file non è un documento Excel: "

            ' ics records the step reached, and the Catch shows it as passaggio[n] so that a
            ' failure can be located within this long method.
            Dim ics As Integer = 0
            ' sOrigFile keeps the first file of the sequence, because sFile is later switched to
            ' whichever continuation file actually holds the sheet.
            Dim sOrigFile As String = sFile
            Dim spercorso As String = sFile.Replace(IO.Path.GetFileName(sFile), "")

            Try
                ics = 1

                Dim DT As New DataTable
                ' There is one slot per grid column, indices 0 to 200, so a grid with more than
                ' 201 columns raises an index error that ends in the Catch.
                Dim arrayTypes(200) As Type
                Dim iMaxRig As Integer = 0
                Dim iMaxCol As Integer = 0
                With grid
                    ' iMaxCol and iMaxRig take the grid size without the header row, and they set
                    ' how far an existing sheet is trimmed below.
                    iMaxCol = .ColumnCount
                    iMaxRig = .RowCount

                    For si = 0 To .ColumnCount - 1
                        Dim fe As Boolean = True
                        Dim ty As Type = .ColDataType(si)
                        arrayTypes(si) = ty
                        ' Every DataTable column is String, so values reach the sheet as text; the
                        ' grid column type is kept only in arrayTypes.
                        If fe Then DT.Columns.Add(.Columns(si).Name, GetType(String))
                    Next

                    ics = 2
                    ' With headers shown, the first DataTable row carries the header texts, so
                    ' after insertion the grid data starts on sheet row 1.
                    If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                        Dim ro = DT.NewRow
                        For si = 0 To .ColumnCount - 1
                            ro(si) = .Columns(si).HeaderText
                        Next
                        DT.Rows.Add(ro)
                    End If

                    ics = 3
                    For Each dr As DataGridViewRow In .Rows
                        ' Hidden grid rows are skipped, so the DataTable can hold fewer rows than
                        ' the grid.
                        If dr.Visible = False Then Continue For
                        Dim row = DT.NewRow
                        For Each ce As DataGridViewCell In dr.Cells
                            Dim cindex As Integer = ce.ColumnIndex ' colonna
                            ' A cell whose value is Nothing leaves its DataRow field as DBNull.
                            If ce.Value IsNot Nothing Then row(ce.ColumnIndex) = ce.Value
                        Next
                        DT.Rows.Add(row)
                    Next

                End With
                ics = 4

                ' The name is trimmed once here, and every comparison below also trims and
                ' upper-cases both sides, so the match ignores case and outer spaces.
                sSheet = sSheet.Trim

                SpreadsheetInfo.SetLicense(LicenseKey)
                Dim ef As ExcelFile

                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                    ' With the cache active, appending reopens a file found either on disk or in
                    ' the cache; otherwise CreateFile supplies a new workbook for sFile.
                    If (IO.File.Exists(sFile) = True Or ExistsInCache(sFile) = True) And bAppend = True Then
                        ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                    Else
                        ef = SessionHost.SpreadsheetCacheModule.Instance.CreateFile(sFile)
                    End If
                Else
                    ' 18/09/2024
                    If IO.File.Exists(sFile) = True And bAppend = True Then
                        ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                    Else
                        ' Without the cache, a write that does not append deletes the old file
                        ' before starting an empty workbook, so none of its sheets survive.
                        If IO.File.Exists(sFile) Then IO.File.Delete(sFile) 'A causa della storia dell'elemento 
                        ef = New ExcelFile
                    End If
                End If

                ics = 5
                ' ValTotO is the index of the target sheet in ef (-1 while it is not found). ics2
                ' is the file count read from the index sheet, and iPag is the number of the file
                ' holding the sheet (1 for the first file). bNew marks a workbook that uses an
                ' index sheet.
                Dim ValTotO As Integer = -1
                Dim ivalorone As Integer = -1
                Dim ics2 As Integer = 1
                Dim iPag As Integer = -1
                Dim bNew As Boolean = False
                Dim ws As ExcelWorksheet = Nothing

                ' The scan stops at the target sheet, so the index sheet is seen only when it
                ' comes before the target in sheet order. When it comes after, ics2 stays 1 and
                ' the continuation files are not searched.
                For iz As Integer = 0 To ef.Worksheets.Count - 1
                    If ef.Worksheets(iz).Name.ToUpper.Trim = "NUMERO MAX PAGINE" Then
                        bNew = True

                        ivalorone = 1
                        Dim iNumFogli As Integer = ef.Worksheets.Count
                        ' mi serve a disposizione la terza colonna - se EXCEL mi ha saltato via le colonne vuote successive !
                        If ef.Worksheets(ivalorone - 1).Columns.Count < 8 Then
                            ' Widens the first worksheet to at least 8 columns so that column H,
                            ' which holds the count, exists. Each pass inserts one empty column at
                            ' iColIns: with 3 columns, iColIns is 2 and the loop runs from 2 to 9,
                            ' inserting 8 columns.
                            Dim iColIns As Integer = ef.Worksheets(ivalorone - 1).Columns.Count - 1
                            For i2 As Integer = iColIns To 9
                                ef.Worksheets(ivalorone - 1).Columns.InsertEmpty(iColIns)
                            Next

                        End If
                        ' Val reads H1 as the file count. A blank, zero or non-numeric value gives
                        ' less than 1, so the count is forced to 1 and written back together with
                        ' its label in G1.
                        ics2 = Val(ef.Worksheets(iz).Cells(0, 7).Value)
                        If ics2 < 1 Then 'forza indici
                            ics2 = 1
                            ef.Worksheets(iz).Cells(0, 6).Value = "NUMERO MAX PAGINE"
                            ef.Worksheets(iz).Cells(0, 7).Value = "1"

                        End If

                    End If
                    ' When the sheet is in the first file, iPag is 1 and the continuation search
                    ' below is skipped because ValTotO is no longer -1.
                    If ef.Worksheets(iz).Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                        ws = ef.Worksheets(iz)
                        ValTotO = iz
                        iPag = 1
                        Exit For
                    End If

                Next

                If ws Is Nothing Then
                    ' No match in the first file, but the workbook has an index sheet, or the
                    ' index sheet itself is the one requested; the workbook is then handled as
                    ' indexed, with the sheet going to the first file.
                    If ivalorone > 0 Or sSheet.ToUpper.Trim = "NUMERO MAX PAGINE" Then 'all'interno esiste già!
                        bNew = True
                        iPag = 1
                        If ivalorone = 0 Then
                            grid.ColumCount = 8
                            grid.TextMatrix(0, 6) = "NUMERO MAX PAGINE"
                            grid.TextMatrix(0, 7) = "1"
                        End If
                    End If

                End If

                ' Searches files 2 to ics2 in order and stops at the first one that holds the
                ' sheet; that file becomes sFile and its number becomes iPag. For example, ics2 =
                ' 3 with the sheet in Rep2.xlsx gives sFile = Rep2.xlsx and iPag = 2.
                If ics2 > 1 And ValTotO = -1 Then ' Non è più 1 quindi devo continuare
                    For i = 2 To ics2 'COMINCIO CON IL 2 UTILE PER IL CALCOLO
                        Dim ssviliscy As String = "" 'FORZA logica di file nuovo ==> path file progressivi
                        ' Names are built from sOrigFile rather than sFile, so a base name never
                        ' picks up a second number.
                        ssviliscy = spercorso & IO.Path.GetFileNameWithoutExtension(sOrigFile) & i.ToString & IO.Path.GetExtension(sOrigFile)

                        '19/11/2024
                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                            If (IO.File.Exists(sFile) = True Or ExistsInCache(sFile) = True) And bAppend = True Then
                                ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(ssviliscy, False)
                            Else
                                ef = SessionHost.SpreadsheetCacheModule.Instance.CreateFile(ssviliscy)
                            End If
                        Else
                            ' 18/09/2024
                            If IO.File.Exists(ssviliscy) = True And bAppend = True Then
                                ef = ExcelFile.Load(ssviliscy, LoadOptions.XlsDefault)
                            Else
                                If IO.File.Exists(ssviliscy) Then IO.File.Delete(ssviliscy) 'A causa della storia dell'elemento 
                                ef = New ExcelFile
                            End If
                        End If

                        ' From here on, ef is this continuation file; when nothing matches, the
                        ' loop ends with ef pointing at the last file opened.
                        For iz = 0 To ef.Worksheets.Count - 1
                            If ef.Worksheets(iz).Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                                ws = ef.Worksheets(iz)
                                ValTotO = iz
                                'uso il path di i
                                sFile = ssviliscy
                                iPag = i
                                Exit For
                            End If
                        Next

                        If ValTotO <> -1 Then Exit For
                    Next
                End If

                ics = 6
                ' For an existing sheet, rows and columns past the grid size are removed before
                ' insertion. InsertDataTable writes only the cells it has, so older content beyond
                ' them would otherwise remain.
                If ws IsNot Nothing Then
                    ' ho già il foglio
                    If iMaxRig < ws.Rows.Count Then
                        'devo svuotare le righe sul fondo!!!!!

                        For Rimoj = ws.Rows.Count - 1 To 0 Step -1
                            ' The loop counter only bounds the passes: each pass removes the last
                            ' row until the sheet has exactly iMaxRig rows. For example, 10 rows
                            ' and a grid of 6 remove rows 9, 8, 7 and 6 in that order.
                            If ws.Rows.Count = iMaxRig Then Exit For
                            If ws.Rows.Count > iMaxRig Then
                                ws.Rows.Remove(ws.Rows.Count - 1) 'Rimuovo dalla fine
                            End If
                        Next
                    End If
                    'SISTEMO LE COLONNE

                    ics = 7
                    ' Removes columns from the right one at a time until the sheet has iMaxCol
                    ' columns. The loop is entered only when the sheet has more than that, and
                    ' each pass lowers the count by one.
                    If iMaxCol < ws.Columns.Count Then
                        While True
                            If ws.Columns.Count = iMaxCol Then
                                Exit While
                            End If
                            If ws.Columns.Count > iMaxCol Then
                                ws.Columns.Remove(ws.Columns.Count - 1)
                            End If
                        End While
                    End If

                    ics = 8
                    ' Runs only for an indexed workbook. It splits the file when it is over the
                    ' limit, then makes sure the target sheet exists in a file that is not full.
                    If bNew Then 'RECUPERO IL FILE CON GLI INDICI , e lo  MODIFICO

                        ' The split happens once the file has more than MaxSheetsPerFile + 1
                        ' sheets, which with a limit of 140 means 142 or more. The first 140
                        ' sheets stay under the current name and the rest move to a new numbered
                        ' file.
                        If ef.Worksheets.Count - 1 > MaxSheetsPerFile Then
                            'DIVIDO IN 2 FILE Il contenuto finchè sono label puro dati
                            Dim oSheet1 As ExcelFile = New ExcelFile
                            Dim oSheet2 As ExcelFile = New ExcelFile

                            ' Sheets are copied in index order: indices 0 to MaxSheetsPerFile - 1
                            ' go to oSheet1 and the rest to oSheet2. If the target is among the
                            ' moved sheets, iPag becomes ics2 + 1, the number the new file will
                            ' carry.
                            For rimoj = 0 To ef.Worksheets.Count - 1
                                If rimoj < MaxSheetsPerFile Then
                                    Dim ws1 As ExcelWorksheet = oSheet1.Worksheets.Add(ef.Worksheets(rimoj).Name)
                                    CopyWorksheet(ef.Worksheets(rimoj), ws1)

                                    If ws1.Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                                    End If

                                Else

                                    Dim ws1 As ExcelWorksheet = oSheet2.Worksheets.Add(ef.Worksheets(rimoj).Name)
                                    CopyWorksheet(ef.Worksheets(rimoj), ws1)

                                    If ws1.Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                                        iPag = ics2 + 1
                                    End If
                                End If
                            Next

                            ' Prima salva il primo pezzo del file originale, e passa al secondo appena creato
                            If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                ' The first part is stored under the current file name, in the
                                ' cache through StoreFile or on disk.
                                SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, oSheet1)
                            Else
                                IO.File.Delete(sFile)
                                oSheet1.Save(sFile, SaveOptions.XlsDefault)
                            End If

                            ' The split adds one file to the sequence, so the count is raised
                            ' before it is written into the index sheet.
                            ics2 += 1
                            ' When sFile is a continuation file, the index sheet lives in the
                            ' first file, which is reopened so H1 can be updated there. When sFile
                            ' is the first file, oSheet1 already holds its sheets.
                            If sFile <> sOrigFile Then
                                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                    oSheet1 = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sOrigFile, False)
                                Else
                                    oSheet1 = ExcelFile.Load(sOrigFile, LoadOptions.XlsDefault)
                                End If

                            End If
                            For k1 = 0 To oSheet1.Worksheets.Count - 1
                                If oSheet1.Worksheets(k1).Name.ToUpper.Trim = "NUMERO MAX PAGINE" Then
                                    oSheet1.Worksheets(k1).Cells(0, 6).Value = "NUMERO MAX PAGINE"
                                    ' Str writes a positive number with a leading space (" 2");
                                    ' Val reads it back as 2, so the readers above still get the
                                    ' right count.
                                    oSheet1.Worksheets(k1).Cells(0, 7).Value = Str(ics2)
                                    Exit For
                                End If

                            Next

                            If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                ' Stores the first file with its updated count. When sFile was the
                                ' first file, this replaces the oSheet1 stored just above with the
                                ' same sheets plus the new count.
                                SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sOrigFile, oSheet1)
                            Else
                                oSheet1.Save(sOrigFile, SaveOptions.XlsDefault)
                            End If

                            'Creo il prossimo file ed il relativo path
                            sFile = spercorso & IO.Path.GetFileNameWithoutExtension(sOrigFile) & ics2.ToString & IO.Path.GetExtension(sOrigFile)

                            If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                ' The moved sheets are stored under the new numbered name, for
                                ' example Rep2.xlsx when the count went from 1 to 2.
                                SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, oSheet2)
                            Else
                                oSheet2.Save(sFile, SaveOptions.XlsDefault)
                            End If

                            ' sFile is pointed back at the file holding the target: the first file
                            ' when iPag is 1, otherwise the file numbered iPag, which is the new
                            ' file when the target moved.
                            If iPag = 1 Then
                                sFile = sOrigFile
                            Else
                                sFile = spercorso & IO.Path.GetFileNameWithoutExtension(sOrigFile) & iPag.ToString & IO.Path.GetExtension(sOrigFile)
                            End If

                            ' The workbook holding the target is reloaded and searched again. iPag
                            ' takes the new file count, and ValTotO stays -1 when the sheet is not
                            ' found there.
                            ef = New ExcelFile
                            If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                            Else
                                ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                            End If

                            ValTotO = -1
                            ws = Nothing
                            iPag = ics2
                            For k1 = 0 To ef.Worksheets.Count - 1
                                If ef.Worksheets(k1).Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                                    ws = ef.Worksheets(k1)
                                    ValTotO = k1
                                    Exit For
                                End If

                            Next
                        End If

                        ' The sheet is still missing after the checks above, so a new one has to
                        ' be added to a workbook with room for it.
                        If ValTotO < 0 Then

                            ' The current workbook has reached the limit, so before anything is
                            ' added here, the file named with the number ics2 (the last number the
                            ' count gives) is tried.
                            If ef.Worksheets.Count >= MaxSheetsPerFile Then 'STANDARD VERIFICO ALMENO SE ESISTE UN FILE CON IL NOME PROGRESSIVO
                                Dim ssviliscy As String = "" 'FORZA logica di file nuovo ==> path file progressivi
                                ssviliscy = spercorso & IO.Path.GetFileNameWithoutExtension(sOrigFile) & ics2.ToString & IO.Path.GetExtension(sOrigFile)

                                Dim bTr As Boolean = False
                                ' With the cache active, the file counts as present when it is
                                ' cached or on disk; a file found only on disk is opened into the
                                ' cache with OpenFile.
                                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                    bTr = ExistsInCache(ssviliscy)
                                    If bTr = False Then
                                        If IO.File.Exists(ssviliscy) Then
                                            bTr = True
                                            ef = SessionHost.SpreadsheetCacheModule.Instance.OpenFile(ssviliscy)
                                        End If

                                    End If

                                Else
                                    bTr = IO.File.Exists(ssviliscy)
                                End If

                                If bTr Then ' Solo dei successivi ne ottempero la verifica da uno solo, ed esco

                                    If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                        ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(ssviliscy, False)
                                    Else
                                        ef = ExcelFile.Load(ssviliscy, LoadOptions.XlsDefault)
                                    End If

                                    ' When that last file is full too, the count is raised by one
                                    ' and written into the index sheet of the workbook loaded from
                                    ' the first file. The name of the next file is then built, and
                                    ' the new sheet is added to the workbook loaded from the first
                                    ' file.
                                    If ef.Worksheets.Count >= MaxSheetsPerFile Then 'l'ultimo file della sequenza è pieno
                                        ics2 = ics2 + 1 'Allora in realtà l'ultimo fa parte ancora del foglio precedente
                                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                            ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sOrigFile, False)
                                        Else
                                            ef = ExcelFile.Load(sOrigFile, LoadOptions.XlsDefault)
                                        End If

                                        For k1 = 0 To ef.Worksheets.Count - 1
                                            If ef.Worksheets(k1).Name.ToUpper.Trim = "NUMERO MAX PAGINE" Then
                                                ef.Worksheets(k1).Cells(0, 6).Value = "NUMERO MAX PAGINE"
                                                ef.Worksheets(k1).Cells(0, 7).Value = Str(ics2)
                                            End If
                                        Next

                                        Dim ssviliscyBIS As String = spercorso & IO.Path.GetFileNameWithoutExtension(sOrigFile) & ics2.ToString & IO.Path.GetExtension(sOrigFile)
                                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                            ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sOrigFile, False)
                                        Else
                                            ef = ExcelFile.Load(sOrigFile, LoadOptions.XlsDefault)
                                        End If

                                        ws = ef.Worksheets.Add(sSheet)

                                    Else
                                        ' The last file still has room, so it becomes the target
                                        ' file and receives the new sheet.
                                        sFile = ssviliscy
                                        ws = ef.Worksheets.Add(sSheet) ' Ora forzo nel primo foglio non pieno , e  non sforo  !!!!

                                    End If

                                End If
                            Else
                                ' The current workbook is below the limit, so the sheet is added
                                ' to it directly.
                                ws = ef.Worksheets.Add(sSheet)
                            End If

                        End If

                    End If

                Else
                    ' For a workbook whose sheet was not found, the new sheet is appended to ef,
                    ' the workbook loaded last.
                    If ValTotO < 0 Then ws = ef.Worksheets.Add(sSheet)
                End If
                ics = 9

                'Intanto stampa comunque le intestazioni
                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    ' Repeats rows from 0 on each printed page over all grid columns. It depends
                    ' on the header row, so it is set only when headers are visible and iTitleRows
                    ' is above 0.
                    If iTitleRows > 0 Then ws.NamedRanges.SetPrintTitles(ws.Rows(0), iTitleRows, ws.Columns(0), grid.ColumnCount - 1)
                End If

                ics = 10

                If bLandscape Then
                    ws.PrintOptions.Portrait = False
                End If

                ics = 11

                ' Scales the print so that all columns fit one page width; the margins below are
                ' in inches.
                ws.PrintOptions.FitWorksheetWidthToPages = 1

                ws.PrintOptions.LeftMargin = 0.25
                ws.PrintOptions.RightMargin = 0.25
                ws.PrintOptions.BottomMargin = 0.5
                ws.PrintOptions.TopMargin = 0.5
                ws.PrintOptions.HeaderMargin = 0.25
                ws.PrintOptions.FooterMargin = 0.25
                ws.PrintOptions.StartPageNumber = 1
                ws.PrintOptions.UseStartPageNumber = True
                ws.PrintOptions.PrintHeadings = False
                ws.PrintOptions.PrintNotesSheetEnd = False

                ics = 12

                Dim oFont As New ExcelFont

                '17/10/2022
                oFont.Size = CType((CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font.Size - 1) * 20, Integer)

                oFont.Name = "Tahoma" ' Font name

                ics = 13
                ' Insertion starts at A1 without the DataTable column names, because the header
                ' texts, when shown, are already its first row.
                Dim op As New InsertDataTableOptions With {.ColumnHeaders = False, .StartRow = 0, .StartColumn = 0}

                AddHandler op.DataTableCellToExcelCellConverting,
                   Sub(sender As Object, ev As DataTableCellToExcelCellConvertingEventArgs)
                   End Sub
                ics = 14
                ' Every value lands as text: the DataTable columns are String and the handler
                ' above leaves each cell as it is.
                ws.InsertDataTable(DT, op)

                ics = 16

                'Inserimento riga zero colonne con intestazione forzatamente in grassetto
                Dim ivalo As Integer = 0
                ' Styles the header cells on sheet row 0 with the grid header font. GemBox font
                ' sizes are in twentieths of a point, so a 9 pt header becomes 180.
                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    ivalo = 1
                    For i = 0 To grid.ColumnCount - 1
                        Dim fToB As System.Drawing.Font
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font IsNot Nothing Then

                            fToB = CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font

                            ws.Cells(0, i).Style.Font.Name = fToB.Name
                            ws.Cells(0, i).Style.Font.Size = fToB.Size * 20
                            If fToB.Bold Then
                                ws.Cells(0, i).Style.Font.Weight = ExcelFont.BoldWeight
                            Else
                                ws.Cells(0, i).Style.Font.Weight = ExcelFont.NormalWeight
                            End If
                            ws.Cells(0, i).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                        End If
                        ' The header fill is applied only when a header back colour is set;
                        ' Color.Empty leaves the cell unfilled.
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor <> Color.Empty Then
                            ws.Cells(0, i).Style.FillPattern.SetSolid(CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor)
                        End If
                    Next
                End If

                ics = 17
                ' Merges horizontal runs in each grid row. A run starts at a cell where
                ' isCellMerged returns 0 or more, and it continues while later cells return the
                ' run's starting column. For example, values -1, 1, 1, 1, -1 on columns 0 to 4
                ' open a run at column 1 and extend it to 3. At column 4 the run is closed and 3
                ' cells from column 1 are merged on sheet row iR + ivalo.
                For iR As Integer = 0 To grid.RowCount - 1
                    Dim iStart As Integer = -1
                    Dim iEnd As Integer = -1
                    For jc As Integer = 0 To grid.ColumnCount - 1

                        'Merge delle celle mergiare
                        Dim iV As Integer = grid.isCellMerged(iR, jc)

                        If iStart >= 0 Then
                            If iV <> iStart Then
                                ics = 19
                                Dim ncell = iEnd - iStart + 1
                                ' GetSubrangeRelative takes first row, first column, width and
                                ' height, so the range here is ncell columns wide and one row
                                ' high.
                                Dim crX As CellRange = ws.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1)

                                ws.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1).Merged = True 'Me lo chiede
                                crX.Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                                iStart = -1
                                iEnd = -1
                                ' Partenza di una stanghetta nuova
                                If iV >= 0 Then
                                    iStart = jc
                                    iEnd = jc
                                End If
                            Else
                                iEnd = jc
                            End If
                        Else
                            ' Con la prima stanghetta
                            If iV >= 0 Then
                                iStart = jc
                                iEnd = jc
                            End If
                        End If

                    Next
                Next

                ics = 23
                ' Salva il risultato su di un file
                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                    ' The result is stored under sFile, which by now can be a continuation file
                    ' rather than the first one.
                    SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, ef)
                Else

                    ef.Save(sFile, SaveOptions.XlsDefault)
                End If

                Return "" ' ONKLYOK

            Catch ex As Exception
                Dim sEXC As String = ""
                ' A message that starts with "AGGIORNARE" gets an extra line asking to close any
                ' open Excel processes. The full text is shown with the step number and also
                ' returned.
                If ex.Message.ToUpper.StartsWith("AGGIORNARE") Then sEXC = vbCrLf & "chiudere eventualmente processi EXCEL aperti."
                QuickMastro.MsgBoxOverrides.MsgBox("passaggio[" & ics.ToString & "]" & vbCrLf & ex.Message & sEXC, vbCritical, "Errore")
                Return ex.Message & sEXC

            End Try

        End Function

        ''' <summary>
        ''' Removes the sheet through ExtractSheet with bAllFiles set, so continuation files are
        ''' searched when the first file lacks it; ExtractSheet's message is returned unchanged.
        ''' </summary>
        Public Function RemoveSheetFromAllFiles(ByVal sFile As String, ByVal sSheet As String) As String
            Dim rxrm As String = ExtractSheet(sFile, sSheet, True)

            Return rxrm
        End Function

        ''' <summary>
        ''' Rebuilds a workbook without the sheet named sSheet and stores it under sFile. The name
        ''' match ignores case but not outer spaces, and every kept sheet is copied with an
        ''' upper-cased name. Returns "" on success, a message for a non-Excel or missing path, or
        ''' the exception text with the step number.
        ''' </summary>
        Public Function ExtractSheet(ByVal sFile As String, ByVal sSheet As String, Optional ByVal bAllFiles As Boolean = False) As String

            If sFile.ToUpper.Contains(".XLS") = False And sFile.ToUpper.Contains(".XLSX") = False And sFile.ToUpper.Contains(".XLSM") = False Then
                Return "Il file non è un documento Excel: "
            End If

            ' Unlike the other readers, this method needs the path to exist on disk even when the
            ' cache is active.
            If IO.File.Exists(sFile) = False Then
                Return "Il file non esiste: " & sFile
            End If

            Dim ics As Integer = 0
            Try
                SpreadsheetInfo.SetLicense(LicenseKey)

                ics = 1

                Dim ef2 As ExcelFile

                '18/09/2024
                If sFile.ToUpper.Contains(".XLSM") Then
                    If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                        ef2 = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                    Else
                        ef2 = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                    End If
                Else
                    If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                        ef2 = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                    Else
                        ef2 = ExcelFile.Load(sFile, LoadOptions.XlsxDefault)
                    End If
                End If
                ics = 2

                ' ef starts empty and receives copies of the kept sheets; it then replaces the
                ' file content when stored.
                Dim ef As New ExcelFile

                ' With bAllFiles set, the first file is searched for the sheet and for the index
                ' sheet. If the sheet is missing and the count is above 1, files 2 up to the count
                ' are opened until one holds it, and ef2 is left on that file or on the last one
                ' opened.
                If bAllFiles Then

                    Dim ichar As Integer = 1 'Ogni volta parte sempre dal primo file !!!!
                    Dim bTro As Boolean = False

                    For iz As Integer = 0 To ef2.Worksheets.Count - 1
                        If ef2.Worksheets(iz).Name.ToUpper.Contains("NUMERO MAX PAGINE") Then
                            ' As in ReadSheetNames, any sheet whose name contains the marker
                            ' supplies the count from H1. The scan stops at the target, so only an
                            ' index sheet placed before it is read.
                            ichar = Val(ef2.Worksheets(iz).Rows(0).Cells(7).Value)
                        End If
                        If ef2.Worksheets(iz).Name.ToUpper = sSheet.ToUpper Then
                            bTro = True
                            Exit For
                        End If
                    Next

                    If bTro = False AndAlso ichar > 1 Then ' Non è più 1 quindi devo continuare

                        Dim spercorso As String = sFile.Replace(IO.Path.GetFileName(sFile), "")
                        For i = 2 To ichar

                            Dim xx As String = spercorso & IO.Path.GetFileNameWithoutExtension(sFile) & i.ToString & IO.Path.GetExtension(sFile)

                            If IO.File.Exists(sFile) Or ExistsInCache(sFile) Then

                                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                    ef2 = SessionHost.SpreadsheetCacheModule.Instance.GetFile(xx, False)
                                Else
                                    ef2 = ExcelFile.Load(xx, LoadOptions.XlsDefault)
                                End If

                                For iz As Integer = 0 To ef2.Worksheets.Count - 1
                                    If ef2.Worksheets(iz).Name.ToUpper = sSheet.ToUpper Then
                                        bTro = True
                                        Exit For
                                    End If

                                Next
                            End If
                            If bTro Then Exit For
                        Next

                    End If

                End If

                ' Copies every sheet of ef2 except the target, in order. AddCopy takes the sheet
                ' content, and the upper-cased name turns "Sheet1" into "SHEET1".
                For i = 0 To ef2.Worksheets.Count - 1
                    ics = 4
                    If ef2.Worksheets(i).Name.ToUpper = sSheet.ToUpper Then
                        Continue For
                    Else
                        ef.Worksheets.AddCopy(ef2.Worksheets(i).Name.ToUpper, ef2.Worksheets(i))
                    End If

                Next
                ics = 5
                ' Salva il risultato su di un file
                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                    ' The rebuilt workbook is stored under the path passed in as sFile.
                    SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, ef)
                Else
                    ef.Save(sFile, SaveOptions.XlsDefault)
                End If

                Return "" ' ONKLYOK
            Catch ex As Exception
                ' The step number is appended to the error text so that a failure can be placed
                ' between the load, the copy and the store.
                Return ex.Message & vbCrLf & ics.ToString
            End Try
        End Function

        ''' <summary>
        ''' Fills the grid with the text of the sheet named sSheet. The sheet is looked up, ignoring
        ''' case, in the first file and then in any continuation files that exist on disk when the
        ''' index sheet gives a count above 1. If the index sheet is requested and missing, it is
        ''' created and the grid is set to an empty layout. Returns "" on success, a warning string
        ''' when the sheet is found nowhere, or the exception text.
        ''' </summary>
        Public Function ReadWorksheetIntoGrid(ByVal sFile As String, ByVal sSheet As String, ByRef grid As UC_FLEXGRID.UC_DataGridView) As String

            If sFile.ToUpper.Contains(".XLS") = False And sFile.ToUpper.Contains(".XLSX") = False And sFile.ToUpper.Contains(".XLSM") = False Then
                Return "Il file non è un documento Excel: "
            End If

            Try

                SpreadsheetInfo.SetLicense(LicenseKey)

                Dim ef As ExcelFile
                '18/09/2024
                If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                    ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sFile, False)
                Else
                    ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                End If

                ' ws defaults to the first worksheet and is replaced only by a name match.
                Dim ws As ExcelWorksheet = ef.Worksheets(0)
                Dim ValTotO As Integer = -1
                Dim ivalorone As Integer = 1

                For iz As Integer = 0 To ef.Worksheets.Count - 1
                    If ef.Worksheets(iz).Name.ToUpper.Contains("NUMERO MAX PAGINE") Then
                        ' The count is normalised as it is read: values below 1 become 1 and are
                        ' written back into H1 with Str (" 1"). The change stays in memory unless
                        ' the workbook is stored later.
                        ivalorone = Val(ef.Worksheets(iz).Rows(0).Cells(7).Value)
                        If ivalorone < 1 Then ivalorone = 1
                        ef.Worksheets(iz).Rows(0).Cells(7).Value = Str(ivalorone)
                    End If
                    If ef.Worksheets(iz).Name.ToUpper = sSheet.ToUpper Then
                        ws = ef.Worksheets(iz)
                        ValTotO = iz
                        Exit For
                    End If
                Next

                ' A continuation file is checked only when it exists on disk, even with the cache
                ' active; when it does exist, it is read through GetFile.
                If ValTotO < 0 And ivalorone > 1 Then ' Non è più 1 quindi devo continuare

                    ' qui DEVO cercare su quello giusto
                    Dim spercorso As String = sFile.Replace(IO.Path.GetFileName(sFile), "")
                    For i = 2 To ivalorone

                        Dim sviliscy As String = spercorso & IO.Path.GetFileNameWithoutExtension(sFile) & i.ToString & IO.Path.GetExtension(sFile)

                        '19/11/2024
                        If IO.File.Exists(sviliscy) Then
                            If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                                ef = SessionHost.SpreadsheetCacheModule.Instance.GetFile(sviliscy, False)
                            Else
                                ef = ExcelFile.Load(sviliscy, LoadOptions.XlsDefault)
                            End If

                            For iz As Integer = 0 To ef.Worksheets.Count - 1
                                If ef.Worksheets(iz).Name.ToUpper = sSheet.ToUpper Then
                                    ws = ef.Worksheets(iz)
                                    ValTotO = iz
                                    Exit For
                                End If
                            Next
                        End If

                        If ValTotO >= 0 Then Exit For
                    Next
                End If

                Dim bBuonnewxx As Boolean = False

                ' The sheet was found nowhere. Only the index sheet is created on demand; any
                ' other name returns the warning and leaves the grid untouched.
                If ValTotO < 0 Then
                    'CREO UN NUOVO SHEET
                    If sSheet.ToUpper.Contains("NUMERO MAX PAGINE") Then
                        Dim wsXcx As ExcelWorksheet = ef.Worksheets.Add(sSheet.ToUpper.Trim)
                        ' The new index sheet gets "0" in A1 and B1, while the label and the count
                        ' "1" are written to G1 and H1 of ws.
                        wsXcx.Cells("A1").Value = "0" 'Colonne e righe azzerate
                        wsXcx.Cells("B1").Value = "0"
                        ws.Rows(0).Cells(6).Value = "NUMERO MAX PAGINE"
                        ws.Rows(0).Cells(7).Value = "1"

                        ' serve per avere lo zero file attivo e lo inserisce
                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                            ' Stored immediately so that later calls find the index sheet in the
                            ' first file.
                            SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, ef)
                        Else
                            ef.Save(sFile, SaveOptions.XlsDefault)
                        End If

                        ' The grid is reset to no fixed rows, 20 fixed columns and two rows, and
                        ' the call counts as a success.
                        grid.Clear()
                        grid.IsNewTable = False
                        grid.FixedRows = 0
                        grid.FixedCols = 20
                        grid.RowCount = 2
                        Return ""
                    End If

                    Return "Attenzione il file contiene ancora tutti i fogli."
                End If

                ' 25/11/2019 POSSIBILITà DI GENERARE LA TABELLA CON LE PROPRIETà IN QUANTO STANDARD.
                If sSheet.ToUpper.Contains("NUMERO MAX PAGINE") Then

                    ' An index sheet that exists but is empty gets the same starting cells and is
                    ' stored, so it has a count of at least 1 before it is read.
                    If ws.Rows.Count = 0 Or ws.Columns.Count = 0 Then

                        ws.Cells("A1").Value = "0" 'Colonne e righe azzerate
                        ws.Cells("B1").Value = "0"
                        ws.Rows(0).Cells(6).Value = "NUMERO MAX PAGINE"
                        ws.Rows(0).Cells(7).Value = "1"

                        ' serve per avere lo zero file attivo e lo inserisce
                        If SessionHost.SpreadsheetCacheModule.Instance IsNot Nothing Then
                            SessionHost.SpreadsheetCacheModule.Instance.StoreFile(sFile, ef)
                        Else
                            ef.Save(sFile, SaveOptions.XlsDefault)
                        End If

                    End If
                End If

                ' CalculateMaxUsedColumns sizes the table to the widest used row. AutoPreferString
                ' makes every cell text, so each value's ToString returns the text as read.
                Dim iMaxCols As Integer = ws.CalculateMaxUsedColumns()
                Dim dt As Object = ws.CreateDataTable(New CreateDataTableOptions With {.ColumnHeaders = False, .StartRow = 0, .NumberOfColumns = iMaxCols, .NumberOfRows = ws.Rows.Count, .Resolution = ColumnTypeResolution.AutoPreferString})
                Dim lr As List(Of String) = New List(Of String)
                Dim iln As Integer = 0

                With grid
                    .Clear()
                    .IsNewTable = False
                    .FixedRows = 0
                    .FixedCols = 0
                    .RowCount = 0
                    For Each dr As DataRow In dt.Rows
                        Dim sT As String = ""
                        ' iln tracks the widest row, which sets the grid's column count.
                        If dr.ItemArray.Length > iln Then iln = dr.ItemArray.Length
                        For si = 0 To dr.ItemArray.Length - 1
                            ' Each row becomes one tab-separated line for AddItems, so tabs inside
                            ' a value are removed before joining.
                            Dim sTi As String = dr(si).ToString.Replace(vbTab, "")
                            If si = 0 Then sT = sTi Else sT = sT & vbTab & sTi
                        Next
                        lr.Add(sT)
                    Next
                    ' The grid is only widened: a grid that is already wider than the sheet keeps
                    ' its extra columns.
                    If .ColumnCount < iln Then .ColumnCount = iln

                    .AddItems(lr, -1)

                End With

                Return "" ' ONKLYOK
            Catch ex As Exception
                Return ex.Message
            End Try

        End Function

        ' 10/06/2020

        Private Sub ResetUnusedStyles(ByVal ef As ExcelFile)

            ' Reassigns styles outside the set used by allocated cells. First the styles in use
            ' are gathered into a set, and every workbook style not in it is listed as unused.
            ' Then each cell whose style is in that list gets an equivalent used style from
            ' FindMatchingStyle, or the Normal style when nothing matches. Membership follows
            ' CellStyle equality.
            Dim usedStyles As New HashSet(Of CellStyle)()
            Dim unusedStyles As List(Of CellStyle)
            Dim normalStyle As CellStyle

            ' Gather all unique styles used in the ExcelFile and put them into a hash set.
            For Each ws As ExcelWorksheet In ef.Worksheets
                For Each row As ExcelRow In ws.Rows
                    ' Only allocated cells are visited, so cells that were never touched do not
                    ' mark a style as used.
                    For Each cell As ExcelCell In row.AllocatedCells
                        If cell.Style IsNot Nothing Then
                            usedStyles.Add(cell.Style)
                        End If
                    Next
                Next
            Next

            ' Gather all unused styles into a list.
            unusedStyles = New List(Of CellStyle)()

            For Each style As CellStyle In ef.Styles
                If Not usedStyles.Contains(style) Then
                    unusedStyles.Add(style)
                End If
            Next

            ' Get Normal/default style
            normalStyle = ef.Styles.Normal

            ' Reset unused styles to Normal style
            For Each ws As ExcelWorksheet In ef.Worksheets
                For Each row As ExcelRow In ws.Rows
                    For Each cell As ExcelCell In row.AllocatedCells
                        If unusedStyles.Contains(cell.Style) Then
                            ' If returns style1 when a match was found and normalStyle when
                            ' FindMatchingStyle gave Nothing.
                            Dim style1 As CellStyle = FindMatchingStyle(cell.Style, usedStyles)
                            cell.Style = If(style1, normalStyle)
                        End If
                    Next
                Next
            Next

        End Sub

        ''' <summary>
        ''' Returns the first style in the set with the same font name, size and colour, number
        ''' format and horizontal alignment, or Nothing when there is none. Fill, borders and font
        ''' weight are not compared. HashSet enumeration order is not defined, so when several
        ''' styles match, which one is returned is not fixed.
        ''' </summary>
        Private Function FindMatchingStyle(ByVal oCS As CellStyle, ByVal ha As HashSet(Of CellStyle)) As CellStyle

            For Each style1 In ha
                If style1.Font.Name = oCS.Font.Name AndAlso style1.Font.Size = oCS.Font.Size AndAlso style1.Font.Color = oCS.Font.Color AndAlso style1.NumberFormat = oCS.NumberFormat AndAlso style1.HorizontalAlignment = oCS.HorizontalAlignment Then
                    ' Same style found so dont add a new one
                    Return style1
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' A single-file form of WriteGridToWorksheet: it uses no index sheet and no cache, and
        ''' always loads from and saves to disk. Unless bNoFormat is set, it also copies column
        ''' widths, alignment, fonts, hidden columns, per-cell fonts and colours, and the grid's
        ''' print style. With bNoFormat set, only the header styling and the merges are applied.
        ''' Returns "" or the exception text after showing it.
        ''' </summary>
        Public Function SaveGridToWorksheet(ByVal sFile As String, ByVal sSheet As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bAppend As Boolean = True, Optional ByVal iTitleRows As Integer = 0, Optional ByVal bLandscape As Boolean = True, Optional ByVal bNoFormat As Boolean = False) As String

            If sFile.ToUpper.Contains(".XLS") = False And sFile.ToUpper.Contains(".XLSX") = False And sFile.ToUpper.Contains(".XLSM") = False Then
                Return "Il file non è un documento Excel: "
            End If

            Dim ics As Integer = 0
            Dim sOrigFile As String = sFile
            Dim spercorso As String = sFile.Replace(IO.Path.GetFileName(sFile), "")
            Dim arrayTypes() As Type = Nothing

            Try
                ics = 1

                Dim DT As New System.Data.DataTable
                ' Filled per column below and read by the conversion handler, so it has to be
                ' complete before InsertDataTable runs; indices above 200 raise an error.
                arrayTypes = New Type(200) {}
                Dim iMaxRig As Integer = 0
                Dim iMaxCol As Integer = 0
                With grid
                    iMaxCol = .ColumnCount
                    iMaxRig = .RowCount

                    For iCol = 0 To .ColumnCount - 1
                        Dim fe As Boolean = True
                        Dim ty As Type = .ColDataType(iCol)
                        arrayTypes(iCol) = ty
                        If fe Then DT.Columns.Add(.Columns(iCol).Name, GetType(String))
                    Next

                    ics = 2
                    If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                        Dim ro = DT.NewRow
                        For iCol = 0 To .ColumnCount - 1
                            ro(iCol) = .Columns(iCol).HeaderText
                        Next
                        DT.Rows.Add(ro)
                    End If

                    ics = 3
                    For Each dr As DataGridViewRow In .Rows
                        If dr.Visible = False Then Continue For
                        Dim row = DT.NewRow
                        For Each cx As DataGridViewCell In dr.Cells
                            Dim cindex As Integer = cx.ColumnIndex ' colonna
                            If cx.Value IsNot Nothing Then row(cx.ColumnIndex) = cx.Value
                        Next
                        DT.Rows.Add(row)
                    Next

                End With
                ics = 4

                sSheet = sSheet.Trim

                SpreadsheetInfo.SetLicense(LicenseKey)
                Dim ef As ExcelFile

                ' Appending reopens the existing file; otherwise any old file is deleted and the
                ' workbook starts empty.
                If IO.File.Exists(sFile) = True And bAppend = True Then
                    ef = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                Else
                    If IO.File.Exists(sFile) Then IO.File.Delete(sFile) 'A causa della storia dell'elemento 
                    ef = New ExcelFile
                End If

                ics = 5

                Dim ValTotO As Integer = -1
                Dim ws As ExcelWorksheet = Nothing
                ' The sheet match ignores case and outer spaces, and ValTotO stays -1 when there
                ' is no match.
                For iz As Integer = 0 To ef.Worksheets.Count - 1
                    If ef.Worksheets(iz).Name.ToUpper.Trim = sSheet.ToUpper.Trim Then
                        ws = ef.Worksheets(iz)
                        ValTotO = iz
                        Exit For
                    End If
                Next

                ics = 6
                If ws IsNot Nothing Then
                    ' ho già il foglio
                    If iMaxRig < ws.Rows.Count Then
                        'devo svuotare le righe sul fondo!!!!!

                        For Rimoj = ws.Rows.Count - 1 To 0 Step -1
                            If ws.Rows.Count = iMaxRig Then Exit For
                            If ws.Rows.Count > iMaxRig Then
                                ws.Rows.Remove(ws.Rows.Count - 1) 'Rimuovo dalla fine
                            End If
                        Next
                    End If

                    ics = 7
                    If iMaxCol < ws.Columns.Count Then
                        While True
                            If ws.Columns.Count = iMaxCol Then
                                Exit While
                            End If
                            If ws.Columns.Count > iMaxCol Then
                                ws.Columns.Remove(ws.Columns.Count - 1)
                            End If
                        End While
                    End If

                    ics = 8

                Else
                    ' With no sheet of that name, a new one is appended at the end of the
                    ' workbook.
                    If ValTotO < 0 Then ws = ef.Worksheets.Add(sSheet)
                End If
                ics = 9

                'Intanto stampa comunque le intestazioni
                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    If iTitleRows > 0 Then ws.NamedRanges.SetPrintTitles(ws.Rows(0), iTitleRows, ws.Columns(0), grid.ColumnCount - 1)
                End If

                ics = 10

                If bLandscape Then
                    ws.PrintOptions.Portrait = False
                End If

                ics = 11

                ws.PrintOptions.FitWorksheetWidthToPages = 1

                ws.PrintOptions.LeftMargin = 0.25
                ws.PrintOptions.RightMargin = 0.25
                ws.PrintOptions.BottomMargin = 0.5
                ws.PrintOptions.TopMargin = 0.5
                ws.PrintOptions.HeaderMargin = 0.25
                ws.PrintOptions.FooterMargin = 0.25
                ws.PrintOptions.StartPageNumber = 1
                ws.PrintOptions.UseStartPageNumber = True
                ws.PrintOptions.PrintHeadings = False
                ws.PrintOptions.PrintNotesSheetEnd = False

                ics = 12

                Dim oFont As New ExcelFont

                '17/10/2022
                oFont.Size = CType((CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font.Size - 1) * 20, Integer)

                oFont.Name = "Tahoma" ' Font name

                ics = 13
                Dim op As New InsertDataTableOptions With {.ColumnHeaders = False, .StartRow = 0, .StartColumn = 0}

                ' Runs for each cell as InsertDataTable converts it. In Decimal grid columns, text
                ' accepted by IsFormattedCode becomes a Double shown with a two-decimal thousands
                ' format. In Integer columns it becomes Val of the text. Other columns, and every
                ' column when bNoFormat is set, stay text.
                AddHandler op.DataTableCellToExcelCellConverting,
                   Sub(sender As Object, ev As DataTableCellToExcelCellConvertingEventArgs)
                       If bNoFormat = False Then
                           If arrayTypes(ev.DataTableColumnIndex) Is GetType(Decimal) Then
                               If AmountTools.AppHelpers.IsFormattedCode(CStr(ev.DataTableValue)) Then
                                   ' CDec parses the text with the current culture before the
                                   ' conversion to Double, so the number read follows the system
                                   ' decimal separator.
                                   ev.ExcelCellValue = CDbl(CDec(ev.DataTableValue))
                                   ev.ExcelCell.Style.NumberFormat = "#,##0.00"
                               End If
                           End If
                           If arrayTypes(ev.DataTableColumnIndex) Is GetType(Integer) Then
                               ' Val reads only '.' as a decimal point and stops at the first
                               ' character it cannot parse, so "1.234" gives 1.234 and "1,5" gives
                               ' 1.
                               If AmountTools.AppHelpers.IsFormattedCode(CStr(ev.DataTableValue)) Then ev.ExcelCellValue = Val(ev.DataTableValue)
                           End If
                       End If
                   End Sub

                ics = 14
                ws.InsertDataTable(DT, op)
                ' OK QUI IMPORTATO CON TYPE STRING
                If bNoFormat = False Then
                    ics = 15
                    For j = 0 To grid.ColumnCount - 1
                        ' Column widths are copied in pixels, and grid columns that are hidden are
                        ' hidden in the sheet too.
                        Dim newWidthX As Integer = grid.get_ColWidth(j) 'La larghezza del grid
                        Dim ihidden As Boolean = grid.isColHidden(j)
                        ws.Columns(j).SetWidth(newWidthX, LengthUnit.Pixel)

                        If grid.Columns(j).DefaultCellStyle IsNot Nothing Then
                            ' Left is the default; a grid column with centre or right alignment,
                            ' in any vertical position, overrides it.
                            ws.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Left

                            Select Case grid.Columns(j).DefaultCellStyle.Alignment
                                Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                                    'RIGHE CENTRO
                                    ws.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                            End Select

                            Select Case grid.Columns(j).DefaultCellStyle.Alignment
                                Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                                    ws.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Right

                            End Select

                        End If

                        If grid.DefaultCellStyle.Font IsNot Nothing Then
                            Dim fToB As System.Drawing.Font = grid.DefaultCellStyle.Font
                            ws.Columns(j).Style.Font.Name = fToB.Name
                            ' Points times 20 gives the twentieths of a point GemBox expects, so
                            ' 8.25 pt becomes 165.
                            ws.Columns(j).Style.Font.Size = fToB.Size * 20

                            If fToB.Bold Then
                                ws.Columns(j).Style.Font.Weight = ExcelFont.BoldWeight
                            Else
                                ws.Columns(j).Style.Font.Weight = ExcelFont.NormalWeight
                            End If
                        End If
                        If ihidden Then
                            ws.Columns(j).Hidden = ihidden

                        End If

                    Next
                End If

                ics = 16

                'Inserimento riga zero colonne con intestazione forzatamente in grassetto
                Dim ivalo As Integer = 0
                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    ivalo = 1
                    For i2 = 0 To grid.ColumnCount - 1
                        Dim fToB As System.Drawing.Font
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font IsNot Nothing Then

                            fToB = CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font

                            ws.Cells(0, i2).Style.Font.Name = fToB.Name
                            ws.Cells(0, i2).Style.Font.Size = fToB.Size * 20
                            If fToB.Bold Then
                                ws.Cells(0, i2).Style.Font.Weight = ExcelFont.BoldWeight
                            Else
                                ws.Cells(0, i2).Style.Font.Weight = ExcelFont.NormalWeight
                            End If
                            ws.Cells(0, i2).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                        End If
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor <> Color.Empty Then
                            ws.Cells(0, i2).Style.FillPattern.SetSolid(CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor)
                        End If
                    Next
                End If

                ' Gestisce solo le celle mergiate senza colorare le righe o le colonne 10/06/2020
                ics = 17
                For iR As Integer = 0 To grid.RowCount - 1
                    Dim iStart As Integer = -1
                    Dim iEnd As Integer = -1
                    For jc As Integer = 0 To grid.ColumnCount - 1
                        If bNoFormat = False Then

                            ics = 18
                            'Gestione bordini
                            If grid.Rows(iR).Cells(jc).Style IsNot Nothing Then
                                ' Font and alignment are copied only for cells that have their own
                                ' style with a font. The sheet row is iR + ivalo because of the
                                ' header row.
                                If grid.Rows(iR).Cells(jc).Style.Font IsNot Nothing Then
                                    Dim ftx As System.Drawing.Font = grid.Rows(iR).Cells(jc).Style.Font

                                    ws.Cells(iR + ivalo, jc).Style.Font.Name = ftx.Name
                                    ws.Cells(iR + ivalo, jc).Style.Font.Size = ftx.Size * 20 ' 17 max
                                    If ftx.Bold Then
                                        ws.Cells(iR + ivalo, jc).Style.Font.Weight = ExcelFont.BoldWeight
                                    Else
                                        ws.Cells(iR + ivalo, jc).Style.Font.Weight = ExcelFont.NormalWeight
                                    End If

                                    If grid.Rows(iR).Cells(jc).Style IsNot Nothing Then
                                        Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                            Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.TopLeft
                                                ws.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Left

                                        End Select

                                        Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                            Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                                                'RIGHE CENTRO
                                                ws.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                                        End Select

                                        Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                            Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                                                ws.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Right

                                        End Select
                                    End If

                                End If

                            End If
                        End If
                        'Merge delle celle mergiare
                        Dim iV As Integer = grid.isCellMerged(iR, jc)
                        ' Same run rule as in WriteGridToWorksheet: the run closes when a cell
                        ' returns a value other than its starting column.
                        If iStart >= 0 Then
                            If iV <> iStart Then
                                ics = 19
                                Dim ncell = iEnd - iStart + 1
                                Dim crX As CellRange = ws.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1)

                                ws.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1).Merged = True 'Me lo chiede
                                crX.Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                                iStart = -1
                                iEnd = -1
                                ' Partenza di una stanghetta nuova
                                If iV >= 0 Then
                                    iStart = jc
                                    iEnd = jc
                                End If
                            Else
                                iEnd = jc
                            End If
                        Else
                            ' Con la prima stanghetta
                            If iV >= 0 Then
                                iStart = jc
                                iEnd = jc
                            End If
                        End If

                    Next
                Next

                If bNoFormat = False Then
                    ics = 20
                    'ADDITIONAL: Standardizzo il colore background
                    For ir1 As Integer = 0 To grid.RowCount - 1
                        Dim iStart As Integer = -1
                        Dim iEnd As Integer = -1
                        For jc As Integer = 0 To grid.ColumnCount - 1

                            ' Back and fore colours are copied only when set, so an empty colour
                            ' leaves the sheet cell as it is.
                            If grid(jc, ir1).Style IsNot Nothing Then

                                Dim Cf As Color = grid(jc, ir1).Style.BackColor
                                Dim Cfo As Color = grid(jc, ir1).Style.ForeColor
                                If Cf.IsEmpty = False Then ws.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(Cf)

                                If Cfo.IsEmpty = False Then ws.Cells(ir1 + ivalo, jc).Style.Font.Color = Cfo
                            End If

                        Next
                    Next
                End If

                ' ADDITIONAL
                'STILI DI STAMPA GRIGLIATI
                If bNoFormat = False Then
                    ics = 21
                    ' SetGridStyle selects borders and striping. 2 gives top and bottom borders,
                    ' and 3 adds striping to that. 1 and 7 give all outside and inside borders,
                    ' and 6 gives striping with no borders. 0 skips the block, and any other value
                    ' gives neither. Both stripes and borders use the header back colour.
                    If grid.SetGridStyle = 0 Then
                    Else
                        Dim bright As Boolean = False
                        Dim MyHl As Color = grid.ColumnHeadersDefaultCellStyle.BackColor
                        Dim MYBORDER As LineStyle = LineStyle.Thin
                        Dim MyOUTSIDE As MultipleBorders = MultipleBorders.None

                        If grid.SetGridStyle = 3 Then 'Griglia rigata 1
                            bright = True
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 2 Then ' Griglia Nera 2
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 3 Then ' Rigata griglia nera extra Griglia Rigata 3
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                            bright = True
                        End If

                        If grid.SetGridStyle = 7 Or grid.SetGridStyle = 1 Then ' Griglia cella Nera 4
                            MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                        End If

                        If grid.SetGridStyle = 6 Then ' Rigata cella Nera 5
                            bright = True
                        End If

                        If grid.RowCount > ivalo Then
                            ' GetSubrangeAbsolute takes the first and last row and column,
                            ' inclusive: here rows ivalo to grid.RowCount - 1 across all grid
                            ' columns.
                            Dim MyBo As Object = ws.Cells.GetSubrangeAbsolute(ivalo, 0, grid.RowCount - 1, grid.ColumnCount - 1)
                            MyBo.Style.Borders.SetBorders(MyOUTSIDE, MyHl, MYBORDER)
                        End If

                        If bNoFormat = False Then
                            For ir1 As Integer = 0 To grid.RowCount - 1
                                For jc As Integer = 0 To grid.ColumnCount - 1
                                    ' Striping depends on the sheet row. With a header row, grid
                                    ' row 1 falls on sheet row 2 and is filled, while grid row 0
                                    ' falls on sheet row 1 and is not.
                                    If bright And IsEvenRow(ir1 + ivalo) Then ws.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(MyHl)
                                Next
                            Next

                            ' Header cells get full borders and the header colour fill whatever
                            ' the style number.
                            If ivalo > 0 Then
                                For jc As Integer = 0 To grid.ColumnCount - 1
                                    MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                                    ws.Cells(0, jc).Style.Borders.SetBorders(MyOUTSIDE, MyHl, MYBORDER)
                                    ws.Cells(0, jc).Style.FillPattern.SetSolid(MyHl)
                                Next
                            End If
                        End If

                    End If
                End If

                ' ADDITIONAL 2
                ' 10/06/2020
                If bNoFormat = False Then
                    ics = 22
                    ' Wrap text is turned on for every allocated cell, the header included.
                    For Each imzxr As ExcelRow In ws.Rows
                        For Each c4c As ExcelCell In imzxr.AllocatedCells
                            c4c.Style.WrapText = True
                        Next
                    Next

                End If
                ' The workbook, including any appended content, is already in memory, so the old
                ' file is removed before the save writes it again.
                If IO.File.Exists(sFile) = True Then IO.File.Delete(sFile)
                ics = 23
                ef.Save(sFile, SaveOptions.XlsDefault)

                Return "" 'ONKLYOK

            Catch ex As Exception

                Dim sEXC As String = ""
                If ex.Message.ToUpper.StartsWith("AGGIORNARE") Then sEXC = vbCrLf & "chiudere eventualmente processi EXCEL aperti."
                QuickMastro.MsgBoxOverrides.MsgBox("passaggio[" & ics.ToString & "]" & vbCrLf & ex.Message & sEXC, vbCritical, "Errore")
                Return ex.Message & sEXC
            End Try

        End Function

        ''' <summary>
        ''' Exports a copy of the grid after turning accounting-style negatives in Double and
        ''' Decimal columns into signed text, then passes it to ExportGridCore with one title row.
        ''' Returns True when ExportGridCore gives -1, and False for a bad extension or an export
        ''' error (0).
        ''' </summary>
        Public Function SaveGridWithNumberFix(ByVal sPath As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False, Optional ByVal iStartPage As Integer = 0, Optional ByVal sPageSuffix As String = "", Optional ByVal bPageInHeader As Boolean = False, Optional ByVal iSheetIndex As Integer = -1, Optional ByRef iLastPage As Integer = 0) As Boolean
            ' Accepted paths contain ".PDF", ".XLS" or ".CSV" anywhere in them; ".XLSX" is already
            ' covered by ".XLS".
            If sPath.ToUpper.Contains(".PDF") = False And sPath.ToUpper.Contains(".XLS") = False And sPath.ToUpper.Contains(".XLSX") = False And sPath.ToUpper.Contains(".CSV") = False Then

                QuickMastro.MsgBoxOverrides.MsgBox("Il percorso di salvataggio deve terminare con .PDF,.XLS o .CSV: " & sPath, vbInformation, "Errore")
                Return False
            End If

            ' 07/01/2019 forzo due virgole --- SE SONO DOUBLE

            Dim dgv2 As New UC_FLEXGRID.UC_DataGridView
            ' Working on a clone leaves the caller's grid unchanged while the text is rewritten.
            dgv2.Clone(grid)
            With dgv2
                For i1 As Integer = 0 To .ColumnCount - 1

                    If .ColDataType(i1) = GetType(Double) Or .ColDataType(i1) = GetType(Decimal) Then
                        For j1 As Integer = 0 To .RowCount - 1

                            Dim s2 As String = .TextMatrix(j1, i1).Trim
                            ' For example, "(1.234,50)" becomes "-1.234,50)" and then "-1.234,50".
                            ' Text that is not wrapped in parentheses is left as it is.
                            If s2.StartsWith("(") AndAlso s2.EndsWith(")") Then
                                s2 = "-" & s2.Substring(1)
                                s2 = s2.Replace(")", "")
                                .TextMatrix(j1, i1) = s2
                            End If
                        Next
                    End If
                Next
            End With

            Return ExportGridCore(sPath, dgv2, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, bNumeric, iSheetIndex, 1, iStartPage, sPageSuffix, bPageInHeader, iLastPage) <> 0 ' prima il portrait poi il resto

        End Function

        ''' <summary>
        ''' Adds the grid as a new sheet named after iSheetIndex to the workbook at sPath, loading
        ''' the workbook when it exists. Returns ExportGridCore's result: -1 on success, or 0 on
        ''' error or bad extension. iLastPage receives the last page number of the export.
        ''' </summary>
        Public Function SaveGridToSheet(ByVal sPath As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, ByVal iSheetIndex As Integer, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False, Optional ByVal iTitleRows As Integer = 1, Optional ByVal iStartPage As Integer = 0, Optional ByVal sPageSuffix As String = "", Optional ByRef iLastPage As Integer = 0) As Integer

            If sPath.ToUpper.Contains(".PDF") = False And sPath.ToUpper.Contains(".XLS") = False And sPath.ToUpper.Contains(".XLSX") = False And sPath.ToUpper.Contains(".CSV") = False Then
                QuickMastro.MsgBoxOverrides.MsgBox("Il percorso di salvataggio deve terminare con .PDF,.XLS o .CSV: " & sPath, vbInformation, "Errore")
                Return 0
            End If

            Dim iras As Integer = ExportGridCore(sPath, grid, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, bNumeric, iSheetIndex, iTitleRows, iStartPage, sPageSuffix, False, iLastPage)
            Return iras

        End Function

        ''' <summary>
        ''' The same export as SaveGridWithNumberFix but on the caller's grid, without the
        ''' parenthesis rewrite; returns True on success.
        ''' </summary>
        Public Function ExportGridToFile(ByVal sPath As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False, Optional ByVal iStartPage As Integer = 0, Optional ByVal sPageSuffix As String = "", Optional ByVal bPageInHeader As Boolean = False, Optional ByVal iSheetIndex As Integer = -1, Optional ByRef iLastPage As Integer = 0) As Boolean
            If sPath.ToUpper.Contains(".PDF") = False And sPath.ToUpper.Contains(".XLS") = False And sPath.ToUpper.Contains(".XLSX") = False And sPath.ToUpper.Contains(".CSV") = False Then

                QuickMastro.MsgBoxOverrides.MsgBox("Il percorso di salvataggio deve terminare con .PDF,.XLS o .CSV: " & sPath, vbInformation, "Errore")
                Return False
            End If

            ExportGridToFile = ExportGridCore(sPath, grid, bLandscape, sHeadLeft, sHeadCenter, sHeadRight, sFootLeft, sFootCenter, sFootRight, bNumeric, iSheetIndex, 1, iStartPage, sPageSuffix, bPageInHeader, iLastPage) <> 0

        End Function

        ''' <summary>
        ''' Loads an Excel file and saves it as PDF, with margins and one-page-wide scaling on every
        ''' sheet. Returns False when the file is missing. Load and save errors are not caught here
        ''' and reach the caller.
        ''' </summary>
        Public Function SetPrintOptionsAndSave(ByVal sFile As String, ByVal sPdfFile As String, Optional ByVal bLandscape As Boolean = False, Optional ByVal iStartPage As Integer = 1, Optional ByRef iPages As Integer = 0) As Boolean

            SpreadsheetInfo.SetLicense(LicenseKey)

            If IO.File.Exists(sFile) Then

                Dim ef As ExcelFile = ExcelFile.Load(sFile, LoadOptions.XlsDefault)
                Dim loadedSheet As ExcelWorksheet
                Dim newSheet As ExcelWorksheet = ef.Worksheets(0)
                Dim oPdfO As New PdfSaveOptions
                ' Orientation is set only on the first sheet; the other sheets keep their own.
                newSheet.PrintOptions.Portrait = True

                If bLandscape = True Then
                    newSheet.PrintOptions.Portrait = False
                End If

                Dim inmum As Integer = 0
                For Each loadedSheet In ef.Worksheets

                    loadedSheet.PrintOptions.FitWorksheetWidthToPages = 1

                    ' Set sheet to fit all columns of sheet ON ONE PAGE WIDTH
                    loadedSheet.PrintOptions.LeftMargin = 0.25
                    loadedSheet.PrintOptions.RightMargin = 0.25
                    loadedSheet.PrintOptions.BottomMargin = 0.5
                    loadedSheet.PrintOptions.TopMargin = 0.5
                    loadedSheet.PrintOptions.HeaderMargin = 0.25
                    loadedSheet.PrintOptions.FooterMargin = 0.25
                    ' Every sheet gets the same start number, but only the first forces it; the
                    ' others have UseStartPageNumber turned off.
                    loadedSheet.PrintOptions.StartPageNumber = iStartPage 'Forza tutta la numerazione
                    If inmum = 0 Then
                        loadedSheet.PrintOptions.UseStartPageNumber = True
                    Else
                        loadedSheet.PrintOptions.UseStartPageNumber = False
                    End If

                    loadedSheet.PrintOptions.PrintHeadings = False
                    loadedSheet.PrintOptions.PrintNotesSheetEnd = False
                    inmum += 1
                Next

                ' The whole workbook goes into the PDF, not only the active sheet.
                oPdfO.SelectionType = SelectionType.EntireFile

                ef.Save(sPdfFile, oPdfO)

                Return True

            Else

                Return False

            End If

        End Function

        ''' <summary>
        ''' The shared grid exporter. It builds a string DataTable from the visible rows, writes it
        ''' into a new sheet, styles the sheet like the grid, and saves it as PDF, CSV or Excel
        ''' depending on the path. It then paginates the workbook, sets iLastPage, replaces the page
        ''' markers in the cells and saves again. Returns -1 on success and 0 after showing the
        ''' error.
        ''' </summary>
        Private Function ExportGridCore(ByVal sPath As String, ByRef grid As UC_FLEXGRID.UC_DataGridView, Optional ByVal bLandscape As Boolean = False, Optional ByVal sHeadLeft As String = Nothing, Optional ByVal sHeadCenter As String = Nothing, Optional ByVal sHeadRight As String = Nothing, Optional ByVal sFootLeft As String = Nothing, Optional ByVal sFootCenter As String = Nothing, Optional ByVal sFootRight As String = Nothing, Optional ByVal bNumeric As Boolean = False, Optional ByVal iSheetIndex As Integer = -1, Optional ByVal iTitleRows As Integer = 1, Optional ByVal iStartPage As Integer = 0, Optional ByVal sPageSuffix As String = "", Optional ByVal bPageInHeader As Boolean = False, Optional ByRef iLastPage As Integer = 0) As Integer

            Dim iRet As Integer = -1
            ' iLastPage starts at iStartPage, so a failure before pagination hands the caller back
            ' its start value.
            iLastPage = iStartPage ' le uso per l'aggiornamento delle pagine INIZIALI
            ' For the "GEMEXPI" document type, the left header and footer texts are cleared before
            ' use.
            If Activation.LicenseChecks.DocumentType = "GEMEXPI" Then
                sHeadLeft = ""
                sFootLeft = ""
            End If

            ' Create DataTable.
            Dim DT As New System.Data.DataTable
            Dim arrayTypes(200) As Type

            Try
                ' Create columns for DataTable according to column types of DataGridView.
                With grid
                    For si = 0 To .ColumnCount - 1
                        Dim fe As Boolean = True
                        Dim ty As Type = .ColDataType(si)
                        arrayTypes(si) = ty
                        If fe Then DT.Columns.Add(.Columns(si).Name, GetType(String))
                    Next

                    If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                        Dim ro = DT.NewRow
                        For si = 0 To .ColumnCount - 1
                            ro(si) = .Columns(si).HeaderText
                        Next
                        DT.Rows.Add(ro)
                    End If

                    ' The grid's decimal separator decides how numeric text is rewritten below.
                    Dim sYM As String = .DecimalSeparator
                    For Each dr As DataGridViewRow In .Rows
                        If dr.Visible = False Then Continue For
                        Dim row = DT.NewRow
                        For Each ce As DataGridViewCell In dr.Cells
                            Dim cindex As Integer = ce.ColumnIndex ' colonna

                            If ce.Value IsNot Nothing Then
                                ''''''' TOLGO IMMAGINI BITMAP

                                If ce.GetType = GetType(DataGridViewImageCell) Then
                                    ' Image cells are written as empty text.
                                    row(ce.ColumnIndex) = "" 'Sbianca le immagini 
                                Else

                                    ' With bNumeric set, numeric grid columns go through the
                                    ' separator-based rewrite; every other cell goes through
                                    ' NormalizeDecimalText.
                                    If bNumeric AndAlso (arrayTypes(cindex) = GetType(Double) Or arrayTypes(cindex) = GetType(Decimal) Or arrayTypes(cindex) = GetType(Integer)) Then

                                        'DECIMALI E DOUBLE
                                        'Inibisce la logica di campo decimali su Excel mantenendo il separatore decimali da lui formattato nella visualizzazione

                                        If ce.Value.ToString.Trim <> "" AndAlso Not ce.Value.ToString.Contains("*") AndAlso AmountTools.AppHelpers.IsFormattedCode(ce.Value.ToString) Then
                                            ' Numeric text becomes a '.'-decimal number string.
                                            ' With ',' as separator, "1.234,56" gives "1234.56";
                                            ' otherwise "1,234.56" gives "1234.56". Str adds a
                                            ' leading space, which Trim removes. Text with '*', or
                                            ' text not accepted by IsFormattedCode, goes through
                                            ' NormalizeDecimalText instead.
                                            If sYM = "," Then
                                                row(ce.ColumnIndex) = Str(Val(ce.Value.ToString.Replace(".", "").Replace(",", "."))).Trim
                                            Else
                                                row(ce.ColumnIndex) = Str(Val(ce.Value.ToString.Replace(",", ""))).Trim
                                            End If
                                        Else
                                            row(ce.ColumnIndex) = Formatting.AmountFormatter.NormalizeDecimalText(ce.Value.ToString)
                                        End If
                                    Else
                                        'Standardizzo

                                        row(ce.ColumnIndex) = Formatting.AmountFormatter.NormalizeDecimalText(ce.Value.ToString)

                                    End If

                                End If
                            End If
                        Next
                        DT.Rows.Add(row)
                    Next

                End With

                SpreadsheetInfo.SetLicense(LicenseKey)
                Dim ef As ExcelFile
                Dim worksheet As ExcelWorksheet

                ' A negative index creates a one-sheet workbook with a sheet named "GEMBOX", which
                ' replaces the file on save. A zero or positive index adds a sheet named with six
                ' digits, where 7 gives "000007", to the existing file.
                If iSheetIndex < 0 Then
                    ef = New ExcelFile
                    worksheet = ef.Worksheets.Add("GEMBOX") ' Creo foglio nuovo
                Else
                    If IO.File.Exists(sPath) Then
                        ef = ExcelFile.Load(sPath)
                    Else
                        ef = New ExcelFile
                    End If
                    worksheet = ef.Worksheets.Add(iSheetIndex.ToString("000000"))
                End If

                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    If iTitleRows > 0 Then worksheet.NamedRanges.SetPrintTitles(worksheet.Rows(0), iTitleRows, worksheet.Columns(0), grid.ColumnCount - 1)
                End If

                If bLandscape Then
                    worksheet.PrintOptions.Portrait = False
                End If

                worksheet.PrintOptions.FitWorksheetWidthToPages = 1

                worksheet.PrintOptions.LeftMargin = 0.25
                worksheet.PrintOptions.RightMargin = 0.25
                worksheet.PrintOptions.BottomMargin = 0.5
                worksheet.PrintOptions.TopMargin = 0.5
                worksheet.PrintOptions.HeaderMargin = 0.25
                worksheet.PrintOptions.FooterMargin = 0.25
                ' Page numbering starts one after iStartPage, so 0 gives page 1.
                worksheet.PrintOptions.StartPageNumber = iStartPage + 1
                worksheet.PrintOptions.UseStartPageNumber = True
                worksheet.PrintOptions.PrintHeadings = False
                worksheet.PrintOptions.PrintNotesSheetEnd = False

                Dim oFont As New ExcelFont
                ' 140 twentieths of a point gives a 7 pt font for the header and footer texts.
                oFont.Size = 140
                oFont.Name = "Tahoma" ' Font name

                ' Each non-empty header or footer text is appended to its section in oFont. Text
                ' that IsDate accepts is first enclosed in "0" characters, and every text is given
                ' a "0" prefix.
                If sHeadCenter IsNot Nothing And sHeadCenter <> "" Then
                    If IsDate(sHeadCenter) Then sHeadCenter = "0" & sHeadCenter & "0"

                    worksheet.HeadersFooters.DefaultPage.Header.CenterSection.Append("0" & sHeadCenter, oFont)
                End If

                If sHeadLeft IsNot Nothing And sHeadLeft <> "" Then
                    If IsDate(sHeadLeft) Then sHeadLeft = "0" & sHeadLeft & "0"

                    worksheet.HeadersFooters.DefaultPage.Header.LeftSection.Append("0" & sHeadLeft.Trim, oFont)
                End If

                If sHeadRight IsNot Nothing And sHeadRight <> "" Then
                    If IsDate(sHeadRight) Then sHeadRight = "0" & sHeadRight & "0"

                    worksheet.HeadersFooters.DefaultPage.Header.RightSection.Append("0" & sHeadRight.Trim, oFont)
                End If

                If sFootLeft IsNot Nothing And sFootLeft <> "" Then
                    If IsDate(sFootLeft) Then sFootLeft = "0" & sFootLeft & "0"

                    worksheet.HeadersFooters.DefaultPage.Footer.LeftSection.Append("0" & sFootLeft.Trim, oFont)
                End If

                If sFootCenter IsNot Nothing And sFootCenter <> "" Then
                    If IsDate(sFootCenter) Then sFootCenter = "0" & sFootCenter & "0"

                    worksheet.HeadersFooters.DefaultPage.Footer.CenterSection.Append("0" & sFootCenter.Trim, oFont)
                End If

                ' A "Pag." label with the suffix and the page number field goes into the right
                ' footer when bPageInHeader is False and sHeadRight is empty. It goes into the
                ' right header when bPageInHeader is True and sFootRight is empty.
                If bPageInHeader = False Then
                    If sHeadRight Is Nothing Or sHeadRight = "" Then
                        With worksheet.HeadersFooters.DefaultPage.Footer.RightSection
                            .Append("Pag." & sPageSuffix, oFont)
                            .Append(HeaderFooterFieldType.PageNumber, oFont)
                        End With
                    End If
                Else
                    If sFootRight Is Nothing Or sFootRight = "" Then
                        With worksheet.HeadersFooters.DefaultPage.Header.RightSection
                            .Append("Pag." & sPageSuffix, oFont)
                            .Append(HeaderFooterFieldType.PageNumber, oFont)
                        End With
                    End If
                End If

                Dim op As New InsertDataTableOptions With {.ColumnHeaders = False, .StartRow = 0, .StartColumn = 0}

                ' Turns text back into numbers according to the grid column type. Bitmap columns
                ' become empty. Decimal and Double columns with numeric text become Val numbers
                ' with a two-decimal thousands format, and Integer columns become Val numbers. Val
                ' reads '.' as the decimal point, so "1234.56" gives 1234.56; text that IsNumeric
                ' rejects stays text.
                AddHandler op.DataTableCellToExcelCellConverting,
                    Sub(sender As Object, ev As DataTableCellToExcelCellConvertingEventArgs)

                        If arrayTypes(ev.DataTableColumnIndex) Is GetType(Bitmap) Then
                            ev.ExcelCellValue = "" 'Sbianca le immagini 
                            Exit Sub
                        End If

                        If arrayTypes(ev.DataTableColumnIndex) Is GetType(Decimal) Or arrayTypes(ev.DataTableColumnIndex) Is GetType(Double) Then
                            If ev.DataTableValue Is Nothing Then Exit Sub
                            If IsNumeric(ev.DataTableValue) = False Then Exit Sub
                            If ev.DataTableValue.ToString.Trim <> "" Then
                                ev.ExcelCellValue = Val(ev.DataTableValue)
                                ev.ExcelCell.Style.NumberFormat = "#,##0.00"
                            End If
                        ElseIf arrayTypes(ev.DataTableColumnIndex) Is GetType(Integer) Then
                            If ev.DataTableValue Is Nothing Then Exit Sub
                            If IsNumeric(ev.DataTableValue) = False Then Exit Sub
                            ev.ExcelCellValue = Val(ev.DataTableValue)
                        Else

                        End If

                    End Sub

                worksheet.InsertDataTable(DT, op)

                ' Column width, alignment, font and hidden state mirror the grid, as in
                ' SaveGridToWorksheet.
                For j = 0 To grid.ColumnCount - 1
                    Dim newWidthX As Integer = grid.get_ColWidth(j) 'La larghezza del grid
                    Dim ihidden As Boolean = grid.isColHidden(j)
                    worksheet.Columns(j).SetWidth(newWidthX, LengthUnit.Pixel)

                    If grid.Columns(j).DefaultCellStyle IsNot Nothing Then
                        worksheet.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Left

                        Select Case grid.Columns(j).DefaultCellStyle.Alignment
                            Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                                'RIGHE CENTRO
                                worksheet.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                        End Select

                        Select Case grid.Columns(j).DefaultCellStyle.Alignment
                            Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                                worksheet.Columns(j).Style.HorizontalAlignment = HorizontalAlignmentStyle.Right

                        End Select

                    End If

                    If grid.DefaultCellStyle.Font IsNot Nothing Then
                        Dim fToB As System.Drawing.Font = grid.DefaultCellStyle.Font
                        worksheet.Columns(j).Style.Font.Name = fToB.Name
                        worksheet.Columns(j).Style.Font.Size = fToB.Size * 20

                        If fToB.Bold Then
                            worksheet.Columns(j).Style.Font.Weight = ExcelFont.BoldWeight
                        Else
                            worksheet.Columns(j).Style.Font.Weight = ExcelFont.NormalWeight
                        End If
                    End If
                    If ihidden Then
                        worksheet.Columns(j).Hidden = ihidden

                    End If

                Next

                ' GridColor is used for borders and stripes in the PDF branch, and for borders and
                ' the header fill in the Excel branch.
                Dim bColorXY As Color = grid.GridColor
                Dim ivalo As Integer = 0
                If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersVisible Then
                    ivalo = 1
                    For i1 = 0 To grid.ColumnCount - 1
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font IsNot Nothing Then
                            ' The header row height is the grid's header height times 16.
                            worksheet.Rows(0).Height = CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersHeight * 16

                            Dim fToB As System.Drawing.Font = CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.Font

                            worksheet.Cells(0, i1).Style.Font.Name = fToB.Name
                            worksheet.Cells(0, i1).Style.Font.Size = fToB.Size * 20
                            If fToB.Bold Then
                                worksheet.Cells(0, i1).Style.Font.Weight = ExcelFont.BoldWeight
                            Else
                                worksheet.Cells(0, i1).Style.Font.Weight = ExcelFont.NormalWeight
                            End If
                            worksheet.Cells(0, i1).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                        End If
                        If CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor <> Color.Empty Then
                            worksheet.Cells(0, i1).Style.FillPattern.SetSolid(CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor)
                        End If
                    Next
                End If

                ' Gestisce solo le celle mergiate senza colorare le righe o le colonne 10/06/2020

                For iR As Integer = 0 To grid.RowCount - 1
                    Dim iStart As Integer = -1
                    Dim iEnd As Integer = -1
                    For jc As Integer = 0 To grid.ColumnCount - 1

                        'Gestione bordini
                        If grid.Rows(iR).Cells(jc).Style IsNot Nothing Then
                            If grid.Rows(iR).Cells(jc).Style.Font IsNot Nothing Then
                                Dim ftx As System.Drawing.Font = grid.Rows(iR).Cells(jc).Style.Font

                                worksheet.Cells(iR + ivalo, jc).Style.Font.Name = ftx.Name
                                worksheet.Cells(iR + ivalo, jc).Style.Font.Size = ftx.Size * 20 ' 17 max
                                If ftx.Bold Then
                                    worksheet.Cells(iR + ivalo, jc).Style.Font.Weight = ExcelFont.BoldWeight
                                Else
                                    worksheet.Cells(iR + ivalo, jc).Style.Font.Weight = ExcelFont.NormalWeight
                                End If

                                If grid.Rows(iR).Cells(jc).Style IsNot Nothing Then
                                    Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                        Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.TopLeft
                                            worksheet.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Left

                                    End Select

                                    Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                        Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
                                            'RIGHE CENTRO
                                            worksheet.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Center
                                    End Select

                                    Select Case grid.Rows(iR).Cells(jc).Style.Alignment
                                        Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
                                            worksheet.Cells(iR + ivalo, jc).Style.HorizontalAlignment = HorizontalAlignmentStyle.Right

                                    End Select
                                End If

                            End If

                        End If

                        'Merge delle celle mergiare
                        Dim iV As Integer = grid.isCellMerged(iR, jc)
                        If iStart >= 0 Then
                            If iV <> iStart Then
                                Dim ncell = iEnd - iStart + 1
                                Dim crX As CellRange = worksheet.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1)

                                worksheet.Cells.GetSubrangeRelative(iR + ivalo, iStart, ncell, 1).Merged = True 'Me lo chiede
                                crX.Style.HorizontalAlignment = HorizontalAlignmentStyle.Left
                                iStart = -1
                                iEnd = -1
                                ' Partenza di una stanghetta nuova
                                If iV >= 0 Then
                                    iStart = jc
                                    iEnd = jc
                                End If
                            Else
                                iEnd = jc
                            End If
                        Else
                            ' Con la prima stanghetta
                            If iV >= 0 Then
                                iStart = jc
                                iEnd = jc
                            End If
                        End If

                    Next
                Next

                'ADDITIONAL: Standardizzo il colore background
                For ir1 As Integer = 0 To grid.RowCount - 1
                    Dim iStart As Integer = -1
                    Dim iEnd As Integer = -1
                    For jc As Integer = 0 To grid.ColumnCount - 1

                        If grid(jc, ir1).Style IsNot Nothing Then

                            Dim Cf As Color = grid(jc, ir1).Style.BackColor
                            Dim Cfo As Color = grid(jc, ir1).Style.ForeColor
                            If Cf.IsEmpty = False Then worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(Cf)

                            If Cfo.IsEmpty = False Then worksheet.Cells(ir1 + ivalo, jc).Style.Font.Color = Cfo
                        End If

                    Next
                Next

                ' NUOVO 05/05/2018
                ' 10/06/2020
                If sPath.ToUpper.Contains(".PDF") Then
                    ' 30/03/2019 problemi di stampa

                    If grid.SetGridStyle = 0 Then
                    Else
                        ' PDF branch: the same style numbers as in SaveGridToWorksheet, but in
                        ' GridColor. Every data cell also gets its own borders. When striping is
                        ' on, even sheet rows are filled and the remaining rows are set to white.
                        Dim bright As Boolean = False
                        Dim MYBORDER As LineStyle = LineStyle.Thin
                        Dim MyOUTSIDE As MultipleBorders = MultipleBorders.None

                        If grid.SetGridStyle = 3 Then 'Griglia rigata 1
                            bright = True
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 2 Then ' Griglia Nera 2
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 3 Then ' Rigata griglia nera extra Griglia Rigata 3
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                            bright = True
                        End If

                        If grid.SetGridStyle = 7 Or grid.SetGridStyle = 1 Then ' Griglia cella Nera 4
                            MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                        End If

                        If grid.SetGridStyle = 6 Then ' Rigata cella Nera 5
                            bright = True
                        End If

                        If grid.RowCount > ivalo Then
                            Dim MyBo As Object = worksheet.Cells.GetSubrangeAbsolute(ivalo, 0, grid.RowCount - 1, grid.ColumnCount - 1)
                            MyBo.Style.Borders.SetBorders(MyOUTSIDE, bColorXY, MYBORDER)
                        End If

                        ' MULTICOLOR BY ROW
                        For ir1 As Integer = 0 To grid.RowCount - 1
                            For jc As Integer = 0 To grid.ColumnCount - 1
                                worksheet.Cells(ir1 + ivalo, jc).Style.Borders.SetBorders(MyOUTSIDE, bColorXY, MYBORDER)
                                If bright And IsEvenRow(ir1 + ivalo) Then worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(bColorXY)
                            Next
                        Next

                        'TITLES
                        If ivalo > 0 Then
                            For jc As Integer = 0 To grid.ColumnCount - 1
                                MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                                worksheet.Cells(0, jc).Style.Borders.SetBorders(MyOUTSIDE, bColorXY, MYBORDER)
                                worksheet.Cells(0, jc).Style.FillPattern.SetSolid(bColorXY)
                            Next
                        End If

                        If bright Then
                            For ir1 As Integer = 0 To grid.RowCount - 1
                                For jc As Integer = 0 To grid.ColumnCount - 1
                                    If bright And IsEvenRow(ir1 + ivalo) Then
                                        worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(bColorXY)
                                    Else
                                        worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(Color.White)
                                    End If
                                Next
                            Next
                        End If

                    End If

                    ' This first save writes the styled file before pagination; the file is
                    ' written again after the markers are replaced.
                    ef.Save(sPath, SaveOptions.PdfDefault)
                Else
                    ' 10/06/2020 SOLO CON GLI EXPORT DI EXCEL
                    If grid.SetGridStyle = 0 Then
                    Else
                        ' Excel branch: when a style is set, stripes use WhiteSmoke on even sheet
                        ' rows and White everywhere else, while borders and the header fill use
                        ' GridColor.
                        Dim bright As Boolean = False
                        Dim MyHl As Color = CType(grid, UC_FLEXGRID.UC_DataGridView).ColumnHeadersDefaultCellStyle.BackColor
                        Dim MYBORDER As LineStyle = LineStyle.Thin
                        Dim MyOUTSIDE As MultipleBorders = MultipleBorders.None

                        If grid.SetGridStyle = 3 Then 'Griglia rigata 1
                            bright = True
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 2 Then ' Griglia Nera 2
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                        End If

                        If grid.SetGridStyle = 3 Then ' Rigata griglia nera extra Griglia Rigata 3
                            MyOUTSIDE = MultipleBorders.Top Or MultipleBorders.Bottom
                            bright = True
                        End If

                        If grid.SetGridStyle = 7 Or grid.SetGridStyle = 1 Then ' Griglia cella Nera 4
                            MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                        End If

                        If grid.SetGridStyle = 6 Then ' Rigata cella Nera 5
                            bright = True
                        End If

                        If grid.RowCount > ivalo Then
                            Dim MyBo As Object = worksheet.Cells.GetSubrangeAbsolute(ivalo, 0, grid.RowCount - 1, grid.ColumnCount - 1)
                            MyBo.Style.Borders.SetBorders(MyOUTSIDE, bColorXY, MYBORDER)
                        End If

                        For ir1 As Integer = 0 To grid.RowCount - 1
                            For jc As Integer = 0 To grid.ColumnCount - 1

                                'BY ROW
                                If bright And IsEvenRow(ir1 + ivalo) Then
                                    worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(Color.WhiteSmoke)
                                Else
                                    worksheet.Cells(ir1 + ivalo, jc).Style.FillPattern.SetSolid(Color.White)
                                End If

                            Next
                        Next

                        'TITLES
                        If ivalo > 0 Then
                            For jc As Integer = 0 To grid.ColumnCount - 1
                                MyOUTSIDE = MultipleBorders.Outside Or MultipleBorders.Inside
                                worksheet.Cells(0, jc).Style.Borders.SetBorders(MyOUTSIDE, bColorXY, MYBORDER)

                                worksheet.Cells(0, jc).Style.FillPattern.SetSolid(bColorXY)

                            Next

                        End If

                    End If

                    For Each xlRow As ExcelRow In worksheet.Rows
                        For Each cl As ExcelCell In xlRow.AllocatedCells
                            cl.Style.WrapText = True
                        Next
                    Next

                    ' A path containing ".CSV" is saved as CSV, which keeps only values; any other
                    ' path is saved with XlsDefault options whatever its extension.
                    If sPath.ToUpper.Contains(".CSV") Then
                        ef.Save(sPath, SaveOptions.CsvDefault)
                    Else
                        ef.Save(sPath, SaveOptions.XlsDefault)
                    End If

                End If

                Dim oPO As New PaginatorOptions With {.SelectionType = SelectionType.EntireFile}
                ' Pages are counted over the whole file, so in an existing workbook the earlier
                ' sheets add to the count. For example, iStartPage 10 with 3 pages gives iLastPage
                ' 12.
                Dim imaxpage As Integer = ef.GetPaginator(oPO).Pages.Count

                'Ricalcolo il valore di pages finali reali !
                Dim iyz As Integer = iStartPage + imaxpage - 1
                ' Qui sostituisco il valore con la pagina corretta
                iLastPage = iyz
                Dim bres As Boolean = False
                ' Scans sheet rows 0 to RowCount - 1, header included. Text containing the marker
                ' in PageCountMarker gets the total page count, and text containing the marker in
                ' PageNumberMarker gets iLastPage. Both are written as three digits, so 12 becomes "012".
                For i1 As Integer = 0 To grid.RowCount - 1
                    For j1 As Integer = 0 To grid.ColumnCount - 1
                        If CType(worksheet.Cells(i1, j1).Value, Object) IsNot Nothing Then
                            Dim s1 As String = CType(worksheet.Cells(i1, j1).Value, Object).ToString ' Contenuto
                            If s1.Contains(PageCountMarker) Then
                                s1 = s1.Replace(PageCountMarker, imaxpage.ToString("000"))
                                worksheet.Cells(i1, j1).Value = s1
                                bres = True
                            End If

                            If s1.Contains(PageNumberMarker) Then
                                s1 = s1.Replace(PageNumberMarker, iyz.ToString("000"))
                                worksheet.Cells(i1, j1).Value = s1
                                bres = True
                            End If
                        End If
                    Next
                Next

                'FORZA DIRETTAMENTE IL FILE CON IL PUNTATORE
                If sPath.ToUpper.Contains(".PDF") Then
                    ' Saved again so that the file contains the replaced markers.
                    ef.Save(sPath, SaveOptions.PdfDefault)
                Else
                    If sPath.ToUpper.Contains(".CSV") Then
                        ef.Save(sPath, SaveOptions.CsvDefault)
                    Else
                        ef.Save(sPath, SaveOptions.XlsDefault)
                    End If

                End If

                ' -1 is the success value, and the public wrappers compare the result with 0.
                iRet = -1

            Catch ex As Exception
                ' Errors are shown in a message box and reported as 0.
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore Exporte")
                iRet = 0
            End Try

            Return iRet ' Operazione andata a buon fine

        End Function

        Public Function IsEvenRow(ByVal iRow As Integer) As Boolean

            ' Sheet rows 0, 2, 4 and so on are even. With a header row, these are the header and
            ' grid rows 1, 3 and so on.
            Return iRow Mod 2 = 0
        End Function

        ''' <summary>
        ''' Copies the value and style of each allocated cell to the cell of the same name (for
        ''' example "C5") in the target, then every column width and row height up to the source's
        ''' counts. Only values, styles, widths and heights are carried over.
        ''' </summary>
        Private Sub CopyWorksheet(ByVal wsSource As ExcelWorksheet, ByVal wsTarget As ExcelWorksheet)
            For Each r As ExcelRow In wsSource.Rows
                For Each ce As ExcelCell In r.AllocatedCells
                    Dim oCell As Object = wsTarget.Cells(ce.Name)
                    oCell.Value = ce.Value
                    oCell.Style = ce.Style
                Next
            Next

            For j = 0 To wsSource.Columns.Count - 1
                wsTarget.Columns(j).Width = wsSource.Columns(j).Width
            Next

            For i = 0 To wsSource.Rows.Count - 1
                wsTarget.Rows(i).Height = wsSource.Rows(i).Height
            Next
        End Sub

    End Module

End Namespace
