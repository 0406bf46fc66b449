' Handles keyboard commands and cell edits on the invoice-row grid flexFatture, and fills the
' _cellTexts lookup array from a database table. HandleKeyDown2 maps function keys to row
' operations: blanking, inserting, deleting, adding rows picked from a selection form, and picking
' a code from VatRates.VatRateForm. After a change it calls RefreshInvoiceRows and/or
' RecalculateTotals so totals follow it. HandleCellValueChanged normalises the edited column after
' CellEndEdit, may open lookup forms, and then sets NextCurrentRow/NextCurrentCol to choose where
' the cursor goes. IsSettingClient is shared state that gates several column branches and stays
' True while the column 6 lookup runs, which ends by calling LoadGridData.
Namespace Billing.InvoiceEntry
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

#Region "Righe"
        ''' <summary>
        ''' Each recognised key except F12 ends the handler with Exit Sub; later checks test
        ''' different key values, so F12 simply falls through. Any exception is shown in a message
        ''' box rather than propagated.
        ''' </summary>
        Private Sub HandleKeyDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexFatture.KeyDown
            Try
                Dim colonna As Integer
                Dim colonna0 As Integer
                Dim riga As Integer
                ' colonna and colonna0 both hold the column at key press: colonna is used by the
                ' Up-arrow test, colonna0 by the F1 column 11 test.
                colonna = flexFatture.CurrentCell.ColumnIndex
                colonna0 = flexFatture.CurrentCell.ColumnIndex
                riga = flexFatture.CurrentCell.RowIndex
                ' Up on the first row is swallowed so the grid does not move, and the next cell is
                ' pinned to row 0, column 0; if the cursor is already in column 0, focus moves to
                ' txtCliente instead.
                If e.KeyCode = Windows.Forms.Keys.Up Then
                    If riga = 0 Then
                        e.SuppressKeyPress = True
                        flexFatture.NextCurrentRow = 0
                        flexFatture.NextCurrentCol = 0
                        If colonna = 0 Then txtCliente.Focus()
                        Exit Sub
                    End If
                End If
                Dim nome As String
                ' Every command below except F12 acts only when the active control's name equals
                ' string-table entry 26644.
                nome = Me.ActiveControl.Name
                ' F6 writes entry 480 into column 0 and lets RefreshInvoiceRows rework the grid
                ' from this row (flag True); its return value becomes the next row. The next
                ' column is 0 when RecentFiles(CurrentIndex) is 4 or 0 and 2 otherwise, the same
                ' rule used after a column 0 edit.
                If e.KeyValue = Windows.Forms.Keys.F6 And nome = Resources2.StringTable.GetString2(26644) Then
                    flexFatture.TextMatrix(riga, 0) = Resources2.StringTable.GetString2(480)
                    Dim nt As Integer
                    nt = RefreshInvoiceRows(CShort(riga), True)
                    RecalculateTotals()
                    flexFatture.NextCurrentRow = nt
                    If CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 4 Or CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 0 Then
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 2
                    End If
                    Exit Sub
                End If
                ' F12 opens GridSelectionForm modally. When it is accepted, each non-blank trimmed
                ' item is added at index RW, which then increments, so items fill consecutive rows
                ' from the current one in list order: from row 5, two items land at rows 5 and 6.
                If e.KeyValue = Windows.Forms.Keys.F12 Then
                    Dim OOo0 As GridForms.GridSelectionForm
                    OOo0 = New GridForms.GridSelectionForm
                    OOo0.ShowDialog()
                    If OOo0.Accepted Then
                        Dim L1 As List(Of String)
                        L1 = OOo0.GetNonBlankItems()
                        Dim RW As Short
                        RW = CShort(flexFatture.CurrentCell.RowIndex)
                        For Each s As String In L1
                            Dim xs As String
                            xs = Trim(s)
                            If xs <> "" Then
                                With flexFatture
                                    .AddItem("", RW)
                                    ' Item text goes to column 1; columns 0, 2, 3 and 4 get fixed
                                    ' table entries.
                                    .TextMatrix(RW, 0) = Resources2.StringTable.GetString2(30530)
                                    .TextMatrix(RW, 1) = xs
                                    .TextMatrix(RW, 2) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(RW, 3) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(RW, 4) = Resources2.StringTable.GetString2(480)
                                    RW += 1
                                End With
                            End If
                        Next
                    End If
                    ' The form is closed and disposed whether or not it was accepted.
                    OOo0.Close()
                    OOo0.Dispose()
                End If
                If e.KeyValue = Windows.Forms.Keys.F1 And nome = Resources2.StringTable.GetString2(26644) Then
                    ' F1 acts only when column 11 is visible and the current cell is in column 11.
                    ' The picker's chosen code goes to column 11 and its rate to column 12, then
                    ' totals are recomputed.
                    If flexFatture.ColHidden(11) = False And riga >= 0 And colonna0 = 11 Then
                        Dim F1 As VatRates.VatRateForm
                        Dim Prezzo As String
                        Dim PrezzoNum As String
                        Dim Unita As String
                        F1 = New VatRates.VatRateForm
                        ' The picker starts with an empty code, so SetupGrid has nothing to
                        ' preselect before the dialog opens.
                        F1._selectedCode = ""
                        F1.SetupGrid()
                        F1.ShowDialog()
                        Prezzo = Trim(F1._selectedCode)
                        PrezzoNum = F1._selectedDescription
                        Unita = F1._selectedRate
                        F1.Close()
                        With flexFatture
                            .TextMatrix(riga, 11) = Prezzo
                            .TextMatrix(riga, 12) = Unita
                        End With
                        RecalculateTotals()
                        Exit Sub
                    End If
                End If
                Dim xt As Short
                ' Key value 114 overwrites columns 0, 2, 3, 4 and 13 of the current row with fixed
                ' entries and moves the cursor to column 1 of the same row; totals are not
                ' recalculated here.
                If e.KeyValue = 114 And nome = Resources2.StringTable.GetString2(26644) Then
                    With flexFatture
                        .TextMatrix(riga, 0) = Resources2.StringTable.GetString2(31160)
                        .TextMatrix(riga, 2) = Resources2.StringTable.GetString2(16796)
                        .TextMatrix(riga, 3) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(riga, 13) = Resources2.StringTable.GetString2(16796)
                        .TextMatrix(riga, 4) = Resources2.StringTable.GetString2(1580)
                        flexFatture.CurrentCell = flexFatture.Item(1, riga)
                    End With
                    Exit Sub
                End If
                ' Key value 119 adds an item at the current row index, fills that index with fixed
                ' entries and puts the cursor on column 1 of it.
                If e.KeyValue = 119 And nome = Resources2.StringTable.GetString2(26644) Then
                    With flexFatture
                        xt = CShort(riga)
                        .AddItem("", xt)
                        .TextMatrix(riga, 0) = Resources2.StringTable.GetString2(30530)
                        .TextMatrix(riga, 2) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(riga, 3) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(riga, 13) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(riga, 4) = Resources2.StringTable.GetString2(1580)
                        flexFatture.CurrentCell = flexFatture.Item(1, riga)
                    End With
                    Exit Sub
                End If
                ' Key value 116 removes the current row and appends a row holding entry 480 at
                ' index -1, which keeps the row count unchanged; totals are then recomputed.
                If e.KeyValue = 116 And nome = Resources2.StringTable.GetString2(26644) Then
                    With flexFatture
                        .RemoveItem(riga)
                        .AddItem(Resources2.StringTable.GetString2(480), -1)
                        RecalculateTotals()
                    End With
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Runs on CellEndEdit with one normalising branch per column. The column 1, 3, 6 and 11
        ''' branches are skipped while IsSettingClient is True. After the branches, a column 0 edit
        ''' triggers a row refresh; any other column recalculates totals and advances the cursor.
        ''' </summary>
        Private Sub HandleCellValueChanged(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
            Dim riga As Integer
            Dim colonna As Integer
            Dim TOT As Decimal
            Dim Netto As String
            Dim i2 As Integer
            Dim maxLen As Integer
            Dim Ls As String
            Dim prezzoA As String
            Dim LsR As String
            Dim p As Integer
            Dim Niente As String
            Dim lStrSconto As String
            Dim sValore As String
            Dim sCodice As String
            Dim sDescrizione As String
            Dim bTrovato As Boolean
            Dim ValoreOriginale As String
            ValoreOriginale = ""
            riga = eventArgs.RowIndex
            colonna = eventArgs.ColumnIndex
            Dim fl2 As UC_FLEXGRID.UC_DataGridView
            fl2 = flexFatture
            ' Column 11: the trimmed, uppercased text is cleared when its numeric value exceeds
            ' 400. A value that starts with a non-digit or is zero is either resolved through the
            ' picker, when its first character equals entry 106, or replaced by Str(Val(...)), so
            ' "ABC" becomes " 0". Any other value has entry 17202 replaced by entry 584, ignoring
            ' case.
            If eventArgs.ColumnIndex = 11 And IsSettingClient = False Then
                Netto = UCase(Trim(flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)))
                If Val(Netto) > 400 Then
                    flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = ""
                ElseIf Val(Mid(Netto & Space(1), 1, 1)) = 0 Or Val(Netto) = 0 Then
                    If Mid(Netto & Space(1), 1, 1) = Resources2.StringTable.GetString2(106) Then
                        ' SetupGrid resolves the typed code first, and the dialog appears only
                        ' when the resolved code differs from what was typed, so an exact match is
                        ' accepted without a prompt.
                        Dim pI As VatRates.VatRateForm = New VatRates.VatRateForm()
                        With pI
                            ._selectedCode = Netto
                            .SetupGrid()
                            Ls = Trim(._selectedCode)
                            prezzoA = ._selectedDescription
                            LsR = ._selectedRate
                            If Ls <> Netto Or Len(Ls) <> Len(Netto) Then
                                .ShowDialog()
                                Ls = Trim(._selectedCode)
                                prezzoA = ._selectedDescription
                                LsR = ._selectedRate
                            End If
                            .Close()
                        End With
                        With flexFatture
                            .TextMatrix(eventArgs.RowIndex, 11) = Ls
                            .TextMatrix(eventArgs.RowIndex, 12) = LsR
                        End With
                    Else
                        flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Str(Val(Netto))
                    End If
                Else
                    Niente = Replace(Netto, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584), 1, -1, CompareMethod.Text)
                    fl2.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Niente
                End If
            End If

            ' Column 1: every character outside printable ASCII 32–126 becomes a space. Trailing
            ' spaces are trimmed, then the text is padded and cut to exactly 70 characters, so
            ' "Pen" becomes "Pen" plus 67 spaces.
            If eventArgs.ColumnIndex = 1 And IsSettingClient = False Then
                Netto = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
                maxLen = Len(Netto)
                For p = 1 To maxLen
                    Ls = Mid(Netto, p, 1)
                    If Asc(Ls) < 32 Or Asc(Ls) > 126 Then
                        Mid(Netto, p, 1) = Space(1)
                    End If
                Next
                Netto = RTrim(Netto)
                i2 = 1
                Ls = flexFatture.TextMatrix(eventArgs.RowIndex, 0)
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Mid(Netto & Space(70), 1, 70)
            End If

            ' Column 3 is stored uppercased.
            If eventArgs.ColumnIndex = 3 And IsSettingClient = False Then
                Netto = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = UCase(Netto)
            End If

            ' Column 6: IsSettingClient stays True until LoadGridData has run, so the guarded
            ' branches are skipped during that time. Entry 1308 is removed from the code,
            ' case-sensitively, before the code is uppercased.
            If eventArgs.ColumnIndex = 6 And IsSettingClient = False Then
                IsSettingClient = True
                sValore = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
                sValore = UCase(Replace(sValore, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1, -1, CompareMethod.Binary))
                bTrovato = False
                ' Two prefixes bypass the lookup form: entry 31878 when IsReportLocked, and entry
                ' 31918 when IsConnected. Each requires a positive number in characters 3–4 and
                ' comes with a fixed description.
                If SessionState.AppState.IsReportLocked Then
                    If Mid(sValore, 1, 2) = Resources2.StringTable.GetString2(31878) And Val(Mid(sValore, 3, 2)) > 0 Then
                        bTrovato = True
                        sDescrizione = Resources2.StringTable.GetString2(31886)
                    End If
                End If
                If SessionState.AppState.IsConnected Then
                    If Mid(sValore, 1, 2) = Resources2.StringTable.GetString2(31918) And Val(Mid(sValore, 3, 2)) > 0 Then
                        bTrovato = True
                        sDescrizione = Resources2.StringTable.GetString2(31926)
                    End If
                End If
                If bTrovato Then
                    sCodice = sValore
                Else
                    ' The description is preset to sentinel entry 30560. If PopulateForm leaves
                    ' the sentinel in place, the dialog is shown so the user can choose; otherwise
                    ' the populated code and description are used directly.
                    Dim fCodice As New App.VatDetails.VatRateForm()
                    fCodice.SelectedCode = Trim(sValore)
                    fCodice.SelectedDescription = Resources2.StringTable.GetString2(30560)
                    fCodice.PopulateForm()
                    fCodice.IsClosing = False
                    If fCodice.SelectedDescription = Resources2.StringTable.GetString2(30560) Then fCodice.ShowDialog()
                    sCodice = fCodice.SelectedCode
                    sDescrizione = fCodice.SelectedDescription
                    fCodice.Close()
                    fCodice.Dispose()
                End If
                ' The code goes to column 6 and its description to the next column, 7.
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = sCodice
                fl2.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex + 1) = sDescrizione
                LoadGridData()
                IsSettingClient = False
            End If

            ' Columns 4 and 5: the value is parsed with Val and passed to FormatDecimalField with
            ' 15 and, for column 4, PaymentTermsDays or, for column 5, 2; the formatted text is
            ' read back from o1.
            If eventArgs.ColumnIndex = 4 Or eventArgs.ColumnIndex = 5 Then
                ValoreOriginale = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
                TOT = CDec(Val(ValoreOriginale))
                If eventArgs.ColumnIndex = 4 Then
                    Dim o1 As Object
                    o1 = Netto
                    Calculation.DecimalFieldFormatter.FormatDecimalField(TOT, o1, 15, CShort(SessionState.AppState.PaymentTermsDays))
                    Netto = CStr(o1)
                Else
                    Dim o1 As Object
                    o1 = Netto
                    Calculation.DecimalFieldFormatter.FormatDecimalField(TOT, o1, 15, 2)
                    Netto = CStr(o1)
                End If
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Netto
                ' When RecentFiles(CurrentIndex) is 0 or 4, or column 4 is hidden, column 5's text
                ' is copied into column 4 and columns 2 and 3 get fixed entries.
                If CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 0 Or CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 4 Or fl2.ColHidden(4) Then
                    With flexFatture
                        lStrSconto = .TextMatrix(eventArgs.RowIndex, 5)
                        .TextMatrix(eventArgs.RowIndex, 2) = Resources2.StringTable.GetString2(16796)
                        .TextMatrix(eventArgs.RowIndex, 3) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(eventArgs.RowIndex, 4) = lStrSconto
                    End With
                End If
            End If

            ' Column 2: a value beginning with entry 584 gets entry 1580 prefixed, and the result
            ' is cut to 7 characters. The decimals count is the number of characters after the
            ' first entry 584, defaulting to 2: a 7-character value with entry 584 at position 4
            ' gives 3 decimals.
            If eventArgs.ColumnIndex = 2 Then
                ValoreOriginale = flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
                ValoreOriginale = Trim(ValoreOriginale)
                Dim F As Integer
                F = InStr(1, ValoreOriginale, Resources2.StringTable.GetString2(584), CompareMethod.Text)
                If F = 1 Then
                    ValoreOriginale = Resources2.StringTable.GetString2(1580) & ValoreOriginale
                End If
                maxLen = Len(ValoreOriginale)
                If maxLen > 7 Then ValoreOriginale = Mid(ValoreOriginale, 1, 7)
                i2 = 2
                maxLen = Len(ValoreOriginale)
                F = InStr(1, ValoreOriginale, Resources2.StringTable.GetString2(584), CompareMethod.Text)
                If F > 0 Then
                    i2 = maxLen - F
                End If
                Netto = Formatting.AmountFormatter.FormatDecimal(CDec(Val(ValoreOriginale)), i2)
                flexFatture.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = Netto
            End If
            ' Column 13 is rounded to a whole number with Math.Round's round-half-to-even and
            ' capped at 9999, so 12.5 becomes 12 and 12345.6 becomes 9999; there is no lower
            ' bound.
            If eventArgs.ColumnIndex = 13 Then
                TOT = Math.Round(Val(fl2.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)), 0)
                If TOT > 9999 Then
                    TOT = 9999
                End If
                fl2.TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex) = TOT.ToString
            End If
            ' After a column 0 edit, RefreshInvoiceRows runs from the edited row with flag False,
            ' and its return value sets the next row; the next column follows the same 0-or-2 rule
            ' as F6.
            If eventArgs.ColumnIndex = 0 Then
                Dim X2 As Integer
                X2 = RefreshInvoiceRows(CShort(eventArgs.RowIndex), False)
                RecalculateTotals()
                flexFatture.NextCurrentRow = X2
                If CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 4 Or CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 0 Then
                    flexFatture.NextCurrentCol = 0
                Else
                    flexFatture.NextCurrentCol = 2
                End If
            Else
                RecalculateTotals()
                With flexFatture
                    ' Targets still at -1 default to the edited row and the following column. The
                    ' loop steps past hidden columns and columns beyond the last, wrapping to
                    ' column 0 of the next row and clamping at the last row. Editing column 13 in
                    ' a 14-column grid moves to column 0 of the next row, which is itself checked
                    ' for visibility.
                    If .OnEnterGoNextCol Then
                        If .NextCurrentRow = -1 Then .NextCurrentRow = riga
                        If .NextCurrentCol = -1 Then .NextCurrentCol = colonna + 1
                        Do
                            If .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible Then
                                .NextCurrentCol = .NextCurrentCol + 1
                                If .NextCurrentCol > .ColumCount - 1 Then
                                    .NextCurrentCol = 0
                                    .NextCurrentRow = .NextCurrentRow + 1
                                    If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                                End If
                            Else
                                Exit Do
                            End If
                        Loop
                        If .NextCurrentCol > .ColumnCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow = .NextCurrentRow + 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    End If
                End With
                fl2 = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Clears slots 1–100 of rows 1–6 of _cellTexts, opens the table through
        ''' OpenReportDateColumnTable and walks it from the top with the Apollo cursor calls. Only
        ''' records whose entry 30350 field is non-blank are stored, in consecutive slots from 1, so
        ''' skipped records leave no gaps; the table is closed at the end.
        ''' </summary>
        Private Sub LoadGridData()
            Dim s As String
            Dim ssa As String
            Dim ss As String
            Dim z9 As String
            Dim z8 As String
            Dim z7 As String
            Dim maxLen As Integer

            For i2 As Integer = 1 To 100
                _cellTexts(1, i2) = ""
                _cellTexts(2, i2) = ""
                _cellTexts(3, i2) = ""
                _cellTexts(4, i2) = ""
                _cellTexts(5, i2) = ""
                _cellTexts(6, i2) = ""
            Next

            maxLen = 1
            Global.Data.BatchRunner.OpenReportDateColumnTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                ' maxLen is the next free slot, so at most 100 records are stored and slot 100 is
                ' the last one written.
                If maxLen > 100 Then Exit Do
                s = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30350)).Trim

                If s <> "" Then
                    z7 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30358)))
                    z8 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30378)))
                    z9 = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30402)))
                    ss = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30422)))
                    ssa = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(88096)))
                    ' Slots are filled in a different order from the reads: the 30402 field goes
                    ' to row 2, the 30422 field to row 3, the 30358 field to row 4, the 30378
                    ' field to row 5 and the 88096 field to row 6.
                    _cellTexts(1, maxLen) = s
                    _cellTexts(2, maxLen) = z9
                    _cellTexts(3, maxLen) = ss
                    _cellTexts(4, maxLen) = z7
                    _cellTexts(5, maxLen) = z8
                    _cellTexts(6, maxLen) = ssa
                    maxLen = maxLen + 1
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        End Sub
#End Region

    End Class
End Namespace
