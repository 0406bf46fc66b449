' Handles events on an entry form built around the FlexConti amounts grid, its status bar and a
' total-income field. Edits in amount columns 2 and 3 are rounded to two decimals and capped at
' AppState.Increment. An empty row gets the open difference shown in lblProgDiff, and the handler
' then picks the next cell. Activation and key presses rebuild the status captions from the shared
' IsLoaded, IsClosing, IsAccepted and IsCancelled flags. Clicking a status label calls a
' late-bound object, with the call picked from the label's text.
Imports UC_FLEXGRID.UC_DataGridView
Imports Formatting
Imports AmountTools
Imports SessionState

Namespace AccountEntry
Partial Friend Class DeferredVatForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Formats the amounts in ValidateTotalIncome's message, so it must be set before that message
    ''' can show.
    ''' </summary>
    Public ValueFormatter As QuickMastro.DateFormatter

   ''' <summary>
   ''' IsLoaded is cleared after the first pass, so mskDataReg is selected only on the first
   ''' activation after loading. HasAttachment and IsClosing are checked on every activation: the
   ''' first triggers the OK handler each time, the second moves focus to Cancel.
   ''' </summary>
   Public Sub HandleActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
      If IsLoaded Then
         mskDataReg.SelectAll()
         mskDataReg.Focus()
         IsLoaded = False
         Call UpdateStatusBar()
      End If
        If HasAttachment Then OnOkClicked(Nothing, Nothing)
        If IsClosing Then cmdCancel.Focus()
    End Sub
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      Call UpdateStatusBar()
    End Sub
   ''' <summary>
   ''' Every item is first blanked to eight spaces so that no old caption is left behind. Item 0 is
   ''' always set. Items 2-5, 10 and 12 are set only while not closing. StatusBar1 must have at
   ''' least 13 items for these indices to exist.
   ''' </summary>
   Private Sub UpdateStatusBar()
      Dim mvar As System.Windows.Forms.ToolStripItem
      For Each mvar In StatusBar1.Items
         mvar.Text = Space(8)
      Next
      StatusBar1.Items(0).Text = "," & VIS_FATTURA
      If Not IsClosing Then
         StatusBar1.Items(2).Text = "," & NUM_RIGHE
            StatusBar1.Items(3).Text = "," & AVVISO_RIGHE
            StatusBar1.Items(4).Text = "," & STORNO_RIGHE
         StatusBar1.Items(5).Text = "," & DESTINAZIONE
         StatusBar1.Items(10).Text = "," & CLIENTE_NOCONT
         StatusBar1.Items(12).Text = "," & FIRMA
      End If
      ' Item 7 gets its text only when the form is not closing and has been accepted or cancelled.
      ' Otherwise it shows a bare comma.
      If Not IsClosing AndAlso (IsAccepted Or IsCancelled) Then
         StatusBar1.Items(7).Text = "," & SCAD_RATE
      Else
         StatusBar1.Items(7).Text = ","
      End If
   End Sub

   ''' <summary>
   ''' The entry is limited to PreviousBalance. With a balance of 100 and an entry of 150, the
   ''' message shows, the box is reset to "0" and RoundingAmount becomes 100. Focus returns to the
   ''' box instead of the event being cancelled.
   ''' </summary>
   Private Sub ValidateTotalIncome(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtTotIncPg.Validating
      Dim dim_val As Decimal
      Dim refused As Boolean = False
      dim_val = Val(AmountFormatter.NormalizeDecimalText(txtTotIncPg.Text))
      If dim_val > PreviousBalance Then
            QuickMastro.MsgBoxOverrides.MsgBox(SPESA_MAGG & ValueFormatter.Format(CollectedAmount, g_strnumberMask) & BASE & _
         ValueFormatter.Format(PaidAmount, g_strnumberMask), MsgBoxStyle.Information, g_strersogn)
         txtTotIncPg.Text = "0"
         dim_val = PreviousBalance
         refused = True
      End If
      RoundingAmount = dim_val
      Call RefreshTotals("")
      If refused Then
         txtTotIncPg.Focus()
      Else
         mskDeskOp.Focus()
      End If

   End Sub

#Region "FLESS GRID"

   ''' <summary>
   ''' Runs when a FlexConti cell edit ends. Columns 2 and 3 take the amount path and column 0 takes
   ''' the row path. Both end with Exit Sub. Only other columns reach the generic cursor movement at
   ''' the end.
   ''' </summary>
   Private Sub HandleCellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
      Dim mrow, mcol As Integer
      Dim mdesc, mdare, philip, dare_prot, S1, dare_qta_prot As Decimal
      Dim mstr, v1, v2, S As String

      mrow = eventArgs.RowIndex
      mcol = eventArgs.ColumnIndex
      Dim mmrow, mmcol As Integer
      mmrow = mrow
      mmcol = mcol

      If mrow < 0 Then Exit Sub

      With FlexConti
         If mcol = 2 Or mcol = 3 Then
            ' The cell is reformatted to two decimals and read again. A value above
            ' AppState.Increment is replaced by that limit: with a limit of 1000, an entry of 1500
            ' becomes 1000.00. dare_qta_prot still holds 1500 afterwards.
            .set_TextMatrix(mrow, mcol, AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, mcol))), 2))
            dare_qta_prot = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, mcol)))
            If dare_qta_prot > AppState.Increment Then
               .set_TextMatrix(mrow, mcol, AmountFormatter.FormatDecimal(AppState.Increment, 2))
            End If

            'inserisce 0 nella cella corrispondente se l'altra colonna c'è un importo
            If Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, mcol))) <> 0 Then
               ' A non-zero amount in one column puts m_strgenerico(43) into the opposite column,
               ' so a row keeps an amount on one side only.
               If mcol = 2 Then .set_TextMatrix(mrow, 3, m_strgenerico(43))
               If mcol = 3 Then .set_TextMatrix(mrow, 2, m_strgenerico(43))
            End If

            If mrow > 0 Then
               ' Row 0 has no row above it, so column 4 is copied from the previous row only for
               ' later rows.
               v1 = .get_TextMatrix(mrow, 4).Trim
               v2 = .get_TextMatrix(mrow - 1, 4).Trim
               'aggiorna data competenza
               If dare_qta_prot <> 0 And v1 = "" Then .set_TextMatrix(mrow, 4, v2)
            End If

            mdesc = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, 2)))
            mdare = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, 3)))

            ' A row with both amounts zero gets the difference from lblProgDiff. Zero or negative
            ' goes to column 2 as a positive number, so -250 gives 250.00 in column 2 and 0.00 in
            ' column 3. A positive value goes to column 3.
            If mdare = 0 And mdesc = 0 Then
               mstr = AmountFormatter.NormalizeDecimalText(lblProgDiff.Text)

               philip = Val(mstr)
               If philip <= 0 Then
                  .set_TextMatrix(mrow, 2, AmountFormatter.FormatDecimal(philip * -1, 2))
                  .set_TextMatrix(mrow, 3, AmountFormatter.FormatDecimal(0, 2))
                  .NextCurrentCol = 2
               Else
                  .set_TextMatrix(mrow, 2, AmountFormatter.FormatDecimal(0, 2))
                  .set_TextMatrix(mrow, 3, AmountFormatter.FormatDecimal(philip, 2))
                  .NextCurrentCol = 3
               End If
            End If

            ' The same balancing is offered to the next row when its column 0 text is seven
            ' characters long and both its amounts are zero. In mode g_strgenerico(30576) that row
            ' is left alone if the target cell of the edited row has a colour other than
            ' PanelBackColor. This reads row mrow+1, so a following row is expected to exist.
            S = .get_TextMatrix(mrow + 1, 0).Trim
            S1 = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow + 1, 2)))
            dare_prot = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow + 1, 3)))

            If S.Length = 7 And S1 = 0 And dare_prot = 0 Then
               mstr = AmountFormatter.NormalizeDecimalText(lblProgDiff.Text)
               philip = Val(mstr)
               If philip <= 0 Then
                  If CurrentMode = g_strgenerico(30576) And FlexConti.Rows(eventArgs.RowIndex).Cells(2).Style.BackColor <> AppState.PanelBackColor Then
                  Else
                     .set_TextMatrix(mrow + 1, 2, AmountFormatter.FormatDecimal(philip * -1, 2))
                     .set_TextMatrix(mrow + 1, 3, AmountFormatter.FormatDecimal(0, 2))
                  End If

               Else
                  If CurrentMode = g_strgenerico(30576) And FlexConti.Rows(eventArgs.RowIndex).Cells(3).Style.BackColor <> AppState.PanelBackColor Then
                  Else
                     .set_TextMatrix(mrow + 1, 2, AmountFormatter.FormatDecimal(0, 2))
                     .set_TextMatrix(mrow + 1, 3, AmountFormatter.FormatDecimal(philip, 2))
                  End If
               End If

            End If


            ' Totals are recalculated before the rate grid, and the rate grid is refreshed only
            ' when chkRisconti is checked. The cursor then goes to column 4 of the edited row.
            Call RecalculateTotals()
            If chkRisconti.Checked Then Call RefreshRateGrid()
            ' posizionamento su cella
            .NextCurrentRow = mmrow
            .NextCurrentCol = 4
            Exit Sub
         ElseIf mcol = 0 Then
            ' imposta la riga
            .NextCurrentRow = EditGridRow(mrow)

            ' The row returned by EditGridRow is replaced by the edited row further down.
            mdesc = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, 2)))
            mdare = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(mrow, 3)))
            If mdare = 0 And mdesc = 0 Then
               mstr = AmountFormatter.NormalizeDecimalText(lblProgDiff.Text)
               philip = Val(mstr)
               If philip <= 0 Then
                  .set_TextMatrix(mrow, 2, AmountFormatter.FormatDecimal(philip * -1, 2))
                  .set_TextMatrix(mrow, 3, AmountFormatter.FormatDecimal(0, 2))
                  .NextCurrentCol = 2
               Else
                  .set_TextMatrix(mrow, 2, AmountFormatter.FormatDecimal(0, 2))
                  .set_TextMatrix(mrow, 3, AmountFormatter.FormatDecimal(philip, 2))
                  .NextCurrentCol = 3
               End If
               ' Here column 4 is taken from the previous row even if it already holds something.
               ' This happens only when the row had no amounts.
               If mrow > 0 Then
                  v1 = .get_TextMatrix(mrow, 4).Trim
                  v2 = .get_TextMatrix(mrow - 1, 4).Trim
                  .set_TextMatrix(mrow, 4, v2)
               End If
            Else
               .NextCurrentCol = 2
            End If

            ' posizionamento su cella
            .NextCurrentRow = mmrow
            If chkRisconti.Checked Then Call RefreshRateGrid()
            Exit Sub
         End If
      End With

      ' posizionamento riga e colonna prefissata
      With FlexConti
         ' Runs only when OnEnterGoNextCol is set. A value of -1 means no target yet, so the
         ' default is the next column of the same row. The loop skips hidden columns and wraps to
         ' column 0 of the next row, never past the last row. With six columns, leaving column 5
         ' gives column 6, which is past the end, so the cursor goes to column 0 of the next row.
         If .OnEnterGoNextCol Then
            If .NextCurrentRow = -1 Then .NextCurrentRow = mmrow
            If .NextCurrentCol = -1 Then .NextCurrentCol = mmcol + 1
            Do While .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible
               .NextCurrentCol = .NextCurrentCol + 1
               If .NextCurrentCol > .ColumCount - 1 Then
                  .NextCurrentCol = 0
                  .NextCurrentRow = .NextCurrentRow + 1
                  If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
               End If
            Loop
            If .NextCurrentCol > .ColumnCount - 1 Then
               .NextCurrentCol = 0
               .NextCurrentRow = .NextCurrentRow + 1
               If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
            End If
         End If
      End With
   End Sub

   ''' <summary>
   ''' For non-empty text in columns 2 and 3 that passes IsFormattedCode, the text is rewritten with
   ''' two decimals. It reads the text stored in the cell, not the value being validated in
   ''' eventArgs.
   ''' </summary>
   Private Sub HandleCellValidating(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles FlexConti.CellValidating

      If ((eventArgs.ColumnIndex = 2 Or eventArgs.ColumnIndex = 3)) Then
         Dim q1 As String = Trim(FlexConti.get_TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex))
         If q1 <> "" Then
            If AppHelpers.IsFormattedCode(q1) Then
               Dim varv1 As String = FlexConti.get_TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex)
               Dim philip As Decimal = Val(AmountFormatter.NormalizeDecimalText(varv1))
               FlexConti.set_TextMatrix(eventArgs.RowIndex, eventArgs.ColumnIndex, AmountFormatter.FormatDecimal(philip, 2))
            End If
         End If
      End If
   End Sub
   ''' <summary>
   ''' Totals are recalculated each time focus leaves any grid cell.
   ''' </summary>
   Private Sub HandleCellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellLeave
      Call RecalculateTotals()
   End Sub

   ''' <summary>
   ''' IsEditing blocks re-entry while the loop runs. Columns 0, 2, 3 and 4 are painted
   ''' PanelBackColor from the current row to the last row. The edit handler compares against this
   ''' colour in mode g_strgenerico(30576). A current cell must exist.
   ''' </summary>
   Private Sub ResetCellBackColors(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAddRighe.Click
      If Not IsEditing Then
         IsEditing = True
         CurrentRow = FlexConti.RowCount
         With FlexConti
            .DefaultCellStyle.ForeColor = Color.Black
            Dim i As Integer
            For i = .CurrentCell.RowIndex To .RowCount - 1
               .set_CellBack(i, 0, i, 0, AppState.PanelBackColor)
               .set_CellBack(i, 2, i, 2, AppState.PanelBackColor)
               .set_CellBack(i, 3, i, 3, AppState.PanelBackColor)
               .set_CellBack(i, 4, i, 4, AppState.PanelBackColor)
            Next
         End With
         IsEditing = False
      End If
   End Sub

#End Region

    ''' <summary>
    ''' One handler serves all fourteen labels and works from the sender's text. The object is
    ''' created on every click, even when neither test matches.
    ''' </summary>
    Private Sub HandleStatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click, _StatusBar1_Panel9.Click, _StatusBar1_Panel10.Click, _StatusBar1_Panel11.Click, _StatusBar1_Panel12.Click, _StatusBar1_Panel13.Click, _StatusBar1_Panel14.Click
        Dim statusBar As System.Windows.Forms.ToolStripStatusLabel
        Dim comObject As Object
        Dim ch As Object
        statusBar = CType(sender, System.Windows.Forms.ToolStripStatusLabel)
        comObject = CreateObject(g_strgenerico(87654))
        ' The text is padded with three spaces before its first three characters are taken, so
        ' captions shorter than three characters still give a value.
        ch = UCase(Mid(statusBar.Text.Trim & Space(3), 1, 3)).Trim
        If ch = g_strgenerico(87684) Then
            CallByName(comObject, g_strgenerico(87694), CallType.Method, g_strgenerico(87714))
        End If
        ' The two tests are separate, so both calls can run on one click. The second needs the two
        ' characters after the first to read as a positive number: "07" gives 7 and passes, "00"
        ' gives 0 and fails.
        If (Mid(ch, 1, 1) = g_strgenerico(330)) And (Val(Mid(ch, 2, 2)) > 0) Then
            CallByName(comObject, g_strgenerico(87694), CallType.Method, g_strgenerico(87728) & Trim(ch) & g_strgenerico(87734))
        End If
    End Sub
End Class
End Namespace
