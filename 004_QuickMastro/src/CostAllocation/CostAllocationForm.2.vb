' Builds and shows the balance report for the cost allocation form, and handles several of its
' events. BuildReport clears the cached balances and has BalanceReportBuilder fill the hidden
' flexBilancioTmp grid. It then sets the total labels and copies that grid into the visible
' flexBilancio, inserting spacer rows, dropping empty rows and restyling title rows. The Load
' handler lays out the form, refreshes the grids, runs the totals checks and picks the starting
' tab. SaveCostCenterCodes writes center codes from the two center grids into the table opened
' through the Apollo calls, committing before closing.
Namespace CostAllocation
    Partial Friend Class CostAllocationForm
        Inherits System.Windows.Forms.Form

        Public Function BuildReport() As Boolean

            Dim numRecBil As Integer = 0

            Dim strRis As String
            Dim intRigaIniEcon As Integer
            Dim strSoloEconomico As String
            Dim intRigaFinEcon As Integer
            Dim sngAttivo As Double
            Dim sngPassivo As Double
            Dim sngCosti As Double
            Dim sngRicavi As Double
            Dim bolCentri As Boolean
            Dim x As Integer
            Dim j As Integer
            Dim colRisultato As String

            Dim strPath As String = SessionState.AppState.CurrencySymbol

            intRigaFinEcon = 0
            numRecBil = 0

            ' Both balance collections are emptied before the rebuild so nothing from a previous
            ' run survives if a builder call below leaves a field unassigned.
            If Me._aggregatedBalances IsNot Nothing Then
                Me._aggregatedBalances.Clear()
            End If

            If Me._accountBalances IsNot Nothing Then
                Me._accountBalances.Clear()
            End If

            intRigaFinEcon = 0
            numRecBil = 0

            ' Emptying the visible grid first means the temporary grid is cloned from a grid with
            ' no rows before the builder fills it.
            Me.flexBilancio.RowCount = 0
            Me.flexBilancioTmp.Clone(Me.flexBilancio)

            strSoloEconomico = Resources2.StringTable.GetString2(106)

            strRis = Resources2.StringTable.GetString2(360)

            bolCentri = True

            ' sngAttivo, sngPassivo, sngCosti and sngRicavi get no value anywhere else in this
            ' method, so the label totals shown later come from what this call leaves in them.
            ' numRecBil = -1 afterwards is handled below as the signal to close the form.
            Me._accountBalances = BalanceReports.BalanceReportBuilder.BuildBalanceReport(Me.flexBilancioTmp, numRecBil, Resources2.StringTable.GetString2(480), strRis, Resources2.StringTable.GetString2(670910), Resources2.StringTable.GetString2(738048), intRigaIniEcon, sngAttivo, sngPassivo, sngCosti, sngRicavi,
                                                            intRigaFinEcon, bolCentri, strSoloEconomico, Me.AggregateMode, -1, False)

            If chkAbbinaCCDeskAgg.Checked Then

                Dim retVal As Integer
                Dim saFilePath As String

                retVal = 0

                ' A ten-space string is passed as the path buffer, so the callee receives a string
                ' of fixed length rather than an empty one.
                saFilePath = Space(10)

                Me._aggregatedBalances = ProcessRunner.BalanceReports5.BuildCostCenterBalances(retVal, saFilePath, Resources2.StringTable.GetString2(779666), True, bolCentri, Me.AggregateMode)

                ' A result of 3 closes every Apollo table and resets retVal to -1.
                ' SubtractMovements still runs afterwards.
                If retVal = 3 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    retVal = -1
                End If

                Me.SubtractMovements()

            End If

            Me.RefreshAccountDescriptions()

            ' When the builder reports -1 records, the form sets DisplayMode to 27 and closes, and
            ' no labels or grid rows are filled.
            If numRecBil = -1 Then
                Me.DisplayMode = 27
                Me.Close()
            Else
                Call BalanceReports.BalanceReportBuilder.ValidateRecords()

                ' The export path joins four session values and a fixed suffix. The file is
                ' written from flexBilancioTmp and deleted on the next line, so it does not
                ' persist after this method.
                Dim strFilePath As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.ArchiveDocumentType & SessionState.AppState.ClientNote & Resources2.StringTable.GetString2(37214)

                Call CsvSupport.ExcelExport.ExportGridToFile(strFilePath, Me.flexBilancioTmp, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

                System.IO.File.Delete(strFilePath)

                ' strRis was passed to the builder above, and this search runs only when it equals
                ' the same string loaded into strSoloEconomico.
                If strRis = Resources2.StringTable.GetString2(106) Then

                    intRigaIniEcon = 0

                    With Me.flexBilancioTmp

                        ' Looks for a marker in the first 17 characters of column 0, then checks
                        ' the next one to three rows for either of two headings. Example: a marker
                        ' at row 10 with the heading at row 12 (j = 2) sets intRigaIniEcon to 11,
                        ' the row just before the heading. Exit For leaves only the j loop, so a
                        ' later marker row overwrites the value.
                        For x = 0 To .RowCount - 1
                            ' Padding with spaces before Mid gives a fixed-length slice even when
                            ' the cell text is shorter, so the comparison never sees a truncated
                            ' value.
                            If Mid(.TextMatrix(x, 0) & Space(20), 1, 17) = Resources2.StringTable.GetString2(779684) Then
                                If x < .RowCount - 1 Then
                                    For j = 1 To 3
                                        If Not (x + j > .RowCount - 1) Then
                                            If Mid(.TextMatrix(x + j, 0) & Space(15), 1, 15) = Resources2.StringTable.GetString2(741216) Then
                                                intRigaIniEcon = j + x - 1
                                                Exit For
                                            End If
                                            If Mid(.TextMatrix(x + j, 0) & Space(15), 1, 14) = Resources2.StringTable.GetString2(741250) Then
                                                intRigaIniEcon = j + x - 1
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next

                        ' intRigaFinEcon becomes the row just above the first heading row that is
                        ' followed by a row holding the two expected values in columns 0 and 2.
                        For x = 0 To .RowCount - 1
                            If Mid(.TextMatrix(x, 0) & Space(15), 1, 15) = Resources2.StringTable.GetString2(741216) Or Mid(.TextMatrix(x, 0) & Space(15), 1, 14) = Resources2.StringTable.GetString2(741250) Then
                                If Trim(.TextMatrix(x + 1, 0)) = Resources2.StringTable.GetString2(309836) And Trim(.TextMatrix(x + 1, 2)) = Resources2.StringTable.GetString2(309790) Then
                                    intRigaFinEcon = x - 1
                                    Exit For
                                End If
                            End If
                        Next

                    End With

                End If

                ' FormatFixedDouble fills the 16-character buffer with a value 15 wide with 2
                ' decimals. The buffer is reused, and each label takes the text present right
                ' after its own formatting call.
                colRisultato = Space(16)

                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(sngAttivo, colRisultato, 15, 2)
                Me.lblAttivo.Text = colRisultato
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(sngPassivo, colRisultato, 15, 2)
                Me.lblPassivo.Text = colRisultato
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(sngCosti, colRisultato, 15, 2)
                Me.lblCosti.Text = colRisultato
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(sngRicavi, colRisultato, 15, 2)
                Me.lblRicavi.Text = colRisultato

                ' The result is assets minus liabilities. For example, 1000 - 1500 gives -500,
                ' which is shown in the red tone, while zero or a positive value gets the green
                ' one.
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble((sngAttivo - sngPassivo), colRisultato, 15, 2)
                If (sngAttivo - sngPassivo) < 0 Then
                    Me.lblRisultato.ForeColor = System.Drawing.Color.FromArgb(166, 0, 0)
                Else
                    Me.lblRisultato.ForeColor = System.Drawing.Color.FromArgb(0, 100, 0)
                End If
                Me.lblRisultato.Text = colRisultato

                Me.CompanyCode = SessionState.AppState.CurrencyCode
                ' The company title is the rightmost 10 characters of the session value read into
                ' strPath at the start.
                Me.CompanyTitle = Strings.Right(strPath, 10)

                With Me.flexBilancio

                    Dim bgcolor As System.Drawing.Color
                    Dim bgcolorTitle As System.Drawing.Color
                    Dim colorTitle As System.Drawing.Color
                    Dim fcolor As System.Drawing.Color

                    bgcolorTitle = System.Drawing.Color.FromArgb(20, 60, 80)
                    bgcolor = System.Drawing.Color.FromArgb(225, 225, 225)
                    colorTitle = System.Drawing.Color.White
                    fcolor = System.Drawing.Color.Black
                    ' These reassignments replace the white-on-blue title colors with the body
                    ' gray and black, so every title styling below uses gray background and black
                    ' text.
                    bgcolorTitle = bgcolor
                    colorTitle = fcolor

                    Dim totSize As Integer

                    ' Example: a form 1000 wide gives totSize 940 and sng 313. Columns 0 and 2
                    ' then get 353, and columns 1 and 3 about 96.
                    totSize = Me.Width - 60

                    Dim sng As Integer
                    sng = totSize / 3

                    .ColWidth(0) = sng + 40
                    .ColWidth(1) = sng / 2 - 60
                    .ColWidth(2) = sng + 40
                    .ColWidth(3) = sng / 2 - 60

                    .RowCount = 0
                    .Clear()
                    .ClearMergeCells(-1)
                    .IsNewTable = False

                    .GridColor = fcolor
                    .ColumnCount = 7

                    .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                    .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight

                    .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                    .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

                    .DefaultCellStyle.BackColor = Color.White
                    .DefaultCellStyle.ForeColor = Color.Black

                    .RowsDefaultCellStyle = .DefaultCellStyle

                    .BackgroundColor = .DefaultCellStyle.BackColor

                    .AllowUserToOrderColumns = False
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

                    .ReadOnly = False
                    .MultiSelect = False
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                    .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                    Dim numRiga As Long
                    Dim numColS As Long

                    ' Each row of the temporary grid is joined into one string, with the separator
                    ' appended after every cell including the last, and passed to AddItem as a new
                    ' row of the visible grid.
                    For numRiga = 0 To Me.flexBilancioTmp.RowCount - 1

                        Dim strLine As String = ""

                        For numColS = 0 To Me.flexBilancioTmp.ColumnCount - 1

                            strLine &= Me.flexBilancioTmp.TextMatrix(numRiga, numColS) & Resources2.StringTable.GetString2(11550)

                        Next

                        .AddItem(strLine)

                    Next numRiga


                    Dim col As Integer

                    ' Only columns 0 to 3 stay visible. Columns 4 to 6 keep whatever AddItem put
                    ' there but are hidden.
                    For col = 4 To .ColumnCount - 1
                        .ColHidden(col) = True
                    Next col

                    Dim fontSizeCell As Integer
                    fontSizeCell = .DefaultCellStyle.Font.Size

                    Dim printOnBold As Boolean
                    Dim printOnBoldSecond As Boolean

                    printOnBold = False
                    printOnBoldSecond = False

                    Dim rowCont As Long
                    Dim t As String

                    rowCont = -1

                    Do

                        rowCont += 1

                        ' RowCount is re-read on every pass because rows are inserted and removed
                        ' inside the loop. The loop stops before the last row, which is styled
                        ' separately after the loop.
                        If Not (rowCont < .RowCount - 1) Then
                            Exit Do
                        End If

                        ' The four cell texts are read before any insertion, so the checks below
                        ' test the row as it was when this pass began.
                        t = .TextMatrix(rowCont, 0).Trim

                        Dim tLeft2 As String
                        Dim tRight2 As String
                        Dim tLeft3 As String

                        tLeft2 = .TextMatrix(rowCont, 1).Trim
                        tRight2 = .TextMatrix(rowCont, 2).Trim
                        tLeft3 = .TextMatrix(rowCont, 3).Trim

                        ' The rowCont > 4 guard keeps the two rows styled above, rowCont - 2 and
                        ' rowCont - 1, clear of the first rows of the grid.
                        If t.StartsWith(Resources2.StringTable.GetString2(740926)) And rowCont > 4 Then

                            .CellFont(rowCont - 2, 0, rowCont - 1, 4, fontSizeCell - 1) = System.Drawing.FontStyle.Bold
                            .CellFore(rowCont - 2, 0, rowCont - 1, 4) = colorTitle
                            .CellBack(rowCont - 2, 0, rowCont - 1, 4) = bgcolorTitle

                            If tRight2.Trim = "" Then
                                printOnBold = True
                                printOnBoldSecond = False
                            End If
                            If tRight2.StartsWith(Resources2.StringTable.GetString2(740958)) Then
                                .CellFore(rowCont + 1, 0, rowCont + 1, 4) = colorTitle
                                .CellBack(rowCont + 1, 0, rowCont + 1, 4) = bgcolorTitle

                                printOnBoldSecond = True
                                printOnBold = False
                            End If

                            ' Five spacer rows are inserted at the current position, pushing the
                            ' current row down by five. Adding 5 to rowCont keeps it on the same
                            ' logical row, which the checks below then process.
                            .AddItem(Resources2.StringTable.GetString2(779722), rowCont)
                            .AddItem(Resources2.StringTable.GetString2(779722), rowCont)
                            .AddItem(Resources2.StringTable.GetString2(779722), rowCont)
                            .AddItem(Resources2.StringTable.GetString2(779722), rowCont)
                            .AddItem(Resources2.StringTable.GetString2(779722), rowCont)

                            rowCont += 5

                        End If
                        ' A row whose first four columns are all blank is removed, and rowCont is
                        ' decremented so the row that moves up into this slot is examined on the
                        ' next pass.
                        If tRight2 = "" And t = "" And tLeft2 = "" And tLeft3 = "" Then

                            .Rows.RemoveAt(rowCont)
                            rowCont -= 1

                        Else

                            Dim tLeft2_Tit As String
                            Dim tRight2_Tit As String
                            Dim tLeft3_Tit As String
                            Dim tRight3_Tit As String

                            'Left
                            If t.StartsWith(Resources2.StringTable.GetString2(703016)) Then

                                t = t.Replace(Resources2.StringTable.GetString2(703016), "")

                                .TextMatrix(rowCont, 0) = t
                                .TextMatrix(rowCont, 1) = Resources2.StringTable.GetString2(480)

                                .CellFore(rowCont, 0, rowCont, 1) = colorTitle
                                .CellBack(rowCont, 0, rowCont, 1) = bgcolorTitle

                                .CellFont(rowCont, 0, rowCont, 1, fontSizeCell - 1) = System.Drawing.FontStyle.Bold

                            ElseIf tLeft2.StartsWith(Resources2.StringTable.GetString2(703016)) Then

                                ' When the prefix is in the left amount column, the next row's
                                ' columns 0 and 1 move up into this row, and the next row gets the
                                ' fixed texts. On the last row, rowCont + 1 can be out of range,
                                ' and any exception is discarded with the row possibly
                                ' half-updated.
                                Try

                                    tLeft2_Tit = .TextMatrix(rowCont + 1, 0)
                                    tRight2_Tit = .TextMatrix(rowCont + 1, 1)

                                    .TextMatrix(rowCont, 0) = tLeft2_Tit
                                    .TextMatrix(rowCont, 1) = tRight2_Tit

                                    .TextMatrix(rowCont + 1, 0) = Resources2.StringTable.GetString2(779722)
                                    .TextMatrix(rowCont + 1, 1) = Resources2.StringTable.GetString2(480)

                                    .CellFore(rowCont, 1, rowCont, 1) = fcolor
                                    .CellBack(rowCont, 1, rowCont, 1) = bgcolor

                                    .CellFont(rowCont, 1, rowCont, 1, fontSizeCell) = System.Drawing.FontStyle.Bold

                                Catch ex As Exception

                                End Try

                            End If

                            'Right
                            If tRight2.StartsWith(Resources2.StringTable.GetString2(703016)) Then
                                tRight2 = tRight2.Replace(Resources2.StringTable.GetString2(703016), "")
                                .TextMatrix(rowCont, 2) = tRight2
                                .TextMatrix(rowCont, 3) = Resources2.StringTable.GetString2(480)

                                .CellFore(rowCont, 2, rowCont, 3) = colorTitle
                                .CellBack(rowCont, 2, rowCont, 3) = bgcolorTitle

                                .CellFont(rowCont, 2, rowCont, 2, fontSizeCell - 1) = System.Drawing.FontStyle.Bold

                            ElseIf tLeft3.StartsWith(Resources2.StringTable.GetString2(703016)) Then

                                Try

                                    tLeft3_Tit = .TextMatrix(rowCont + 1, 2)
                                    tRight3_Tit = .TextMatrix(rowCont + 1, 3)

                                    .TextMatrix(rowCont, 2) = tLeft3_Tit
                                    .TextMatrix(rowCont, 3) = tRight3_Tit

                                    .TextMatrix(rowCont + 1, 2) = Resources2.StringTable.GetString2(779722)
                                    .TextMatrix(rowCont + 1, 3) = Resources2.StringTable.GetString2(480)

                                    .CellFore(rowCont, 3, rowCont, 3) = fcolor
                                    .CellBack(rowCont, 3, rowCont, 3) = bgcolor

                                    .CellFont(rowCont, 3, rowCont, 3, fontSizeCell) = System.Drawing.FontStyle.Bold

                                Catch ex As Exception

                                End Try

                            End If

                        End If

                    Loop

                    ' Alignment is reapplied per cell across all rows, because the inserted spacer
                    ' rows and rows copied from the next row need the same alignment as the column
                    ' defaults.
                    .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
                    .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight
                    .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
                    .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight

                    .CellAlign(0, 4, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleLeft

                    ' The last two rows are given title colors and bold across columns 0 to 4.
                    .CellFore(.RowCount - 2, 0, .RowCount - 1, 4) = colorTitle
                    .CellBack(.RowCount - 2, 0, .RowCount - 1, 4) = bgcolorTitle
                    .CellFont(.RowCount - 2, 0, .RowCount - 1, 4, fontSizeCell) = System.Drawing.FontStyle.Bold

                    ' With only the economic part requested, intRigaFinEcon is recomputed on the
                    ' final grid, because inserted and removed rows shifted the positions found
                    ' earlier on the temporary grid. If no match is found, the earlier value is
                    ' kept, and rows 0 through it are hidden.
                    If Me.chkSoloEconomico.Checked Then

                        For x = 0 To .RowCount - 1

                            Dim tEconomico As String
                            tEconomico = .TextMatrix(x, 0)

                            Dim tEconomico_Lleft As String
                            Dim tEconomico_Rright As String

                            If (Mid(tEconomico & Space(15), 1, 15) = Resources2.StringTable.GetString2(741216) Or Mid(tEconomico & Space(15), 1, 14) = Resources2.StringTable.GetString2(741250)) Then

                                tEconomico_Lleft = Trim(.TextMatrix(x + 1, 0))
                                tEconomico_Rright = Trim(.TextMatrix(x + 1, 2))

                                If tEconomico_Lleft = Resources2.StringTable.GetString2(309836) And tEconomico_Rright = Resources2.StringTable.GetString2(309790) Then

                                    intRigaFinEcon = x - 1

                                    Exit For

                                End If
                            End If

                        Next

                        For x = 0 To intRigaFinEcon
                            .RowHidden(x) = True
                        Next

                    End If

                End With

                Call RefreshGrids()

            End If

        End Function

        ''' <summary>
        ''' Layout is sized first, then RefreshGrids supplies an index that chooses the starting
        ''' tab. An index of 0 opens tab 2, and any other value opens tab 1. The checks and
        ''' BuildBalanceReport(False) run before the tab is selected.
        ''' </summary>
        Private Sub OnRefreshAndSelectTab(sender As Object, e As EventArgs) Handles MyBase.Load

            Call ResizeLayout()

            Dim indice1 As Integer

            indice1 = RefreshGrids()
            Call ValidateTotals()
            Call ValidateCostTotals()

            Call BuildBalanceReport(False)
            If indice1 = 0 Then
                SSTab.SelectedIndex = 2
            Else
                SSTab.SelectedIndex = 1
            End If

        End Sub

        ''' <summary>
        ''' The table name decides which of the two report grids the passed grid is cloned with. Any
        ''' other name leaves the grid untouched.
        ''' </summary>
        Private Sub CloneGridForTab(ByVal strTable As String, ByRef flex As UC_FLEXGRID.UC_DataGridView)

            Select Case strTable
                Case Resources2.StringTable.GetString2(739046)
                    flex.Clone(Me.flexBilancio)
                Case Resources2.StringTable.GetString2(776602)
                    flex.Clone(Me.flexBilancioCentri)
            End Select

        End Sub

        ''' <summary>
        ''' Esc (code 27) closes the form. The key goes through Asc and Chr unchanged, and only a
        ''' zero code is marked handled.
        ''' </summary>
        Private Sub flexBilancio_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles flexBilancio.KeyPress

            Dim KeyAscii As Short = Asc(e.KeyChar)

            If KeyAscii = 27 Then
                Me.Close()
            End If

            e.KeyChar = Chr(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub

        ''' <summary>
        ''' Writes cost and revenue center codes to the accounts table, but only when
        ''' OpenReportOutputTextTable returns True. RefreshGrids runs either way.
        ''' </summary>
        Private Sub SaveCostCenterCodes(sender As System.Object, e As System.EventArgs) Handles btnRegistraCentri.Click

            Dim i As Integer

            ' The grouping column decides the code stored, the first three characters of column 2
            ' are the seek key, and for cost rows the first three characters of column 4 are
            ' written as a second field.
            If Data.BatchRunner.OpenReportOutputTextTable(Resources2.StringTable.GetString2(70), True) Then

                With Me.flexCentriCosto

                    For i = 0 To .RowCount - 1

                        Dim strRaggruppamento As String
                        Dim strSottoConto As String
                        Dim strConto As String
                        Dim colCC As String

                        strRaggruppamento = .TextMatrix(i, 1).Trim
                        ' Padding with 40 spaces keeps Substring(0, 3) from throwing when a cell
                        ' holds fewer than three characters.
                        strSottoConto = .TextMatrix(i, 2) & Space(40)
                        strConto = .TextMatrix(i, 4) & Space(40)

                        Dim colReg3 As String
                        Dim colCC3 As String

                        colReg3 = strSottoConto.Substring(0, 3)
                        colCC3 = strConto.Substring(0, 3)

                        colCC = ""

                        ' Only rows whose trimmed grouping matches the fixed value get a code.
                        ' Every other row writes an empty string, which clears the field on the
                        ' matched record.
                        If strRaggruppamento = Resources2.StringTable.GetString2(8578) Then
                            colCC = Resources2.StringTable.GetString2(58)
                        End If

                        ' A key with leading or trailing blanks after trimming is shorter than 3
                        ' and is skipped. A row is also skipped when sx_Seek returns 0 for its
                        ' key.
                        If (colReg3.Trim.Length = 3) Then

                            If Apollo.ApolloAPI.sx_Seek(colReg3) <> 0 Then
                                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(779728), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(colCC3))
                                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(695076), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(colCC))
                            End If
                        End If
                    Next

                End With

                ' Revenue rows write only the code field, using a different fixed code from the
                ' cost rows and leaving the second field alone.
                With Me.flexCentriRicavo

                    For i = 0 To .RowCount - 1
                        Dim strRaggruppamento As String
                        Dim strSottoConto As String
                        Dim colCC As String

                        strRaggruppamento = .TextMatrix(i, 1).Trim
                        strSottoConto = .TextMatrix(i, 2) & Space(40)

                        Dim colReg3 As String

                        colReg3 = strSottoConto.Substring(0, 3)

                        colCC = ""

                        If strRaggruppamento = Resources2.StringTable.GetString2(8578) Then
                            colCC = Resources2.StringTable.GetString2(100)
                        End If

                        If (colReg3.Trim.Length = 3) Then

                            If Apollo.ApolloAPI.sx_Seek(colReg3) <> 0 Then
                                Call Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(695076), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(colCC))
                            End If
                        End If
                    Next
                End With


                ' Commit runs before close, after both grids are processed, so the writes from
                ' both loops are committed together.
                Call Apollo.ApolloAPI.sx_Commit()
                Call Apollo.ApolloAPI.sx_Close()

            End If

            Call RefreshGrids()

        End Sub

        Private Sub OnCellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexAbbinamentiCosti.CellBeginEdit

            ' Editing is cancelled for columns 1 through FixedColumnCount. Column 0 does not match
            ' the check. Example: with FixedColumnCount 2, columns 1 and 2 are locked.
            If e.ColumnIndex <= Me.FixedColumnCount And e.ColumnIndex > 0 Then
                e.Cancel = True
            End If

        End Sub

        Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdRegistraAbbinaIndiretti.Click

            ' After ImportCosts(False), the reset handler is called directly with Nothing
            ' arguments, so the form returns to the state that button produces.
            Call ImportCosts(False)

            Call Me.OnResetClick(Nothing, Nothing)

        End Sub

    End Class
End Namespace
