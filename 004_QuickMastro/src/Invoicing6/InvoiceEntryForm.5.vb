' Handles several steps of an invoice-entry form whose grid rows each hold a code, a description,
' an amount and a rate. A row's account comes from a lookup form that reads and writes the shared
' AppState fields. The per-row rate stored in _aliquotaByRow then seeds the rate dialog, which
' splits the row amount and computes the derived amount. Other handlers check the carrier, the
' reference year and whether a document was already posted, and they confirm or cancel the entry.
' Code that closes the form on purpose sets IsClosing before Close, so that ConfirmClose skips its
' discard prompt.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports AmountTools
Imports ModeRouting
Imports SessionState
Imports AccountLookup
Imports TaxRateForms

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Seeds AppState with the cell's code, a marker description and type filters, runs the account
    ''' lookup, then copies AppState's code, description and rate back into columns 0 and 1 and into
    ''' _aliquotaByRow for this row.
    ''' </summary>
    Private Sub UpdateInvoiceRow(ByRef Row As Short)
        Dim Codice As String
        Dim TmpCodice As String = FlexFA.TextMatrix(Row, 0)
        ' The fallback rereads the same cell, so a blank cell stays blank.
        If Trim(TmpCodice) = "" Then TmpCodice = FlexFA.TextMatrix(Row, 0)
        TmpCodice = Replace(TmpCodice, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim FrmConti As New AccountLookupForm

        AppState.CurrentCode = TmpCodice
        ' This marker value is checked again after the direct lookup to tell whether it already
        ' filled in a description.
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.AllowAll = False
        AppState.TypeFilter1 = StringTable.GetString2(46092)
        AppState.TypeFilter2 = StringTable.GetString2(16796)
        AppState.TypeFilter3 = StringTable.GetString2(44972)
        AppState.TypeFilter4 = StringTable.GetString2(45954)
        AppState.TypeFilter5 = StringTable.GetString2(46104)
        AppState.TypeFilter6 = StringTable.GetString2(46098)
        AppState.TypeFilter7 = StringTable.GetString2(45960)
        AppState.TypeFilter8 = StringTable.GetString2(16802)
        ' Assigns TypeFilter3 the same string it was given above, so the filters are unchanged
        ' either way.
        If ContoCode = StringTable.GetString2(64) Then AppState.TypeFilter3 = StringTable.GetString2(44972)

        FrmConti.ActionCode = ""
        ' The dialog opens only when the direct lookup returns an empty string and the description
        ' still holds the marker.
        If FrmConti.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                FrmConti.ShowDialog(Me)
            End If
        End If
        FrmConti.Close()

        ' Whatever the lookup left in AppState.CurrentCode decides the warning and the default
        ' type below.
        Codice = AppState.CurrentCode

        ' The information message appears when the first character matches neither of the first
        ' two prefixes, except when the desk-op prefix and the third prefix both match.
        If Mid(Codice, 1, 1) <> StringTable.GetString2(16796) And Mid(Codice, 1, 1) <> StringTable.GetString2(46092) Then
            If Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(251614) And Mid(Codice, 1, 1) = StringTable.GetString2(44972) Then
            Else
                MsgBox(StringTable.GetString2(486496), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If

        If Mid(Codice, 1, 1) <> StringTable.GetString2(46092) And Mid(Codice, 1, 1) <> StringTable.GetString2(44972) Then AppState.DefaultType = StringTable.GetString2(44978)

        Dim TmpIntestazione As String = FlexFA.TextMatrix(0, 0)
        FlexFA.TextMatrix(Row, 0) = AppState.CurrentCode
        FlexFA.TextMatrix(Row, 1) = AppState.CurrentDescription
        _aliquotaByRow(Row) = AppState.CurrentAliquota
    End Sub

    Private Sub ValidateCarrierCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodSpedizioniere.Validating
        Dim Cancel As Boolean = e.Cancel
        If Not SkipValidation Then
            SelectCarrier()
        End If

        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Scales the row amount to the percentage entered in the dialog and, when the next row is free
    ''' or has the same rate, moves the remainder there. For example, 1000.00 at 60 leaves 600.00
    ''' here and puts 400.00 in the next row.
    ''' </summary>
    Private Sub ApplyAliquota(Row As Short, RowTot As Short)

        Dim TmpPerc As Decimal
        Dim TmpPercImp As Decimal
        Dim TmpImp As Decimal
        Dim Aliq As String
        Dim FrmSelAli As New TaxRateDialog

        Aliq = UCase(Mid(Trim(FlexFA.TextMatrix(Row, 3) & Space(1)), 1, 1))

        DialogResultCode = 0

        ' If computing the offsets throws, for example when Parent is Nothing, the error is
        ' swallowed and the dialog opens with whatever properties were already set.
        Try
            With FrmSelAli
                .StartPosition = FormStartPosition.Manual
                .VerticalOffset = Parent.Top + FlexFA.Top + (FlexFA.Height / 2)
                .HorizontalOffset = 820
            End With
        Catch ex As Exception

        End Try

        FrmSelAli.ResultText = ""
        FrmSelAli.txtaliquota.Text = ""
        ' Presets the dialog with the rate that UpdateInvoiceRow stored for this row.
        If _aliquotaByRow(Row) <> "" Then
            FrmSelAli.ResultText = _aliquotaByRow(Row)
            FrmSelAli.txtaliquota.Text = _aliquotaByRow(Row)
        End If

        FrmSelAli.ShowDialog()

        ' Val of empty text is 0, so a blank result turns the row amount into 0.00 and leaves all
        ' of it as the remainder.
        TmpPercImp = Val(AmountFormatter.NormalizeDecimalText(FrmSelAli.ResultText))
        FlexFA.TextMatrix(Row, 3) = FlexFA.TextMatrix(Row, 3).ToUpper()

        ' The original amount is kept here, because the remainder is computed from it after column
        ' 2 has been overwritten.
        TmpImp = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(Row, 2)))
        TmpPerc = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(Row, 2))) * TmpPercImp / 100, 2)

        FlexFA.TextMatrix(Row, 2) = AmountFormatter.FormatDecimal(TmpPerc, 2)
        Dim DaRibaltare As Integer = 0
        If Row <> RowTot Then
            ' Characters 2–3 of this row's rate are compared with the whole numeric value of the
            ' next row's rate.
            Dim tmpImportoAliq As Decimal = Val(Mid(FlexFA.TextMatrix(Row, 3), 2, 2))
            Dim tmpImportoAliqSucc As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(Row + 1, 3)))
            If Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(Row + 1, 2))) = 0 Or (tmpImportoAliq = tmpImportoAliqSucc And tmpImportoAliq <> 0) Then

                Dim Diff As Decimal = 100 - TmpPercImp

                ' A percentage of 100 leaves nothing to move, so the next row is left untouched.
                If Diff <> 0 Then
                    FlexFA.TextMatrix(Row + 1, 0) = FlexFA.TextMatrix(Row, 0)
                    FlexFA.TextMatrix(Row + 1, 1) = FlexFA.TextMatrix(Row, 1)

                    TmpPerc = (TmpImp * Diff) / 100
                    TmpPerc = Math.Round(TmpPerc, 2)

                    'X Mettere quella non valorizzata
                    Dim TmpAliqM1 As Decimal
                    TmpAliqM1 = Val(Mid(FlexFA.TextMatrix(Row, 3), 2, 2))


                    ' Only the numeric part of the rate is carried over, so "N22" becomes "22" in
                    ' the next row.
                    FlexFA.TextMatrix(Row + 1, 3) = CStr(TmpAliqM1)

                    FlexFA.TextMatrix(Row + 1, 2) = AmountFormatter.FormatDecimal(TmpPerc, 2)
                    DaRibaltare = 1
                    ' Puts the current cell on the next row's rate column so that row can be
                    ' edited next.
                    FlexFA.CurrentCell = FlexFA(3, Row + 1)
                End If
            End If
        End If

        Dim TmpIva As Decimal = 0

        ' The amount is computed only for rates that start with "N". Any other rate leaves it at
        ' 0, and the total row then shows 0.00.
        If UCase(Mid(FlexFA.TextMatrix(Row, 3), 1, 1)) = "N" Then
            Dim TmpAliq As Decimal
            Dim imp As Decimal
            TmpAliq = Val(Mid(FlexFA.TextMatrix(Row, 3), 2, 2))
            imp = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(Row, 2)))

            ' The rate is read from characters 2-3, so "N22" on 500.00 gives 110.000 before
            ' RoundAmount.
            TmpPerc = CDbl(Math.Round(TmpAliq / 100 * imp, 3))
            TmpIva = AppHelpers.RoundAmount(TmpPerc)

        End If

        Dim Iva As Decimal = TmpIva


        ' The total row receives this row's amount alone, replacing whatever the cell held.
        FlexFA.TextMatrix(RowTot, 2) = AmountFormatter.FormatDecimal(Iva, 2)

        'salvo il valore dell'iva
        FlexFA.TextMatrix(Row, 5) = "[" & CStr(TmpPercImp) & "C1E[" & AmountFormatter.FormatDecimal(Iva, 2)

    End Sub

    Private Sub OnHelpClicked(sender As Object, e As System.EventArgs) Handles HelpButton.Click

        Dim frmHelp As New frm_HELP

        ' Opens the help dialog on a fixed topic key.
        frmHelp.SetInfo("GESTIONE\13")
        frmHelp.ShowDialog()
        frmHelp.Close()

    End Sub

    ''' <summary>
    ''' Prompts only when the form is editable, the user is closing it and no handler has set
    ''' IsClosing. Yes records Escape in AppState.LastKeyCode and lets the close go on, while No
    ''' cancels it.
    ''' </summary>
    Private Sub ConfirmClose(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = e.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        If _readOnlyMode = False And UnloadMode = System.Windows.Forms.CloseReason.UserClosing And IsClosing = False Then

            Dim Risp As Short
            Risp = MsgBox("Annullando perderete tutte le modifiche eseguite durante l'inserimento di un nuovo documento." & Chr(13) &
            "Volete annullare?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720))
            If Risp = MsgBoxResult.Yes Then
                AppState.LastKeyCode = Keys.Escape
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' On every path that reaches here, e.Cancel is restored to the value it arrived with.
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Every path sets IsClosing before calling Close, so ConfirmClose never asks for confirmation
    ''' after this button.
    ''' </summary>
    Private Sub OnExitClicked(sender As Object, e As System.EventArgs) Handles cmdCancel.Click

        ' In read-only mode the form closes without setting DialogResultCode.
        If _readOnlyMode Then
            IsClosing = True
            Me.Close()
            Exit Sub
        End If

        ' An entry counts as empty when it has no account code and its invoice total parses to
        ' zero. Both branches report Escape, but only a non-empty entry also switches the form to
        ' read-only.
        If txtCodConto.Text.Trim = "" And Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)) = 0 Then
            DialogResultCode = Keys.Escape

            IsClosing = True
            Me.Close()
        Else
            _readOnlyMode = True
            DialogResultCode = Keys.Escape

            IsClosing = True
            Me.Close()

        End If

    End Sub


    ''' <summary>
    ''' Picks a suffix from the end of tipolinea, checks that the built subaccount code resolves,
    ''' then searches the table for Doc followed by anno padded or cut to 20 characters. It returns
    ''' False if the code doesn't resolve or a match is found.
    ''' </summary>
    Private Function ValidateTagCode(ByRef Doc As String, ByRef tipolinea As String, ByRef anno As String) As Boolean
        Dim TmpIdx As Integer
        Dim TipoAliq As String = ""
        Dim TmpSottoConto As String


        ' These checks run in order, so when more than one suffix matches, the last one wins.
        If tipolinea.Trim.EndsWith(StringTable.GetString2(16802)) Then
            TipoAliq = StringTable.GetString2(16802)
        End If

        If tipolinea.Trim.EndsWith(StringTable.GetString2(46092)) Then
            TipoAliq = StringTable.GetString2(46092)
        End If

        If tipolinea.Trim.EndsWith(StringTable.GetString2(44972)) Then
            TipoAliq = StringTable.GetString2(44972)
        End If

        TmpSottoConto = Trim(StringTable.GetString2(59224) + TipoAliq)

        Dim tmpError As Integer = 0
        ModeRouter.ParseModeCode(TmpSottoConto, tmpError)
        ' A nonzero tmpError means the code resolved and its mode is applied. Zero is treated as
        ' not found.
        If tmpError <> 0 Then
            ModeRouter.ApplyMode(tmpError, TmpIdx, "")
        Else
            MsgBox("Sottoconto non trovato: " & TmpSottoConto, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return False
        End If

        sx_Select(Data.BatchRunner.Setting144)
        sx_SetOrder(sx_TagArea("T59OID"))

        ' A nonzero seek result means a record already exists for this document and year, so the
        ' entry is refused.
        If sx_Seek(Doc + Mid(Trim(anno) & Space(20), 1, 20)) <> 0 Then
            sx_Close()
            MsgBox("Contabilizzazione esistente", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        sx_Close()
        Return True

    End Function

    Private Sub OnConfirmClicked(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        Dim NoGestError As Boolean = False

        ' UpdateLockState sets NoGestError to True when the save succeeds, and nothing else
        ' happens on failure.
        UpdateLockState(NoGestError)

        If NoGestError Then

            ' In EmisReverse mode the form is cleared and reused for the next document, with the
            ' cursor on the registration date.
            If OperationMode = "EmisReverse" Then
                ResetInvoiceForm()
                RefreshProgressDisplay()
                mskDataReg.Focus()
            Else
                If AllowOverwrite Then
                    Me.Visible = False
                    IsClosing = True
                    Me.Close()
                Else
                    MsgBox("Operazione completata.", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    If SkipValidation2 Then
                        Exit Sub
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ValidateYear(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAnnoFatRif.Validating

        Dim Cancel As Boolean = e.Cancel

        ' Accepts years from 2002 up to the year in characters 7–10 of txtDataIVA. Empty text
        ' reads as 0 and is reset as well. Because e.Cancel is left as it came, the focus still
        ' moves on after the reset.
        If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then

            MsgBox("Anno di emissione errato!", MsgBoxStyle.Information, StringTable.GetString2(53912))
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)

        End If

        e.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Each key release refreshes the status bar.
    ''' </summary>
    Private Sub HandleShortcutKey(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000
        UpdateStatusBar()

    End Sub
End Class
End Namespace
