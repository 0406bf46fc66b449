' Manages the revenue-allocation grid of a cost allocation form and exports the selected tab's
' grid to a file. Each grid row splits one class across the value columns after FixedColumnCount.
' The row title sits in columns FixedColumnCount - 4 and - 3, the expected total in - 2, the
' computed total in - 1 and the resulting percentage in FixedColumnCount itself.
' RicalcolaPercentualiRicavi is the shared recalculation step, and both the cell-edit handler and
' the reconciliation button end by calling it. The reconciliation writes Share values into the
' shared CostEntries list and then copies them into grid rows coded 305.
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports Formatting
Imports QuickMastro
Imports SessionState

Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    Private Class AccountRow2
        Public ClassName As String = ""
        Public Code As String = ""
        Public SourceIndex As Integer = -1
        Public Description As String = ""
        Public ClassRef As String = ""
        Public MonthAmount As Double = 0
        Public Actual As Double = 0
        Public Amount As Double = 0
        Public Share As Double = 0
        Public Adjustment As Double = 0
        Public AllocationCode As String = ""
        Public Kind As String = ""
        Public Note As String = ""
        Public ProgContabile As String = ""
        Public AppCodice As String = ""

    End Class

    ''' <summary>
    ''' Holds a name, unit, quantity and total, and none of these is read or written in this part of
    ''' the form.
    ''' </summary>
    Private Class SummaryItem
        Public Name As String = ""
        Public Unit As String = ""
        Public Quantity As Double = 0
        Public Total As Double = 0

    End Class

    ''' <summary>
    ''' Runs two passes over every row of flexAbbinamentiRicavi. The first pass normalizes each
    ''' value cell and rejects rows that mix amounts with percentages. The second pass sums each
    ''' row, writes its total and percentage, and colours the total cell to show whether the row
    ''' balances.
    ''' </summary>
    Private Sub RicalcolaPercentualiRicavi()
        With flexAbbinamentiRicavi
            For rw As Integer = 0 To .RowCount - 1
                Dim cTit As String = .TextMatrix(rw, FixedColumnCount - 4).Trim & vbCrLf & .TextMatrix(rw, FixedColumnCount - 3).Trim
                Dim nPerc As Integer = 0
                Dim nInImp As Integer = 0

                For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                    Dim sCell As String = .TextMatrix(rw, col).Trim
                    ' Embedded line breaks and non-breaking spaces are stripped first, so that
                    ' EndsWith("%") and Val see only the number and its optional percent sign.
                    sCell = sCell.Replace(vbCrLf, "")
                    sCell = sCell.Replace(ChrW(160), "")
                    ' A cell without a trailing % counts as an amount rounded to 2 decimals. A
                    ' cell with one counts as a percentage kept to 3 decimals, so "33.3333%"
                    ' becomes 33.333 before being formatted back with its %.
                    If Not sCell.EndsWith("%") Then
                        If sCell <> "" Then
                            nInImp += 1
                            Dim dblApp As Double = Val(sCell)
                            dblApp = Math.Round(dblApp, 2)
                            sCell = AmountFormatter.FormatDecimalPlaces(dblApp, 2)
                        End If
                    Else
                        nPerc += 1
                        sCell = sCell.Replace("%", "")
                        Dim dblApp As Double = Val(sCell)
                        dblApp = Math.Round(dblApp, 3)
                        sCell = AmountFormatter.FormatDecimalPlaces(dblApp, 3).Trim & "%"
                    End If
                    ' Empty cells are stored as a line break instead of an empty string, and Trim
                    ' turns that back into "" so Val reads it as 0.
                    If sCell = "" Then sCell = vbCrLf
                    .TextMatrix(rw, col) = sCell
                Next

                ' A row may hold only amounts or only percentages. When both appear, the user is
                ' warned with the class title and every value cell in that row is blanked.
                If nPerc > 0 And nInImp > 0 Then
                    MsgBoxOverrides.MsgBox("Attenzione... esistono sia valori in euro/lire che percentuali all'interno della classe: " & cTit, MsgBoxStyle.Critical, "ATTENZIONE")

                    For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                        .TextMatrix(rw, col) = vbCrLf
                    Next
                End If
            Next

            For rw As Integer = 0 To .RowCount - 1
                Dim dblTotPerc As Double = 0
                Dim sEuro As String = ""
                For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                    Dim sCol As String = .TextMatrix(rw, col).Trim
                    ' The row counts as a percentage row as soon as any cell contains %, and all
                    ' cells are then summed as plain numbers with the sign removed.
                    If sCol.Contains("%") Then
                        sCol = sCol.Replace("%", "")
                        sEuro = "%"
                    End If
                    dblTotPerc += Math.Round(Val(sCol), 3)
                Next

                Dim dblTotRicIrag As Double = Math.Round(dblTotPerc, 2)
                Dim sApp As String = AmountFormatter.FormatDecimalPlaces(dblTotRicIrag, 2).Trim & sEuro
                If sEuro.Contains("%") Then
                    dblTotRicIrag = Math.Round(dblTotPerc, 2)
                    sApp = AmountFormatter.FormatDecimalPlaces(dblTotRicIrag, 2).Trim & sEuro
                End If
                .TextMatrix(rw, FixedColumnCount - 1) = sApp
                ' Val reads only a leading number, so an expected-total cell that does not start
                ' with digits counts as 0 and takes the branch that shows the total string instead
                ' of a percentage.
                Dim dblTotRicAnni As Double = Val(.TextMatrix(rw, FixedColumnCount - 2))


                If Not sEuro.Contains("%") Then
                    ' An amount row turns red whenever its sum, at 2 decimals, differs from the
                    ' expected total in column FixedColumnCount - 2.
                    If Math.Round(dblTotRicAnni, 2) <> Math.Round(dblTotPerc, 2) Then
                        .CellBack(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = Color.DarkRed
                        .CellFore(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = Color.White
                    Else
                        .CellBack(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = .Rows(rw).Cells(1).Style.BackColor
                        .CellFore(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = .Rows(rw).Cells(1).Style.ForeColor
                    End If

                    If dblTotRicAnni <> 0 Then
                        ' The ratio is rounded to 3 decimals before scaling, so percentages move
                        ' in steps of 0.1. For example, 250 out of 750 gives 0.333, which is shown
                        ' as "33.30%".
                        Dim dblPerc As Double = Math.Round(dblTotPerc / dblTotRicAnni, 3) * 100
                        .TextMatrix(rw, FixedColumnCount) = AmountFormatter.FormatDecimalPlaces(dblPerc, 2) & "%"
                    Else

                        ' With no expected total there is no ratio to compute, so the percentage
                        ' column repeats the formatted total.
                        .TextMatrix(rw, FixedColumnCount) = sApp
                    End If

                Else
                    .TextMatrix(rw, FixedColumnCount) = AmountFormatter.FormatDecimalPlaces(Math.Round(dblTotPerc, 3), 2).Trim & "%"
                    ' Percentage rows are checked against 100 after rounding to a whole number, so
                    ' three cells of 33.333% (sum 99.999) still count as balanced.
                    If Math.Round(dblTotPerc, 0) <> 100 Then
                        .CellBack(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = Color.DarkRed
                        .CellFore(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = Color.White
                    Else
                        .CellBack(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = .Rows(rw).Cells(1).Style.BackColor
                        .CellFore(rw, FixedColumnCount - 1, rw, FixedColumnCount - 1) = .Rows(rw).Cells(1).Style.ForeColor
                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Runs after a cell edit ends and applies the same normalization as
    ''' RicalcolaPercentualiRicavi, but only to the edited row.
    ''' </summary>
    Private Sub ValidateEditedCell(sender As Object, e As DataGridViewCellEventArgs) Handles flexAbbinamentiRicavi.CellEndEdit
        With flexAbbinamentiRicavi
            Dim nRCor As Integer = e.RowIndex

            Dim cTit As String = .TextMatrix(nRCor, FixedColumnCount - 4).Trim & vbCrLf & .TextMatrix(nRCor, FixedColumnCount - 3).Trim
            Dim nPerc As Integer = 0
            Dim nInImp As Integer = 0

            For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                Dim sCell As String = .TextMatrix(nRCor, col).Trim

                sCell = sCell.Replace(vbCrLf, "")
                sCell = sCell.Replace(ChrW(160), "")
                If Not sCell.EndsWith("%") Then
                    If sCell <> "" Then
                        nInImp += 1
                        Dim dblApp As Double = Val(sCell)
                        dblApp = Math.Round(dblApp, 2)
                        sCell = AmountFormatter.FormatDecimalPlaces(dblApp, 2)
                    End If
                Else
                    nPerc += 1
                    sCell = sCell.Replace("%", "")
                    Dim dblApp As Double = Val(sCell)
                    dblApp = Math.Round(dblApp, 3)
                    sCell = AmountFormatter.FormatDecimalPlaces(dblApp, 3).Trim & "%"
                End If
                If sCell = "" Then sCell = vbCrLf
                .TextMatrix(nRCor, col) = sCell
            Next

            ' Unlike the full recalculation, a mixed row here loses only the cell just edited, and
            ' ExportRevenueRows is skipped for that edit.
            If nPerc > 0 And nInImp > 0 Then
                MsgBoxOverrides.MsgBox("Attenzione... esistono sia valori in euro/lire che percentuali all'interno della classe: " & cTit, MsgBoxStyle.Critical, "ATTENZIONE")
                .TextMatrix(nRCor, e.ColumnIndex) = vbCrLf
            Else
                ExportRevenueRows(True)
            End If
        End With

        ' The full recalculation runs even after a rejected edit, so totals and colours are
        ' refreshed for every row.
        RicalcolaPercentualiRicavi()
    End Sub


    ''' <summary>
    ''' Recomputes each product revenue entry's share of the revenue total found in the grid's coded
    ''' columns, then fills rows coded 305 with those shares as percentages. It stops at once when
    ''' the module is not editable.
    ''' </summary>
    Private Sub RunReconciliation(sender As Object, e As EventArgs) Handles btnCalcolaSuCosti_Ric.Click
        If LicenseChecks.IsFieldEditable("MODULO_GESTIONALE", False) = False Then Exit Sub

        ' The grid is hidden while BuildBalanceReport(True) runs and is shown again only after
        ' BuildBalanceReport(False), so the user never sees the intermediate state.
        flexAbbinamentiRicavi.Visible = False : Refresh()
        Dim nNumClassi As Integer = 0
        BuildBalanceReport(True)
        Dim dblTot As Double = 0

        With flexAbbinamentiRicavi
            Dim C1Annoric As String() = New String(.ColumnCount + 10) {}

            For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                ' The header is padded with five spaces so Substring(0, 3) cannot fail on short
                ' headers. Only codes whose value exceeds 99 count, so "305 ..." qualifies but "12
                ' ..." does not.
                Dim HeaderCode As String = (.Columns(col).HeaderText & Space(5)).Substring(0, 3)
                If Val(HeaderCode) > 99 Then
                    ' FindIndex takes the first entry with a matching code, and two columns with
                    ' the same code would add its amount twice.
                    Dim nInd As Integer = CostEntries.FindIndex(Function(x) x.Code = HeaderCode)
                    If nInd >= 0 Then
                        dblTot += CostEntries(nInd).Amount
                    End If
                End If
            Next

            'CALCOLO PERC SU TOT SBAGLIATO SE NON QUESTA
            For i As Integer = 0 To CostEntries.Count - 1
                With CostEntries(i)
                    If .ClassName.StartsWith("RICAVI DEL PRODOTTO") Then
                        ' Only entries whose class starts with "RICAVI DEL PRODOTTO" get a new
                        ' Share, rounded to 3 decimals. An amount of 250 out of a total of 1000
                        ' gives 25.000, and a zero total gives 0 instead of a division error.
                        .Share = If(dblTot <> 0, Math.Round(.Amount / dblTot * 100, 3), 0)
                    End If
                End With
            Next

            For rw As Integer = 0 To .RowCount - 1
                Dim sNumRic As String = .TextMatrix(rw, 0).Trim
                Dim dblGSC As Double = Val(.TextMatrix(rw, FixedColumnCount - 2).Trim)
                ' Only rows whose first column holds "305" receive the computed shares, and
                ' nNumClassi counts them to decide whether anything was calculated.
                If sNumRic = "305" Then
                    nNumClassi += 1
                    For col As Integer = FixedColumnCount + 1 To .ColumnCount - 1
                        Dim HeaderCode As String = (.Columns(col).HeaderText & Space(5)).Substring(0, 3)
                        If Val(HeaderCode) > 99 Then
                            Dim nInd As Integer = CostEntries.FindIndex(Function(x) x.Code = HeaderCode)
                            Dim sCell As String = vbCrLf
                            If nInd >= 0 Then
                                ' Str writes "." as the decimal separator and adds a leading space
                                ' for positive numbers, which Trim removes. A code with no
                                ' matching entry leaves the cell as a blank line break.
                                sCell = Str(CostEntries(nInd).Share).Trim & "%"
                            End If
                            .TextMatrix(rw, col) = sCell
                        End If
                    Next
                End If
            Next

        End With
        BuildBalanceReport(False)
        flexAbbinamentiRicavi.Visible = True : Refresh()
        ' The recalculation that follows reformats the new percentage cells and checks that each
        ' 305 row adds up to 100.
        If nNumClassi > 0 Then
            ExportRevenueRows(True)
            RicalcolaPercentualiRicavi()
        Else
            MsgBoxOverrides.MsgBox("Nessun Conto/Mastro preso come base... Impossibile calcolare le percentuali!", MsgBoxStyle.Exclamation, "ATTENZIONE")
        End If

    End Sub

#Region "Esportazioni"

    Private Sub OnSaveSummaryClick(sender As Object, e As EventArgs) Handles cmdXLS.Click
        SaveReport("FILE EXCEL  (*.XLS)|*.XLS")
    End Sub

    Private Sub OnSaveDetailClick(sender As Object, e As EventArgs) Handles cmdPDF.Click
        SaveReport("FILE PDF  (*.PDF)|*.PDF")
    End Sub

    ''' <summary>
    ''' Exports a copy of the grid on the selected tab through ExcelExport.ExportGridToFile. The
    ''' button that was clicked only changes the filter offered in the save dialog.
    ''' </summary>
    Private Sub SaveReport(ByVal sFiltro As String)
        ' The tab name is captured before the dialog opens, so the same tab decides the file name,
        ' which grid is cloned and how it is formatted.
        Dim sTabSel As String = SSTab.SelectedTab.Name

        ' Saving requires both the module to be editable and a non-empty DocumentType, and
        ' otherwise nothing happens.
        If LicenseChecks.IsFieldEditable("MODULO_GESTIONALE", False) = True And LicenseChecks.DocumentType <> "" Then
            Dim saveFile As New SaveFileDialog
            ' The suggested name appends characters 1–2, 4–5 and 7–10 of CurrentDateTimeText,
            ' which drops the characters at positions 3 and 6.
            saveFile.FileName = AppState.DefaultFileName & " BILANCIO TRIMESTRALE " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            If SSTab.SelectedTab.Name = "TabPage3" Then
                saveFile.FileName = AppState.DefaultFileName & " ANALISI PIU' CLASSI " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            End If

            saveFile.Filter = sFiltro
            saveFile.Title = "Salva con nome"

            Dim d As DialogResult
            d = saveFile.ShowDialog()

            If d = DialogResult.OK And saveFile.FileName.Trim <> "" Then
                Dim gr As New UC_FLEXGRID.UC_DataGridView
                ' The export works on a cloned grid, so the header lines and numeric column
                ' formats added below never change the grid on screen.
                CloneGridForTab(sTabSel, gr)
                With gr
                    If sTabSel = "TabPage3" Then
                        ' Typing these columns as Double with format N2 makes the export treat
                        ' them as numbers with two decimals instead of text.
                        .set_ColDataType(2, GetType(Double))
                        .set_ColDataType(5, GetType(Double))
                        .Columns(2).DefaultCellStyle.Format = "N2"
                        .Columns(5).DefaultCellStyle.Format = "N2"

                        gr.AddItem("STAMPATO DA: " & AppState.ImportPath & " del " & AppState.ImportNote, 0)
                        gr.AddItem("TOTALE ESERCIZIO: " & AppState.PaddedSpacer, 0)
                    End If

                    If sTabSel = "TabPage4" Then
                        gr.AddItem("STAMPATO DA: " & AppState.ImportPath & " del " & AppState.ImportNote, 0)
                        gr.AddItem(AppState.PaddedSpacer, 0)

                        .set_ColDataType(1, GetType(Double))
                        .set_ColDataType(3, GetType(Double))

                        .Columns(1).DefaultCellStyle.Format = "N2"
                        .Columns(3).DefaultCellStyle.Format = "N2"
                    End If

                    Dim app As String = saveFile.FileName
                    Dim Appendi_Logo = False
                    Dim bApriViewer As Boolean = False
                    Dim n_Titolo_Sotto_Logo_intWhat As Integer = 0
                    Dim sFont As String = ""
                    Dim bNoLinee As Boolean = False

                    Dim nNecLine As Integer = -1
                    Dim nRowLine As Integer = 0

                    ' Logo, viewer, font and line options are all passed as off or empty, so only
                    ' the file name and the prepared grid shape the output.
                    If ExcelExport.ExportGridToFile(app, gr, Appendi_Logo, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, bApriViewer, n_Titolo_Sotto_Logo_intWhat, sFont, bNoLinee, nNecLine, nRowLine) Then
                        If MsgBoxOverrides.MsgBox("Vuoi Aprire il file creato ?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            Call AppHelpers.OpenFileExternally(saveFile.FileName, "")
                        End If
                    End If
                End With
                ' The cloned grid and the dialog are disposed only on the normal path, after the
                ' export and the optional open prompt.
                gr.Dispose()
            End If
            saveFile.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the report, validates its totals and refreshes the balance report in that order,
    ''' then switches to the second tab so the result is visible.
    ''' </summary>
    Private Sub OnResetClick(sender As Object, e As EventArgs) Handles cmdElaboraProspetto.Click
        BuildReport()
        ValidateTotals()
        BuildBalanceReport(False)
        SSTab.SelectedIndex = 1
    End Sub


End Class
End Namespace
