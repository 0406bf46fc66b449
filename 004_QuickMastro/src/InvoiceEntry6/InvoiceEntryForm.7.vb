' Handles the invoice grid's events and the document-date check for an invoice entry form.
' Entering a cell skips hidden columns and fills blank columns 2, 4 and 5 with string-table
' defaults. Key handlers insert rows from a selection dialog (F12), reload a row (F6), delete a
' row (F5) and steer Backspace and Enter. Ending an edit normalizes the value by column, opens a
' VAT rate form for column 6, and then recalculates totals. The shared field _lastCellText keeps
' the trimmed text of the last entered or edited cell, and _isBusy suppresses the column 0 and
' column 3 work and the date check.
Imports UC_FLEXGRID
Imports System.ComponentModel  ' x gestire l'evento txt_Validating
Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' CellEnter handler. If reading the cell text fails, for example on a header index of -1, it
    ''' exits before moving the cursor or writing any default.
    ''' </summary>
    Private Sub OnGridCellClicked(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        Dim S As String, FlxLine As Integer

        Try
            _lastCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        Catch EX As Exception
            Exit Sub
        End Try
        ' Defaults below are written to the entered row and checked against the entered column,
        ' even after the code above has moved CurrentCell elsewhere.
        FlxLine = e.RowIndex


        With Me.flexFatture
            ' Entering a hidden column moves the cursor to the next column, or from the last
            ' column to column 0 of the next row. On the last row nothing moves.
            If .ColHidden(e.ColumnIndex) Then
                If e.ColumnIndex < .Cols - 1 Then
                    flexFatture.CurrentCell = flexFatture(e.ColumnIndex + 1, e.RowIndex)
                Else
                    If e.RowIndex < .RowCount - 1 Then
                        .Col = 0 ' x forzare lo scroll orizzontale
                        FlxLine = e.RowIndex
                        flexFatture.CurrentCell = flexFatture(0, e.RowIndex + 1)
                    End If
                End If
            End If


            ' The column 2 default is picked by the ColumnWeights value for CurrentIndex: 0 to 4
            ' each choose a string-table entry, and any other value keeps the one assigned first.
            ' The same value sets the decimal places when column 2 is formatted on end-edit.
            If e.ColumnIndex = 2 Then
                S = Resources2.StringTable.GetString2(31134)
                Select Case SessionState.AppState.ColumnWeights(CurrentIndex)

                    Case 0
                        S = Resources2.StringTable.GetString2(1580)
                    Case 1
                        S = Resources2.StringTable.GetString2(1464)
                    Case 2
                        S = Resources2.StringTable.GetString2(31134)
                    Case 3
                        S = Resources2.StringTable.GetString2(31146)
                    Case 4
                        S = Resources2.StringTable.GetString2(62418)
                End Select
                ' Defaults are written only when the cell is blank after trimming, so a typed
                ' value is never overwritten.
                If Trim(.TextMatrix(FlxLine, 2)) = "" Then .TextMatrix(FlxLine, 2) = S
            End If

            ' Columns 4 and 5 get the same default as the column 2 fallback, again only when
            ' blank.
            If e.ColumnIndex = 4 Then
                If Trim(.TextMatrix(FlxLine, 4)) = "" Then .TextMatrix(FlxLine, 4) = Resources2.StringTable.GetString2(31134)
            End If
            If e.ColumnIndex = 5 Then
                If Trim(.TextMatrix(FlxLine, 5)) = "" Then .TextMatrix(FlxLine, 5) = Resources2.StringTable.GetString2(31134)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Each time the grid gains focus the status bar is refreshed.
    ''' </summary>
    Private Sub OnDocumentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles flexFatture.GotFocus
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' KeyDown handler. With no current cell the position read throws and the handler exits, so
    ''' none of the keys below are processed.
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flexFatture.KeyDown
        Dim RowX As Integer = 0
        Dim ColX As Integer = 0

        Try
            RowX = Me.flexFatture.CurrentCell.RowIndex
            ColX = Me.flexFatture.CurrentCell.ColumnIndex
        Catch EX As Exception
            Exit Sub
        End Try

        Dim CurrCnt As String
        ' The active control's name is compared with a string-table entry, so F5 and F6 act only
        ' when that control has focus.
        CurrCnt = Me.ActiveControl.Name
        If e.KeyCode = Keys.F12 Then
            If Not Me.flexFatture.CurrentCell Is Nothing Then
                e.Handled = True
                ' F12 opens a modal selection dialog. Each non-blank item is inserted as a new row
                ' at the running row index, so the items keep their order above the original row.
                ' From row 3, items A and B land in rows 3 and 4, and the old row 3 moves to 5.
                Dim fRic As New GridForms.GridSelectionForm
                Dim sRc As String
                Dim RccLst As List(Of String)
                fRic.ShowDialog()
                Try
                    If fRic.Accepted Then
                        RccLst = fRic.GetNonBlankItems()

                        RowX = Me.flexFatture.CurrentCell.RowIndex
                        For Each Art As String In RccLst
                            sRc = Trim(Art)
                            If sRc <> "" Then
                                With Me.flexFatture
                                    .AddItem("", RowX)
                                    .TextMatrix(RowX, 0) = Resources2.StringTable.GetString2(30530)
                                    .TextMatrix(RowX, 1) = sRc
                                    .TextMatrix(RowX, 2) = Resources2.StringTable.GetString2(480) ' la quantita
                                    .TextMatrix(RowX, 3) = Resources2.StringTable.GetString2(480)
                                    .TextMatrix(RowX, 4) = Resources2.StringTable.GetString2(480)
                                    RowX = RowX + 1
                                End With
                            End If
                        Next
                    End If
                Catch EX As Exception
                    MsgBox(EX.Message)
                End Try
                ' The dialog is closed and disposed whether or not it was accepted, and Exit Sub
                ' keeps the key out of the navigation code below.
                fRic.Close()
                fRic.Dispose()
                Exit Sub
            End If
        End If

        If e.KeyCode = Keys.F6 And CurrCnt = Resources2.StringTable.GetString2(26644) Then
            If Not Me.flexFatture.CurrentCell Is Nothing Then
                e.Handled = True
                ' F6 clears the code in column 0 and moves to column 0 before reloading the row
                ' with True and recomputing totals. End-edit on column 0 calls the same loader
                ' with False.
                Me.flexFatture.TextMatrix(Me.flexFatture.CurrentCell.RowIndex, 0) = ""
                Me.flexFatture.Col = 0
                Try
                    Dim CodArt As Integer = Me.flexFatture.CurrentCell.RowIndex
                    LoadRowItems(CodArt, True)
                    RecalculateTotals()
                Catch EX As Exception
                    MsgBox(EX.Message)
                End Try
                Exit Sub
            End If
        End If

        If e.KeyCode = Keys.F5 And CurrCnt = Resources2.StringTable.GetString2(26644) Then
            With Me.flexFatture
                Try
                    If Not Me.flexFatture.CurrentCell Is Nothing Then
                        Dim nRow As Integer = Me.flexFatture.CurrentCell.RowIndex

                        ' Adding a row after the removal keeps the row count unchanged. Any error
                        ' is silently ignored.
                        .RemoveItem(nRow)
                        .RowCount = .RowCount + 1
                    End If
                Catch EX As Exception

                End Try
            End With

            Exit Sub
        End If

        With Me.flexFatture
            If Not Me.flexFatture.CurrentCell Is Nothing Then
                Dim ColX2 As Integer
                ColX2 = Me.flexFatture.CurrentCell.ColumnIndex
                ' Backspace in column 0 wraps to the last column of the previous row. On row 1 it
                ' is swallowed and the cursor stays put. On row 0 the key is marked handled, but
                ' no move takes place. In other columns it steps one column left.
                If e.KeyCode = Keys.Back Then
                    If Me.flexFatture.CurrentCell.ColumnIndex = 0 Then
                        If Me.flexFatture.CurrentCell.RowIndex = 1 Then
                            e.Handled = True
                            Exit Sub
                        Else

                            If Me.flexFatture.CurrentCell.RowIndex > 0 Then
                                Me.flexFatture.CurrentCell = Me.flexFatture(.Cols - 1, Me.flexFatture.CurrentCell.RowIndex - 1)
                            End If
                        End If
                    Else
                        .Col = .Col - 1
                    End If
                    e.Handled = True
                    ' If the cell reached is hidden, SendKeys queues a key sequence from the
                    ' string table.
                    If .ColHidden(Me.flexFatture.CurrentCell.ColumnIndex) Then SendKeys.Send(Resources2.StringTable.GetString2(62724))
                End If
                If e.KeyCode = Keys.Enter Then
                    ' Enter on the last column of the last row wraps back to cell (0, 0).
                    If Me.flexFatture.CurrentCell.ColumnIndex = .Cols - 1 AndAlso Me.flexFatture.CurrentCell.RowIndex = .RowCount - 1 Then
                        Me.flexFatture.CurrentCell = Me.flexFatture(0, 0)
                        e.Handled = True
                        Exit Sub
                    End If

                    ' Enter moves right only while the next column is visible and before the last
                    ' two columns; otherwise it goes to column 0 of the next row, if there is one.
                    If Me.flexFatture.CurrentCell.ColumnIndex < .ColumCount - 2 Then
                        Dim ColX3 As Integer
                        ColX3 = Me.flexFatture.CurrentCell.ColumnIndex + 1
                        Dim RowX3 As Integer
                        RowX3 = Me.flexFatture.CurrentCell.RowIndex
                        ' When the next column is hidden, the current cell is left where it is.
                        If Not .ColHidden(ColX3) Then
                            Me.flexFatture.CurrentCell = Me.flexFatture(ColX3, RowX3)
                        End If

                    Else
                        If Me.flexFatture.CurrentCell.RowIndex < .RowCount - 1 Then
                            Me.flexFatture.CurrentCell = Me.flexFatture(0, Me.flexFatture.CurrentCell.RowIndex + 1)
                        End If
                    End If
                    e.Handled = True
                    If .ColHidden(Me.flexFatture.CurrentCell.ColumnIndex) Then SendKeys.Send(Resources2.StringTable.GetString2(62736))
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' KeyPress handler. In column 1, typing is accepted only when column 0 holds one of two
    ''' string-table codes. Otherwise the key is discarded and a message is shown. Character codes
    ''' 0, 37 and 39 always pass, and any exception, such as a missing current cell, is ignored.
    ''' </summary>
    Private Sub OnGridKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles flexFatture.KeyPress
        Dim strResult As String
        Dim cmb1 As UC_DataGridView = Me.flexFatture

        Try
            strResult = Trim(cmb1.TextMatrix(cmb1.CurrentCell.RowIndex, 0))

            If Asc(e.KeyChar) <> 0 And cmb1.CurrentCell.ColumnIndex = 1 And Asc(e.KeyChar) <> 37 And Asc(e.KeyChar) <> 39 Then

                If strResult <> Trim(Resources2.StringTable.GetString2(31160)) AndAlso strResult <> Trim(Resources2.StringTable.GetString2(30530)) Then
                    e.Handled = True
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62434), vbInformation, Resources2.StringTable.GetString2(1720))
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' CellEndEdit handler. The work it does depends on the edited column, and it ends by
    ''' recalculating totals.
    ''' </summary>
    Private Sub OnGridCellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
        Dim R As Integer = e.RowIndex
        Dim C As Integer = e.ColumnIndex
        Dim Val5 As String, DescrIva As String, CodIva As String, TxtIva As String, TxtCella As String, S As String

        Try
            _lastCellText = Trim(flexFatture.TextMatrix(R, C))
        Catch EX As Exception
        End Try

        With Me.flexFatture
            ' Column 3 is stored in upper case unless _isBusy is set.
            If e.ColumnIndex = 3 And Not _isBusy Then
                S = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(S)
            End If

            Dim CodArt As String
            If e.ColumnIndex = 0 And Not _isBusy Then
                ' CShort throws for row indexes above 32767.
                LoadRowItems(CShort(e.RowIndex), False)
                CodArt = flexFatture.TextMatrix(e.RowIndex, 0).Trim()
                ' An empty code resets every column of the row to a string-table entry and tells
                ' the grid to return to column 0 of this row. It then recalculates totals and
                ' exits, skipping the branches below and the final recalculation.
                If CodArt = "" Then
                    flexFatture.NextCurrentRow = e.RowIndex
                    flexFatture.NextCurrentCol = 0
                    For k As Integer = 0 To .ColumCount - 1
                        .TextMatrix(e.RowIndex, k) = Resources2.StringTable.GetString2(480)
                    Next
                    RecalculateTotals()
                    Exit Sub
                End If
            End If

            Dim fIva As App.VatDetails.VatRateForm
            If e.ColumnIndex = 6 Then
                TxtIva = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' Occurrences of one string-table entry are replaced before the text is passed as
                ' the VAT code.
                TxtIva = Replace(TxtIva, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
                fIva = New App.VatDetails.VatRateForm
                fIva.SelectedCode = Trim(TxtIva)
                fIva.SelectedDescription = Resources2.StringTable.GetString2(30560)
                fIva.PopulateForm()
                fIva.IsClosing = False
                ' PopulateForm runs first with a string-table description as a marker. The dialog
                ' is shown only when that marker is still in place afterwards. The chosen code
                ' goes to column 6 and its description to the column on its right.
                If fIva.SelectedDescription = Resources2.StringTable.GetString2(30560) Then fIva.ShowDialog()
                CodIva = fIva.SelectedCode
                DescrIva = fIva.SelectedDescription
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = CodIva
                .TextMatrix(e.RowIndex, e.ColumnIndex + 1) = DescrIva
                fIva.Close()
                fIva.Dispose()
            End If

            Dim Importo As Decimal
            Dim Valore As Double
            If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
                TxtCella = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' The rightmost comma or dot is read as the decimal separator, so "12,50" becomes
                ' 12.5.
                Importo = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(TxtCella)))
                Valore = CDbl(Importo)
                Dim Formattato As String = Formatting.AmountFormatter.FormatDecimalPlaces(Valore, SessionState.AppState.PaymentTermsDays)
                Importo = CDec(Valore)
                S = Formattato
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = S
                ' When the RecentFiles entry converts to 0 or 4, column 2 becomes 1 and column 4
                ' takes column 5's text. Editing column 5 copies its formatted value into column
                ' 4, while a value edited in column 4 is replaced by column 5. CDbl throws on a
                ' non-numeric entry, and nothing here catches it.
                If CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 0 Or CDbl(SessionState.AppState.RecentFiles(CurrentIndex)) = 4 Then
                    With flexFatture
                        Val5 = .TextMatrix(e.RowIndex, 5)
                        .TextMatrix(e.RowIndex, 2) = CStr(1)
                        .TextMatrix(e.RowIndex, 3) = Resources2.StringTable.GetString2(480)
                        .TextMatrix(e.RowIndex, 4) = Val5
                    End With
                End If
            End If

            If e.ColumnIndex = 2 Then
                TxtCella = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' Unlike columns 4 and 5, column 2 is not normalized first. Val stops at the first
                ' comma, so "2,5" reads as 2.
                Valore = Val(TxtCella)
                S = Formatting.AmountFormatter.FormatDecimalPlaces(Valore, SessionState.AppState.ColumnWeights(CurrentIndex))
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = S
            End If
            ' Totals are recalculated after every end-edit that does not take the empty-code exit.
            RecalculateTotals()
        End With

    End Sub


    Private Sub OnGridCellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellLeave

    End Sub

    Private Sub OnGridScrolled(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles flexFatture.Scroll
        ' Scrolling has the schedule helper invalidate the grid's visible rows.
        Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub


    ''' <summary>
    ''' Checks the document date when the field loses focus, unless _isBusy is set.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDataDoc.Validating

        Dim Cad As String

        If _isBusy Then Exit Sub

        Cad = Me.txtDataDoc.Text
        ' The year is read from characters 7 to 10 of both the field and CurrentDateTimeText. A
        ' later year or text that is not a date shows a message and resets the field to the
        ' current text. e.Cancel is never set, so focus can still leave the field.
        If Val(Mid(Cad, 7, 4)) > Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Or IsDate(Me.txtDataDoc.Text) = False Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62608), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
            Me.txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText

        Else
            ' An earlier year keeps the entered text, shows a warning dialog and returns focus to
            ' the field. The same year passes without any action.
            If Val(Mid(Cad, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
                Dim FG As New Dialogs.MessageDialog
                FG.lblTesto.Text = Resources2.StringTable.GetString2(62644)
                FG.ShowDialog()
                Me.txtDataDoc.Focus()
            End If

        End If
    End Sub

    Private Sub OnFormActivated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFornitore.TextChanged

    End Sub
End Class
End Namespace
