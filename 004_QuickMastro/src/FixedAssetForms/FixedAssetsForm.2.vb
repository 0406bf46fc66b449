' Builds an on-screen fixed-asset report in flexCespiti from the worksheets of
' AppState.DefaultFile. BuildReport reads the sheet names, then keeps and sorts those that
' qualify. It loads each kept sheet in turn into FlexTmp, trims it with BLENDTITOLI_FlexStm and
' copies its rows into flexCespiti, adding seven amount columns into one of two sets of totals. It
' then appends three total sections: one for each set and one combining them. Errors are passed
' over by On Error Resume Next and reported once at the end.
Imports UC_FLEXGRID
Imports QuickMastro.MsgBoxOverrides
Imports SessionState
Imports AmountTools
Imports Formatting
Imports CsvSupport
Imports Reports.Export

Namespace FixedAssetForms
    Partial Friend Class FixedAssets
        Inherits Form

        ''' <summary>
        ''' BuildReport uses this, with _fontSize, as the font name that flexCespiti's default style
        ''' is reset to before each copied sheet row is added.
        ''' </summary>
        Private _statusMessage As String
        ''' <summary>
        ''' BuildReport sets this from a string resource at the start of each build.
        ''' </summary>
        Private _reportTitle As String
        Private _fontSize As Integer

        '////////STAMPA A VIDEO
        Private Sub BuildReport()

            ' First set of totals, filled from sheets whose row 0, column 5 reads 001-002. The
            ' number in each name is the source column in the loaded sheet.
            Dim tot1Col12 As Decimal
            Dim tot1Col10 As Decimal
            Dim tot1Col2 As Decimal
            Dim tot1Col11 As Decimal
            Dim tot1Col13 As Decimal
            Dim tot1Col7 As Decimal
            Dim tot1Col8 As Decimal

            tot1Col7 = 0 : tot1Col8 = 0
            tot1Col12 = 0 : tot1Col10 = 0
            tot1Col2 = 0 : tot1Col11 = 0
            tot1Col13 = 0

            Dim rowText, x1, x2, x3, x4, x5, x6 As String
            Dim z, colIdx As Integer
            Dim sheetName As String
            Dim idx, Ky, ctr As Integer
            ' Qualifying sheet names go in from slot 1 upward. Slot 0 stays empty, and sheetCount
            ' ends one past the last filled slot.
            Dim sheetNames(9000) As String
            ' From here on, any runtime error skips to the next statement instead of stopping. A
            ' failing assignment therefore leaves its target unchanged, and Err is checked only at
            ' the end.
            On Error Resume Next
            Dim sheetCount As Integer
            Dim listCount As Integer
            Dim errMsg As String
            Dim groupCode As String
            Dim amount As Decimal
            ' Second set of totals, filled from every other sheet using the same source columns.
            Dim tot2Col8, tot2Col2 As Decimal
            Dim tot2Col11, tot2Col12 As Decimal
            Dim tot2Col13, tot2Col10 As Decimal
            Dim tot2Col7 As Decimal

            tot2Col8 = 0 : tot2Col2 = 0
            tot2Col11 = 0 : tot2Col12 = 0
            tot2Col13 = 0 : tot2Col10 = 0
            tot2Col7 = 0

            _reportTitle = Resources2.StringTable.GetString2(367718)


            With flexCespiti
                ' Starts from an empty grid with no fixed rows or columns, so the heading added
                ' below becomes row 0.
                .Clear()
                .FixedRows = 0
                .FixedCols = 0
                .ColHidden(9) = True
                .RowCount = 0

                .ColWidth(0) = 70
                .ColWidth(1) = 400
                .ColWidth(2) = 90
                For ctr = 3 To 11
                    .ColWidth(ctr) = 100
                Next
                ' The loop has just set columns 3 and 4 to 100, and they are narrowed again to 60
                ' here.
                .ColWidth(3) = 60
                .ColWidth(4) = 60

            End With
            flexCespiti.DefaultCellStyle.Font = New Font(flexCespiti.DefaultCellStyle.Font.Size + 1, 1)

            FlexTmp.DefaultCellStyle.Font = flexCespiti.DefaultCellStyle.Font
            FlexTmp.Text = flexCespiti.Text

            sheetCount = 1


            Dim Riepiloghi As List(Of String)


            ' Fills Riepiloghi with the workbook's sheet names and listCount with their number. A
            ' non-empty return is an error text, which is shown before leaving with the grid only
            ' cleared.
            errMsg = ExcelExport.ReadSheetNames(AppState.DefaultFile, listCount, Riepiloghi)

            If errMsg <> "" Then
                MsgBox(errMsg, vbCritical, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If


            For z = 0 To listCount - 1

                sheetName = Riepiloghi(z)

                ' A sheet is kept when its name differs, ignoring case, from one resource name and
                ' its characters 9 to 12 read as a number above 1970. For example, 2019 in those
                ' places gives 2019 and passes. Letters there, or a name shorter than nine
                ' characters, give 0 and the sheet is dropped.
                If Resources2.StringTable.GetString2(362392).ToUpper <> sheetName.ToUpper And Val(Mid(sheetName, 9, 4)) > 1970 Then

                    sheetNames(sheetCount) = sheetName
                    sheetCount = sheetCount + 1
                End If

            Next


            ' Sorts the collected names so the sheets are added to the report in sorted order.
            ExportTasks.QuickSortRows(sheetNames, 0, sheetCount - 1)

            With flexCespiti
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft

                For idx = 2 To .ColumnCount - 1
                    .ColAlignment(idx) = DataGridViewContentAlignment.MiddleRight
                Next

            End With

            Ky = 1

            With flexCespiti

                ' Heading row 0 holds characters 7 to 10 of the current date-time text in the
                ' first cell, then the spacer and a resource title in the next cell.
                .AddItem(Mid(AppState.CurrentDateTimeText, 7, 4) & Chr(9) & AppState.SpacerThirty & Resources2.StringTable.GetString2(362422), -1)

                .SetMergeCells(.RowCount - 1, 2, 4)


                .CellFont(0, 0, 0, 5, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold

                ' Bolds the whole heading row at size 13, after the previous line bolded its first
                ' six columns.
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, 13) = FontStyle.Bold
                .AddItem(Space(10), -1)
            End With

            For idx = 1 To sheetCount - 1

                sheetName = sheetNames(idx)

                ' Replaces FlexTmp's contents with the sheet. A failure message ends the build
                ' partway, leaving the sheets already copied in flexCespiti.
                errMsg = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, sheetName, FlexTmp)

                If errMsg <> "" Then
                    MsgBox(errMsg, vbCritical, Resources2.StringTable.GetString2(1720))
                    Exit Sub
                End If


                FormatGrid(FlexTmp, False)
                ' With aiuto 1, the loaded sheet keeps its rows up to its last non-blank one and
                ' nothing after it.
                BLENDTITOLI_FlexStm(FlexTmp, 1)

                With FlexTmp

                    For ctr = 0 To .RowCount - 1

                        If ctr = 0 Then
                            ' The group code read from row 0 decides which set of totals receives
                            ' the amounts for every row of this sheet.
                            groupCode = Trim(.TextMatrix(ctr, 5))
                        End If

                        rowText = ""

                        ' Joins all cells of the row with tab characters into the single string
                        ' that AddItem takes.
                        For colIdx = 0 To .Cols - 1
                            If colIdx > 0 Then
                                rowText = rowText & Chr(9)
                            End If
                            rowText = rowText & .TextMatrix(ctr, colIdx)
                        Next

                        Me.flexCespiti.DefaultCellStyle.Font = New Font(_statusMessage, _fontSize)


                        ' AddItem returns the new row's index. z is no longer needed as the
                        ' sheet-list counter, so it holds that index for the styling below.
                        z = flexCespiti.AddItem(rowText, -1)
                        ' The first three rows of every sheet are styled as headings: bold, grey
                        ' and centred, with the description column left-aligned.
                        If ctr <= 2 Then
                            With flexCespiti
                                .CellFont(z, 0, z, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                                .CellBack(z, 0, z, .Cols - 1) = Color.LightGray
                                .CellAlign(z, 2, z, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                                .CellAlign(z, 1, z, 1) = DataGridViewContentAlignment.MiddleLeft


                            End With
                        End If

                        ' Only rows whose trimmed column 1 matches one of these labels exactly,
                        ' including case and trailing dots, add to the totals.
                        ' Each amount is cleared once added, so a cell that ParseAmount cannot read
                        ' (its assignment skipped by Resume Next) adds 0, not the amount before it.
                        Select Case Trim(.TextMatrix(ctr, 1))
                            Case "TOTALE A SALDO (a).", "TOTALE A RIPORTARE.."

                                ' Exactly 001-002 sends the amounts to the first set of totals;
                                ' any other code, a blank one included, sends them to the second.
                                If groupCode = "001-002" Then

                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 2)), 2)
                                    tot1Col2 = tot1Col2 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 11)), 2)
                                    tot1Col11 = tot1Col11 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 12)), 2)
                                    tot1Col12 = tot1Col12 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 13)), 2)
                                    tot1Col13 = tot1Col13 + amount : amount = 0

                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 7)), 2)
                                    tot1Col7 = tot1Col7 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 8)), 2)
                                    tot1Col8 = tot1Col8 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 10)), 2)
                                    tot1Col10 = tot1Col10 + amount : amount = 0

                                Else

                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 2)), 2)
                                    tot2Col2 = tot2Col2 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 11)), 2)
                                    tot2Col11 = tot2Col11 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 12)), 2)
                                    tot2Col12 = tot2Col12 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 13)), 2)
                                    tot2Col13 = tot2Col13 + amount : amount = 0

                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 7)), 2)
                                    tot2Col7 = tot2Col7 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 8)), 2)
                                    tot2Col8 = tot2Col8 + amount : amount = 0
                                    amount = Math.Round(Formatting.AmountFormatter.ParseAmount(.TextMatrix(ctr, 10)), 2)
                                    tot2Col10 = tot2Col10 + amount : amount = 0

                                End If
                        End Select


                    Next


                    ' A blank row separates each sheet's block from the next.
                    flexCespiti.AddItem(Space(10), -1)

                End With


            Next


            Call BuildSummaryRows()


            ' RowCount read before AddItem equals the index the heading row receives, and the
            ' styling below targets that index.
            Ky = flexCespiti.RowCount


            flexCespiti.AddItem(Resources2.StringTable.GetString2(367732) & Mid(AppState.CurrentDateTimeText, 7, 4), -1)
            With flexCespiti
                .CellFont(Ky, 0, Ky, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .CellBack(Ky, 0, Ky, .Cols - 1) = Color.LightGray
            End With


            ' First section: each label and its amount are joined into one string with no tab
            ' between them.
            x2 = AmountFormatter.FormatDecimal(tot1Col2, 2)

            flexCespiti.AddItem("TOTALE AMMORTAMENTI ORDINARI DELL'ESERCIZIO. " & x2, -1)

            x6 = AmountFormatter.FormatDecimal(tot1Col7, 2)

            flexCespiti.AddItem("TOTALE AMMORTAMENTI ANTICIPATI (se iscrizione al conto economico ovvero utilizzo di fondi costituiti in esercizi precedenti)." & x6, -1)

            x1 = AmountFormatter.FormatDecimal(tot1Col8, 2)

            flexCespiti.AddItem("TOTALE RIDUZIONI DI VALORE DI IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO MISURA NON IMPUTATA." & x1, -1)

            x4 = AmountFormatter.FormatDecimal(tot1Col10, 2)

            flexCespiti.AddItem("TOTALE ULTERIORI RIDUZIONI DI VALORE DI IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO MISURA NON IMPUTATA." & x4, -1)

            x5 = AmountFormatter.FormatDecimal(tot1Col11, 2)

            flexCespiti.AddItem("TOTALE VARIAZIONI NELLE IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO PER EFFETTO DELL'APPLICAZIONE DI CRITERI DIVERSI." & x5, -1)

            x3 = AmountFormatter.FormatDecimal(tot1Col12, 2)

            flexCespiti.AddItem("TOTALE SVALUTAZIONI DELL'ESERCIZIO E PRECEDENTI DICHIARAZIONI IVA IMMOBILIZZAZIONI MATERIALI, IMMATERIALI E FINANZIARIE NON IMPUTATA." & x3, -1)

            x6 = AmountFormatter.FormatDecimal(tot1Col13, 2)

            flexCespiti.AddItem("TOTALE UTILIZZO FONDO SVALUTAZIONE CREDITI IMMOBILIZZATI (RIGO X5)." & x6, -1)


            flexCespiti.AddItem(Space(10), -1)


            Ky = flexCespiti.RowCount


            ' Second section repeats the seven labels with the totals of the other group codes.
            flexCespiti.AddItem(Resources2.StringTable.GetString2(368086) & Mid(AppState.CurrentDateTimeText, 7, 4), -1)
            With flexCespiti
                .CellFont(Ky, 0, Ky, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .CellBack(Ky, 0, Ky, .Cols - 1) = Color.LightGray
            End With


            x2 = AmountFormatter.FormatDecimal(tot2Col2, 2)

            flexCespiti.AddItem("TOTALE AMMORTAMENTI ORDINARI DELL'ESERCIZIO. " & x2, -1)

            x6 = AmountFormatter.FormatDecimal(tot2Col7, 2)

            flexCespiti.AddItem("TOTALE AMMORTAMENTI ANTICIPATI (se iscrizione al conto economico ovvero utilizzo di fondi costituiti in esercizi precedenti)." & x6, -1)

            x1 = AmountFormatter.FormatDecimal(tot2Col8, 2)

            flexCespiti.AddItem("TOTALE RIDUZIONI DI VALORE DI IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO MISURA NON IMPUTATA." & x1, -1)

            x4 = AmountFormatter.FormatDecimal(tot2Col10, 2)

            flexCespiti.AddItem("TOTALE ULTERIORI RIDUZIONI DI VALORE DI IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO MISURA NON IMPUTATA." & x4, -1)

            x5 = AmountFormatter.FormatDecimal(tot2Col11, 2)

            flexCespiti.AddItem("TOTALE VARIAZIONI NELLE IMMOBILIZZAZIONI ACQUISITE A TITOLO ONEROSO PER EFFETTO DELL'APPLICAZIONE DI CRITERI DIVERSI." & x5, -1)

            x3 = AmountFormatter.FormatDecimal(tot2Col12, 2)

            flexCespiti.AddItem("TOTALE SVALUTAZIONI DELL'ESERCIZIO E PRECEDENTI DICHIARAZIONI IVA IMMOBILIZZAZIONI MATERIALI, IMMATERIALI E FINANZIARIE NON IMPUTATA." & x3, -1)

            x6 = AmountFormatter.FormatDecimal(tot2Col13, 2)

            flexCespiti.AddItem("TOTALE UTILIZZO FONDO SVALUTAZIONE CREDITI IMMOBILIZZATI (RIGO X5)." & x6, -1)

            flexCespiti.AddItem(Space(10), -1)


            Ky = flexCespiti.RowCount


            flexCespiti.AddItem(Resources2.StringTable.GetString2(368148) & Mid(AppState.CurrentDateTimeText, 7, 4), -1)
            With flexCespiti
                .CellFont(Ky, 0, Ky, .Cols - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                .CellBack(Ky, 0, Ky, .Cols - 1) = Color.LightGray
            End With

            Dim total As Decimal
            ' Third section combines both groups: total A adds columns 7 and 10 of both sets. For
            ' example, 100 and 50 in column 7 with 20 and 5 in column 10 give 175.00.
            total = tot1Col7 + tot2Col7 + tot1Col10 + tot2Col10

            x3 = AmountFormatter.FormatDecimal(total, 2)

            flexCespiti.AddItem("Totale A SALDO ESERCIZIO (A). " & x3, -1)

            ' Total b adds only column 8 of the two sets, and total c only column 13. Columns 2,
            ' 11 and 12 are not combined here.
            total = tot2Col8 + tot1Col8

            x2 = AmountFormatter.FormatDecimal(total, 2)

            flexCespiti.AddItem("TOTALE AMMORTAMENTI COMPLESSIVI DELL'ESERCIZIO (b). " & x2, -1)

            x3 = AmountFormatter.FormatDecimal(tot2Col13 + tot1Col13, 2)

            flexCespiti.AddItem("TOTALE SVALUTAZIONI COMPLESSIVE (c).. " & x3, -1)


            flexCespiti.CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft
            ' A final pass with aiuto 2 cuts trailing blank rows but keeps one empty row after the
            ' last filled one.
            BLENDTITOLI_FlexStm(flexCespiti, 2)


            ' Any error passed over by Resume Next that Err still holds is reported once here,
            ' after the rest of the report has been built.
            If Err.Number <> 0 Then
                MsgBox("ERRORE " & Err.Description)

            End If


        End Sub


        ''' <summary>
        ''' Cuts a grid to its last row that has any non-blank cell, plus aiuto - 1 rows. It scans
        ''' every row, trims each cell and remembers the last row index with text; RowCount becomes
        ''' that index plus aiuto. For example, 10 rows whose last filled row is 6 end with 7 rows
        ''' for aiuto 1, or 8 for aiuto 2.
        ''' </summary>
        Private Sub BLENDTITOLI_FlexStm(ByRef FLEX As UC_DataGridView, Optional aiuto As Integer = 2)
            Dim Riga As Integer
            Dim Ctr, Ky As Integer
            Dim Stesso As String
            Dim Non_Vuota As Boolean
            'ELIMINO RIGHE VUOTE

            With FLEX

                ' If no row has text, Ky stays at the last index, so the grid keeps all its rows
                ' with aiuto 1 and gains one with aiuto 2.
                Ky = .RowCount - 1

                For Riga = 0 To .RowCount - 1

                    Non_Vuota = False

                    ' One non-blank cell is enough to count the row as filled. Cells holding only
                    ' spaces count as blank because of Trim.
                    For Ctr = 0 To .ColumnCount - 1
                        Stesso = .TextMatrix(Riga, Ctr).Trim()
                        If Stesso <> "" Then
                            Non_Vuota = True
                            Exit For
                        End If
                    Next

                    If Non_Vuota = True Then
                        Ky = Riga
                    End If

                Next

                .RowCount = Ky + aiuto

            End With

        End Sub

    End Class
End Namespace
