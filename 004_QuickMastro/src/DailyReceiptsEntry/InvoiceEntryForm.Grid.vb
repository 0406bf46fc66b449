' Handles edits in the FlexConti grid of an invoice entry form. Typed dates in columns 0 and 1 are
' normalized and checked through DateChecks, and amounts in columns 3, 5 and 6 are reformatted to
' two decimals. The tax in column 6 is worked out from a rate code in column 4 and a base amount,
' which is column 3 when chkScorporo is checked and column 5 otherwise. An edit either exits
' early, with NextCurrentCol and NextCurrentRow already pointing at the cell to focus, or reaches
' a final block that moves past hidden columns when OnEnterGoNextCol is set. Two buttons store
' their caption in AppState.ExportPath and hide the form.
Imports QuickMastro
Imports Dialogs
Imports Calculations
Imports AmountTools
Imports Formatting
Imports App.VatDetails
Imports SessionState

Namespace DailyReceiptsEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after a cell edit is committed and picks its branch by column. Dates exit early, and
    ''' columns 7 and 9 exit early. Every other column ends in RecalculateTotals and the next-cell
    ''' navigation.
    ''' </summary>
    Private Sub HandleGridCellEdited(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit

        Dim RowSelected2 As Integer
        Dim ColSelected2 As Integer

        RowSelected2 = e.RowIndex
        ColSelected2 = e.ColumnIndex

        ' The working copy of the column can be remapped from 3 to 4 further down. It is also the
        ' fallback for choosing the next column when NextCurrentCol is left at -1.
        Dim RigaAttivaAppoggio As Integer
        Dim ColAttivaAppoggio As Integer

        RigaAttivaAppoggio = RowSelected2
        ColAttivaAppoggio = ColSelected2

        Dim myobj As New DateFormatter

        If RowSelected2 >= 0 Then

            With Me.FlexConti

                If ColSelected2 = 0 Or ColSelected2 = 1 Then


                    Dim MyDataString As String

                    ' Separators are stripped so that a typed "07/03/2024" and "07032024" both
                    ' reach the 8-character branch as the same digits.
                    MyDataString = Replace(.TextMatrix(RowSelected2, ColSelected2), ".", "")
                    MyDataString = Replace(MyDataString, "/", "")

                    MyDataString = Trim(MyDataString)

                    Dim RifDate As String

                    RifDate = ""

                    ' RifDate supplies any missing month or year and is the value restored when
                    ' the input is rejected. Column 1 takes it from the row's column 0 date, and
                    ' column 0 takes it from the current date text.
                    If ColSelected2 = 1 Then
                        RifDate = .TextMatrix(RowSelected2, 0)
                        If IsDate(RifDate) Then RifDate = myobj.Format(CDate(RifDate), "dd/MM/yyyy")
                    Else
                        RifDate = AppState.CurrentDateTimeText
                    End If

                    ' Only a day was typed. With RifDate "15/03/2024", typing "7" gives
                    ' "7/03/2024". The Mid positions 4 and 7 assume RifDate is laid out as
                    ' dd/MM/yyyy.
                    If Len(MyDataString) <= 2 Then
                        MyDataString = Val(MyDataString).ToString("#0")
                        MyDataString = Mid(MyDataString, 1, 2) & "/" & Mid(RifDate, 4, 2) & "/" & Mid(RifDate, 7, 4)     'Misura minore delle 2 cifre solo giorno
                    End If

                    ' The length checks, except the 6- and 8-character pair, are not exclusive. Each
                    ' one sees the text rebuilt by the one before, so their order matters. Typed
                    ' "0703" with the year 2024 in RifDate becomes "7/3/2024".
                    If Len(MyDataString) <= 4 Then
                        MyDataString = Val(Mid(MyDataString & Space(4), 1, 2)).ToString("#0") & "/" & Val(Mid(MyDataString & Space(4), 3, 2)).ToString("#0") & "/" & Mid(RifDate, 7, 4)
                    End If

                    ' Six digits "070324" become "7/3/24", and eight digits "07032024" become
                    ' "7/3/2024". Input longer than eight characters reaches IsDate unchanged.
                    If Len(MyDataString) <= 6 Then
                        MyDataString = Val(Mid(MyDataString & Space(10), 1, 2)).ToString("#0") & "/" & Val(Mid(MyDataString & Space(10), 3, 2)).ToString("#0") & "/" & Val(Mid(MyDataString & Space(10), 5, 2)).ToString("#0")
                    ElseIf Len(MyDataString) <= 8 Then
                        MyDataString = Val(Mid(MyDataString & Space(10), 1, 2)).ToString("#0") & "/" & Val(Mid(MyDataString & Space(10), 3, 2)).ToString("#0") & "/" & Val(Mid(MyDataString & Space(10), 5, 4)).ToString("0000")
                    End If


                    ' IsDate parses with the current culture, so this day/month order only holds
                    ' under a day-first culture.
                    If IsDate(MyDataString) Then
                        .TextMatrix(RowSelected2, ColSelected2) = MyDataString
                    Else
                        ' The cell reverts to RifDate and focus is kept on the same cell, so the
                        ' user must type the date again.
                        MsgBoxOverrides.MsgBox("Data non valida (" & MyDataString & ")", MsgBoxStyle.Information, "QuickMastro")
                        .TextMatrix(RowSelected2, ColSelected2) = RifDate
                        .NextCurrentCol = ColSelected2
                        .NextCurrentRow = RigaAttivaAppoggio
                        Exit Sub
                    End If

                    If ColSelected2 = 1 Then

                        ' This is a form-level field that holds the row's column 0 date, which is
                        ' compared against the column 1 date below.
                        FirstColumnValue = .TextMatrix(RowSelected2, 0)

                        ' The check compares against the year of the column 0 date and only warns.
                        ' The entered date is still kept and the checks go on.
                        If Year(CDate(MyDataString)) < Val(Mid(RifDate, 7, 4)) Then
                            Dim objErr As New MessageDialog

                            objErr.lblTesto.Text = "La fattura riguarda un'esercizio diverso dall'ultima inserita quindi dovrai inserire, dall'inizio, un nuovo numero di registrazione"
                            objErr.ShowDialog()
                        End If

                        Dim intReturn As Integer = 0

                        ' A result of 1 rejects the column 1 date. The cell keeps the normalized
                        ' text, and focus stays on it.
                        Call DateChecks.IsSecondDateEarlier(MyDataString, FirstColumnValue, intReturn)
                        If intReturn = 1 Then

                            .NextCurrentCol = ColSelected2
                            .NextCurrentRow = RigaAttivaAppoggio

                            MsgBoxOverrides.MsgBox("Data non corretta.", MsgBoxStyle.Information, "QuickMastro")
                            Exit Sub
                        End If
                    ElseIf ColSelected2 = 0 Then

                        ' The column 0 cell has just been written with the normalized date, so
                        ' RifDate now holds the user's date and not the current date.
                        RifDate = .TextMatrix(RowSelected2, 0)

                        Dim intReturn As Integer = 0

                        ' l'ultimo parametro viene passato per riferimento


                        If Not AppHelpers.IsValidCode(RifDate) Then
                            MsgBoxOverrides.MsgBox("Data non corretta.", MsgBoxStyle.Information, "QuickMastro")
                            .TextMatrix(RowSelected2, 0) = AppState.CurrentDateTimeText
                            .NextCurrentCol = 0
                            .NextCurrentRow = RigaAttivaAppoggio

                            Exit Sub
                        End If

                        ' In this check and the one after it, a result of 3 rejects the date. The
                        ' cell is reset to the current date, and focus returns to column 0.
                        Call DateChecks.CheckAgainstConfiguredDates(RifDate, intReturn)

                        If intReturn = 3 Then
                            MsgBoxOverrides.MsgBox("Esercizio precedente non trovato o non completo", MsgBoxStyle.Information, "QuickMastro")
                            .TextMatrix(RowSelected2, 0) = AppState.CurrentDateTimeText
                            .NextCurrentCol = 0
                            .NextCurrentRow = RigaAttivaAppoggio

                            Exit Sub
                        End If


                        Call DateChecks.CheckRemoteCode(RifDate, intReturn, DocumentType)
                        If intReturn = 3 Then
                            MsgBoxOverrides.MsgBox("Data non valida, devi cambiare esercizio", MsgBoxStyle.Exclamation, "QuickMastro")
                            .TextMatrix(RowSelected2, 0) = AppState.CurrentDateTimeText
                            .NextCurrentCol = 0
                            .NextCurrentRow = RigaAttivaAppoggio

                            Exit Sub
                        End If

                        ' Column 1 starts as a copy of column 0, so the user only edits it when
                        ' the two dates differ.
                        .TextMatrix(RowSelected2, 1) = .TextMatrix(RowSelected2, 0)

                        ' The row counts as blank when it has no rate code and zero amounts in
                        ' columns 3 and 5. In that case the later rows are prefilled with dates.
                        If Trim(.TextMatrix(RowSelected2, 4)) = "" And Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RowSelected2, 3)))) = 0 And Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RowSelected2, 5)))) = 0 Then
                            Dim RD As String
                            Dim RP As String
                            Dim Aggiunta As Integer

                            RD = .TextMatrix(RowSelected2, 0)
                            RP = .TextMatrix(RowSelected2, 1)
                            Aggiunta = 0

                            ' The offset starts at 0. From a date of 05/03/2024, the next row gets
                            ' 05/03, the one after 06/03, then 07/03, and so on down to the last
                            ' row.
                            For i As Integer = RowSelected2 + 1 To .RowCount - 1


                                .TextMatrix(i, 0) = myobj.Format(DateAdd(DateInterval.Day, Aggiunta, CDate(RD)), "dd/MM/yyyy")
                                .TextMatrix(i, 1) = myobj.Format(DateAdd(DateInterval.Day, Aggiunta, CDate(RP)), "dd/MM/yyyy")
                                Aggiunta = Aggiunta + 1

                            Next

                        End If

                        Call RecalculateTotals()

                        ' After a column 0 edit, focus jumps to column 3, so column 1 and column 2
                        ' are skipped.
                        .NextCurrentCol = ColSelected2 + 3
                        .NextCurrentRow = RigaAttivaAppoggio

                        Exit Sub

                    End If

                    ' Only a column 1 date reaches this point. It moves focus to column 2.
                    .NextCurrentCol = ColSelected2 + 1
                    .NextCurrentRow = RigaAttivaAppoggio
                    Exit Sub

                ElseIf ColSelected2 = 3 Or ColSelected2 = 5 Or ColSelected2 = 6 Then

                    ' This normalizes the decimal text and rewrites it with two decimals, before
                    ' the amount branches below read it.
                    .TextMatrix(RowSelected2, ColSelected2) = AmountFormatter.FormatDecimal(Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(RowSelected2, ColSelected2)))), 2)


                End If

                ' When chkScorporo is unchecked, column 5 is the base amount. With rate "22" and
                ' base 100.00, 22 × 100 / 100 gives a tax of 22.00 in column 6 and a total of
                ' 122.00 in column 3.
                If ColSelected2 = 5 Then
                    If Not Me.chkScorporo.Checked Then

                        Dim TotAlIva As String
                        Dim TotAlIvaDec As Decimal
                        Dim TotCapital As Decimal

                        Dim Appog6 As Double
                        Dim ApDec As Decimal

                        TotAlIva = .TextMatrix(RowSelected2, 4)
                        TotAlIvaDec = 0
                        TotCapital = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(RowSelected2, 5)))


                        ' A rate code that is empty or not numeric leaves the tax at 0 and column
                        ' 6 unchanged, so column 3 becomes the base alone.
                        If Val(TotAlIva) > 0 Then

                            Appog6 = Val(TotAlIva) * TotCapital
                            ' The tax is first rounded to two decimals by formatting it as text
                            ' and parsing it back, and then it goes through RoundAmount.
                            ApDec = CDbl(myobj.Format((Appog6 / 100), "###,##0.00"))

                            TotAlIvaDec = AppHelpers.RoundAmount(ApDec)


                            .TextMatrix(RowSelected2, 6) = AmountFormatter.FormatDecimal(TotAlIvaDec, 2)
                        End If


                        .TextMatrix(RowSelected2, 3) = AmountFormatter.FormatDecimal((TotAlIvaDec + TotCapital), 2)

                    End If
                End If

                ' When chkScorporo is checked and a total is typed without a rate, the default
                ' rate from txtAliqIVAPred is filled in. That lets the row fall into the rate
                ' branch below.
                If ColSelected2 = 3 And Trim(.TextMatrix(RowSelected2, 4)) = "" Then
                    If chkScorporo.Checked Then
                        .TextMatrix(RowSelected2, 4) = txtAliqIVAPred.Text
                    End If


                End If

                ' A column 3 edit that has a rate is handled as if column 4 had been edited, so
                ' the tax is recomputed from the new amount.
                If ColSelected2 = 4 Or (ColSelected2 = 3 And Trim(.TextMatrix(RowSelected2, 4)) <> "") Then

                    .NextCurrentCol = 5

                    If ColSelected2 = 3 Then
                        ColSelected2 = 4
                        ColAttivaAppoggio = 4
                    End If

                    Dim Valoreconsentito As Boolean


                    Valoreconsentito = False


                    ' SplitRowAmount and NormalizeRowCode decide whether the rate lookup below is
                    ' skipped. When both flags are set, the NormalizeRowCode result replaces the
                    ' SplitRowAmount one.
                    If AppState.IsReportLocked = True Then

                        Valoreconsentito = SplitRowAmount(RowSelected2, ColSelected2)

                        If Valoreconsentito = True Then
                            .NextCurrentCol = ColSelected2 + 3
                        End If


                    End If

                    If AppState.IsConnected = True Then

                        Valoreconsentito = NormalizeRowCode(RowSelected2, ColSelected2)


                    End If


                    ' This opens the rate lookup. The code is uppercased and its comma becomes a
                    ' dot, so "4,5" is looked up as "4.5".
                    If Valoreconsentito = False Then

                        .TextMatrix(RowSelected2, ColSelected2) = UCase(.TextMatrix(RowSelected2, ColSelected2))


                        Dim MyStringaDiLavoro As String = .TextMatrix(RowSelected2, ColSelected2)

                        MyStringaDiLavoro = .TextMatrix(RowSelected2, ColSelected2)
                        MyStringaDiLavoro = Replace(MyStringaDiLavoro, ",", ".")

                        Dim frmAppoggio3 As New VatRateForm
                        With frmAppoggio3
                            .Visible = False
                            .IsClosing = False
                            .SelectedCode = Trim(MyStringaDiLavoro)
                            ' The description is preset to "*" as a marker. The dialog is shown
                            ' only if PopulateForm leaves the marker in place, and otherwise the
                            ' lookup completes without it.
                            .SelectedDescription = "*"
                            .CurrentFilter = "FILTER"
                            .PopulateForm()
                            If .SelectedDescription = "*" Then .ShowDialog()

                        End With

                        Dim CodiceAppoggio As String = frmAppoggio3.SelectedCode
                        Dim Codice2Appoggio As String = frmAppoggio3.SelectedDescription
                        Dim myIvaAssocPrima As String = frmAppoggio3.SelectedOrdinaryAgriRate

                        ' Column 4 receives the code the lookup returned, before any change from
                        ' the "@" handling below.
                        .TextMatrix(RowSelected2, 4) = CodiceAppoggio

                        ' A code beginning with "@" is looked up for document types whose prefix
                        ' is EXN, EX01, EX02 or EX03. It is blocked when the matching AppState
                        ' flag is off. Otherwise its associated rate from SelectedOrdinaryAgriRate
                        ' is used for the calculation.
                        If Mid(CodiceAppoggio, 1, 1) = "@" Then

                            'Situazione di segnalazione errato inserimento articolo esente......
                            Dim esenteIva4 As Integer = 0

                            If Not AppState.IsMultiSelect And Mid(DocumentType & Space(3), 1, 3) = "EXN" Then esenteIva4 = 1
                            If Not AppState.IsSearchEnabled And Mid(DocumentType & Space(4), 1, 4) = "EX01" Then esenteIva4 = 1
                            If Not AppState.AllowDelete And Mid(DocumentType & Space(4), 1, 4) = "EX02" Then esenteIva4 = 1
                            If Not AppState.AllowCreate And Mid(DocumentType & Space(4), 1, 4) = "EX03" Then esenteIva4 = 1

                            If esenteIva4 = 1 Then 'Codice esenzione IVA
                                MsgBoxOverrides.MsgBox("Codice cliente Esente IVA, non puoi inserire articoli soggetti ad Iva", MsgBoxStyle.Information, "QuickMastro")
                                CodiceAppoggio = ""
                                Codice2Appoggio = ""
                            Else
                                CodiceAppoggio = myIvaAssocPrima
                            End If
                        Else
                            myIvaAssocPrima = ""
                        End If

                        ' Column 11 keeps the associated rate of an "@" code, and it is empty for
                        ' every other code.
                        .TextMatrix(RowSelected2, 11) = myIvaAssocPrima

                        ' A code that is not numeric, or has a value of zero, puts the lookup
                        ' description in column 6 instead of a computed tax.
                        If AppHelpers.IsFormattedCode(CodiceAppoggio) = False OrElse Val(CodiceAppoggio) = 0 Then
                            .TextMatrix(RowSelected2, 6) = Codice2Appoggio
                        Else

                            Dim AppoggioBase As Decimal = 0

                            ' When chkScorporo is checked, the tax is computed on the column 3
                            ' amount. RecalculateVatRow may then rework the row below.
                            If chkScorporo.Checked Then
                                AppoggioBase = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(RowSelected2, 3)))
                            Else
                                AppoggioBase = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(RowSelected2, 5)))
                            End If

                            Dim TotAlIva As Double
                            Dim TotAlIvaDec As Decimal

                            Dim Appog6 As Double
                            Dim ApDec As Decimal

                            TotAlIva = 0
                            TotAlIvaDec = 0

                            ' For rate "10" and base 50.00, this gives 500, which becomes 5.00
                            ' after dividing by 100 and rounding.
                            TotAlIva = Val(CodiceAppoggio) * AppoggioBase


                            Appog6 = TotAlIva
                            ApDec = CDbl(myobj.Format((Appog6 / 100), "###,##0.00"))

                            TotAlIvaDec = AppHelpers.RoundAmount(ApDec)


                            .TextMatrix(RowSelected2, 6) = AmountFormatter.FormatDecimal(TotAlIvaDec, 2)

                        End If


                        ' The lookup form was only needed for its Selected properties, so it is
                        ' closed and disposed once they have been read.
                        frmAppoggio3.Close()
                        frmAppoggio3.Dispose()

                        ' RecalculateVatRow runs only when chkScorporo is checked, a rate is
                        ' present, and either a nonzero tax was computed or the code begins with
                        ' "@".
                        If chkScorporo.Checked Then
                            If ColAttivaAppoggio = 4 Then
                                If ColSelected2 = 4 Then
                                    If Trim(.TextMatrix(RowSelected2, 4)) <> "" Then

                                        If Val(.TextMatrix(RowSelected2, 6)) <> 0 Or Mid(.TextMatrix(RowSelected2, 4), 1, 1) = "@" Then

                                            Call RecalculateVatRow()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With chkScorporo checked, the next cell is column 8. This overrides the
                    ' column 5 or column 7 target chosen above.
                    If chkScorporo.Checked Then
                        .NextCurrentCol = 8
                    End If

                End If

                ' Editing column 9 finishes the row. EditGridRow takes the row index as a Short,
                ' and focus moves to column 0 of the following row without the navigation block
                ' below.
                If ColSelected2 = 9 Then
                    EditGridRow(CShort(RowSelected2))

                    .NextCurrentCol = 0
                    .NextCurrentRow = RigaAttivaAppoggio + 1
                    Exit Sub
                End If

                ' A column 7 edit leaves without recomputing the totals and without moving the
                ' cursor.
                If ColSelected2 = 7 Then
                    Exit Sub
                End If


                Call RecalculateTotals()

            End With

            With Me.FlexConti

                ' -1 marks a target as unset. Such a target falls back to the edited row and the
                ' next column.
                If .OnEnterGoNextCol = True Then
                    If .NextCurrentRow = -1 Then .NextCurrentRow = RigaAttivaAppoggio

                    If .NextCurrentCol = -1 Then .NextCurrentCol = ColAttivaAppoggio + 1
                    Do
                        ' Hidden columns are skipped, and running past the last column wraps to
                        ' column 0 of the next row. The row is clamped to the last row, so the
                        ' cursor never goes past it.
                        If .NextCurrentCol <= (.ColumCount - 1) AndAlso .Columns(.NextCurrentCol).Visible = True Then
                            Exit Do
                        Else
                            .NextCurrentCol = .NextCurrentCol + 1

                            If .NextCurrentCol > (.ColumCount - 1) Then
                                .NextCurrentCol = 0
                                .NextCurrentRow = .NextCurrentRow + 1

                                If .NextCurrentRow > (.RowCount - 1) Then .NextCurrentRow = (.RowCount - 1)
                            End If
                        End If

                    Loop

                    If .NextCurrentCol > (.ColumnCount - 1) Then
                        .NextCurrentCol = 0
                        .NextCurrentRow = .NextCurrentRow + 1

                        If .NextCurrentRow > (.RowCount - 1) Then .NextCurrentRow = (.RowCount - 1)

                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Before the edit commits, this rewrites columns 3, 5 and 6 with two decimals. Text that
    ''' IsFormattedCode rejects is left as typed.
    ''' </summary>
    Private Sub HandleGridCellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles FlexConti.CellValidating

        If e.ColumnIndex = 3 Or e.ColumnIndex = 5 Or e.ColumnIndex = 6 Then
            With Me.FlexConti
                Dim MyDato1 As String = Trim(.TextMatrix(e.RowIndex, e.ColumnIndex))

                If MyDato1 <> "" Then
                    If AppHelpers.IsFormattedCode(MyDato1) Then
                        Dim PrimaCifra As Decimal
                        Dim MyVal2 As String

                        Dim xDato As String = .TextMatrix(e.RowIndex, e.ColumnIndex)

                        PrimaCifra = Val(AmountFormatter.NormalizeDecimalText(xDato))

                        MyVal2 = AmountFormatter.FormatDecimal(PrimaCifra, 2)


                        .TextMatrix(e.RowIndex, e.ColumnIndex) = MyVal2

                    End If
                End If
            End With

        End If

    End Sub

    ''' <summary>
    ''' The button caption is handed over through AppState.ExportPath. The form is hidden, not
    ''' closed, so the instance and its grid stay available.
    ''' </summary>
    Private Sub OnPrevNumberClick(sender As Object, e As EventArgs) Handles btnPrecNum.Click
        AppState.ExportPath = btnPrecNum.Text

        Me.Hide()
    End Sub

    ''' <summary>
    ''' This works the same way for the next number: the caption goes into AppState.ExportPath and
    ''' the form is hidden.
    ''' </summary>
    Private Sub OnNextNumberClick(sender As Object, e As EventArgs) Handles btnNextNum.Click
        AppState.ExportPath = btnNextNum.Text

        Me.Hide()
    End Sub

End Class
End Namespace
