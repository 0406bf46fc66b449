' Rebuilds the two-sided balance grid `_FlexBilancio_4` from the rows already loaded in
' `_FlexBilancio_1`. Each source row is split into a left side (columns 0–1) and a right side
' (columns 2–3), and each side is collected as tab-separated lines in its own list. Numbered
' accounts are expanded through `LoadBalanceRows`, which appends to the list it is given. Two
' report tables are opened before the source is read and closed in a `Finally` block. The lists
' are then merged line by line into eight-column rows and styled by markers such as "Anno",
' "Adatt", "Col-D" and seven-character codes.
Imports GemBox.Spreadsheet
Imports Apollo

Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the `cmdStatistica` click and leaves the rebuilt grid visible on
    ''' `TabPageCEAnalitico`, whether or not the source had enough rows to process.
    ''' </summary>
    Public Sub BuildBalanceReport(sender As System.Object, e As System.EventArgs) Handles cmdStatistica.Click
        ' `x` later holds the grid's base font size. The flag stays `False` unless the licence
        ' check below passes, and it is passed unchanged to every `LoadBalanceRows` call.
        Dim x, i As Integer, STAMPA_CREDIT_DEBIT_SALDO_ENTITY_BASED As Boolean = False



        ' `Val` gives 0 for empty or non-numeric text, so a blank filter box sets the threshold to
        ' 0.
        PercentageThreshold = Val(txtFiltroPercentuale.Text)

        If Activation.LicenseChecks.IsFieldEditable("OPTIMIZED_CEE", True) Then STAMPA_CREDIT_DEBIT_SALDO_ENTITY_BASED = True

        'FLEX TAB
        _FlexBilancio_4.Visible = False
        ' The grid stays hidden during the whole rebuild and is shown again only at the end of the
        ' method.
        With _FlexBilancio_4
            .IsNewTable = True
            .Width = TabPageCEAnalitico.Width - 20
            ' Integer copy of the default font size, used as the normal size for styled cells and
            ' as `x - 2` for the smaller account codes.
            x = CInt(CType(_FlexBilancio_4, DataGridView).DefaultCellStyle.Font.Size)
            CType(_FlexBilancio_4, DataGridView).ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", CType(_FlexBilancio_4, DataGridView).DefaultCellStyle.Font.Size)
            CType(_FlexBilancio_4, DataGridView).RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", CType(_FlexBilancio_4, DataGridView).DefaultCellStyle.Font.Size)

            .Clear()
            ' Eight columns form two halves of four: columns 0–3 for the left list and 4–7 for the
            ' right list.
            .Cols = 8

            ' Each half's visible widths (0.4 + 2.8 + 0.8) add up to 4 units, so both halves fill
            ' the grid width. With a width of 1000, `xcol` is 125 and columns 1, 2 and 3 get 50,
            ' 350 and 100. Columns 0 and 4 get zero width and are also hidden later.
            Dim xcol As Integer = .Width / 8


            .ColWidth(0) = 0
            .ColWidth(1) = xcol * 0.4
            .ColWidth(2) = xcol * 2.8
            .ColWidth(3) = xcol * 0.8
            .ColWidth(4) = 0
            .ColWidth(5) = xcol * 0.4
            .ColWidth(6) = xcol * 2.8
            .ColWidth(7) = xcol * 0.8

            ' Cells can be changed only by code, not by typing in the grid.
            CType(_FlexBilancio_4, DataGridView).EditMode = DataGridViewEditMode.EditProgrammatically
            CType(_FlexBilancio_4, DataGridView).AutoSize = False
            CType(_FlexBilancio_4, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            CType(_FlexBilancio_4, DataGridView).ScrollBars = ScrollBars.Both
            CType(_FlexBilancio_4, DataGridView).Enabled = True
            CType(_FlexBilancio_4, DataGridView).DefaultCellStyle.ForeColor = Color.FromArgb(19, 51, 55)
        End With

        Dim ImpostaMargini As New ProgressDialogs.ProgressForm
        ' Holds indices 0–10, so the copy loops assume the source grid has no more than 11
        ' columns.
        Dim rigaFlex(10) As String


        ' The report is built only when the source has at least six rows. Otherwise the target
        ' grid stays cleared and is simply shown.
        If _FlexBilancio_1.RowCount - 1 > 4 Then
            Dim j As Integer

            SSTab.Visible = False

            ' The maximum equals the last row index reached by the loop below, so the bar ends at
            ' 100%.
            ImpostaMargini.ProgressBar.Maximum = _FlexBilancio_1.RowCount - 1
            ImpostaMargini.ProgressBar.Minimum = 0
            ImpostaMargini.labeltop.Text() = "totale"
            ImpostaMargini.Text() = "Generazione Bilancio"
            ImpostaMargini.ProgressBar.Value = 1
            ' With value 1 and maximum 40, the ratio 0.025 becomes 2 after `Int`, and `Str` adds a
            ' leading space, giving " 2% Completato".
            ImpostaMargini.labelfondo.Text = Str((Int((ImpostaMargini.ProgressBar.Value / ImpostaMargini.ProgressBar.Maximum) * 100))) + "% Completato"
            Try
            ImpostaMargini.Show()
            ImpostaMargini.Refresh()
            ' `ARRIVO` collects the left side of the report and `ARRIVO1` the right side. Lines at
            ' the same index end up on the same grid row.
            Dim ARRIVO As List(Of String) = New List(Of String)
            Dim ARRIVO1 As List(Of String) = New List(Of String)

            ' Both tables are opened before the rows are read because `LoadBalanceRows` is called
            ' while they are open.
            Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
            Global.Data.BatchRunner.OpenReportOutputTextTable("", True)
            Try

            With _FlexBilancio_1
                ARRIVO.Clear()
                ARRIVO1.Clear()

                ' Rows 0 and 1 are header rows. Each becomes an "Anno:" line on both sides,
                ' carrying the amount from column 1 or column 3.
                For i = 0 To 1
                    For j = 0 To .Cols - 1
                        rigaFlex(j) = .get_TextMatrix(i, j)
                    Next

                    Dim cdoctxt As String = .get_TextMatrix(i, 1)
                    Dim cdoctxt1 As String = .get_TextMatrix(i, 3)

                    ' A numeric cell such as "1234.56" becomes "1235". Text containing "null", and
                    ' empty text, is kept as it is.
                    If Not cdoctxt.Contains("null") And cdoctxt <> "" Then cdoctxt = Val(.get_TextMatrix(i, 1)).ToString("#0")
                    If Not cdoctxt1.Contains("null") And cdoctxt1 <> "" Then cdoctxt1 = Val(.get_TextMatrix(i, 3)).ToString("#0")
                    ARRIVO.Add("Anno:" & rigaFlex(0) & vbTab & cdoctxt)
                    ARRIVO1.Add("Anno:" & rigaFlex(2) & vbTab & cdoctxt1)

                Next
                ' Data rows start at index 2. The exit test sits at the bottom of the loop, which
                ' is safe here because at least six rows are guaranteed.
                i = 2
                Do

                    Dim DAREMEM As String = ""
                    For j = 0 To .Cols - 1
                        rigaFlex(j) = .get_TextMatrix(i, j)
                        DAREMEM = DAREMEM & vbTab & rigaFlex(j)
                    Next
                    ' The first seven characters of each side are the account code. A positive
                    ' `Val` marks a numbered account.
                    Dim mastro As String = Mid(rigaFlex(0), 1, 7)
                    Dim descr As String = Trim(rigaFlex(1))
                    Dim sottoconto As String = Mid(rigaFlex(2), 1, 7)
                    Dim descr1 As String = Trim(rigaFlex(3))


                    ' The row is handled per side when either side has a numbered code or an
                    ' "Adatt" prefix. An "Adatt" code has a `Val` of 0, so it falls into the
                    ' unnumbered branches below.
                    If Val(mastro) > 0 Or Val(sottoconto) > 0 Or mastro.StartsWith("Adatt") Or sottoconto.StartsWith("Adatt") Then
                        If Val(mastro) > 0 Then
                            ' The left side passes "1" and the right side passes "0". Each call
                            ' appends its lines to its own side's list.
                            LoadBalanceRows(mastro, descr, "1", STAMPA_CREDIT_DEBIT_SALDO_ENTITY_BASED, ARRIVO)
                        Else
                            'tentativo di inserire descrizione sinistra vuota se indicania tipo
                            'importo a destra ma voce descrizione a sinistra non presente
                            If Trim(rigaFlex(0)) <> "" Then
                                ' Unnumbered text is added as a blank spacer line followed by an
                                ' "Anno:" line holding the code and description.
                                ARRIVO.Add("" & vbTab & "")
                                ARRIVO.Add("Anno:" & rigaFlex(0) & vbTab & rigaFlex(1) & vbTab)
                            End If
                        End If
                        If Val(sottoconto) > 0 Then
                            LoadBalanceRows(sottoconto, descr1, "0", STAMPA_CREDIT_DEBIT_SALDO_ENTITY_BASED, ARRIVO1)
                        Else
                            'tentativo di inserire descrizione destra vuota se indicania tipo
                            'importo a sinistra ma voce descrizione a destra non presente
                            If Trim(rigaFlex(2)) <> "" Then
                                ARRIVO1.Add("" & vbTab & "")
                                ARRIVO1.Add("Anno:" & rigaFlex(2) & vbTab & rigaFlex(3) & vbTab)
                            End If
                        End If

                    Else
                        'RIGA VUOTA/VUOTA
                        'IN NESSUNO DEI DUE LATI E' PRESENTE NUMERAZIONE
                        'ES. UTILE PERDITA ESERCIZIO
                        'DEVONO ESSERE STAMPAZUNATE SU ENTRAMBE LE COLONNE
                        If Trim(rigaFlex(0)) <> "" Then
                            ARRIVO.Add("" & vbTab & "")
                            ARRIVO.Add("Anno:" & rigaFlex(0) & vbTab & rigaFlex(1) & vbTab)
                        End If

                        If Trim(rigaFlex(2)) <> "" Then
                            ' On a fully unnumbered row, the right side uses the "Col-DX" marker
                            ' instead of a blank spacer. The merge loop checks this marker to hide
                            ' some rows.
                            ARRIVO1.Add("Col-DX")
                            ARRIVO1.Add("Anno:" & rigaFlex(2) & vbTab & rigaFlex(3) & vbTab)
                        End If

                        If Trim(rigaFlex(0)) <> "" Or Trim(rigaFlex(2)) <> "" Then

                            'no stampe per righe di totalizzatori nome risultante anno A nome risultante anno b

                        End If
                    End If

                    ' Progress is updated once per source row.
                    ImpostaMargini.ProgressBar.Value = i
                    ImpostaMargini.labelfondo.Text = Str((Int((ImpostaMargini.ProgressBar.Value / ImpostaMargini.ProgressBar.Maximum) * 100))) + "% Completato"
                    ImpostaMargini.Refresh()

                    i += 1
                    If i > .RowCount - 1 Then Exit Do
                Loop
            End With
            Finally
            ' sx_Close acts on the selected work area, so each area is selected right before it is
            ' closed. Both are closed after the rows are loaded, or when loading stops early.
            ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
            ApolloAPI.sx_Close()
            End Try

            ' `sfondo_nero`, `sfondo_grig_scuro` and `sfondo_arancio` share the same colour as the
            ' grid's default fore colour set above.
            Dim sfondo_nero As Color = Color.FromArgb(19, 51, 55)
            Dim sfondo_grigio As Color = Color.FromArgb(225, 225, 225)
            Dim sfondo_grig_scuro As Color = Color.FromArgb(19, 51, 55)
            Dim sfondo_arancio As Color = Color.FromArgb(19, 51, 55)
            Dim sfondo_Blue As Color = Color.Black

            ' Starts at -1 because it is incremented at the top of the loop. The loop ends once
            ' both lists are used up, so a 30-line left list and a 25-line right list give 30
            ' rows.
            Dim count_RIT As Integer = -1
            With _FlexBilancio_4
                Do
                    count_RIT += 1

                    If count_RIT >= ARRIVO.Count And count_RIT >= ARRIVO1.Count Then
                        Exit Do
                    End If

                    Dim RIGA_RIT_DX As String = "" & vbTab & ""
                    Dim RIGA_RIT_SX As String = "" & vbTab & ""

                    If ARRIVO.Count > count_RIT Then

                        Dim valori As String()


                        ' Each present line is padded with empty fields to exactly four
                        ' tab-terminated fields, so a line always fills its half of the row.
                        valori = ARRIVO(count_RIT).Split(vbTab)
                        RIGA_RIT_DX = ""
                        For i = 0 To 3
                            RIGA_RIT_DX = RIGA_RIT_DX & If(i < valori.Length, valori(i), "") & vbTab
                        Next

                    End If

                    If ARRIVO1.Count > count_RIT Then

                        Dim valori As String()


                        valori = ARRIVO1(count_RIT).Split(vbTab)
                        RIGA_RIT_SX = ""
                        For i = 0 To 3
                            RIGA_RIT_SX = RIGA_RIT_SX & If(i < valori.Length, valori(i), "") & vbTab
                        Next

                    End If
                    ' `AddItem` appends one row. Every check below reads that new row through
                    ' `RowCount - 1`.
                    .AddItem(RIGA_RIT_DX & RIGA_RIT_SX)

                    Dim col_dx_conto As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 2).Trim
                    Dim col_dx_desc_input As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 4).Trim


                    ' Hides a row whose column 2 begins with "Adatt" while column 4 holds the
                    ' "Col-DX" marker added for unnumbered right-side text.
                    If col_dx_conto.StartsWith("Adatt") And col_dx_desc_input.StartsWith("Col-D") Then
                        _FlexBilancio_4.set_RowHidden(_FlexBilancio_4.RowCount - 1, True)
                    End If


                    Dim col_dx_desc As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 2).Trim
                    Dim col_sx_conto As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 3).Trim

                    ' When column 2 begins with "Adatt" and column 3 mentions "sottoconto", the
                    ' prefix is stripped, the text is indented by ten spaces and column 3 is
                    ' cleared. The left half is then drawn bold in black on grey.
                    If col_dx_desc.StartsWith("Adatt") And col_sx_conto.Contains("sottoconto") Then
                        col_dx_desc = col_dx_desc.Replace("Adatt", "")
                        _FlexBilancio_4.set_TextMatrix(_FlexBilancio_4.RowCount - 1, 2, Space(10) & col_dx_desc)
                        _FlexBilancio_4.set_TextMatrix(_FlexBilancio_4.RowCount - 1, 3, "")
                        _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 2, _FlexBilancio_4.RowCount - 1, 2, x, FontStyle.Bold)

                        _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 3, sfondo_Blue)
                        _FlexBilancio_4.set_CellBack(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 3, sfondo_grigio)

                    End If


                    Dim col_dx_desc1 As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 6).Trim
                    Dim col_sx_conto1 As String = _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 7).Trim

                    ' Applies the same "Adatt"/"sottoconto" treatment to the right half, using
                    ' columns 6–7 and shading 5–7.
                    If col_dx_desc1.StartsWith("Adatt") And col_sx_conto1.Contains("sottoconto") Then
                        col_dx_desc1 = col_dx_desc1.Replace("Adatt", "")
                        _FlexBilancio_4.set_TextMatrix(_FlexBilancio_4.RowCount - 1, 6, Space(10) & col_dx_desc1)
                        _FlexBilancio_4.set_TextMatrix(_FlexBilancio_4.RowCount - 1, 7, "")
                        _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 6, _FlexBilancio_4.RowCount - 1, 6, x, FontStyle.Bold)


                        _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, 7, sfondo_Blue)
                        _FlexBilancio_4.set_CellBack(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, 7, sfondo_grigio)

                    End If

                    ' A left half whose column 1 holds "Anno" is drawn regular. A seven-character
                    ' column 1 is treated as an account code: with `x` = 9 the code is drawn at 7
                    ' and columns 2–4 bold at 9.
                    If (_FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 1).Contains("Anno")) Then
                        _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 3, sfondo_nero)
                        _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 3, x, FontStyle.Regular)
                    Else
                        If _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 1).Length = 7 Then

                            _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 1, x - 2, FontStyle.Regular)
                            _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 0, _FlexBilancio_4.RowCount - 1, 1, sfondo_arancio)

                            _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 2, _FlexBilancio_4.RowCount - 1, 4, x, FontStyle.Bold)

                        End If

                    End If


                    ' Mirrors the left-side styling for the right half, keyed on column 5 and
                    ' running through the last column.
                    If _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 5).Contains("Anno") Then
                        _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, _FlexBilancio_4.ColumnCount - 1, sfondo_nero)
                        _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, _FlexBilancio_4.ColumnCount - 1, x, FontStyle.Regular)
                    Else
                        If _FlexBilancio_4.get_TextMatrix(_FlexBilancio_4.RowCount - 1, 5).Length = 7 Then

                            _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, 5, x - 2, FontStyle.Regular)
                            _FlexBilancio_4.set_CellFont(_FlexBilancio_4.RowCount - 1, 6, _FlexBilancio_4.RowCount - 1, _FlexBilancio_4.ColumnCount - 1, x, FontStyle.Bold)

                            _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 5, _FlexBilancio_4.RowCount - 1, 5, sfondo_arancio)

                            _FlexBilancio_4.set_CellFore(_FlexBilancio_4.RowCount - 1, 6, _FlexBilancio_4.RowCount - 1, 7, sfondo_nero)
                        End If

                    End If

                Loop

                ' The second pass bolds each half whose code column (1 or 5) is empty after
                ' trimming. This overrides any weight set during the merge.
                For i = 0 To _FlexBilancio_4.RowCount - 1
                    Dim testo_ins As String = _FlexBilancio_4.get_TextMatrix(i, 1).Trim

                    If testo_ins = "" Then
                        _FlexBilancio_4.set_CellFont(i, 1, i, 4, x, FontStyle.Bold)
                    End If

                    testo_ins = _FlexBilancio_4.get_TextMatrix(i, 5).Trim
                    If testo_ins = "" Then
                        _FlexBilancio_4.set_CellFont(i, 6, i, _FlexBilancio_4.ColumnCount - 1, x, FontStyle.Bold)

                    End If


                Next

                ' Hiding the zero-width columns keeps them from showing even if the column widths
                ' are changed.
                .set_ColHidden(0, True)
                .set_ColHidden(4, True)

                ' Code and amount columns (1, 3, 5, 7) are right-aligned and description columns
                ' (2, 6) left-aligned, from row 0 to the last row.
                .set_CellAlign(0, 1, .RowCount - 1, 1, DataGridViewContentAlignment.MiddleRight)
                .set_CellAlign(0, 5, .RowCount - 1, 5, DataGridViewContentAlignment.MiddleRight)

                .set_CellAlign(0, 3, .RowCount - 1, 3, DataGridViewContentAlignment.MiddleRight)
                .set_CellAlign(0, 7, .RowCount - 1, 7, DataGridViewContentAlignment.MiddleRight)


                .set_CellAlign(0, 2, .RowCount - 1, 2, DataGridViewContentAlignment.MiddleLeft)
                .set_CellAlign(0, 6, .RowCount - 1, 6, DataGridViewContentAlignment.MiddleLeft)


            End With
            Finally
            ' Runs even if building fails, so the progress form never stays open and the tab
            ' control reappears.
            ImpostaMargini.Close()
            SSTab.Visible = True
            End Try

        End If
        ' Also runs when the row-count check skipped the build, leaving the grid shown and its tab
        ' selected.
        SSTab.Visible = True
        TabPageCEAnalitico.Enabled = True
        CType(_FlexBilancio_4, DataGridView).ScrollBars = ScrollBars.Both
        CType(_FlexBilancio_4, DataGridView).PerformLayout()
        _FlexBilancio_4.Visible = True
        SSTab.SelectedTab = TabPageCEAnalitico

    End Sub

End Class
End Namespace
