' Handles the account grid FlexConti, where column 3 holds an account code, column 2 an amount,
' column 4 a description and column 5 a percentage or note. Codes typed with a 13 or 14 prefix are
' expanded through a hidden VatRateForm lookup, which signals a miss by leaving its sentinel
' description "000.00"; a 13 code splits one row's amount across that row and the next. Ending a
' cell edit reformats amounts, triggers the totals recalculation and picks the next cell to edit.
' Form load and document-type changes decide, from AppState flags and the type prefix, whether
' cmdIOSS replaces cmdExtra and the split-payment and deferred-VAT boxes are hidden. LostFocus
' handlers keep the last edited text in PendingCodeInput.
Imports App.VatDetails
Imports AmountTools
Imports Dialogs
Imports Formatting
Imports SessionState

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True when the column 3 code starts with 13 followed by a positive two-digit value,
    ''' and the row is then turned into a two-row split. It returns False for other codes and for
    ''' the row-8 case. The split is written straight into FlexConti: row riga keeps the first
    ''' looked-up account and its percentage share of the amount, and row riga+1 gets the second
    ''' account and the rest.
    ''' </summary>
    Public Function ProcessRowSplit(ByVal riga As Short) As Boolean
        'qui gestisco l'inserimento del conto automatico su Cliente/Fornitore

        Dim retval As Boolean = False
        Dim cat1 As String
        Dim parte1A As String
        Dim parte1B As String
        Dim parte2A As String
        Dim parte2B As String

        Dim importo As Decimal
        Dim importo1 As Decimal
        Dim importo2 As Decimal

        Dim nriga As Integer
        Dim percentuale As String
        Dim percentualeI As String

        Dim XX As String


        ' The code is trimmed and uppercased in the grid itself, so later reads of column 3,
        ' including the percentage parse below, see the normalised text.
        Me.FlexConti.set_TextMatrix(riga, 3, UCase(Trim(Me.FlexConti.get_TextMatrix(riga, 3))))
        XX = UCase(Me.FlexConti.get_TextMatrix(riga, 3))
        cat1 = Mid(XX, 1, 2)
        ' Only characters 3-4 are tested here, while the percentage read later takes up to five
        ' characters from position 3.
        If cat1 = "13" And Val(Mid(XX, 3, 2)) > 0 Then
            retval = True

            'qui compongo il costo specifico
            'ed eseguo la procedura di inserimento automatico
            cat1 = Mid(XX & Space(6), 3, 5)
            cat1 = Replace(cat1, " ", "-", 1, -1, CompareMethod.Binary)
            cat1 = "X-XXXXX"
            cat1 = Replace(cat1, " ", "-", 1, -1, CompareMethod.Binary)


            ' The lookup form is never shown. It is primed with a code and the sentinel
            ' description "000.00", and PopulateForm fills SelectedCode and SelectedDescription. A
            ' description still equal to the sentinel means no account was found, so after the
            ' error message the raw code and an empty description are kept.
            Dim lookupForm As New VatRateForm
            lookupForm.Visible = False
            lookupForm.IsClosing = False
            lookupForm.SelectedCode = Trim(cat1)
            lookupForm.SelectedDescription = "000.00"
            lookupForm.CurrentFilter = Trim(Me.DocumentType2)

            lookupForm.PopulateForm()


            parte1A = cat1
            parte1B = ""
            If lookupForm.SelectedDescription = "000.00" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Conto non esistente " & cat1, MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Else
                parte1A = lookupForm.SelectedCode
                parte1B = Trim(lookupForm.SelectedDescription)
            End If

            ' The same form instance is reused for the second account, and every field is reset
            ' first so the sentinel test below reflects only this lookup.
            cat1 = "X-XXXXX"

            cat1 = Replace(cat1, " ", "-", 1, -1, CompareMethod.Binary)

            lookupForm.Visible = False
            lookupForm.IsClosing = False
            lookupForm.SelectedCode = Trim(cat1)
            lookupForm.SelectedDescription = "000.00"
            lookupForm.CurrentFilter = Trim(Me.DocumentType2)

            lookupForm.PopulateForm()


            parte2A = cat1
            parte2B = ""
            If lookupForm.SelectedDescription = "000.00" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Conto non esistente " & cat1, MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Else
                parte2A = lookupForm.SelectedCode
                parte2B = Trim(lookupForm.SelectedDescription)
            End If

            lookupForm.Close()


            ' The split writes into row riga+1, so row 8 is refused. The user is warned, the code
            ' cell becomes "-", IsAttachmentChanged and IsLoading are cleared, and False is
            ' returned with the amounts untouched. Both lookups above have already run by then and
            ' may have shown their messages.
            If riga = 8 Then
                Dim ImpostaText As New MessageDialog()
                ImpostaText.lblTesto.Text = "ATTENZIONE PERCENTUALI ERRATE.ELIMINARE LE CATEGORIE PIU' IN BASSO "
                ImpostaText.ShowDialog()
                FlexConti.set_TextMatrix(riga, 3, "-")
                IsAttachmentChanged = False
                IsLoading = False
                retval = False
                Return retval
            End If

            ' Worked example: the code "1360" padded with spaces gives Mid(...,3,5) = "60", so
            ' this row gets "60 %" and the next row "40 %". With 100.00 in column 2, importo1 is
            ' 60.000 before RoundAmount and importo2 is 40.00.
            percentuale = Trim(Mid(Me.FlexConti.get_TextMatrix(riga, 3) & Space(8), 3, 5))
            percentualeI = Trim(Str(100 - Val(percentuale)))
            importo = Val(Mid(Me.FlexConti.get_TextMatrix(riga, 3) & Space(8), 3, 5))

            Dim lordo As Decimal

            lordo = Val(AmountFormatter.NormalizeDecimalText(Me.FlexConti.get_TextMatrix(riga, 2)))
            importo1 = Math.Round(importo / 100 * lordo, 3)
            importo1 = AppHelpers.RoundAmount(importo1)
            ' The second amount is taken as the remainder rather than as its own percentage, so
            ' the two rows always add back up to the original amount whatever rounding RoundAmount
            ' applies.
            importo2 = lordo - importo1
            nriga = riga + 1

            Me.FlexConti.set_TextMatrix(riga, 5, percentuale & " %     ")
            Me.FlexConti.set_TextMatrix(nriga, 5, percentualeI & " %     ")
            Me.FlexConti.set_TextMatrix(riga, 3, parte1A)
            Me.FlexConti.set_TextMatrix(riga, 4, parte1B)
            ' Columns 0 and 1 are copied so the new row carries the same leading data as the row
            ' that was split.
            Me.FlexConti.set_TextMatrix(nriga, 0, Me.FlexConti.get_TextMatrix(riga, 0))
            Me.FlexConti.set_TextMatrix(nriga, 1, Me.FlexConti.get_TextMatrix(riga, 1))
            Me.FlexConti.set_TextMatrix(nriga, 3, parte2A)
            Me.FlexConti.set_TextMatrix(nriga, 4, parte2B)
            Me.FlexConti.set_TextMatrix(riga, 2, AmountFormatter.FormatDecimal(importo1, 2))
            Me.FlexConti.set_TextMatrix(nriga, 2, AmountFormatter.FormatDecimal(importo2, 2))
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Returns True when column 3 holds a code starting with 14 followed by a positive two-digit
    ''' value. The typed code stays in column 3. Only column 4 is filled, with the description of
    ''' the fixed account 14005 looked up without a type filter, or it is left blank after an error
    ''' message when the lookup keeps the sentinel.
    ''' </summary>
    Public Function ValidateRowCode(ByVal riga As Short) As Boolean
        'qui gestisco l'inserimento del conto automatico su Cliente/Fornitore

        Dim retval As Boolean = False
        Dim cat1 As String
        Dim parte1B As String
        Dim XX As String

        Me.FlexConti.set_TextMatrix(riga, 3, UCase(Trim(Me.FlexConti.get_TextMatrix(riga, 3))))
        XX = UCase(Me.FlexConti.get_TextMatrix(riga, 3))
        cat1 = Mid(XX, 1, 2)
        If cat1 = "14" And Val(Mid(XX, 3, 2)) > 0 Then

            retval = True

            cat1 = "14005"
            cat1 = Replace(cat1, " ", "-", 1, -1, CompareMethod.Binary)

            Dim lookupForm As New VatRateForm
            lookupForm.Visible = False
            lookupForm.IsClosing = False
            lookupForm.SelectedCode = Trim(cat1)
            lookupForm.SelectedDescription = "000.00"
            lookupForm.CurrentFilter = Trim("")
            lookupForm.PopulateForm()
            parte1B = ""
            If lookupForm.SelectedDescription = "000.00" Then
                QuickMastro.MsgBoxOverrides.MsgBox("Conto non esistente " & cat1, MsgBoxStyle.Critical, Activation.LicenseChecks.AppName)
            Else

                parte1B = Trim(lookupForm.SelectedDescription)

            End If

            Me.FlexConti.set_TextMatrix(riga, 4, parte1B)
            lookupForm.Dispose()

        End If
        Return retval
    End Function


    ''' <summary>
    ''' Switches to the country layout when any AppState flag is paired with its document-type
    ''' prefix (13, 102, 104, 106) in DocumentType2, and then unchecks and hides the deferred-VAT
    ''' and split-payment boxes. With no match nothing is changed here, unlike
    ''' HandleDocumentTypeChanged, which also restores the default layout.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadedText = ""
        IsCeeVisible = False
        If AppState.IsLandscape And DocumentType2.StartsWith("13") Then
            IsCeeVisible = True
        End If
        If AppState.ShowPageNumbers And DocumentType2.StartsWith("102") Then
            IsCeeVisible = True
        End If
        If AppState.ShowLogo And DocumentType2.StartsWith("104") Then
            IsCeeVisible = True
        End If
        If AppState.ShowDateStamp And DocumentType2.StartsWith("106") Then
            IsCeeVisible = True
        End If
        If IsCeeVisible Then
            cmdIOSS.Visible = True
            cmdIOSS.Top = cmdExtra.Top
            cmdExtra.Visible = False
            CeeLabel.Text = "PAESI"
            chkIVADifferita.CheckState = CheckState.Unchecked
            chkSplitPayment.CheckState = CheckState.Unchecked
            chkIVADifferita.Visible = False
            chkSplitPayment.Visible = False
        End If

        IsAttachmentChanged = False
        _isLoaded = True
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Split payment and deferred VAT exclude each other, so checking split clears the deferred
    ''' box. When HasPendingChanges is set, split payment is expected exactly when ActionType is
    ''' "106". A mismatch only shows a notice and leaves the box as the user set it.
    ''' </summary>
    Private Sub HandleSplitPaymentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSplitPayment.CheckedChanged

        If chkSplitPayment.Checked Then
            chkIVADifferita.Checked = False
        End If

        If HasPendingChanges Then
            Dim splitRichiesto As Boolean = False
            If ActionType = "106" Then splitRichiesto = True

            If chkSplitPayment.Checked <> splitRichiesto Then
                QuickMastro.MsgBoxOverrides.MsgBox("Pagamento Split non corretto per questo tipo documento", MsgBoxStyle.Information,
                       Activation.LicenseChecks.AppName)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Locks the data-entry areas but leaves mskNumFT as it is, whereas EnableInputFrames also
    ''' enables mskNumFT and restores its tab stop.
    ''' </summary>
    Private Sub DisableInputFrames()
        Frame8.Enabled = False
        frameTotFattura.Enabled = False
        frameClifornitore.Enabled = False
        frameElenchi.Enabled = False
        FrameData.Enabled = False
        FrameDataIVA.Enabled = False
        txtCodiceIVA.Enabled = False
        FlexConti.Enabled = False
        SSTabExtra.Enabled = False
        frameAllegati.Enabled = False
        FrameLato.Enabled = False
        frameContoIVA.Enabled = False
    End Sub

    Private Sub EnableInputFrames()
        mskNumFT.Enabled = True
        mskNumFT.TabStop = True
        Frame8.Enabled = True
        frameTotFattura.Enabled = True
        frameClifornitore.Enabled = True
        frameElenchi.Enabled = True
        FrameData.Enabled = True
        FrameDataIVA.Enabled = True
        txtCodiceIVA.Enabled = True
        FlexConti.Enabled = True
        SSTabExtra.Enabled = True
        frameAllegati.Enabled = True
        FrameLato.Enabled = True
        frameContoIVA.Enabled = True

    End Sub

#Region " Gestiamo l'uscita con la freccia"

    Private Sub HandleFrameEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDataReg.TextChanged

    End Sub

    Private Sub HandleFlexEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDataDoc.TextChanged

    End Sub

    Private Sub OnFlexCellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs when editing of a FlexConti cell ends, and negative row indexes are ignored. Each
    ''' edited column triggers its own follow-up. After that, when OnEnterGoNextCol is set, the next
    ''' cell to edit is chosen. Edits in columns 0 and 3 set the next cell themselves and return
    ''' early.
    ''' </summary>
    Private Sub HandleFlexCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
        Dim xc As Integer
        Dim C As Integer
        xc = e.RowIndex
        C = e.ColumnIndex
        Dim y As Integer
        Dim X As Integer
        Dim Y1 As Integer
        Dim X1 As Integer
        X = xc
        X1 = C
        Y1 = xc
        y = xc

        If y < 0 Then Exit Sub
        With FlexConti
            ' Column 0 edits go through EditVatRow and a withholding recalculation, then editing
            ' moves to the amount column of the same row.
            If C = 0 Then
                Call EditVatRow(y)
                Call RecalculateWithholding()
                IsAttachmentChanged = False
                .NextCurrentCol = 2
                .NextCurrentRow = Y1
                Exit Sub
            End If

            If C = 2 Or C = 4 Then

                'la metto formattata
                .set_TextMatrix(y, C, AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(y, C)))), 2))

                ' The cell has just been rewritten with two decimals and is parsed again from that
                ' text, so the cap compares the value as displayed. Amounts above
                ' AppState.Increment are replaced by it.
                Dim impDare As Decimal
                impDare = CDec(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(y, C))))

                If impDare > AppState.Increment Then
                    .set_TextMatrix(y, C, AmountFormatter.FormatDecimal(AppState.Increment, 2))
                End If

                ' A non-zero amount in column 2 overwrites the column 4 text with the fixed label,
                ' while column 4 amounts leave it alone.
                If Val(.get_TextMatrix(y, C)) <> 0 Then
                    If C = 2 Then
                        .set_TextMatrix(y, 4, "IVA Indetraibile")
                    End If
                End If

                Dim conto As String
                conto = .get_TextMatrix(y, 3).Trim()
                ' Totals are recalculated in both cases. True is passed only for column 2 when the
                ' row already has an account code.
                If C = 2 And conto <> "" Then
                    Call RecalculateTotals(True, y)
                Else
                    Call RecalculateTotals(False, y)
                End If
            End If

            ' An empty column 5 inherits the previous row's entry unless that entry contains "%",
            ' as the split shares written by ProcessRowSplit do. Plain notes therefore carry down
            ' but percentages do not.
            If C = 5 Then
                Dim Cuscino As String
                Dim Antenna As String

                Antenna = Trim(FlexConti.get_TextMatrix(y, 5))
                If y > 0 Then
                    Cuscino = Trim(FlexConti.get_TextMatrix(y - 1, 5))
                    If Cuscino <> "" And Antenna = "" And Not Cuscino.Contains("%") Then
                        FlexConti.set_TextMatrix(y, 5, Cuscino)
                    End If
                End If
            End If

            If C = 3 Then
                Call RecalculateTotals(True, y)
                .NextCurrentCol = 5
                .NextCurrentRow = X
                Exit Sub
            End If
        End With
        With FlexConti
            ' A value of -1 in NextCurrentRow or NextCurrentCol means no target was set, and the
            ' default is the next column of the same row. The loop skips hidden columns and, past
            ' the last column, wraps to column 0 of the next row, clamped to the last row. With
            ' six columns, editing column 5 gives target 6, which becomes 7, wraps to column 0 of
            ' the next row and stops there if column 0 is visible.
            If .OnEnterGoNextCol Then
                If .NextCurrentRow = -1 Then
                    .NextCurrentRow = X
                End If
                If .NextCurrentCol = -1 Then
                    .NextCurrentCol = X1 + 1
                End If
                Do While .NextCurrentCol > .ColumCount - 1 OrElse
                         Not .Columns(.NextCurrentCol).Visible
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
    ''' Pressing Up on the first row keeps the selection in column 0 of that row. If the cursor was
    ''' already in column 0, focus leaves the grid for the invoice total field with its text
    ''' selected.
    ''' </summary>
    Private Sub HandleFlexKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FlexConti.KeyDown
        Dim xc As Integer
        Dim C As Integer
        C = FlexConti.CurrentCell.ColumnIndex
        xc = FlexConti.CurrentCell.RowIndex
        If e.KeyCode = Keys.Up Then
            If xc = 0 Then
                FlexConti.CurrentCell = FlexConti(0, xc)
                FlexConti.NextCurrentCol = 0
                If C = 0 Then
                    mskTotFattura.Focus()
                    mskTotFattura.SelectAll()
                End If
            End If
        End If

    End Sub

    Private Sub HandleFlexFormatEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskConto.TextChanged

    End Sub

    ''' <summary>
    ''' Amounts in columns 2 and 4 that pass AppHelpers.IsFormattedCode are rewritten with two
    ''' decimals during validation, and empty cells stay empty.
    ''' </summary>
    Private Sub HandleFlexCellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles FlexConti.CellValidating
        If e.ColumnIndex = 2 Or e.ColumnIndex = 4 Then
            With FlexConti
                Dim im As String
                Dim impDare As Decimal
                Dim lordo As String
                im = Trim(.get_TextMatrix(e.RowIndex, e.ColumnIndex))
                If im <> "" Then
                    If AppHelpers.IsFormattedCode(im) Then
                        impDare = CDec(Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(e.RowIndex, e.ColumnIndex))))
                        lordo = AmountFormatter.FormatDecimal(impDare, 2)
                        .set_TextMatrix(e.RowIndex, e.ColumnIndex, lordo)
                    End If
                End If
            End With
        End If

    End Sub


    Private Sub HandleMaskEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodiceIVA.TextChanged

    End Sub

    ''' <summary>
    ''' The status bar is refreshed each time the grid gains focus.
    ''' </summary>
    Private Sub HandleRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexConti.GotFocus
        Call UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' Applies the same prefix test as HandleFormLoad to the live txtTypeDoc text. Its Else branch
    ''' brings back cmdExtra and both check boxes, so switching the type back undoes the country
    ''' layout. CeeLabel keeps its "PAESI" text.
    ''' </summary>
    Private Sub HandleDocumentTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTypeDoc.TextChanged
        LoadedText = ""
        IsCeeVisible = False
        If AppState.IsLandscape And txtTypeDoc.Text.StartsWith("13") Then
            IsCeeVisible = True
        End If
        If AppState.ShowPageNumbers And txtTypeDoc.Text.StartsWith("102") Then
            IsCeeVisible = True
        End If
        If AppState.ShowLogo And txtTypeDoc.Text.StartsWith("104") Then
            IsCeeVisible = True
        End If
        If AppState.ShowDateStamp And txtTypeDoc.Text.StartsWith("106") Then
            IsCeeVisible = True
        End If
        If IsCeeVisible Then
            cmdIOSS.Visible = True
            cmdIOSS.Top = cmdExtra.Top
            cmdExtra.Visible = False
            CeeLabel.Text = "PAESI"
            chkIVADifferita.Checked = False
            chkSplitPayment.Checked = False
            chkIVADifferita.Visible = False
            chkSplitPayment.Visible = False
        Else
            cmdIOSS.Visible = False
            cmdExtra.Visible = True
            chkIVADifferita.Visible = True
            chkSplitPayment.Visible = True
        End If

        IsAttachmentChanged = False
        _isLoaded = True
    End Sub

#End Region
    ''' <summary>
    ''' These LostFocus handlers share PendingCodeInput, so whichever control lost focus last
    ''' decides its content.
    ''' </summary>
    Private Sub CaptureContoText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskConto.LostFocus
        PendingCodeInput = mskConto.Text
    End Sub

    Private Sub HandleContoEmptyEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskTotFattura.TextChanged

    End Sub

    Private Sub CaptureCodiceIvaText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodiceIVA.LostFocus
        PendingCodeInput = txtCodiceIVA.Text
    End Sub

    ''' <summary>
    ''' If there is no current cell or its value is Nothing, the exception is swallowed and
    ''' PendingCodeInput keeps its previous text.
    ''' </summary>
    Private Sub CaptureFlexCurrentText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexConti.LostFocus
        Try
            PendingCodeInput = FlexConti.CurrentCell.Value.ToString.Trim
        Catch ex As Exception
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Does the same capture for the FlexRatei grid, with the same fallback when no cell value is
    ''' available.
    ''' </summary>
    Private Sub CaptureFlexRateText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexRatei.LostFocus
        Try
            PendingCodeInput = FlexRatei.CurrentCell.Value.ToString.Trim
        Catch ex As Exception
            Return
        End Try

    End Sub

End Class
End Namespace
