' Handles the edit, key, validation and focus events of the FlexConti and FlexRatei grids, and
' clicks on the status-bar panels. When a grid cell edit ends, the amount in that cell is
' reformatted and capped, and empty cells are filled from the row above or from string-table
' values. RecalculateGrid is then called, and NextCurrentRow and NextCurrentCol are set to choose
' the cell that gets focus next. The LostFocus handlers store the text the user last left into the
' shared PeriodCode field. CellValidating reformats amount cells before CellEndEdit reads them.
Imports Formatting
Imports AmountTools
Imports Resources2

Namespace InvoiceForms
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work depends on the edited column. Column 0 rebuilds the row, columns 2 and 4 hold
    ''' amounts, column 5 inherits a value and column 3 fills column 5. A negative row index, such
    ''' as a header cell, exits at once.
    ''' </summary>
    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        Dim NRiga As Integer = e.RowIndex
        Dim NCol As Integer = e.ColumnIndex

        Dim Riga As Integer = NRiga
        Dim Col As Integer = NCol

        If Riga < 0 Then
            Exit Sub

        End If

        With FlexConti

            ' Column 0 resets _defaultCategory and IsAttachmentChanged and targets column 2 of the
            ' same row. It then returns, so the navigation block below never overrides that
            ' target.
            If NCol = 0 Then
                Call EditGridRow(NRiga)
                Call ComputeWithholdingTotal()
                _defaultCategory = ""
                IsAttachmentChanged = False
                .NextCurrentCol = 2
                .NextCurrentRow = Riga
                Exit Sub
            End If

            If NCol = 2 Or NCol = 4 Then
                ' Val reads only the leading number, so text that cannot be parsed is written back
                ' as formatted zero.
                .set_TextMatrix(NRiga, NCol, AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(NRiga, NCol))), 2))
                Dim Imp As Decimal = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(NRiga, NCol)))
                ' Increment is the upper limit. For example, with Increment 1000 an entry of 1500
                ' is replaced by 1000 formatted to two decimals.
                If Imp > SessionState.AppState.Increment Then
                    .set_TextMatrix(NRiga, NCol, AmountFormatter.FormatDecimal(SessionState.AppState.Increment, 2))
                End If
                ' Only a nonzero amount in column 2 overwrites column 4 with a fixed string-table
                ' value. Edits to column 4 leave it alone.
                If Val(.get_TextMatrix(NRiga, NCol)) <> 0 Then
                    If NCol = 2 Then
                        .set_TextMatrix(NRiga, 4, StringTable.GetString2(31134))
                    End If
                End If

                Dim CodiceIVA As String = .get_TextMatrix(NRiga, 3).Trim
                ' The first argument is True only when column 2 changed and the row has a code in
                ' column 3. Both calls pass row 0.
                If NCol = 2 And CodiceIVA <> "" Then
                    RecalculateGrid(True, 0)
                Else
                    RecalculateGrid(False, 0)
                End If
            End If


            ' A blank column 5 copies the previous row's column 5, unless that value is empty or
            ' contains a string-table marker. Row 0 has no row above it, so it stays blank.
            If NCol = 5 Then
                Dim Conto As String = Trim(FlexConti.get_TextMatrix(NRiga, 5))
                If NRiga > 0 Then
                    Dim ContoPrec As String = Trim(FlexConti.get_TextMatrix(NRiga - 1, 5))
                    If ContoPrec <> "" And Not ContoPrec.Contains(StringTable.GetString2(1474)) Then
                        If Conto = "" Then
                            FlexConti.set_TextMatrix(NRiga, 5, ContoPrec)
                        End If
                    End If
                End If
            End If

            ' The default for column 5 is written only when AmountBox holds a specific
            ' string-table value, the row has a code, and column 5 is empty. Row 0 gets a
            ' different default from the later rows.
            If NCol = 3 Then
                If AmountBox.Text = StringTable.GetString2(100) Then
                    Dim CodiceIVA As String = .get_TextMatrix(NRiga, 3).Trim
                    Dim CentroRicavo As String = Trim(FlexConti.get_TextMatrix(NRiga, 5))
                    If CentroRicavo = "" And CodiceIVA <> "" Then
                        If NRiga > 0 Then
                            FlexConti.set_TextMatrix(NRiga, 5, StringTable.GetString2(318524))
                        Else
                            FlexConti.set_TextMatrix(NRiga, 5, StringTable.GetString2(318494))
                        End If
                    End If
                End If
                ' The recalculation receives the edited row index, and focus then moves to column
                ' 5 of the same row.
                RecalculateGrid(True, NRiga)
                FlexConti.NextCurrentCol = 5
                .NextCurrentRow = Riga
            Else
                With FlexConti

                    'Handle OnEnterGoNextCol
                    If .OnEnterGoNextCol Then

                        ' This block runs for every column except 3, and only when
                        ' OnEnterGoNextCol is set. A value of -1 means no target has been set yet,
                        ' so the target becomes the next column of the same row.
                        If .NextCurrentRow = -1 Then
                            .NextCurrentRow = Riga
                        End If

                        If .NextCurrentCol = -1 Then
                            .NextCurrentCol = Col + 1
                        End If

                        ' The loop skips hidden or out-of-range columns and wraps to column 0 of
                        ' the next row. The row is clamped to the last row. For example, after
                        ' editing column 2 with column 3 hidden, the target becomes column 4.
                        Do While Not (.NextCurrentCol <= .ColumCount - 1 AndAlso .Columns(.NextCurrentCol).Visible = True)
                            .NextCurrentCol += 1
                            If .NextCurrentCol > .ColumCount - 1 Then
                                .NextCurrentCol = 0
                                .NextCurrentRow += 1
                                If .NextCurrentRow > .RowCount - 1 Then
                                    .NextCurrentRow = .RowCount - 1
                                End If
                            End If
                        Loop

                        ' This applies the same wrap a second time, this time against ColumnCount.
                        If .NextCurrentCol > .ColumnCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow += 1
                            If .NextCurrentRow > .RowCount - 1 Then
                                .NextCurrentRow = .RowCount - 1
                            End If
                        End If

                    End If

                End With

            End If
        End With
    End Sub

    Private Sub OnEmptyHandlerOne(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskConto.TextChanged
    End Sub

    Private Sub OnEmptyHandlerTwo(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDataReg.TextChanged
    End Sub

    Private Sub OnEmptyHandlerThree(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDataDoc.TextChanged
    End Sub

    ''' <summary>
    ''' On the first row, Up keeps the current cell in column 0 and sets the next column to 0. If
    ''' the cursor is already in column 0, focus leaves the grid for mskTotFattura and its text is
    ''' selected. All other keys are ignored.
    ''' </summary>
    Private Sub FlexConti_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown
        Dim NCol As Integer = FlexConti.CurrentCell.ColumnIndex
        Dim NRiga As Integer = FlexConti.CurrentCell.RowIndex
        If e.KeyCode = Keys.Up Then
            If NRiga = 0 Then
                FlexConti.CurrentCell = FlexConti.Item(0, NRiga)
                FlexConti.NextCurrentCol = 0
                If NCol = 0 Then
                    mskTotFattura.Focus()
                    mskTotFattura.SelectAll()
                End If
            Else

            End If
        Else


        End If
    End Sub

    ''' <summary>
    ''' For columns 2 and 4, nonblank text that IsFormattedCode accepts is rewritten as two-decimal
    ''' text. Validation is never cancelled, so any other text is committed unchanged.
    ''' </summary>
    Private Sub HandleCellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles FlexConti.CellValidating
        If e.ColumnIndex = 2 Or e.ColumnIndex = 4 Then
            Dim Imp As String = Trim(FlexConti.get_TextMatrix(e.RowIndex, e.ColumnIndex))
            If Imp <> "" Then
                If AppHelpers.IsFormattedCode(Imp) Then
                    Dim ImpD As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexConti.get_TextMatrix(e.RowIndex, e.ColumnIndex)))
                    Dim ImpS As String = AmountFormatter.FormatDecimal(ImpD, 2)
                    FlexConti.set_TextMatrix(e.RowIndex, e.ColumnIndex, ImpS)
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Each time the grid gets focus, the status bar is refreshed.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlexConti.GotFocus
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Takes the first three characters of the clicked panel, upper-cased. It creates a COM object
    ''' from a string-table name and navigates it either to a fixed address or to an address built
    ''' around that code.
    ''' </summary>
    Private Sub HandleStatusLabelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim oPanel As ToolStripStatusLabel = sender
        Dim MyWeb As Object
        MyWeb = CreateObject(StringTable.GetString2(87654))
        ' The text is padded with three spaces so Mid always has three characters, then trimmed.
        ' For example, "ab" becomes "AB " and then "AB".
        Dim DatasourceStr As Object = UCase(Mid(oPanel.Text.Trim + Space(3), 1, 3)).Trim

        If DatasourceStr = StringTable.GetString2(87684) Then
            MyWeb.navigate(StringTable.GetString2(87714))
        End If

        ' The built address is used only when the first character matches a string-table value and
        ' the next two characters parse to a positive number.
        If Mid(DatasourceStr, 1, 1) = StringTable.GetString2(330) And Val(Mid(DatasourceStr, 2, 2)) > 0 Then
            MyWeb.navigate(StringTable.GetString2(87728) & Trim(DatasourceStr) & StringTable.GetString2(87734))
        End If

    End Sub

    ''' <summary>
    ''' This handler and those below copy the text of the control that lost focus into PeriodCode,
    ''' which keeps whatever was left last.
    ''' </summary>
    Private Sub HandleAccountTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskConto.LostFocus
        PeriodCode = mskConto.Text
    End Sub

    Private Sub HandleVatCodeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodiceIVA.LostFocus
        PeriodCode = txtCodiceIVA.Text
    End Sub

    Private Sub HandleCurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlexConti.LostFocus
        ' If there is no current cell or its value is Nothing, the exception is swallowed and
        ' PeriodCode keeps its previous value.
        Try
            PeriodCode = FlexConti.CurrentCell.Value.ToString.Trim
        Catch ex As Exception

        End Try

    End Sub

    Private Sub OnEmptyHandlerFour(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataIVA.TextChanged

    End Sub

    Private Sub OnEmptyCellHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentClick

    End Sub

    Private Sub HandleRateGridCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlexRatei.LostFocus
        ' Like the FlexConti handler, this leaves PeriodCode unchanged when the current cell or
        ' its value is missing.
        Try
            PeriodCode = FlexRatei.CurrentCell.Value.ToString.Trim
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' No Handles clause binds this method here. Like the two methods below, it only moves focus to
    ''' mskDataReg.
    ''' </summary>
    Private Sub HandleDataRegFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mskDataReg.Focus()
    End Sub

    Private Sub FocusDataRegField()
        mskDataReg.Focus()
    End Sub

    Private Sub FocusDataRegControl()
        mskDataReg.Focus()
    End Sub
End Class
End Namespace
