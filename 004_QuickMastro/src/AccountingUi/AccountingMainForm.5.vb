' Sets up and exports the grids of an accounting form's tabbed view. InitializeFlexGrids
' configures the region grid, fills it through LoadRegionSummary, then inserts two header rows and
' appends two closing rows, so the load must come before the headers. Edits on flexComIVA are
' blocked, and any value that does end an edit is reformatted. Clicks on the three INTRA grids
' pass the trimmed column-2 text of the chosen row to ReservedStub. ExportGridToFile picks the
' grid to write from the selected tab index, asks for a file name and offers to open the written
' file, but only after LicenseChecks.IsFieldEditable returns True.
Imports System.IO
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports AmountTools
Imports Activation
Imports CsvSupport

Namespace AccountingUi
Partial Friend Class AccountingMainForm
    Inherits System.Windows.Forms.Form

    Public Sub InitializeFlexGrids()
        ' Tab index 4 is the page that ExportGridToFile maps to flexRegioni, so it is enabled
        ' before that grid is rebuilt.
        Me.SSTab1.TabPages(4).Enabled = True
        With Me.flexRegioni

            '************
            .Clear()
            ' Read-only, single-select and full-row selection together mean a click always selects
            ' exactly one whole row and never opens a cell for typing.
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = True
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            ' The font family comes from the string table at size 10; that size is read back
            ' further down to bold the header rows.
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 10)
            ' Row headers take the same style as the cells so both share font and colours.
            .RowHeadersDefaultCellStyle = .DefaultCellStyle

            .IsNewTable = False
            .FixedCols = 0
            .FixedRows = 0
            ' Twenty columns are set before loading; the header code below needs at least 18 and
            ' grows the grid again if LoadRegionSummary leaves fewer.
            .ColumnCount = 20
            .SetGridStyle = 6
            .ClearMergeCells(-1)
            ' Columns 0 and 2 to 5 are hidden while column 1 stays visible, so the visible text
            ' sits in column 1 and the figures start at column 6.
            .ColHidden(0) = True
            .ColHidden(2) = True
            .ColHidden(3) = True
            .ColHidden(4) = True
            .ColHidden(5) = True
            .ColWidth(2) = 200
            .ColHidden(1) = False

            Dim p0 As Integer
            ' With 20 columns this right-aligns columns 3 to 19, covering every numeric column,
            ' hidden ones included.
            For p0 = 3 To .ColumnCount - 1
                .ColAlignment(p0) = DataGridViewContentAlignment.MiddleRight
            Next



            ' The data rows are loaded first; the header rows inserted below at index 0 then end
            ' up above them.
            Call LoadRegionSummary()


            '****INS***
            If .ColumnCount < 18 Then .ColumnCount = 18
            ' Two header rows are inserted at the top after LoadRegionSummary, so its rows move
            ' down by two. Row 0 holds group captions at columns 1, 7, 11 and 15, and row 1 holds
            ' four subheadings per group in columns 6 to 17. This needs at least 18 columns.
            .AddItem(StringTable.GetString2(480), 0)
            ' Both inserts go to index 0, so the second pushes the first down to row 1, and the
            ' two become rows 0 and 1.
            .AddItem(StringTable.GetString2(480), 0)
            .TextMatrix(0, 1) = StringTable.GetString2(474662)
            .TextMatrix(0, 7) = StringTable.GetString2(271406)
            .TextMatrix(0, 11) = StringTable.GetString2(790880)
            .TextMatrix(0, 15) = StringTable.GetString2(27600)
            '****ORIGINALE***
            .TextMatrix(1, 6) = StringTable.GetString2(30032)
            ' The three groups reuse the same subheading keys, except column 16, which uses a
            ' different key from columns 8 and 12.
            .TextMatrix(1, 7) = StringTable.GetString2(28908)
            .TextMatrix(1, 8) = StringTable.GetString2(110704)
            .TextMatrix(1, 9) = StringTable.GetString2(1458)
            '****RETTIFICATO O DUPLICATO***
            .TextMatrix(1, 10) = StringTable.GetString2(30032)
            .TextMatrix(1, 11) = StringTable.GetString2(28908)
            .TextMatrix(1, 12) = StringTable.GetString2(110704)
            .TextMatrix(1, 13) = StringTable.GetString2(1458)
            '****ANNULLATO***
            .TextMatrix(1, 14) = StringTable.GetString2(30032)
            .TextMatrix(1, 15) = StringTable.GetString2(28908)
            .TextMatrix(1, 16) = StringTable.GetString2(790898)
            .TextMatrix(1, 17) = StringTable.GetString2(1458)

            ' Bolds rows 0 to 1 across every column; the size argument is the default font size
            ' converted to Integer, 10 with the font set above.
            Me.flexRegioni.CellFont(0, 0, 1, Me.flexRegioni.ColumnCount - 1, CInt(Me.flexRegioni.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            '**FINE

            '************
            .AddItem(StringTable.GetString2(790922), -1)
            '************
            .AddItem(StringTable.GetString2(791016), -1)


        End With
    End Sub

#Region " FLEX IVA"

    ''' <summary>
    ''' Runs when an edit ends on flexComIVA and writes the cell back in the formatter's layout.
    ''' </summary>
    Private Sub FormatCellValue(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexComIVA.CellEndEdit

        Dim NumToFormat As Decimal
        Dim oclass As New DateFormatter

        '************
        NumToFormat = Val(Me.flexComIVA.TextMatrix(e.RowIndex, e.ColumnIndex))
        ' Val reads only the leading numeric part with a period as decimal separator, so "12.5abc"
        ' gives 12.5 and text with no leading number gives 0 before formatting.
        Me.flexComIVA.TextMatrix(e.RowIndex, e.ColumnIndex) = oclass.Format(NumToFormat, StringTable.GetString2(60400))

    End Sub

    ''' <summary>
    ''' Cancelling every CellBeginEdit keeps the user from entering edit mode in any flexComIVA
    ''' cell.
    ''' </summary>
    Private Sub CancelCellSelection(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexComIVA.CellBeginEdit

        '************
        e.Cancel = True


    End Sub

#End Region

#Region " FLEX INTRA_ACQ, INTRA_INV_FAI, INTRA_VEN "

    ''' <summary>
    ''' Click carries no cell index, so the grid's current Row is used instead.
    ''' </summary>
    Private Sub OnIntraAcqRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexINTRA_ACQ.Click

        '*****
        Dim C0 As Object

        '************
        With Me.flexINTRA_ACQ
            ' Row 0 is skipped; only rows from index 1 pass their column-2 text on.
            If .Row > 0 Then
                C0 = Trim(.TextMatrix(.Row, 2))
                Call ReservedStub(C0)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Same lookup as the INTRA_ACQ handler, but the row comes from the event, which is -1 for
    ''' header clicks; the test rejects that along with row 0.
    ''' </summary>
    Private Sub OnIntraInvFaiCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexINTRA_INV_FAI.CellClick

        '*****
        Dim C0 As Object

        '************
        With Me.flexINTRA_INV_FAI
            If e.RowIndex > 0 Then
                C0 = Trim(.TextMatrix(e.RowIndex, 2))
                Call ReservedStub(C0)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Mirrors the INTRA_INV_FAI handler for the sales grid, with the same row test and column.
    ''' </summary>
    Private Sub OnIntraVenCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexINTRA_VEN.CellClick

        '*****
        Dim C0 As Object

        '************
        With Me.flexINTRA_VEN
            If e.RowIndex > 0 Then
                C0 = Trim(.TextMatrix(e.RowIndex, 2))
                Call ReservedStub(C0)
            End If
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Re-runs ResizeLayout and does nothing else.
    ''' </summary>
    Private Sub OnReloadClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Call ResizeLayout()

    End Sub

#Region " FLEX SCROLL e Invalidated "

    Private Sub OnGridScrolled(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles FlexGrid.Scroll
    End Sub

    ''' <summary>
    ''' Every invalidation of FlexGrid repaints the whole form at once through Refresh.
    ''' </summary>
    Private Sub OnInvalidatedRefresh(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles FlexGrid.Invalidated
        Me.Refresh()
    End Sub

#End Region

#Region "**************** ESPORTARE IL FLEX in EXCEL *******************"

    ''' <summary>
    ''' mystring is the SaveFileDialog filter. Each tab index has its own block, and only the block
    ''' matching SelectedIndex runs.
    ''' </summary>
    Private Sub ExportGridToFile(ByVal mystring As String)

        '******
        Dim myXLS_fileName As String
        Dim isEraseXLS As Boolean

        Dim flexGridOpZ As UC_FLEXGRID.UC_DataGridView

        ' A False result exits before any dialog is shown, so nothing is exported.
        isEraseXLS = LicenseChecks.IsFieldEditable(StringTable.GetString2(787466), False)
        If isEraseXLS Then
        Else
            Exit Sub
        End If

        '*****
        Dim SD1 As New SaveFileDialog 'Creo una dialog per far scegliere

        ' Tab 0 exports a clone of FlexGrid with grid style 0 set on the copy, leaving the
        ' displayed grid's style as it was.
        If SSTab1.SelectedIndex = 0 Then
            'Continentale e acquisti Iva Incassata
            SD1.FileName = AppState.DefaultFileName & StringTable.GetString2(787494)
            SD1.Filter = mystring
            Dim retVAL As DialogResult = SD1.ShowDialog 'Apro la dialog
            ' And evaluates both sides; a cancelled dialog or a blank name skips the export. This
            ' tab keeps the name as entered, while the other tabs upper-case it.
            If retVAL = DialogResult.OK And (SD1.FileName.Trim() <> "") Then 'se ok salvo il file
                '*********EXPORT
                '************
                flexGridOpZ = New UC_FLEXGRID.UC_DataGridView
                flexGridOpZ.Clone(Me.FlexGrid)
                flexGridOpZ.SetGridStyle = 0

                ' The export returns a Boolean, and the open prompt appears only on True.
                If ExcelExport.ExportGridToFile(SD1.FileName, flexGridOpZ, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then

                    ' DefaultButton2 makes No the default, so pressing Enter does not open the
                    ' file.
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then

                        '***la2 procedura per lanciare il file Excel
                        Call AppHelpers.OpenFileExternally(SD1.FileName, "")
                    End If
                End If
            End If
        End If

        If SSTab1.SelectedIndex = 1 Then
            'Differito
            SD1.FileName = AppState.DefaultFileName & StringTable.GetString2(787524)
            SD1.Filter = mystring
            If SD1.ShowDialog(Me) = DialogResult.OK Then
                ' The name is trimmed and upper-cased for the export; Windows paths ignore case,
                ' so opening SD1.FileName later reaches the same file.
                myXLS_fileName = UCase(Trim(SD1.FileName))
            Else
                myXLS_fileName = ""
            End If
            ' An empty name, set when the dialog is cancelled, skips the export. This tab writes
            ' FlexTmp rather than a grid shown on the page.
            If myXLS_fileName <> "" Then
                '*********EXPORT
                If ExcelExport.ExportGridToFile(myXLS_fileName, FlexTmp, False, StringTable.GetString2(104150) & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then

                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then

                        '***la2 procedura per lanciare il file Excel
                        Call AppHelpers.OpenFileExternally(SD1.FileName, "")
                    End If
                End If
            End If
        End If

        If SSTab1.SelectedIndex = 2 Then
            'cee
            SD1.FileName = AppState.DefaultFileName & StringTable.GetString2(787554)
            SD1.Filter = mystring
            If SD1.ShowDialog(Me) = DialogResult.OK Then
                myXLS_fileName = UCase(Trim(SD1.FileName))
            Else
                myXLS_fileName = ""
            End If
            If myXLS_fileName <> "" Then
                ' Every match of the search key is replaced, case-insensitively, to give the
                ' purchases path; a name with no match stays unchanged for both paths.
                Dim pathCEE_ACQ As String = Replace(myXLS_fileName, StringTable.GetString2(17118), StringTable.GetString2(791092), 1, -1, CompareMethod.Text)
                Dim pathCEE_VEN As String = Replace(myXLS_fileName, StringTable.GetString2(17118), StringTable.GetString2(791112), 1, -1, CompareMethod.Text)
                '*********EXPORT
                If ExcelExport.ExportGridToFile(pathCEE_ACQ, Me.flexINTRA_ACQ, True, StringTable.GetString2(104150) & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
                    ' The sales grid is written only if the purchases export succeeded; both pass
                    ' True as the third argument, unlike the other tabs.
                    If ExcelExport.ExportGridToFile(pathCEE_VEN, Me.flexINTRA_VEN, True, StringTable.GetString2(104150) & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then

                        ' One confirmation opens both files, purchases first.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(791132), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then

                            '***la procedura per lanciare il file Excel

                            Call AppHelpers.OpenFileExternally(pathCEE_ACQ, "")
                            Call AppHelpers.OpenFileExternally(pathCEE_VEN, "")
                        End If
                    End If
                End If
            End If
        End If

        If SSTab1.SelectedIndex = 3 Then
            'vecchia lipe ma no export. fix Lipe only...
        End If

        ' Tab 4 writes flexRegioni as built by InitializeFlexGrids, header and closing rows
        ' included.
        If SSTab1.SelectedIndex = 4 Then
            'regioni
            SD1.FileName = AppState.DefaultFileName & StringTable.GetString2(787654)
            SD1.Filter = mystring
            If SD1.ShowDialog(Me) = DialogResult.OK Then
                myXLS_fileName = UCase(Trim(SD1.FileName))
            Else
                myXLS_fileName = ""
            End If
            If myXLS_fileName <> "" Then
                '*********EXPORT
                If ExcelExport.ExportGridToFile(myXLS_fileName, Me.flexRegioni, False, StringTable.GetString2(104150) & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then

                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then

                        '***la2 procedura per lanciare il file Excel
                        Call AppHelpers.OpenFileExternally(SD1.FileName, "")
                    End If
                End If
            End If
        End If

        If SSTab1.SelectedIndex = 5 Then
            'Comunicazione Iva
            SD1.FileName = AppState.DefaultFileName & StringTable.GetString2(787680)
            SD1.Filter = mystring
            If SD1.ShowDialog(Me) = DialogResult.OK Then
                myXLS_fileName = UCase(Trim(SD1.FileName))
            Else
                myXLS_fileName = ""
            End If
            ' Unlike the other tabs, this export's fourth argument is built from key 174310 rather
            ' than 104150.
            If myXLS_fileName <> "" Then
                '*********EXPORT
                If ExcelExport.ExportGridToFile(myXLS_fileName, Me.flexComIVA, False, StringTable.GetString2(174310) & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then

                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = vbYes Then

                        '***la2 procedura per lanciare il file Excel
                        Call AppHelpers.OpenFileExternally(SD1.FileName, "")
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub OnExportClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XlsButton.Click

        ' The export button passes the file filter from the string table, and ExportGridToFile
        ' picks the grid by tab.
        Call ExportGridToFile(StringTable.GetString2(45016))

    End Sub

#End Region

End Class
End Namespace
