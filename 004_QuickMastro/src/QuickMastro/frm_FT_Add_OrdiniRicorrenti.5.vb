' Validates and normalizes a cell of the invoice grid when its edit ends, choosing the rule by
' column index: VAT code lookups, fixed-width text, amount formatting, caps and clean-up of text.
' After most edits it calls RecalculateInvoiceTotals and sets NextCurrentRow/NextCurrentCol on the
' grid to pick the next cell. IsInitializing is shared state: the branches for columns 11, 1, 3
' and 6 run only while it is False. Column 6 sets it to True until its work is done.
' pubNUMREGISTRO indexes SessionState.AppState.RecentFiles, and the values 0 and 4 switch the grid
' to a layout where column 4 mirrors column 5.
Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    Inherits Form

    ''' <summary>
    ''' Index into SessionState.AppState.RecentFiles; an entry of 0 or 4 changes how columns 2–4 are
    ''' filled and where the cursor lands after a column 0 edit.
    ''' </summary>
    Public pubNUMREGISTRO As Integer
    Public IsInitializing As Boolean
    Public WithEvents flexFatture As UC_FLEXGRID.UC_DataGridView
    Public WithEvents txtCliente As mrTextbox.mrTextbox

#Region "GRID_EVENTS"
    Private Sub HandleFatturaCellEdit(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit

        Dim c_CODICE As Integer
        Dim c_DESC As Integer
        Dim c_BCODE As Integer
        Dim V_STR, appo As String
        Dim INT_RIGA As Integer
        Dim INT_CONTER, INT_VAL, PROGRESSIVO As Integer
        Dim R_SEL, V_CODART, DESCR, vaPercli As String
        Dim b_TROVATO As Boolean
        Dim ARR_VALUTA As Decimal

        R_SEL = ""
        INT_RIGA = e.RowIndex
        c_CODICE = e.ColumnIndex

        With flexFatture
            ' Column 11 holds a VAT code: a numeric value above 400 is cleared, and "05" becomes "
            ' 5" through Str(Val()).
            If (e.ColumnIndex = 11) And IsInitializing = False Then
                V_STR = UCase(Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))

                If Val(V_STR) > 400 Then
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""

                ElseIf Val(Mid(V_STR & Space(1), 1, 1)) = 0 Or Val(V_STR) = 0 Then
                    ' The lookup dialog opens only when SetupGrid leaves _selectedCode differing
                    ' from the typed text, so an exact match is accepted silently.
                    If Mid(V_STR & Space(1), 1, 1) = Resources2.StringTable.GetString2(106) Then
                        Dim Frm As New VatRates.VatRateForm
                        Frm._selectedCode = V_STR
                        Frm.SetupGrid()
                        V_CODART = Trim(Frm._selectedCode)
                        vaPercli = Frm._selectedDescription
                        DESCR = Frm._selectedRate

                        If V_CODART <> V_STR Or Len(V_CODART) <> Len(V_STR) Then
                            Frm.ShowDialog()

                            V_CODART = Trim(Frm._selectedCode)
                            vaPercli = Frm._selectedDescription
                            DESCR = Frm._selectedRate
                        End If

                        Frm.Close()

                        ' The chosen code goes to column 11 and the form's selected rate to column
                        ' 12.
                        flexFatture.TextMatrix(e.RowIndex, 11) = V_CODART
                        flexFatture.TextMatrix(e.RowIndex, 12) = DESCR
                    Else
                        flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(V_STR))
                    End If
                Else
                    ' A value that starts with a nonzero digit and is at most 400 is kept, with
                    ' each occurrence of one resource text replaced by another, ignoring case.
                    V_CODART = Replace(V_STR, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584), 1, -1, CompareMethod.Text)

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = V_CODART

                End If
            End If

            ' Column 1 becomes exactly 70 characters: control and non-ASCII characters turn into
            ' spaces, trailing spaces are dropped, then the text is padded or cut to 70; empty
            ' input gives 70 spaces.
            If (e.ColumnIndex = 1) And IsInitializing = False Then
                V_STR = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                For INT_CONTER = 1 To Len(V_STR)
                    V_CODART = Mid(V_STR, INT_CONTER, 1)

                    If Asc(V_CODART) < 32 Or Asc(V_CODART) > 126 Then
                        Mid(V_STR, INT_CONTER, 1) = Space(1)
                    End If
                Next

                V_STR = RTrim(V_STR)

                INT_VAL = 1

                appo = flexFatture.TextMatrix(e.RowIndex, 0)


                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Mid(V_STR & Space(70), 1, 70)
            End If

            If (e.ColumnIndex = 3) And IsInitializing = False Then
                V_STR = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(V_STR)
            End If

            If (e.ColumnIndex = 6) And IsInitializing = False Then
                ' Held True while this column's cells are rewritten and totals recalculated, so
                ' the guarded branches are skipped meanwhile.
                IsInitializing = True

                V_STR = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                V_STR = UCase(Replace(V_STR, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1, -1, CompareMethod.Binary))
                b_TROVATO = False
                ' Under either session flag, a code made of a two-character resource prefix plus a
                ' positive number in characters 3–4 is accepted without a dialog; if both flags
                ' match, the second description wins.
                If SessionState.AppState.IsReportLocked = True Then
                    If Mid(V_STR, 1, 2) = Resources2.StringTable.GetString2(31878) And Val(Mid(V_STR, 3, 2)) > 0 Then
                        b_TROVATO = True
                        appo = Resources2.StringTable.GetString2(31886)
                    End If
                End If

                If SessionState.AppState.IsConnected = True Then
                    If Mid(V_STR, 1, 2) = Resources2.StringTable.GetString2(31918) And Val(Mid(V_STR, 3, 2)) > 0 Then
                        b_TROVATO = True
                        appo = Resources2.StringTable.GetString2(31926)
                    End If
                End If

                If b_TROVATO = True Then
                    V_CODART = V_STR
                Else
                    ' SelectedDescription is preset to a marker text, and the dialog is shown only
                    ' if PopulateForm leaves that marker in place.
                    Dim Frm As New App.VatDetails.VatRateForm
                    Frm.SelectedCode = Trim(V_STR)
                    Frm.SelectedDescription = Resources2.StringTable.GetString2(30560)
                    Frm.PopulateForm()
                    Frm.IsClosing = False
                    If Frm.SelectedDescription = Resources2.StringTable.GetString2(30560) Then Frm.ShowDialog()
                    V_CODART = Frm.SelectedCode
                    appo = Frm.SelectedDescription

                    Frm.Close()
                End If

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = V_CODART
                ' The description goes into the column to the right of the code.
                .TextMatrix(e.RowIndex, e.ColumnIndex + 1) = appo

                RecalculateInvoiceTotals()
                IsInitializing = False
            End If

            ' Columns 4 and 5 are formatted even while IsInitializing is True: width 15, column 4
            ' with PaymentTermsDays decimals, column 5 with 2; the result is read back from
            ' V_CODART.
            If (e.ColumnIndex = 4) Or (e.ColumnIndex = 5) Then
                R_SEL = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ARR_VALUTA = Val(R_SEL)

                If (e.ColumnIndex = 4) Then
                    Calculation.DecimalFieldFormatter.FormatDecimalField(ARR_VALUTA, V_CODART, 15, CShort(SessionState.AppState.PaymentTermsDays))
                Else

                    Calculation.DecimalFieldFormatter.FormatDecimalField(ARR_VALUTA, V_CODART, 15, 2)
                End If

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = V_CODART

                ' For register types 0 and 4, or when column 4 is hidden, column 2 is forced to 1,
                ' column 3 to a fixed resource text, and column 4 copies column 5.
                If SessionState.AppState.RecentFiles(pubNUMREGISTRO) = 0 Or
                SessionState.AppState.RecentFiles(pubNUMREGISTRO) = 4 Or
                    .ColHidden(4) Then
                    With flexFatture
                        appo = .TextMatrix(e.RowIndex, 5)
                        .TextMatrix(e.RowIndex, 2) = 1
                        .TextMatrix(e.RowIndex, 3) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(e.RowIndex, 4) = appo
                    End With
                End If
            End If

            ' Column 2 is trimmed, given a resource prefix if it starts with the separator text,
            ' and cut to 7 characters. The decimal count is the characters after the separator,
            ' else 2: a 7-character value with the separator at position 3 gets 7 − 3 = 4
            ' decimals.
            If (e.ColumnIndex = 2) Then
                R_SEL = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                R_SEL = Trim(R_SEL)
                PROGRESSIVO = InStr(1, R_SEL, Resources2.StringTable.GetString2(584), CompareMethod.Text)

                If PROGRESSIVO = 1 Then
                    R_SEL = Resources2.StringTable.GetString2(1580) & R_SEL

                End If

                INT_VAL = Len(R_SEL)
                If INT_VAL > 7 Then
                    R_SEL = Mid(R_SEL, 1, 7)

                End If

                INT_CONTER = 2
                INT_VAL = Len(R_SEL)

                PROGRESSIVO = InStr(1, R_SEL, Resources2.StringTable.GetString2(584), CompareMethod.Text)

                If (PROGRESSIVO > 0) Then
                    INT_CONTER = INT_VAL - PROGRESSIVO
                End If
                V_CODART = Formatting.AmountFormatter.FormatDecimal(Val(R_SEL), INT_CONTER)

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = V_CODART
            End If

            If (e.ColumnIndex = 13) Then
                ' Math.Round uses banker's rounding here, so 2.5 becomes 2; 12345.6 becomes 12346
                ' and is then capped to 9999, with no lower limit.
                ARR_VALUTA = Math.Round(Val(.TextMatrix(e.RowIndex, e.ColumnIndex)), 0)

                If ARR_VALUTA > 9999 Then
                    ARR_VALUTA = 9999
                End If

                .TextMatrix(e.RowIndex, e.ColumnIndex) = ARR_VALUTA.ToString
            End If

            ' These four columns only get their text sanitized; they skip the totals recalculation
            ' and cursor steering in the Else branch below.
            If (e.ColumnIndex = 14) Or e.ColumnIndex = 15 Or
        e.ColumnIndex = 17 Or e.ColumnIndex = 18 Then
                V_STR = .TextMatrix(e.RowIndex, e.ColumnIndex)
                V_CODART = AmountTools.AppHelpers.SanitizeUpperText(V_STR)

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = V_CODART

            Else
                ' Column 0 refills the row through SelectAndFillRow, whose return value becomes
                ' the next row; the next column is 0 for register types 0 and 4, else 2.
                If (e.ColumnIndex = 0) Then
                    Dim FF_NCOL As Integer
                    FF_NCOL = SelectAndFillRow(e.RowIndex, False)

                    RecalculateInvoiceTotals()
                    flexFatture.NextCurrentRow = FF_NCOL
                    If SessionState.AppState.RecentFiles(pubNUMREGISTRO) = 4 Or SessionState.AppState.RecentFiles(pubNUMREGISTRO) = 0 Then
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 2
                    End If

                Else
                    ' For all remaining columns, totals are recalculated before the next cell is
                    ' chosen.
                    RecalculateInvoiceTotals()

                    With flexFatture
                        If .OnEnterGoNextCol = True Then
                            ' -1 means no target was set, so the default is the next column on the
                            ' same row.
                            If .NextCurrentRow = -1 Then .NextCurrentRow = INT_RIGA
                            If .NextCurrentCol = -1 Then .NextCurrentCol = c_CODICE + 1
