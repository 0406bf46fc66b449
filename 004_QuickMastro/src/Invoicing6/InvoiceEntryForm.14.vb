' Event handlers for an invoice entry form with three amount grids (FlexFA, FlexFA_DOGANA,
' FlexFA_SPEDIZ) that share the same cell rules. On load the form widens to the free screen width
' and gives its spare height to the three frames. Each grid's CellEndEdit formats amount columns 2
' and 4 to two decimals, caps them at AppState.Increment, calls ValidateEntries and leaves a
' target cell in NextCurrentCol/NextCurrentRow. Up-arrow on a grid's top row sends focus to
' txtTotFattura. The buttons either copy a total into a text box or store their caption in
' AppState.ExportPath and hide the form.
Imports AmountTools
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the registration date text first, so typing replaces it. The resizing only runs
    ''' while _hasChanges is set, and it clears the flag so the work is not repeated until something
    ''' sets it again.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As System.EventArgs) Handles MyBase.Load

        mskDataReg.SelectAll()
        mskDataReg.Focus()

        If _hasChanges Then
            ' The usable width is the screen's working area minus the main menu's left button
            ' panel. For example, a 1600 px working area and a 200 px panel give 1400.
            Dim wifgap = AppState.MainMenuForm._TableLayoutPanel_BottoniSx.Width
            Dim wMaxDisp = AppState.MainMenuForm.pubMainScreen.WorkingArea.Width - wifgap
            ' The form only ever grows here and is then capped at 1150. In the example, 1400 is
            ' wider than the form, so it becomes 1400 and then 1150.
            If wMaxDisp > Me.Width Then
                Me.Width = wMaxDisp
                If Me.Width > 1150 Then Me.Width = 1150
            End If
            _hasChanges = False


            ' This is the vertical space left below the bottom edge of FrameFA_SPEDIZ. It is
            ' shared out only when it is over 99 px, and never more than 290 px of it is used.
            Dim winExtraH = Me.Height - (FrameFA_SPEDIZ.Top + FrameFA_SPEDIZ.Height)
            If winExtraH > 99 Then
                If winExtraH > 290 Then winExtraH = 290

                ' Keeps 24 px as margin and splits the rest into three equal shares. With 290:
                ' (290 - 24) / 3 = 88.67, and CInt rounds that to 89.
                Dim vAggPerSpalm = CInt((winExtraH - 24) / 3)

                ' Each frame is moved down by the growth of the frames handled before it. FrameFA
                ' grows one share, FrameFA_DOGANA moves one share and grows one, and
                ' FrameFA_SPEDIZ moves two shares and grows one. Its bottom therefore drops by
                ' three shares (267 px in the example).
                FrameFA_SPEDIZ.Top += vAggPerSpalm * 2
                FrameFA_SPEDIZ.Height += vAggPerSpalm


                FrameFA_DOGANA.Top += vAggPerSpalm
                FrameFA_DOGANA.Height += vAggPerSpalm
                FrameFA.Height += vAggPerSpalm


            End If
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while the form is hidden. Otherwise every panel is blanked to eight spaces
    ''' first, so hints left from an earlier focus do not linger, and then panels are refilled for
    ''' the current context. Items up to index 10 are written.
    ''' </summary>
    Private Sub UpdateStatusBar()


        Dim A As ToolStripItem
        If Me.Visible = False Then Exit Sub
        For Each A In StatusBar1.Items
            A.Text = Space(8)
        Next
        ' Panel 0 is always set, even in read-only mode.
        StatusBar1.Items(0).Text = StringTable.GetString2(328686)

        ' Context hints appear only when the form is editable. Any exception inside the Try, such
        ' as ActiveControl being Nothing or a missing status item, is caught and ignored, and
        ' later panels stay blank.
        If _readOnlyMode = False Then

            Try
                ' Panel 6 has two texts. The first shows when mskDeskOp is blank or its first
                ' three characters equal a table string; the second shows otherwise. Because the
                ' test uses Or, Mid is still evaluated on blank text, which gives an empty string.
                If mskDeskOp.Text.Trim = "" Or Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(483188) Then
                    StatusBar1.Items(6).Text = StringTable.GetString2(483198)
                Else
                    StatusBar1.Items(6).Text = StringTable.GetString2(483234)
                End If

                ' When the main grid has focus, its current column picks the hint. Column 0 fills
                ' panel 1, and columns 2 and 3 each put a different text in panel 3.
                If ActiveControl.Name = FlexFA.Name Then
                    Dim NumSubGiUsable As Integer
                    NumSubGiUsable = FlexFA.CurrentCell.ColumnIndex
                    If NumSubGiUsable = 0 Then StatusBar1.Items(1).Text = StringTable.GetString2(483326)
                    If NumSubGiUsable = 2 Then StatusBar1.Items(3).Text = StringTable.GetString2(483260)
                    If NumSubGiUsable = 3 Then StatusBar1.Items(3).Text = StringTable.GetString2(483296)
                    StatusBar1.Items(5).Text = StringTable.GetString2(483346)
                End If

                ' A focused date field puts its own hint in panel 3, replacing any grid hint.
                If ActiveControl.Name = mskDataReg.Name Or ActiveControl.Name = mskDataDoc.Name Then StatusBar1.Items(3).Text = StringTable.GetString2(483482)

                StatusBar1.Items(2).Text = StringTable.GetString2(483382)
                StatusBar1.Items(4).Text = StringTable.GetString2(58548)
                StatusBar1.Items(10).Text = StringTable.GetString2(232406)
            Catch ex As Exception

            End Try

        End If

        ' Panel 7 is set outside the read-only check, so it shows whenever either flag is on.
        ' AutoSize lets the panel widen to fit that text.
        If SkipValidation2 = True Or AllowOverwrite = True Then
            StatusBar1.Items(7).Text = StringTable.GetString2(328902)
            StatusBar1.Items(7).AutoSize = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every activation. The progress display is refreshed only on the first one, guarded
    ''' by _isFirstPass, while SkipValidation is reset to False every time.
    ''' </summary>
    Private Sub HandleRefreshTimer(sender As Object, e As System.EventArgs) Handles MyBase.Activated

        If _isFirstPass Then
            _isFirstPass = False
            RefreshProgressDisplay()
        End If

        SkipValidation = False

    End Sub

    ''' <summary>
    ''' Runs when an edit in the main grid ends. Column rules come first: 2 and 4 are amounts, 0
    ''' updates the row, 5 inherits a value and 3 validates. Columns 0 and 3 (on success) set the
    ''' next cell themselves and exit. Every other case falls through to the shared next-cell
    ''' search.
    ''' </summary>
    Private Sub OnFlexFaCellValueChanged(sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA.CellEndEdit

        Dim RiGa As Integer = e.RowIndex
        Dim CoLo As Integer = e.ColumnIndex
        Dim RiGaOrg As Integer = RiGa ' queste variabiloi serviranno se diverranno diverse da quelle standard
        Dim CoLoOrg As Integer = CoLo
        If RiGa >= 0 Then
            With FlexFA
                If CoLo = 2 Or CoLo = 4 Then
                    ' Val reads only the leading number of the normalized text, so non-numeric
                    ' input becomes 0 and is stored formatted with two decimals.
                    .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo)))), 2)
                    ' Controllo che non ecceda il Massimo consentito
                    If CDec(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo))))) > AppState.Increment Then
                        ' Values above AppState.Increment are replaced by that limit. For example,
                        ' with a limit of 1000 an entry of 1500 becomes the formatted 1000.
                        .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                    End If
                    ' In this grid only a non-zero column 2 overwrites column 4 with a table
                    ' string. A non-zero column 4 leaves column 2 unchanged, unlike the other two
                    ' grids.
                    If Val(.TextMatrix(RiGa, CoLo)) <> 0 Then
                        If CoLo = 2 Then .TextMatrix(RiGa, 4) = StringTable.GetString2(31134)
                    End If

                    ' A non-empty column 3 switches ValidateEntries into checking the edited
                    ' column. Otherwise it runs in the general mode with -1 as the column.
                    Dim costoFissoFlex_Leave = .TextMatrix(RiGa, 3).Trim

                    If CoLo = 2 And costoFissoFlex_Leave <> "" Then
                        ValidateEntries(True, CoLo)

                    Else
                        ValidateEntries(False, -1)

                    End If

                End If

                ' A code entered in column 0 refreshes the row through UpdateGridRow, which
                ' receives a table string that differs for each grid. IsLoading is cleared and the
                ' next cell is aimed at column 2 of the same row, and the navigation below is
                ' skipped.
                If CoLo = 0 Then
                    Call UpdateGridRow(RiGa, StringTable.GetString2(59224))

                    IsLoading = False : .NextCurrentCol = 2 : .NextCurrentRow = RiGaOrg : Exit Sub
                End If

                ' A blank column 5 copies the row above's column 5, unless that value is blank or
                ' contains a marker string. For example, if row 3 is empty and row 2 holds "A",
                ' row 3 becomes "A". Row 0 has no row above and is left alone.
                If CoLo = 5 Then
                    Dim vocePrec As String = Trim(.TextMatrix(RiGa, 5))
                    If RiGa > 0 Then

                        Dim vocePrecRiga As String = Trim(.TextMatrix(RiGa - 1, 5))
                        If vocePrecRiga <> "" And vocePrec = "" And Not vocePrecRiga.Contains(StringTable.GetString2(1474)) Then
                            .TextMatrix(RiGa, 5) = vocePrecRiga
                        End If
                    End If
                End If

                ' When column 3 validates, the cursor jumps to column 5 and skips column 4. When
                ' it fails, the normal next-column search runs instead.
                If CoLo = 3 Then
                    If ValidateEntries(True, CoLo) = True Then
                        .NextCurrentCol = 5 : .NextCurrentRow = RiGaOrg : Exit Sub
                    End If

                End If
            End With

            With FlexFA
                ' A value of -1 means no target was preset, so the default is the next column in
                ' the same row.
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = RiGaOrg
                    If .NextCurrentCol = -1 Then .NextCurrentCol = CoLoOrg + 1

                    ' Hidden or out-of-range columns are skipped. Past the last column the search
                    ' wraps to column 0 of the next row, but never beyond the last row. For
                    ' example, after editing column 4 with column 5 hidden in six columns, the
                    ' target becomes column 0 of the next row.
                    Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                        .NextCurrentCol += 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow += 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Loop

                    ' A final bounds check in case the loop left the column one past the end.
                    If .NextCurrentCol > .ColumnCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow += 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the main grid's handler, except for the amounts. Here a non-zero amount in
    ''' either column 2 or column 4 overwrites the other amount column with a table string.
    ''' </summary>
    Private Sub OnFlexDoganaCellValueChanged(sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA_DOGANA.CellEndEdit

        Dim RiGa As Integer = e.RowIndex
        Dim CoLo As Integer = e.ColumnIndex
        Dim RiGaOrg As Integer = RiGa ' queste variabiloi serviranno se diverranno diverse da quelle standard
        Dim CoLoOrg As Integer = CoLo
        If RiGa >= 0 Then

            With FlexFA_DOGANA
                If CoLo = 2 Or CoLo = 4 Then
                    .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo)))), 2)
                    ' Controllo che non ecceda il Massimo consentito
                    If CDec(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo))))) > AppState.Increment Then
                        .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                    End If

                    ' Whichever amount column was just given a non-zero value, the opposite one is
                    ' overwritten.
                    If Val(.TextMatrix(RiGa, CoLo)) <> 0 Then
                        If CoLo = 2 Then
                            .TextMatrix(RiGa, 4) = StringTable.GetString2(31134)
                        Else
                            .TextMatrix(RiGa, 2) = StringTable.GetString2(31134)
                        End If
                    End If

                    Dim costoFissoFlex_Leave = .TextMatrix(RiGa, 3).Trim

                    If CoLo = 2 And costoFissoFlex_Leave <> "" Then
                        ValidateEntries(True, CoLo)
                    Else
                        ValidateEntries(False, -1)
                    End If

                End If

                If CoLo = 0 Then
                    ' Passes this grid's own table string to UpdateGridRow.
                    Call UpdateGridRow(RiGa, StringTable.GetString2(59232))

                    IsLoading = False : .NextCurrentCol = 2 : .NextCurrentRow = RiGaOrg : Exit Sub
                End If
                If CoLo = 5 Then
                    Dim vocePrec As String = Trim(.TextMatrix(RiGa, 5))
                    If RiGa > 0 Then

                        Dim vocePrecRiga As String = Trim(.TextMatrix(RiGa - 1, 5))
                        If vocePrecRiga <> "" And vocePrec = "" And Not vocePrecRiga.Contains(StringTable.GetString2(1474)) Then
                            .TextMatrix(RiGa, 5) = vocePrecRiga
                        End If
                    End If
                End If

                If CoLo = 3 Then
                    If ValidateEntries(True, CoLo) = True Then
                        .NextCurrentCol = 5 : .NextCurrentRow = RiGaOrg : Exit Sub
                    End If
                End If
            End With


            With FlexFA_DOGANA
                ' Same next-cell search as the main grid, run against this grid's columns and
                ' rows.
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = RiGaOrg
                    If .NextCurrentCol = -1 Then .NextCurrentCol = CoLoOrg + 1

                    Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                        .NextCurrentCol += 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow += 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Loop

                    If .NextCurrentCol > .ColumnCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow += 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the customs grid's handler, including the two-way overwrite between amount
    ''' columns 2 and 4.
    ''' </summary>
    Private Sub OnFlexSpedizCellValueChanged(sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexFA_SPEDIZ.CellEndEdit

        Dim RiGa As Integer = e.RowIndex
        Dim CoLo As Integer = e.ColumnIndex
        Dim RiGaOrg As Integer = RiGa ' queste variabiloi serviranno se diverranno diverse da quelle standard
        Dim CoLoOrg As Integer = CoLo

        If RiGa >= 0 Then

            With FlexFA_SPEDIZ
                If CoLo = 2 Or CoLo = 4 Then
                    .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo)))), 2)
                    ' Controllo che non ecceda il Massimo consentito
                    If CDec(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RiGa, CoLo))))) > AppState.Increment Then
                        .TextMatrix(RiGa, CoLo) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                    End If

                    If Val(.TextMatrix(RiGa, CoLo)) <> 0 Then
                        If CoLo = 2 Then
                            .TextMatrix(RiGa, 4) = StringTable.GetString2(31134)
                        Else
                            .TextMatrix(RiGa, 2) = StringTable.GetString2(31134)
                        End If
                    End If

                    Dim costoFissoFlex_Leave = .TextMatrix(RiGa, 3).Trim

                    If CoLo = 2 And costoFissoFlex_Leave <> "" Then
                        ValidateEntries(True, CoLo)
                    Else
                        ValidateEntries(False, -1)
                    End If

                End If

                If CoLo = 0 Then
                    ' Passes this grid's own table string to UpdateGridRow.
                    Call UpdateGridRow(RiGa, StringTable.GetString2(59242))

                    IsLoading = False : .NextCurrentCol = 2 : .NextCurrentRow = RiGaOrg : Exit Sub
                End If

                If CoLo = 5 Then
                    Dim vocePrec As String = Trim(.TextMatrix(RiGa, 5))
                    If RiGa > 0 Then

                        Dim vocePrecRiga As String = Trim(.TextMatrix(RiGa - 1, 5))
                        If vocePrecRiga <> "" And vocePrec = "" And Not vocePrecRiga.Contains(StringTable.GetString2(1474)) Then
                            .TextMatrix(RiGa, 5) = vocePrecRiga
                        End If
                    End If
                End If

                If CoLo = 3 Then
                    If ValidateEntries(True, CoLo) = True Then
                        .NextCurrentCol = 5 : .NextCurrentRow = RiGaOrg : Exit Sub
                    End If
                End If
            End With

            With FlexFA_SPEDIZ
                ' Same next-cell search as the main grid, run against this grid's columns and
                ' rows.
                If .OnEnterGoNextCol Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = RiGaOrg
                    If .NextCurrentCol = -1 Then .NextCurrentCol = CoLoOrg + 1

                    Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
                        .NextCurrentCol += 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow += 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Loop

                    If .NextCurrentCol > .ColumnCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow += 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' If no cell is current, both indices stay 0 and the top-row case applies. Up on row 0 first
    ''' forces the cursor to column 0. Only when it was already in column 0 does focus move to
    ''' txtTotFattura, with its text selected.
    ''' </summary>
    Private Sub OnFlexFaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexFA.KeyDown
        Dim CoLo As Integer = 0
        Dim RiGa As Integer = 0
        If FlexFA.CurrentCell IsNot Nothing Then
            CoLo = FlexFA.CurrentCell.ColumnIndex
            RiGa = FlexFA.CurrentCell.RowIndex
        End If

        If e.KeyCode = Keys.Up Then
            If RiGa = 0 Then
                FlexFA.CurrentCell = FlexFA(0, RiGa)
                If CoLo = 0 Then
                    txtTotFattura.Focus()
                    txtTotFattura.SelectAll()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same Up-arrow rule as the main grid, applied to the customs grid.
    ''' </summary>
    Private Sub OnFlexDoganaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexFA_DOGANA.KeyDown
        Dim CoLo As Integer = 0
        Dim RiGa As Integer = 0
        With FlexFA_DOGANA
            If .CurrentCell IsNot Nothing Then
                CoLo = .CurrentCell.ColumnIndex
                RiGa = .CurrentCell.RowIndex
            End If

            If e.KeyCode = Keys.Up Then
                If RiGa = 0 Then
                    .CurrentCell = FlexFA_DOGANA(0, RiGa)
                    If CoLo = 0 Then
                        txtTotFattura.Focus()
                        txtTotFattura.SelectAll()
                    End If
                    Exit Sub
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same Up-arrow rule as the main grid, applied to the shipping grid.
    ''' </summary>
    Private Sub OnFlexSpedizKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexFA_SPEDIZ.KeyDown

        Dim CoLo As Integer = 0
        Dim RiGa As Integer = 0

        With FlexFA_SPEDIZ
            If .CurrentCell IsNot Nothing Then
                CoLo = .CurrentCell.ColumnIndex
                RiGa = .CurrentCell.RowIndex
            End If

            If e.KeyCode = Keys.Up Then
                If RiGa = 0 Then
                    .CurrentCell = FlexFA_SPEDIZ(0, RiGa)
                    If CoLo = 0 Then
                        txtTotFattura.Focus()
                        txtTotFattura.SelectAll()
                    End If
                    Exit Sub
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reformats column 2 to two decimals during cell validation, separate from the end-edit path.
    ''' Blank text, and text that AppHelpers.IsFormattedCode rejects, is left as typed. No
    ''' AppState.Increment cap is applied here.
    ''' </summary>
    Private Sub OnFlexFaCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles FlexFA.CellValidating

        'AGGIUNTO 2019 04 15.  NON FACEVA VALIDATE DEL PREZZO MENTRE SCORREVA VELOCEMENTRE IN SALVA.

        If e.ColumnIndex = 2 Then
            With FlexFA
                Dim vLocStr As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))
                If vLocStr <> "" AndAlso AppHelpers.IsFormattedCode(vLocStr) Then

                    Dim vLocDec As Decimal
                    vLocDec = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(e.RowIndex, e.ColumnIndex))))
                    Dim vLocS = AmountFormatter.FormatDecimal(vLocDec, 2)

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = vLocS
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same column 2 validation formatting as the main grid, for the customs grid.
    ''' </summary>
    Private Sub OnFlexDoganaCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles FlexFA_DOGANA.CellValidating

        'AGGIUNTO 2019 04 15.  NON FACEVA VALIDATE DEL PREZZO MENTRE SCORREVA VELOCEMENTRE IN SALVA.

        If e.ColumnIndex = 2 Then
            With FlexFA_DOGANA
                Dim vLocStr As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))
                If vLocStr <> "" AndAlso AppHelpers.IsFormattedCode(vLocStr) Then

                    Dim vLocDec As Decimal
                    vLocDec = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(e.RowIndex, e.ColumnIndex))))
                    Dim vLocS = AmountFormatter.FormatDecimal(vLocDec, 2)

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = vLocS
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Same column 2 validation formatting as the main grid, for the shipping grid.
    ''' </summary>
    Private Sub OnFlexSpedizCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles FlexFA_SPEDIZ.CellValidating

        'AGGIUNTO 2019 04 15.  NON FACEVA VALIDATE DEL PREZZO MENTRE SCORREVA VELOCEMENTRE IN SALVA.

        If e.ColumnIndex = 2 Then
            With FlexFA_SPEDIZ
                Dim vLocStr As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))
                If vLocStr <> "" AndAlso AppHelpers.IsFormattedCode(vLocStr) Then

                    Dim vLocDec As Decimal
                    vLocDec = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(e.RowIndex, e.ColumnIndex))))
                    Dim vLocS = AmountFormatter.FormatDecimal(vLocDec, 2)

                    .TextMatrix(e.RowIndex, e.ColumnIndex) = vLocS
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Hands the button's caption to the caller through AppState.ExportPath. Hide keeps the form
    ''' instance alive instead of disposing it.
    ''' </summary>
    Private Sub OnPrecNumClick(sender As System.Object, e As System.EventArgs) Handles btnPrecNum.Click

        AppState.ExportPath = btnPrecNum.Text

        Me.Hide()
    End Sub

    ''' <summary>
    ''' Same hand-off as the previous-number button, using this button's caption.
    ''' </summary>
    Private Sub OnNextNumClick(sender As System.Object, e As System.EventArgs) Handles btnNextNum.Click

        AppState.ExportPath = btnNextNum.Text

        Me.Hide()

    End Sub

    Private Sub OnSpareHandler(sender As System.Object, e As System.EventArgs) Handles txtDataIVA.TextChanged


    End Sub

    Private Sub CopyDynamicTotal(sender As Object, e As EventArgs) Handles btnTotaleDinamico.Click

        ' The button caption carries the total wrapped in two table strings. Both are removed, and
        ' what is left is copied into the invoice total as is.
        Dim newTot = btnTotaleDinamico.Text.Replace(StringTable.GetString2(672), "").Replace(StringTable.GetString2(678), "")

        txtTotFattura.Text = newTot


    End Sub


    Private Sub OnSecondSpareHandler(sender As Object, e As EventArgs) Handles txtCodSpedizioniere.TextChanged


    End Sub

    Private Sub CopyCustomsTotal(sender As System.Object, e As System.EventArgs) Handles btnTotDogana.Click
        ' Same stripping as the dynamic total button, copying the customs button's caption into
        ' txtTotDogana.
        Dim newTot = btnTotDogana.Text.Replace(StringTable.GetString2(672), "").Replace(StringTable.GetString2(678), "")

        txtTotDogana.Text = newTot
    End Sub
End Class
End Namespace
