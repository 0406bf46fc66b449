' Normalizes each edited cell of the schedule grid flexScadenze by column: dates typed as bare
' digits, amounts kept within AppState limits, and two fixed-width text columns. After an amount
' edit, nine rows are summed again and lblResiduo shows what is left of TotalAmount. IsLoading
' blocks nested edit handling, and IsCancelled lets a confirmed close pass through FormClosing.
Imports UC_FLEXGRID
Imports Formatting
Imports SessionState

Namespace PaymentSchedules
Partial Friend Class PaymentScheduleForm
    Inherits System.Windows.Forms.Form

    Private Sub OnGridCellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles flexScadenze.CellEndEdit
        Dim rigoScad As String, totScad As Decimal, valScad As Double, numScad As Double, i As Integer, dataScad As String, ggScad As String
        ' Writing TextMatrix below can raise grid events again; the flag makes those nested calls
        ' return at once, so it must be cleared on every exit path.
        If IsLoading = True Then Exit Sub
        IsLoading = True
        If e.RowIndex >= 0 Then
            With flexScadenze
                If e.ColumnIndex = 0 Then
                    ' Separators and pipes are stripped so that only digits remain; Val turns
                    ' empty or non-numeric text into 0, which gives day 00, and IsDate rejects it.
                    dataScad = Replace(.TextMatrix(e.RowIndex, e.ColumnIndex), UC_icoCa, "")
                    dataScad = Replace(dataScad, Chr(124), "")
                    dataScad = Trim(dataScad)
                    ' The missing month and year are taken from positions 4-5 and 7-10 of this
                    ' text, so it is read as day, month, year.
                    ggScad = AppState.CurrentDateTimeText
                    ' One or two digits are a day in the current month and year, e.g. "7" becomes
                    ' day 07.
                    If Len(dataScad) <= 2 Then
                        numScad = Val(dataScad)
                        dataScad = numScad.ToString("00")
                        dataScad = Mid(dataScad, 1, 2) & UC_icoCa & Mid(ggScad, 4, 2) & UC_icoCa & Mid(ggScad, 7, 4)
                    End If
                    ' Four digits are day and month in the current year, e.g. "0903" gives day 09,
                    ' month 03.
                    If Len(dataScad) <= 4 Then
                        numScad = Val(dataScad)
                        dataScad = numScad.ToString("0000")
                        dataScad = Mid(dataScad, 1, 2) & UC_icoCa & Mid(dataScad, 3, 2) & UC_icoCa & Mid(ggScad, 7, 4)
                    End If
                    If Len(dataScad) <= 6 Then
                        numScad = Val(dataScad)
                        dataScad = numScad.ToString("000000")
                        dataScad = Mid(dataScad, 1, 2) & UC_icoCa & Mid(dataScad, 3, 2) & UC_icoCa & Mid(dataScad, 5, 2)
                    End If
                    ' The separators were removed above, so one here comes from the six-digit step,
                    ' whose text is already complete.
                    If Len(dataScad) <= 8 And InStr(dataScad, UC_icoCa) = 0 Then
                        numScad = Val(dataScad)
                        dataScad = numScad.ToString("00000000")
                        dataScad = Mid(dataScad, 1, 2) & UC_icoCa & Mid(dataScad, 3, 2) & UC_icoCa & Mid(dataScad, 5, 4)
                    End If
                    If IsDate(dataScad) Then
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = dataScad
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox("La data inserita """ & dataScad & """ non è corretta", MsgBoxStyle.Information, SiglaProdotto)
                        ' A rejected entry is replaced by the current date text, and the flag is
                        ' cleared here because this path skips the reset at the end.
                        .TextMatrix(e.RowIndex, e.ColumnIndex) = ggScad
                        IsLoading = False
                        Exit Sub
                    End If
                End If
                If e.ColumnIndex = 1 Then
                    valScad = Val(flexScadenze.TextMatrix(e.RowIndex, e.ColumnIndex))
                    flexScadenze.TextMatrix(e.RowIndex, e.ColumnIndex) = AmountFormatter.FormatDecimal(CDec(valScad), 2)
                    ' Rows 0 to 8 are all checked again, not only the edited row. A value below
                    ' MinimumAmount is raised and counted at the minimum, and each value is
                    ' rounded to cents before it is added. For example, a TotalAmount of 100 and
                    ' rows totalling 60 leave 40 shown.
                    For i = 0 To 8
                        rigoScad = flexScadenze.TextMatrix(i, 1)
                        If Val(AmountFormatter.NormalizeDecimalText(rigoScad)) > CDbl(AppState.Increment) Then
                            flexScadenze.TextMatrix(i, 1) = AmountFormatter.FormatDecimal(AppState.Increment, 2)
                        End If
                        If Val(AmountFormatter.NormalizeDecimalText(rigoScad)) < CDbl(AppState.MinimumAmount) Then
                            rigoScad = CStr(AppState.MinimumAmount)
                            flexScadenze.TextMatrix(i, 1) = AmountFormatter.FormatDecimal(AppState.MinimumAmount, 2)
                        End If
                        totScad += Math.Round(Val(AmountFormatter.NormalizeDecimalText(rigoScad)), 2)
                    Next
                    ResidualAmount = TotalAmount - totScad
                    lblResiduo.Text = "Restano altre scadenze da inserire per un totale di € " & AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(ResidualAmount))), 2)
                End If
                If e.ColumnIndex = 2 Then
                    rigoScad = .TextMatrix(e.RowIndex, e.ColumnIndex)
                    ' Str puts a leading space before a non-negative number, and the result is cut
                    ' or padded to three characters, so "5" is stored as " 5 ".
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Mid(Str(Val(rigoScad)) & Space(3), 1, 3)
                End If
                If e.ColumnIndex = 3 Then
                    rigoScad = .TextMatrix(e.RowIndex, e.ColumnIndex)
                    ' The text is padded with spaces or cut to exactly six characters.
                    .TextMatrix(e.RowIndex, e.ColumnIndex) = Mid(rigoScad & Space(6), 1, 6)
                End If
            End With
        End If
        IsLoading = False
    End Sub

    Private Sub FocusOperationNumber(sender As Object, e As EventArgs)
        txtNumOp.Focus()
    End Sub

    Private Sub PaymentScheduleForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                ' This is set once the user confirms, so the Close below, which raises this event
                ' again, passes without a second prompt.
                If IsCancelled Then Exit Select
                If QuickMastro.MsgBoxOverrides.MsgBox("Attenzione se chiudi ora non puoi piu modificare il movimento, sei sicuro di voler chiudere?", CType(Microsoft.VisualBasic.MsgBoxStyle.Question + Microsoft.VisualBasic.MsgBoxStyle.YesNo, Microsoft.VisualBasic.MsgBoxStyle), SiglaProdotto) = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                Else
                    IsCancelled = True
                    Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The handler is bound to CellEnter despite its name, and entering a cell does nothing.
    ''' </summary>
    Private Sub OnGridCellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexScadenze.CellEnter

    End Sub
End Class
End Namespace
