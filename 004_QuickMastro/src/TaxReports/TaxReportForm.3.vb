' Moves tax figures between this form's grids and text boxes and a two-record data area reached
' through the sx_ cursor calls, and lets the user open a ledger from the fiscal grid. Load and
' save both select the area, go to record 1, then to record 2, and close the area, so they walk
' the same field layout. Record 1 holds rows 0-4 of flexVariazExtraIRES and flexVariazioniIRAP
' under suffixes 1-5, rows 0-3 of the two Rettifiche grids under suffixes 6-9, and six unsuffixed
' values. Record 2 holds rows 5-9 of the first two grids under suffixes 1-5 again.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports Data.BatchRunner
Imports Resources2.StringTable
Imports Formatting.AmountFormatter
Imports ApolloFormatting.ByteConverter
Imports SessionState
Imports AccountDialogs
Imports LedgerViewer

Namespace TaxReports
Partial Class TaxReportForm
    Inherits Form

    ''' <summary>
    ''' Only reads from the area and never writes to it. Every amount is shown with 2 decimals
    ''' through FormatDecimal.
    ''' </summary>
    Private Sub LoadIresData()
        Dim i As Integer

        ' AppState.CacheMinutes values 2, 4, 5 and 8 switch this label and both advance labels to
        ' other strings. Any other value keeps the default label and leaves the advance labels as
        ' they were.
        LabelIRES.Text = GetString2(304004)
        If AppState.CacheMinutes = 2 Or AppState.CacheMinutes = 4 Or AppState.CacheMinutes = 5 Or AppState.CacheMinutes = 8 Then
            LabelIRES.Text = GetString2(304720)
            LabelAccontoIRES1.Text = GetString2(304742)
            LabelAccontoIRES2.Text = GetString2(304778)
        End If

        UseFirstArea("")
        sx_Go(1)
        ' Field names are a base string plus the loop number. Trim removes the leading space that
        ' Str$ puts before positive numbers, so i = 3 reads the fields with suffix "3" into row 2.
        For i = 1 To 5
            With flexVariazExtraIRES
                .set_TextMatrix(i - 1, 0, sx_GetString(GetString2(304814) & Trim(Str$(i))))
                .set_TextMatrix(i - 1, 1, FormatDecimal(sx_GetDouble(GetString2(304836) & Trim(Str$(i))), 2))
            End With
            With flexVariazioniIRAP
                .set_TextMatrix(i - 1, 0, sx_GetString(GetString2(304858) & Trim(Str$(i))))
                .set_TextMatrix(i - 1, 1, FormatDecimal(sx_GetDouble(GetString2(304878) & Trim(Str$(i))), 2))
            End With
        Next
        ' Suffixes 6-9 reuse the base names of the loop above but fill rows 0-3 of the Rettifiche
        ' grids. For example, i = 6 fills row 0.
        For i = 6 To 9
            With flexRettificheIRES
                .set_TextMatrix(i - 6, 0, sx_GetString(GetString2(304814) & Trim(Str$(i))))
                .set_TextMatrix(i - 6, 1, FormatDecimal(sx_GetDouble(GetString2(304836) & Trim(Str$(i))), 2))
            End With
            With flexRettificheIRAP
                .set_TextMatrix(i - 6, 0, sx_GetString(GetString2(304858) & Trim(Str$(i))))
                .set_TextMatrix(i - 6, 1, FormatDecimal(sx_GetDouble(GetString2(304878) & Trim(Str$(i))), 2))
            End With
        Next
        ' The rates and the two advance values for each tax come from single unsuffixed fields of
        ' record 1.
        txtAliqIRES.Text = FormatDecimal(sx_GetDouble(GetString2(304898)), 2)
        txtAliqIRAP.Text = FormatDecimal(sx_GetDouble(GetString2(304922)), 2)
        _txtAccIRES_0.Text = FormatDecimal(sx_GetDouble(GetString2(304944)), 2)
        _txtAccIRES_1.Text = FormatDecimal(sx_GetDouble(GetString2(304968)), 2)
        _txtAccIRAP_0.Text = FormatDecimal(sx_GetDouble(GetString2(304992)), 2)
        _txtAccIRAP_1.Text = FormatDecimal(sx_GetDouble(GetString2(305014)), 2)

        sx_Go(2)
        ' A zero result means record 2 exists. When it is missing, rows 5-9 of both grids keep
        ' whatever they held before this call.
        If sx_Eof() + 0 = 0 Then
            For i = 1 To 5
                With flexVariazExtraIRES
                    ' Row i + 4 maps suffix 1 to row 5 and suffix 5 to row 9, so these grids need
                    ' at least 10 rows.
                    .set_TextMatrix(i + 4, 0, sx_GetString(GetString2(304814) & Trim(Str$(i))))
                    .set_TextMatrix(i + 4, 1, FormatDecimal(sx_GetDouble(GetString2(304836) & Trim(Str$(i))), 2))
                End With
                With flexVariazioniIRAP
                    .set_TextMatrix(i + 4, 0, sx_GetString(GetString2(304858) & Trim(Str$(i))))
                    .set_TextMatrix(i + 4, 1, FormatDecimal(sx_GetDouble(GetString2(304878) & Trim(Str$(i))), 2))
                End With
            Next
        End If
        sx_Close()
    End Sub

    ''' <summary>
    ''' Writes back every cell and text box that LoadIresData reads, into the same fields.
    ''' </summary>
    Private Sub SaveIresData()
        Dim i As Integer

        UseFirstArea(GetString2(70))

        ' Record 1 must be written before record 2. Its field layout mirrors LoadIresData line for
        ' line, so both methods must change together.
        sx_Go(1)
        For i = 1 To 5
            ' Text cells go through ToDefaultBytes and sx_Replace, while amounts go through
            ' NormalizeDecimalText, Val and Math.Round before sx_PutDouble.
            sx_Replace(GetString2(304814) & Trim(Str$(i)), 1024, ToDefaultBytes(flexVariazExtraIRES.get_TextMatrix(i - 1, 0)))
            ' Every amount is rounded to 2 decimals, matching the 2-decimal format used on load.
            sx_PutDouble(GetString2(304836) & Trim(Str$(i)), Math.Round(Val(NormalizeDecimalText(flexVariazExtraIRES.get_TextMatrix(i - 1, 1))), 2))
            sx_Replace(GetString2(304858) & Trim(Str$(i)), 1024, ToDefaultBytes(flexVariazioniIRAP.get_TextMatrix(i - 1, 0)))
            sx_PutDouble(GetString2(304878) & Trim(Str$(i)), Math.Round(Val(NormalizeDecimalText(flexVariazioniIRAP.get_TextMatrix(i - 1, 1))), 2))
        Next

        For i = 6 To 9
            sx_Replace(GetString2(304814) & Trim(Str$(i)), 1024, ToDefaultBytes(flexRettificheIRES.get_TextMatrix(i - 6, 0)))
            ' Val gives 0 for text that does not start with a number, so an amount cell that
            ' normalizes to such text is stored as 0. An entry of 12.346 is stored as 12.35.
            sx_PutDouble(GetString2(304836) & Trim(Str$(i)), Math.Round(Val(NormalizeDecimalText(flexRettificheIRES.get_TextMatrix(i - 6, 1))), 2))
            sx_Replace(GetString2(304858) & Trim(Str$(i)), 1024, ToDefaultBytes(flexRettificheIRAP.get_TextMatrix(i - 6, 0)))
            sx_PutDouble(GetString2(304878) & Trim(Str$(i)), CDec(Math.Round(Val(NormalizeDecimalText(flexRettificheIRAP.get_TextMatrix(i - 6, 1))), 2)))
        Next
        ' These six unsuffixed fields match the six text boxes filled at the end of the record-1
        ' part of LoadIresData.
        sx_PutDouble(GetString2(304898), CDec(Math.Round(Val(NormalizeDecimalText(txtAliqIRES.Text)), 2)))
        sx_PutDouble(GetString2(304922), CDec(Math.Round(Val(NormalizeDecimalText(txtAliqIRAP.Text)), 2)))
        sx_PutDouble(GetString2(304944), CDec(Math.Round(Val(NormalizeDecimalText(_txtAccIRES_0.Text)), 2)))
        sx_PutDouble(GetString2(304968), CDec(Math.Round(Val(NormalizeDecimalText(_txtAccIRES_1.Text)), 2)))
        sx_PutDouble(GetString2(304992), CDec(Math.Round(Val(NormalizeDecimalText(_txtAccIRAP_0.Text)), 2)))
        sx_PutDouble(GetString2(305014), CDec(Math.Round(Val(NormalizeDecimalText(_txtAccIRAP_1.Text)), 2)))

        ' A missing record 2 is appended here, so after any save the next load finds it and fills
        ' rows 5-9.
        sx_Go(2)
        If sx_Eof() + 0 <> 0 Then
            sx_AppendBlank()
        End If
        ' Repositions on record 2 after a possible append, so the writes below always land in
        ' record 2 and never in record 1.
        sx_Go(2)
        For i = 1 To 5
            ' Rows 5-9 go to suffixes 1-5 of record 2, which reverses the i + 4 mapping used on
            ' load.
            sx_Replace(GetString2(304814) & Trim(Str$(i)), 1024, ToDefaultBytes(flexVariazExtraIRES.get_TextMatrix(i + 4, 0)))
            sx_PutDouble(GetString2(304836) & Trim(Str$(i)), Math.Round(Val(NormalizeDecimalText(flexVariazExtraIRES.get_TextMatrix(i + 4, 1))), 2))
            sx_Replace(GetString2(304858) & Trim(Str$(i)), 1024, ToDefaultBytes(flexVariazioniIRAP.get_TextMatrix(i + 4, 0)))
            sx_PutDouble(GetString2(304878) & Trim(Str$(i)), Math.Round(Val(NormalizeDecimalText(flexVariazioniIRAP.get_TextMatrix(i + 4, 1))), 2))
        Next

        sx_Close()
    End Sub

    ''' <summary>
    ''' Trims and right-aligns every cell of FlexFiscale in the chosen column range, across all
    ''' rows. By default the range is columns 1 to 4.
    ''' </summary>
    Sub RightAlignGridCells(Optional ByVal firstCol As Integer = 1, Optional ByVal lastCol As Integer = 4)
        Dim i, j As Integer
        Dim f As UC_DataGridView

        f = Me.FlexFiscale
        With f
            ' Both bounds are clamped to the last column. With 3 columns, the default range 1..4
            ' becomes 1..2. If firstCol ends up greater than lastCol, no cell is touched.
            If lastCol > .Cols - 1 Then
                lastCol = .Cols - 1
            End If
            If firstCol > .Cols - 1 Then
                firstCol = .Cols - 1
            End If

            ' A grid with no rows makes this loop do nothing.
            For i = 0 To .RowCount - 1

                For j = firstCol To lastCol
                    ' Trimming before aligning stops stray leading or trailing spaces from
                    ' shifting the right-aligned text.
                    .set_TextMatrix(i, j, Trim(.get_TextMatrix(i, j)))
                    .set_CellAlign(i, j, i, j, DataGridViewContentAlignment.MiddleRight)
                Next
            Next

        End With

    End Sub

    ''' <summary>
    ''' Reads the grid's current row through .Row, not through e.RowIndex.
    ''' </summary>
    Private Sub OnFiscalGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim ssc As String
        With FlexFiscale
            ' The account code is the first 7 characters of column 4. The ledger opens only for a
            ' full 7-character code with a positive numeric value.
            ssc = Trim(Mid$(.get_TextMatrix(.Row, 4), 1, 7))

            ' A cell starting "1234567 X" yields "1234567" and opens the search. A cell starting "
            ' 123456" trims to 6 characters and fails. "0000000" fails the Val > 0 test.
            If Len(ssc) = 7 And Val(ssc) > 0 Then
                ' Any open instance of the search form is closed before a new one is created.
                My.Forms.DocumentSearchForm.Close()
                Dim dlg As New DocumentSearchForm
                Dim f As New LedgerForm
                ' The ledger form is handed to the dialog before it is shown, so the dialog has
                ' the same instance that LoadLedger is later called on.
                dlg._resultRecord = f
                dlg.mskConto.Text = ssc
                Call dlg.ShowDialog()

                ' Key code 27 is Escape, so a cancelled search leaves this form open.
                If dlg.ExitKey <> 27 Then
                    ' This form stays hidden while the ledger dialog runs and is then closed
                    ' below.
                    Visible = False
                    If f.LoadLedger() = True Then
                        f.ShowDialog()
                    End If
                    ' The command is set and this form closes even when LoadLedger fails.
                    AppState.PendingCommand = GetString2(305036)
                    Me.Close()
                End If
            End If
        End With
    End Sub

End Class
End Namespace
