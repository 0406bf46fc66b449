' Lets the user create, edit, save and delete per-client mapping templates stored as
' "<name>_Template.xlsx" under the client data folder, and preview a sample workbook to see its
' numbered columns. The cmdOK handler builds the template path into _selectedFilter and fills or
' initialises the mapping grid; the save and delete handlers then act on that same path, so cmdOK
' has to run first. Cell (0,0) of the mapping grid carries the start row shown in cmbInizioRiga:
' it is read on load and written back just before saving. After a save or delete,
' RefreshModelloLists rescans the folder and refills the combos.
Imports System.IO
Imports AmountTools
Imports CsvSupport
Imports SessionState

Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form
    ' SetGridStyle value with no predefined look (8 has no branch in the grid): the grid keeps the colours and fonts set after it.
    Private Enum vbGridPredefined
        vbGridCustom = 8
    End Enum

    ''' <summary>
    ''' Builds the mapping grid for the typed template name: an existing file has its first-row
    ''' values kept and restored after the grid is reset, and a missing one gets an empty grid that
    ''' a later save creates on disk.
    ''' </summary>
    Private Sub LoadModelGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim tipoModello As String = cmbTipoModello.Text.Trim
        ' An empty name also hides the configuration frame, so no grid from an earlier name stays
        ' open for editing.
        If tipoModello = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Specificare il nome del file Modello da configurare!!!", MsgBoxStyle.Exclamation, SessionState.AppState.ProductName)
            frameModelloConfig.Visible = False
            Exit Sub
        End If

        ' The path is stored even when no file exists yet, because ApplyModelloConfig and
        ' DeleteModelloFile both use _selectedFilter; for example, the name "FATTURA" gives
        ' "...\FATTURA_Template.xlsx" under the template subfolder.
        _selectedFilter = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & _path_sep & CartellaDatiTabelle & _path_sep & CartellaModelliPrs & _path_sep & tipoModello & "_Template.xlsx"
        If File.Exists(_selectedFilter) Then

            ' Loads the saved template, split on semicolons, straight into the grid that is
            ' reformatted below.
            Call ExcelExport.LoadFileIntoGrid(_selectedFilter, gridModelloBase, True, ";"c)
            ' Row 0 is copied out before the grid is reset, because the Clear and RowCount = 1
            ' calls below would wipe the loaded values.
            Dim myCmdArray(10) As String
            For i = 0 To 10
                ' The ColumCount guard leaves slots empty for columns the file lacks, so a file
                ' with fewer than 11 columns does not index past the grid.
                If i < gridModelloBase.ColumCount Then myCmdArray(i) = gridModelloBase.TextMatrix(0, i).Trim

            Next i
            ' Val keeps only the leading number, so "05" shows as "5" and text that does not start
            ' with a digit shows as "0".
            cmbInizioRiga.Text = Val(gridModelloBase.TextMatrix(0, 0)).ToString

            With gridModelloBase
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Dim vFontSize As Single = 9
                .GridColor = Color.LightGray
                .SetGridStyle = vbGridPredefined.vbGridCustom  'griglia OWNERDRAW
                .ColumnHeadersDefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize - 1, FontStyle.Bold)
                .RowHeadersDefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize - 1)
                .RowHeadersDefaultCellStyle.BackColor = Color.FromArgb(40, 40, 40)
                .RowHeadersDefaultCellStyle.ForeColor = Color.White
                .DefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize)
                .ColumnCount = 8
                .FixedRows = 1
                .Font = New Font("TIMES NEW ROMAN", vFontSize, FontStyle.Regular)
                .RowCount = 1
                .Cols = 9

                ' Every column below gets this same dropdown list, so a cell can only take a blank
                ' or one of the numbers 01 to 16.
                Dim ListColumnMatchingFromDB As String = ","
                For i = 1 To 16
                    ListColumnMatchingFromDB &= "," & i.ToString("00")

                Next

                Dim ii As Integer
                For ii = 0 To .ColumCount - 1
                    .ColDataType(ii) = GetType(ComboBox)
                    .ColComboList(ii) = ListColumnMatchingFromDB
                Next ii

                .ColWidth(0) = 100
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 100
                .ColWidth(4) = 100
                .ColWidth(5) = 100
                .ColWidth(6) = 100
                .ColWidth(7) = 100
                .ColWidth(8) = 100

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter

                .HeaderTextValue(0, "Tab. db")
                .HeaderTextValue(1, "Campo DB")
                .HeaderTextValue(2, "Prefisso")
                .HeaderTextValue(3, "Formato")
                .HeaderTextValue(4, "Cella")
                .HeaderTextValue(5, "Foglio xls")
                .HeaderTextValue(6, "Rif.")
                .HeaderTextValue(7, "Suffisso")
                .HeaderTextValue(8, "Cella MERGE")


                ' Column 0 stays hidden, but its row-0 cell still holds the start row, which is
                ' read on load and written on save.
                .ColHidden(0) = True       'Nascosta colonna stato

                ' Clear runs after the column setup, so columns, widths and headers survive while
                ' the loaded row content is dropped; the saved values are put back at the end of
                ' this block.
                .Clear()

                .ClearMergeCells(-1)


                .RowCount = 1
                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                ' Imposta l'altezza desiderata dell'intestazione e della cella

                .ColumnHeadersHeight = 32 ' Altezza dell'intestazione delle colonne

                .RowTemplate.Height = 24 ' Altezza della cella

                ' Imposta l'allineamento del testo dell'intestazione
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .ExtendLastCol = False

                For Each column As DataGridViewColumn In .Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable

                Next
                ' With this set, pressing Enter moves to the next column instead of the next row,
                ' which suits a single-row grid.
                .OnEnterGoNextCol = True

                'carica 
                For i = 0 To 10

                    ' Writes the saved values back into row 0; the same ColumCount guard skips any
                    ' slot with no matching column after the reset.
                    If i < gridModelloBase.ColumCount Then .TextMatrix(0, i) = myCmdArray(i)

                Next i

            End With
        Else

            ' A new template gets the same layout with no restored values; column 0 has a blank
            ' header here, and the start-row combo keeps whatever it already shows.
            With gridModelloBase
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                Dim vFontSize As Single = 9
                .GridColor = Color.LightGray
                .SetGridStyle = vbGridPredefined.vbGridCustom  'griglia OWNERDRAW
                .ColumnHeadersDefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize - 1, FontStyle.Bold)
                .RowHeadersDefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize - 1)
                .DefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize)
                .ColumnCount = 8
                .FixedRows = 1
                .Font = New Font("TIMES NEW ROMAN", vFontSize, FontStyle.Regular)
                .RowCount = 1
                .Cols = 9

                ' Like the fixed list used when the file exists, this list gives ",,01,02,…,16",
                ' matching the one-based column headers of the preview grid.
                Dim ListColumnMatchingFromDB As String = ","
                For i = 1 To 16
                    ListColumnMatchingFromDB &= "," & i.ToString("00")
                Next
                Dim ii As Integer
                For ii = 0 To .ColumCount - 1
                    .ColDataType(ii) = GetType(ComboBox)
                    .ColComboList(ii) = ListColumnMatchingFromDB
                Next ii

                .ColWidth(0) = 100
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 100
                .ColWidth(4) = 100
                .ColWidth(5) = 100
                .ColWidth(6) = 100
                .ColWidth(7) = 100
                .ColWidth(8) = 100

                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter

                .HeaderTextValue(0, "")
                .HeaderTextValue(1, "Campo DB")
                .HeaderTextValue(2, "Prefisso")
                .HeaderTextValue(3, "Formato")
                .HeaderTextValue(4, "Cella")
                .HeaderTextValue(5, "Foglio xls")
                .HeaderTextValue(6, "Rif.")
                .HeaderTextValue(7, "Suffisso")
                .HeaderTextValue(8, "Cella MERGE")


                .ColHidden(0) = True       'Nascosta colonna stato

                .Clear()

                .ClearMergeCells(-1)


                .RowCount = 1
                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                ' Imposta l'altezza desiderata dell'intestazione e della cella

                .ColumnHeadersHeight = 32 ' Altezza dell'intestazione delle colonne

                .RowTemplate.Height = 24 ' Altezza della cella

                ' Imposta l'allineamento del testo dell'intestazione
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .ExtendLastCol = False

                For Each column As DataGridViewColumn In .Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable

                Next
                .OnEnterGoNextCol = True

            End With


        End If

        ' The frame opens in both branches; the preview grid stays hidden until ImportAbbinaGrid
        ' loads a sample file and shows it again.
        frameModelloConfig.Visible = True
        gridModAbbina.Visible = False
    End Sub

    ''' <summary>
    ''' Puts the chosen start row into hidden cell (0,0) first, so it is saved along with the
    ''' mappings; on a failed export the frame stays open and the lists are not refreshed.
    ''' </summary>
    Private Sub ApplyModelloConfig(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSaveMod.Click

        gridModelloBase.TextMatrix(0, 0) = cmbInizioRiga.Text.Trim
        ' =====> REGISTRA IN FILE
        If ExcelExport.ExportGridToFile(_selectedFilter, gridModelloBase, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
            QuickMastro.MsgBoxOverrides.MsgBox("Impostazioni memorizzate con successo!!!", MsgBoxStyle.Information, SessionState.AppState.ProductName)
            frameModelloConfig.Visible = False
            Call RefreshModelloLists()

        End If

    End Sub

    ''' <summary>
    ''' Closing the frame once the name combo validates means a changed name has to go through cmdOK
    ''' again, which keeps _selectedFilter in step with the grid on screen.
    ''' </summary>
    Private Sub HideConfigFrame(sender As Object, e As EventArgs) Handles cmbTipoModello.Validated
        frameModelloConfig.Visible = False

    End Sub

    ''' <summary>
    ''' Deletes the file at _selectedFilter only after the user answers Yes; if the file is already
    ''' gone, nothing is shown or refreshed.
    ''' </summary>
    Private Sub DeleteModelloFile(sender As Object, e As EventArgs) Handles btnDeleteMod.Click
        If QuickMastro.MsgBoxOverrides.MsgBox("Rimuovere questo file di Modello:" & vbCrLf & _selectedFilter, MsgBoxStyle.Question + MsgBoxStyle.YesNo, SessionState.AppState.ProductName) = MsgBoxResult.Yes Then
            If File.Exists(_selectedFilter) Then
                File.Delete(_selectedFilter)
                QuickMastro.MsgBoxOverrides.MsgBox("Modello di DocWord Eliminato con successo!!!", MsgBoxStyle.Information, SessionState.AppState.ProductName)
                Call RefreshModelloLists()

            End If


        End If
    End Sub

    ''' <summary>
    ''' Refills all three combos, and cmbTipoModello gets one entry per template found anywhere
    ''' under the client data folder.
    ''' </summary>
    Private Sub RefreshModelloLists()
        '  CARICA I COMBO CON ELENCO DEI FILE
        '===========================================================================
        With cmbTipoFile 'COMBO-Box
            .Items.Clear
            ' The four fixed file types come first, each padded with ten spaces, and scanned
            ' templates are added after them as "Template <name>".
            .Items.Add("_TABELLARE" & Space(10))
            .Items.Add("_TABELLARE_PRODOTTI" & Space(10))
            .Items.Add("_TABELLARE_DETTAGLI" & Space(10))
            .Items.Add("_SINGOLO_ELEMENTO" & Space(10))


            .SelectedIndex = 0
        End With

        With cmbTipoModello.Items 'COMBO-Box
            .Clear

            Dim myDir_Dati As String = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty

            Dim myFiles() As String

            ' Subfolders are searched too, so templates saved in the template subfolder are found.
            myFiles=Directory.GetFiles(myDir_Dati, "*_Template.xlsx", SearchOption.AllDirectories)

            For Each sFile As String In myFiles
                ' InStr gives a one-based position, or 0 when the marker is missing, so files
                ' outside the template subfolder are skipped by the check below.
                Dim i1 As Integer = InStr(sFile.ToUpper, _path_sep & CartellaDatiTabelle & _path_sep & CartellaModelliPrs & _path_sep)
                Dim i2 As Integer = InStr(sFile.ToUpper, "_TEMPLATE.XLSX")

                If i1>0 And i2>0 Then

                    ' Substring is zero-based, so i1 + 6 starts 7 characters after the separator
                    ' found by InStr; the name comes out cleanly only when that
                    ' separator/folder/separator/folder/separator marker is 7 characters long.
                    Dim myR1 as String = sFile.Substring(i1 + 6)
                    ' Drops the 14-character suffix, so "FATTURA_Template.xlsx" gives "FATTURA",
                    ' which becomes the entry "Template FATTURA" and the bare name in
                    ' cmbTipoModello.
                    Dim y As String = myR1.Substring(0,myR1.Length-"_Template.xlsx".Length)
                    With cmbTipoFile
                        .Items.Add("Template " & y)
                    End With
                    .Add(y)

                End If
            Next


        End With

        With cmbInizioRiga.Items
            .Clear
            ' The start-row choices run from "00" to "50", 51 entries in all.
            For I = 0 To 50
                .Add(I.ToString("00"))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Keeps template names in sanitised upper case as the user types, and restores the caret so
    ''' typing continues where it was instead of jumping.
    ''' </summary>
    Private Sub UpperCaseComboText(sender As Object, e As EventArgs) Handles cmbTipoModello.TextChanged
        Dim combo As ComboBox
        combo = sender
        Dim pos As Integer = combo.SelectionStart
        combo.Text = AppHelpers.SanitizeUpperText(combo.Text.ToUpper)
        combo.SelectionStart = pos
    End Sub

    ''' <summary>
    ''' Loads a sample workbook into the preview grid and labels its rows and columns from 01, so a
    ''' user can read off column numbers to pick in the mapping grid.
    ''' </summary>
    Private Sub ImportAbbinaGrid(sender As Object, e As EventArgs) Handles btnFileModXlsTmp.Click
        Dim I As Integer

        ' Any error from here on is skipped and the next statement runs, so a failed load or
        ' formatting step leaves the grid partly set up without a message.
        On Error Resume Next
        Dim BuF_MODULES As New OpenFileDialog
        BuF_MODULES.Title = "Apri DocWord Template"
        BuF_MODULES.Filter = "Modelli xlsx (*_template.xlsx)|" & "*_Template.xlsx"
        BuF_MODULES.ShowDialog(Me)

        Dim bufDOC As String = BuF_MODULES.FileName.Trim
        ' A cancelled dialog leaves FileName empty, so nothing is loaded; a path that no longer
        ' exists is also ignored.
        If Trim(bufDOC) <> "" Then
            If File.Exists(bufDOC) = False Then
                'N.C.
            Else
                ' memorizza in work-array

                If ExcelExport.LoadFileIntoGrid(bufDOC, gridModAbbina, True, ";"c) Then
                    gridModAbbina.Visible = True

                    With gridModAbbina

                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                        .FixedRows = 1

                        For I = 0 To .RowCount - 1
                            ' Row headers are one-based, so the first data row shows as "01".
                            .Rows(I).HeaderCell.Value = (I + 1).ToString("00")
                        Next

                        Dim vFontSize As Single = 9

                        .GridColor = Color.LightGray
                        .SetGridStyle = vbGridPredefined.vbGridCustom 'OWNERDRAW

                        .ColumnHeadersDefaultCellStyle.Font = New Font("TIMES NEW ROMAN", vFontSize - 1, FontStyle.Bold)

                        For I = 0 To .ColumCount - 1
                            ' Column headers are one-based and two-digit ("01", "02", …) so they
                            ' line up with the dropdown values offered in the mapping grid.
                            .HeaderTextValue(I, (I + 1).ToString("00"))
                            .AutoResizeColumn(I)
                        Next
                    End With
                End If
            End If
        End If

    End Sub


End Class
End Namespace
