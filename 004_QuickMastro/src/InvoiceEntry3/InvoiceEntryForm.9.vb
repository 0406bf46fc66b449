' Validating handlers and form events for the invoice entry form that keep the registration date,
' document date, IVA date, reference year and total amount consistent with each other and with the
' settings in AppState. The registration date drives the rest: its handler completes and checks
' it, the document date handler derives the IVA date and fills the FlexRatei rows from it, and the
' IVA date handler checks the result. The total amount handler seeds the first FlexConti row, and
' the CellBeginEdit handler decides which FlexConti cells may be edited. HasPendingChanges turns
' most of the automatic copying off.
Imports System.ComponentModel
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports AmountTools
Imports Calculations
Imports Formatting
Imports Dialogs

Namespace InvoiceEntry3
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Last formatted registration date; the DateChecks calls receive this copy rather than the
        ''' control text.
        ''' </summary>
        Dim RegistrationDateText As String
        ''' <summary>
        ''' mskProgress text seen on the last accepted registration date; only a change in it copies
        ''' that date into mskDataDoc.
        ''' </summary>
        Dim _cachedText As String
        ''' <summary>
        ''' Total amount from the last validation of mskTotFattura, rounded to two decimals.
        ''' </summary>
        Dim _cachedAmount As Decimal
        ''' <summary>
        ''' One-shot flag: once set, RefreshDisplay is not called again on later activations during
        ''' loading.
        ''' </summary>
        Dim _cachedIsEnabled As Boolean

        ''' <summary>
        ''' Shows the status bar, runs the first refresh while loading, closes the form when totals
        ''' are visible but AppState.BackupPath is blank, and otherwise puts focus on the
        ''' registration date.
        ''' </summary>
        Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles MyBase.Activated
            UpdateStatusBar()

            If IsLoading = True Then
                ' RefreshDisplay runs on the first activation during loading only, and only
                ' without pending changes and when HideInsteadOfClose is off.
                If _cachedIsEnabled = False Then
                    If HasPendingChanges = False And HideInsteadOfClose = False Then
                        _cachedIsEnabled = True
                        RefreshDisplay()
                    End If
                End If
            End If

            If IsLoading = False And IsAttachmentChanged = False Then
                If AppState.IsVisibleTotals = True Then
                    ' A BackupPath made of spaces counts as blank too; Exit Sub keeps the closed
                    ' form from taking focus below.
                    If Trim(AppState.BackupPath) = "" Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(510222), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If

            mskDataReg.Focus()

        End Sub

        ''' <summary>
        ''' The three validators call this first, so they skip their checks while focus is on one of
        ''' the three controls whose names come from the string table. The compare is
        ''' case-insensitive.
        ''' </summary>
        Private Function IsExemptControlActive() As Boolean
            Select Case Me.ActiveControl.Name.ToUpper
                Case StringTable.GetString2(28072).ToUpper, StringTable.GetString2(486924).ToUpper, StringTable.GetString2(486948).ToUpper
                    Return True
            End Select

            Return False
        End Function

        Private Sub ValidateIvaDate(sender As Object, e As CancelEventArgs) Handles txtDataIVA.Validating
            'VALORIZZA. DATA IVA

            Dim datUltgiornomese As Date

            ' Leaving for an exempt control accepts any text without checks.
            If IsExemptControlActive() Then Exit Sub

            ' A mskDataDoc text that cannot be converted to a Date also lands in ErrExit.
            On Error GoTo ErrExit
            If IsDate(txtDataIVA.Text) = False Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(486756), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                e.Cancel = True
                txtDataIVA.Text = mskDataReg.Text
                txtDataIVA.Focus()
            Else
                Dim datDataFattura As Date = mskDataDoc.Text
                Dim datDataIVA As Date = txtDataIVA.Text
                ' Latest IVA date that passes without a warning: the document date plus 15 days,
                ' so a document date on day 10 gives day 25.
                datUltgiornomese = DateAdd(DateInterval.Day, 15, datDataFattura)

                If HasPendingChanges = False Then
                    ' For this document type with a RoundingMode above zero, ProcessDocumentDates
                    ' has already moved the IVA date by that many months, so no range check runs.
                    If AppState.RoundingMode > 0 And Trim(DocumentType2) = StringTable.GetString2(132856) Then
                        Exit Sub
                    End If

                    ' Past the 15-day limit the user is warned, but e.Cancel stays false and the
                    ' value is kept.
                    If datDataIVA > datUltgiornomese Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(486826), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        Exit Sub
                    End If

                    ' The dates parsed from AppState.CurrencyCode and AppState.CurrencySymbol are
                    ' the lower and upper bounds; a value outside them or before the document date
                    ' is replaced with the registration date.
                    If datDataIVA < CDate(AppState.CurrencyCode) Or datDataIVA > CDate(AppState.CurrencySymbol) Or datDataIVA < datDataFattura Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(486826), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        e.Cancel = True
                        txtDataIVA.Text = mskDataReg.Text
                        txtDataIVA.Focus()
                    End If
                End If
            End If

            Exit Sub
ErrExit:
            MsgBoxOverrides.MsgBox(StringTable.GetString2(28576), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            e.Cancel = True
            txtDataIVA.Focus()
        End Sub

        ''' <summary>
        ''' Completes, formats and checks the registration date in a fixed order: format, IsDate,
        ''' IsValidCode, then the three DateChecks calls. Each DateChecks call sets lngTrovato to 3
        ''' to reject. When a check rejects, the field reverts and focus stays.
        ''' </summary>
        Private Sub ValidateRegistrationDate(sender As Object, e As CancelEventArgs) Handles mskDataReg.Validating

            Dim lngTrovato As Integer
            Dim sDataCompleta, sDataInput As String

            If IsExemptControlActive() Then Exit Sub

            On Error GoTo ErrExit

            If IsLoading = False And ClosedByEscape = False Then

                sDataInput = Trim(mskDataReg.Text)
                ' Shorthand input: two characters get characters 3 to 12 of AppState.LastRunStamp
                ' appended, and five characters get characters 6 to 10.
                If Len(sDataInput) = 2 Then
                    sDataCompleta = sDataInput & Mid(AppState.LastRunStamp, 3, 10)
                    mskDataReg.Text = sDataCompleta
                End If
                If Len(sDataInput) = 5 Then
                    sDataCompleta = sDataInput & Mid(AppState.LastRunStamp, 6, 5)
                    mskDataReg.Text = sDataCompleta
                End If

                Dim oModuleClass As New DateFormatter

                mskDataReg.Text = oModuleClass.Format(mskDataReg.Text, StringTable.GetString2(1114))
                RegistrationDateText = mskDataReg.Text

                If IsDate(mskDataReg.Text) = False Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(486972), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    mskDataReg.Text = AppState.KeyInput
                    e.Cancel = True
                    mskDataReg.Focus()
                    Exit Sub
                Else
                    If AppHelpers.IsValidCode(mskDataReg.Text) = False Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(259462), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        mskDataReg.Text = AppState.KeyInput
                        e.Cancel = True
                        mskDataReg.Focus()
                    Else
                        ' A 3 from this check blocks only when HideInsteadOfClose and
                        ' HasPendingChanges are both off; otherwise processing goes on to
                        ' CheckRemoteCode.
                        DateChecks.CheckAgainstConfiguredDates(RegistrationDateText, lngTrovato)
                        If lngTrovato = 3 And HideInsteadOfClose = False And HasPendingChanges = False Then
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(487062), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            e.Cancel = True
                            mskDataReg.Focus()
                        Else
                            DateChecks.CheckRemoteCode(RegistrationDateText, lngTrovato, DocumentType2)

                            If lngTrovato = 3 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(487258), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                e.Cancel = True
                                mskDataReg.Focus()
                            Else
                                ' Cleared so the 3 tested below can only come from
                                ' CheckRemoteExpiry.
                                lngTrovato = 0
                                DateChecks.CheckRemoteExpiry(RegistrationDateText, lngTrovato)
                                If lngTrovato = 3 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(319524), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    e.Cancel = True
                                    mskDataReg.Focus()
                                Else
                                    ' The document date follows the registration date only when
                                    ' mskProgress has changed since the last accepted date.
                                    If _cachedText <> mskProgress.Text Then
                                        _cachedText = mskProgress.Text
                                        mskDataDoc.Text = mskDataReg.Text
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Every outcome except a non-date text reaches this clamp, so the document date is
                ' never left later than the registration date.
                If HasPendingChanges = False Then
                    If CDate(mskDataReg.Text) < CDate(mskDataDoc.Text) Then mskDataDoc.Text = mskDataReg.Text
                End If

            End If
            Exit Sub