GOTONEXTCOL:
                            ' Hidden or out-of-range columns are stepped over, wrapping to column
                            ' 0 of the next row, clamped to the last row. With 7 columns, editing
                            ' column 5 while column 6 is hidden leads to column 0 of the next row.
                            If .NextCurrentCol > .ColumCount - 1 OrElse DirectCast(flexFatture, DataGridView).Columns(.NextCurrentCol).Visible = False Then
                                .NextCurrentCol = .NextCurrentCol + 1

                                If .NextCurrentCol > .ColumCount - 1 Then
                                    .NextCurrentCol = 0
                                    .NextCurrentRow = .NextCurrentRow + 1

                                    If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                                End If
                                GoTo GOTONEXTCOL
                            End If

                            ' Checked again against ColumnCount after the loop, so a target past
                            ' the last column still wraps to the next row.
                            If .NextCurrentCol > .ColumnCount - 1 Then
                                .NextCurrentCol = 0
                                .NextCurrentRow = .NextCurrentRow + 1

                                If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                            End If
                        End If
                    End With
                End If
            End If
        End With
    End Sub
#End Region
#Region "CLIENTE"
    ''' <summary>
    ''' Strips leading and trailing spaces from the customer field when focus leaves it.
    ''' </summary>
    Private Sub onTxtClienteLEave(sender As Object, e As EventArgs) Handles txtCliente.Leave
        DirectCast(txtCliente, TextBox).Text = DirectCast(txtCliente, TextBox).Text.Trim()
    End Sub
#End Region

End Class
End Namespace
