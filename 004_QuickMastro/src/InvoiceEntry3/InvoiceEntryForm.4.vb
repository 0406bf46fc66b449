' Part of an invoice entry form whose grid FlexConti holds one accounting row per line, with the
' amount in column 2, a rate code in column 3 and a note in column 5. The code here splits a row's
' amount by a percentage taken from a dialog and recomputes the VAT total in the last row,
' refreshes the function-key hints in the status bar, checks an account code and a causal against
' an Apollo table, and handles the confirm and cancel buttons. These routines share form state
' such as ExitKeyCode, ClosedByEscape, IsReadOnly, HideInsteadOfClose and HasPendingChanges, which
' decides whether the form stays editable, hides or closes.
Imports QuickMastro
Imports Formatting
Imports AmountTools
Imports ModeRouting
Imports TaxRateForms

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub EditRowAliquota(ByVal riga As Short, ByVal maxRow As Short) 'PER MODIFICARE/VISUALIZZARE PERCENTUALE

        Dim importo As Decimal
        Dim newIVA As Decimal
        Dim percentriportata As Decimal
        Dim triparz As String
        triparz = UCase(Mid(Trim(FlexConti.TextMatrix(riga, 3) & Space(1)), 1, 1))
        ExitKeyCode = 0
        ' The dialog sits below the grid's middle when the form has a parent, otherwise next to
        ' the extra tab. A form placed off the left edge gets its horizontal offset negated.
        Using frmSetPercentuali As New TaxRateDialog
        With frmSetPercentuali
            .StartPosition = FormStartPosition.Manual
            If Not Parent Is Nothing Then
                .VerticalOffset = Parent.Top + FlexConti.Top + FlexConti.Height / 2
                .HorizontalOffset = 820
            Else
                .VerticalOffset = Me.Top + SSTabExtra.Top
                .HorizontalOffset = Me.Left + SSTabExtra.Left + FlexConti.Width / 2
                If Me.Left < 0 Then .HorizontalOffset = .HorizontalOffset * -1
            End If
            .Text = "Modifica flag variazione %"
            .Label1.Text = "Percentuale da calcolare senza IVA:"
            .ResultText = "0"
            .txtaliquota.Text = "0"
            ' A row with no stored extra code opens the dialog at "0", so confirming without
            ' typing keeps the whole amount on this row.
            If RowExtraCodes(riga) <> "" Then
                .ResultText = RowExtraCodes(riga)
                .txtaliquota.Text = RowExtraCodes(riga)
            End If
            .ShowDialog()
            ' Cancelling leaves the grid untouched. Leaving the Using block still disposes the
            ' dialog.
            If .ResultText = "ANNULLA" Then Exit Sub
            percentriportata = Val(AmountFormatter.NormalizeDecimalText(.ResultText))
            ' newIVA is the share that stays on this row. For example, entering 20 on an amount of
            ' 1000 gives newIVA 80, so column 2 becomes 800.00.
            newIVA = 100 - percentriportata
        End With
        End Using
        FlexConti.TextMatrix(riga, 3) = FlexConti.TextMatrix(riga, 3).ToUpper()

        Dim prevImporto As Decimal
        ' The amount before the split is kept here because the moved part below is computed from
        ' it and not from the reduced value.
        prevImporto = Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga, 2)))
        importo = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga, 2))) * newIVA / 100, 2)

        FlexConti.TextMatrix(riga, 2) = AmountFormatter.FormatDecimal(importo, 2)

        Dim mychr2 As Integer
        mychr2 = 0
        If riga <> maxRow Then
            Dim percRiga As Decimal
            Dim nextPerc As Decimal
            ' The percentage is read from characters 2 and 3 of the code, so "E22" gives 22.
            percRiga = Val(Mid(FlexConti.TextMatrix(riga, 3), 2, 2))
            nextPerc = Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga + 1, 3)))
            ' When the next row already holds an amount or a code, other than the "(-)" marker, a
            ' blank row is inserted below. The first row further down with an empty column 0 is
            ' then removed, so the row count stays the same.
            If (Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga + 1, 2))) <> 0 Or FlexConti.TextMatrix(riga + 1, 3).Trim <> "") And FlexConti.TextMatrix(riga + 1, 3).Trim <> "(-)" Then
                FlexConti.AddItem("", riga + 1)
                For i As Integer = riga + 2 To FlexConti.RowCount - 1
                    If FlexConti.TextMatrix(i, 0).Trim = "" Then
                        FlexConti.RemoveItem(i)
                        Exit For
                    End If
                Next
            End If
            ' The split-off share goes to the next row only when that row is empty or has the same
            ' non-zero rate. Continuing the example, 1000 * 20 / 100 = 200.00 is written there
            ' with the same columns 0 and 1, and the cursor moves to its rate cell.
            If Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga + 1, 2))) = 0 Or (percRiga = nextPerc And percRiga <> 0) Then
                percentriportata = 100 - newIVA
                If percentriportata <> 0 Then
                    FlexConti.TextMatrix(riga + 1, 0) = FlexConti.TextMatrix(riga, 0)
                    FlexConti.TextMatrix(riga + 1, 1) = FlexConti.TextMatrix(riga, 1)
                    importo = Math.Round(CDec((prevImporto * percentriportata) / 100), 2)
                    Dim newperc As Decimal
                    newperc = CDec(Val(Mid(FlexConti.TextMatrix(riga, 3), 2, 2)))
                    FlexConti.TextMatrix(riga + 1, 3) = newperc
                    FlexConti.TextMatrix(riga + 1, 2) = AmountFormatter.FormatDecimal(importo, 2)
                    mychr2 = 1
                    FlexConti.CurrentCell = FlexConti(3, riga + 1)
                End If
            End If
        End If

        Dim CalcolaDecimal As Decimal = 0
        Dim calcolaArrotondato As Decimal = 0
        Dim calcola As Decimal
        Dim percentuale As Decimal
        ' VAT is computed only for codes starting with "E", and on the already reduced amount. For
        ' example, "E22" on 800 gives 176.000 before AppHelpers.RoundAmount. Any other code writes
        ' 0.
        If UCase(Mid(FlexConti.TextMatrix(riga, 3), 1, 1)) = "E" Then
            percentuale = Val(Mid(FlexConti.TextMatrix(riga, 3), 2, 2))
            importo = Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(riga, 2)))
            calcola = CDbl(Math.Round((percentuale / 100) * importo, 3))
            calcolaArrotondato = AppHelpers.RoundAmount(calcola)
        End If

        CalcolaDecimal = calcolaArrotondato
        ' The computed VAT replaces the amount in the last row maxRow, and a note with the moved
        ' percentage and the VAT is put in column 5 of the edited row.
        FlexConti.TextMatrix(maxRow, 2) = AmountFormatter.FormatDecimal(CalcolaDecimal, 2)
        FlexConti.TextMatrix(riga, 5) = "Importo Iva al " & percentriportata & "% del " & AmountFormatter.FormatDecimal(CalcolaDecimal, 2)

    End Sub

    Private Sub UpdateStatusBar()

        Dim mytxt As Boolean

        ' Every item is first blanked to eight spaces, so a read-only form shows an empty bar.
        If Visible = False Then Exit Sub
        For Each stl As ToolStripItem In StatusBar1.Items
            stl.Text = Space(8)
        Next
        StatusBar1.Items.Item(0).Text = " "
        If IsReadOnly = True Then Exit Sub
        ' The F8 label reads "Rif.documenti" when the operation field is empty or starts with "SI
        ' ", and "Riferimenti a fattura" otherwise.
        If mskDeskOp.Text.Trim = "" Or Mid(mskDeskOp.Text, 1, 3) = "SI " Then
            StatusBar1.Items.Item(6).Text = "F8 Rif.documenti"
        Else
            StatusBar1.Items.Item(6).Text = "F8 Riferimenti a fattura"
        End If
        StatusBar1.Items.Item(2).Text = "F6 Conto"
        StatusBar1.Items.Item(4).Text = "aCapo Estratto scadenzario"
        mytxt = False
        ' Labels address items by index up to 12. Any exception ends the update silently and keeps
        ' the labels set up to that point.
        Try
            If Not ActiveControl Is Nothing Then
                If ActiveControl.Name = FlexConti.Name Then
                    ' In the grid, the F4 or F2 hint depends on whether the cursor is in column 2
                    ' or 3. The F3 hint shows only in column 0 and the F10 hint only on rows 0 to
                    ' 8.
                    If FlexConti.CurrentCell.ColumnIndex = 2 Then StatusBar1.Items.Item(3).Text = "F4 Modifica percentuale Iva"
                    If FlexConti.CurrentCell.ColumnIndex = 3 Then StatusBar1.Items.Item(3).Text = "F2 Quadratura registrazione"
                    For i As Integer = 0 To 8
                        If FlexConti.CurrentCell.ColumnIndex = 0 Then
                            StatusBar1.Items.Item(1).Text = "F3 Selezione"
                            mytxt = True
                        End If
                        If FlexConti.CurrentCell.RowIndex <= 8 Then
                            StatusBar1.Items.Item(5).Text = "F10 Incolla riga selezionata"
                            mytxt = True
                        End If
                        If mytxt = True Then Exit For
                    Next
                End If
            End If
            StatusBar1.Items.Item(2).Text = "F6 Conto"
            StatusBar1.Items.Item(4).Text = "aCapo Estratto scadenzario"
            ' The progressive recalculation hint is shown only when there are pending changes or
            ' the form hides instead of closing.
            If HasPendingChanges = True Or HideInsteadOfClose = True Then
                StatusBar1.Items(7).Text = "P Ricalolo progressivo"
                StatusBar1.Items(7).AutoSize = True
            End If
            StatusBar1.Items.Item(10).Text = "F1 Appunti"
            StatusBar1.Items.Item(11).Text = "F12 Cancella"
            StatusBar1.Items.Item(12).Text = "F5 Nuova"
            If Not ActiveControl Is Nothing Then
                If ActiveControl.Name = "mskConto" Then StatusBar1.Items.Item(3).Text = "F4 Modifica percentuale Iva"
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Function ValidateAccountNumber(ByRef cod_edificio As String, ByRef conto_edificio As String, ByRef Causale As String) As Boolean

        Dim orac6 As Boolean
        Dim pass As Integer
        orac6 = False
        Dim codice As String = Trim(conto_edificio)
        Dim modo As Integer = 0
        ' The mode is parsed from the trimmed account code. A mode of 0 stops validation with a
        ' message and a False result before any table is opened.
        ModeRouter.ParseModeCode(codice, modo)
        If modo <> 0 Then
            ModeRouter.ApplyMode(modo, pass, "")
        Else
            MsgBoxOverrides.MsgBox("Non è possibile registrare causali, perchè non esiste alcuna società valida." & DocumentType2, MsgBoxStyle.Critical, "Attenzione")
            Return orac6
        End If

        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("descriz"))
        ' A non-empty causal that is found under the "descriz" order is refused. A blank causal,
        ' or one that is not found, passes. The table is closed on both branches.
        If Causale.Trim <> "" AndAlso Apollo.ApolloAPI.sx_Seek(Trim(Causale)) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            MsgBoxOverrides.MsgBox("Non è possibile inserire riferimento o dicitura, perchè deve far riferimento ad un " & "Conto.", MsgBoxStyle.Exclamation, "Attenzione")
            orac6 = False
        Else
            Apollo.ApolloAPI.sx_Close()
            orac6 = True
        End If

        Return orac6

    End Function

    Private Sub HandleCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Both branches close the form with ExitKeyCode 27 and ClosedByEscape set. A form that
        ' already holds an account or a non-zero total is also marked read-only first.
        If mskConto.Text.Trim = "" And Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)) = 0 Then
            ExitKeyCode = 27
            ClosedByEscape = True
            Me.Close()
        Else
            IsReadOnly = True

            ExitKeyCode = 27
            ClosedByEscape = True

            Me.Close()
        End If
    End Sub

    Private Sub HandleConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' A read-only form ignores the confirm button.
        If IsReadOnly = True Then Exit Sub

        ConfirmEntry()

    End Sub

    Private Sub ConfirmEntry()

        Dim rownum As Integer = 99
        IsAttachmentChanged = True

        ' Grid totals are recalculated first when the grid has focus, so that numbering works on
        ' current totals.
        If Me.ActiveControl.Name = "FlexConti" Then
            RecalculateTotals(False, -1)
        End If

        Dim mychr As Integer = 0
        ProcessNumbering(mychr)
        IsAttachmentChanged = False

        ' Only a result of 1 from ProcessNumbering counts as a stored entry. Any other value
        ' leaves the form as it is.
        If mychr = 1 Then
            ' For the document type from string 135300, the form is reset and the last document is
            ' reloaded with IsLoading raised. The operation field is set back to "SI ", which
            ' selects the "Rif.documenti" F8 hint, and focus returns to the date for the next
            ' entry.
            If DocumentType = Resources2.StringTable.GetString2(135300) Then
                ExitKeyCode = 13
                ResetForm()
                IsLoading = True
                LoadLastDocument()
                RefreshInvoiceData()
                IsLoading = False
                mskProgress.Text = AccountCode

                mskDeskOp.Text = "SI " & Space(90)

                mskDataReg.Focus()
            Else
                ' A form that hides instead of closing is hidden and closed as if by Escape,
                ' without the completion message.
                If HideInsteadOfClose = True Then
                    Me.Visible = False
                    ClosedByEscape = True
                    Me.Close()
                    Exit Sub
                End If
                MsgBoxOverrides.MsgBox("Inserimento terminato.", MsgBoxStyle.Information, "Attenzione")
                If HasPendingChanges = True Then Exit Sub
            End If
        End If

    End Sub
End Class
End Namespace