ErrExit:
            MsgBoxOverrides.MsgBox(StringTable.GetString2(28576), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ' On a runtime error the field falls back to AppState.CurrentDateTimeText, not
            ' AppState.KeyInput as in the checks above.
            mskDataReg.Text = AppState.CurrentDateTimeText
            e.Cancel = True
            mskDataReg.Focus()
        End Sub

        ''' <summary>
        ''' Formats the document date and stores it with the registration date. It then rejects a
        ''' document date that DateChecks reports as wrong against the registration date, and
        ''' derives the IVA date. When there are no pending changes it also fills every FlexRatei
        ''' row.
        ''' </summary>
        Private Sub ProcessDocumentDates(sender As Object, e As CancelEventArgs) Handles mskDataDoc.Validating
            'VALORIZZA DATA DI CREAZIONE DOCUMENTO
            Dim lngCnt As Integer
            Dim lngTrovato As Integer

            Dim oModuleClass As New DateFormatter
            If IsLoading = False Then
                Try
                    mskDataDoc.Text = oModuleClass.Format(mskDataDoc.Text, StringTable.GetString2(1090))
                    DocumentDate = mskDataDoc.Text
                    RegistrationDateText = mskDataReg.Text

                    ' Years are read from characters 7 to 10 of both texts; an earlier year only
                    ' opens a notice dialog and does not cancel.
                    If Val(Mid(DocumentDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                        Dim frmMessaggio As MessageDialog
                        frmMessaggio = New MessageDialog

                        frmMessaggio.lblTesto.Text = StringTable.GetString2(62644)
                        frmMessaggio.ShowDialog()
                        frmMessaggio.Dispose()
                    End If

                    lngTrovato = 0
                    DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDateText, lngTrovato)
                    ' A 1 from IsSecondDateEarlier cancels, but the IVA date and grid rows below
                    ' are still written.
                    If lngTrovato = 1 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(319404), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        e.Cancel = True
                    End If
                    If Trim(DocumentType2) = StringTable.GetString2(132856) And AppState.RoundingMode > 0 Then
                        ' Registration date shifted by RoundingMode months, written as two-digit
                        ' day and month plus year with the string-table separator.
                        Dim x As Date = CDate(mskDataReg.Text).AddMonths(AppState.RoundingMode)
                        txtDataIVA.Text = x.Day.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + x.Month.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + x.Year.ToString(StringTable.GetString2(486))
                    Else
                        txtDataIVA.Text = mskDataReg.Text
                    End If

                    If HasPendingChanges = False Then
                        For lngCnt = 0 To FlexRatei.RowCount - 1
                            FlexRatei.TextMatrix(lngCnt, 3) = mskDataReg.Text
                            FlexRatei.TextMatrix(lngCnt, 4) = AppState.CurrencySymbol
                        Next
                    End If

                Catch ex As Exception
                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Rounds the entered total to two decimals and writes a first amount into row 0, column 2
        ''' of FlexConti. It then switches to the first tab and moves focus to the grid.
        ''' </summary>
        Private Sub ComputeTaxAmount(sender As Object, e As CancelEventArgs) Handles mskTotFattura.Validating
            'VALORIZZA TOTALE FATTURA
            Dim decTotale As Decimal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)
            _cachedAmount = decTotale
            Dim iva As Decimal

            If AppState.IsSecureMode = True Or AppState.IsReportLocked = True Then
                If HasPendingChanges = False Then FlexConti.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(_cachedAmount, 2)
            Else
                If HasPendingChanges = False Then
                    Dim aliquota As Decimal = Val(FlexConti.TextMatrix(0, 3))
                    ' Takes the rate from row 0, column 3 out of the total: a total of 122 at rate
                    ' 22 gives 122 / 1.22 = 100.00; a rate of 0 keeps the total.
                    If aliquota <> 0 Then iva = Math.Round(_cachedAmount / (1 + (aliquota / 100)), 2) Else iva = _cachedAmount
                    ' Only an empty or zero amount is overwritten, so a value already typed into
                    ' the grid survives.
                    If Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexConti.TextMatrix(0, 2))), 2) = 0 Then FlexConti.TextMatrix(0, 2) = AmountFormatter.FormatDecimal(iva, 2)
                End If
            End If
            SSTabExtra.SelectedIndex = 0
            FlexConti.Focus()
        End Sub

        Private Sub ValidateTaxYear(sender As Object, e As CancelEventArgs) Handles txtAnnoFatRif.Validating
            'VALORIZZA ANNO DI CREAZIONE DOCUMENTO
            If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(487662), MsgBoxStyle.Information, StringTable.GetString2(53912))
                txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
            End If
        End Sub

        ''' <summary>
        ''' Selects the VAT code and recalculates the totals each time the code field is left,
        ''' whatever its content.
        ''' </summary>
        Private Sub ResetFormState(sender As Object, e As CancelEventArgs) Handles txtCodiceIVA.Validating
            'VALORIZZA CODICE DELL'IVA
            SelectVatCode()
            RecalculateTotals(False, -1)
        End Sub

        ''' <summary>
        ''' Everything starts locked except column 0. Column 7 is always locked. Columns 2 to 6
        ''' unlock only when column 0 of the row has text, and the HasPendingChanges rules can lock
        ''' them again first.
        ''' </summary>
        Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
            e.Cancel = True
            If e.ColumnIndex = 0 Then e.Cancel = False

            Dim sCee As String = CeeMask.Text.Trim()
            Dim intRiga As Integer = e.RowIndex
            Dim intCol As Integer = e.ColumnIndex

            If intCol = 7 Then
                e.Cancel = True
            Else
                If HasPendingChanges Then
                    Dim sConto As String = FlexConti.TextMatrix(intRiga, 5).Trim()
                    ' Text fields are padded to 13 characters before the compare, so shorter
                    ' values are compared at equal length.
                    If intCol = 5 And sCee = StringTable.GetString2(100) And Mid(sConto & Space(13), 1, 13) = Mid(StringTable.GetString2(318494) & Space(13), 1, 13) Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    ' Three trailing spaces let Mid take four characters even from a short or
                    ' empty document type.
                    Dim sTipoDoc As String = UCase(Trim(txtTypeDoc.Text)) & Space(3)
                    If Mid(sTipoDoc, 1, 3) = StringTable.GetString2(332372) Or Mid(sTipoDoc, 1, 4) = StringTable.GetString2(318576) Or Mid(sTipoDoc, 1, 4) = StringTable.GetString2(318588) Or Mid(sTipoDoc, 1, 4) = StringTable.GetString2(318600) Then
                        Dim sContoPrimaRiga As String = FlexConti.TextMatrix(0, 5).Trim()
                        If UCase(CeeMask.Text) = StringTable.GetString2(360) And sContoPrimaRiga.StartsWith(StringTable.GetString2(395562)) Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If

                If Trim(FlexConti.TextMatrix(e.RowIndex, 0)) <> "" Then
                    If e.ColumnIndex = 2 Then e.Cancel = False
                    If e.ColumnIndex = 3 Then e.Cancel = False
                    If e.ColumnIndex = 4 Then e.Cancel = False
                    If e.ColumnIndex = 5 Then e.Cancel = False
                    If e.ColumnIndex = 6 Then e.Cancel = False
                    If e.ColumnIndex = 7 Then e.Cancel = False
                    ' Column 4 stays locked until column 3 holds a formatted code, and the current
                    ' column moves to 5.
                    If e.ColumnIndex = 4 And Not AppHelpers.IsFormattedCode(FlexConti.TextMatrix(e.RowIndex, 3)) Then
                        e.Cancel = True
                        FlexConti.Col = 5
                    End If
                Else
                    ' A row without text in column 0 sends the current column back to 0 to fill it
                    ' first.
                    FlexConti.Col = 0
                End If
            End If
        End Sub

    End Class
End Namespace
