' Validates the account, invoice number and document date fields of an invoice entry form, and
' runs the account lookups that fill its grids. Each lookup writes its search inputs into the
' shared AppState, tries a direct match with AccountLookupForm.LookupItemCode, opens the lookup
' dialog if nothing was resolved, then reads the chosen code, description and reference back from
' AppState. SelectContract and SelectClient then open a table through
' BatchRunner.OpenReportTertiaryTable and use ApolloAPI seek and read calls to fill row 0 of
' FlexFA or FlexFV when its code cell is empty. All three validating handlers do nothing while
' IsLocked is set, and they copy their local Cancel flag back to the event args at the end.
Imports AccountLookup
Imports Apollo
Imports Calculations
Imports Data
Imports Dialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing5
Partial Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' Holds AppState.CurrentFiscalCode followed by AppState.CurrentVat for the last account chosen
    ''' in SelectContract.
    ''' </summary>
    Dim accountTaxInfo As String

    ''' <summary>
    ''' Runs the account lookup and copies the result into the grids. Cancel keeps its incoming
    ''' value, so this handler never blocks leaving the field.
    ''' </summary>
    Private Sub OnContractValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim Cancel As Boolean = e.Cancel
        If IsLocked Then
        Else
            SelectContract()
            ' SelectContract has already overwritten mskConto and mskDeskConto with the lookup
            ' result, so these copies hold the chosen account.
            FlexFV.TextMatrix(0, 5) = mskConto.Text
            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text
        End If
        e.Cancel = Cancel
    End Sub
    Private Sub OnNumberValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating
        Dim Cancel As Boolean = e.Cancel
        If IsLocked Then
        Else
            ' The number is stored in upper case before it is used in the key and passed to
            ' ValidateTaxCode.
            mskNumFT.Text = UCase(mskNumFT.Text)
            ' Padding with 30 spaces leaves enough text for the Mid slices below even when
            ' mskDeskOp is short.
            Dim zzzMskConto As String = mskDeskOp.Text & Space(30)
            ' The trimmed number is padded or cut to exactly 10 characters (e.g. "A12" becomes
            ' "A12" plus 7 spaces), then a fixed string is appended.
            Dim zzzContoKey As String = Mid(Trim(mskNumFT.Text) & Space(10), 1, 10) & StringTable.GetString2(480)
            ' Keeps characters 1 to 3 and everything from character 15 on, and replaces characters
            ' 4 to 14 with the key. For "ABCDEFGHIJKLMNOPQR" the result is "ABC", then the key,
            ' then "OPQR".
            mskDeskOp.Text = Mid(zzzMskConto, 1, 3) & zzzContoKey & Mid(zzzMskConto, 15, Len(zzzMskConto) - 14)
            If Not AbortOnFailure Then
                ValidateTaxCode(mskConto.Text, CurrentUser, mskNumFT.Text)
            End If
            ' txtDeskFV takes the first 13 characters of the rebuilt mskDeskOp, then a fixed
            ' string, then the client name.
            txtDeskFV.Text = Mid(mskDeskOp.Text & Space(11), 1, 13) & StringTable.GetString2(480) & txtDeskCliente.Text
        End If
        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Resolves the account typed in mskConto and fills its description, the VAT label and
    ''' accountTaxInfo. If FlexFA row 0 has no code, it also fills that row from the table.
    ''' </summary>
    Private Sub SelectContract()
        Dim zzzRagSoc As String = ""
        Dim zzzContoDare As String
        Dim zzzDeskConto As String
        Dim zzzConto As String
        Dim zzzFileOrigine As String
        zzzConto = Trim(mskConto.Text)
        ' Count 1 makes Replace change only the first occurrence.
        zzzConto = Replace(zzzConto, StringTable.GetString2(1308), StringTable.GetString2(480), 1)
        Dim lookupForm As New AccountLookupForm
        lookupForm.ClearFilters()
        lookupForm.ActionCode = StringTable.GetString2(330)
        ' CurrentDescription is set to a marker string. If it still holds that marker after
        ' LookupItemCode, nothing was resolved and the dialog is shown.
        AppState.SelectionConfirmed = False
        AppState.CurrentCode = zzzConto
        AppState.CurrentDescription = StringTable.GetString2(30560)
        ' Among the three lookups here, only this one enables editing and columns 9 to 11 in the
        ' lookup form.
        lookupForm._allowEdit = True
        lookupForm._showColumn10 = True
        lookupForm._showColumn9 = True
        lookupForm._showColumn11 = True
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If
        zzzContoDare = AppState.CurrentFiscalCode

        lookupForm.Close()
        lookupForm.Dispose()
        mskConto.Text = AppState.CurrentCode

        zzzDeskConto = Mid(AppState.CurrentDescription, 1, 30)
        zzzFileOrigine = AppState.CurrentReference
        ' mskDeskOp keeps its first 14 characters, the zone OnNumberValidating rebuilds, and the
        ' description (at most 30 characters) replaces the rest.
        zzzConto = mskDeskOp.Text & Space(30)
        mskDeskOp.Text = Mid(zzzConto, 1, 14) & zzzDeskConto
        mskDeskConto.Text = zzzDeskConto
        lblPartitaIVA.Text = StringTable.GetString2(485872) & AppState.CurrentVatNumber & StringTable.GetString2(496610) & zzzContoDare & StringTable.GetString2(480) & AppState.CurrentVat
        accountTaxInfo = zzzContoDare & AppState.CurrentVat
        ' Row 0 of FlexFA is filled only when its code is empty, so a value already there is never
        ' overwritten.
        Dim zzzCodiceFA As String = FlexFA.TextMatrix(0, 0).Trim()
        If zzzCodiceFA = "" Then
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' The stored reference is sought first. Without one, or if that seek fails, a
                ' fixed key is sought and both the reference and the name are read from that
                ' record.
                If zzzFileOrigine <> "" AndAlso ApolloAPI.sx_Seek(zzzFileOrigine) <> 0 Then
                    zzzRagSoc = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd()
                Else
                    If ApolloAPI.sx_Seek(StringTable.GetString2(46092)) <> 0 Then
                        zzzFileOrigine = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                        zzzRagSoc = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd()
                    End If
                End If
                ' Close is reached only when OpenReportTertiaryTable returns True.
                ApolloAPI.sx_Close()
            End If
            ' If the table did not open, this writes the reference taken from AppState and an
            ' empty name.
            FlexFA.TextMatrix(0, 0) = zzzFileOrigine
            FlexFA.TextMatrix(0, 1) = zzzRagSoc
            FlexGC.TextMatrix(2, 0) = mskConto.Text
            FlexGC.TextMatrix(2, 1) = mskDeskConto.Text
            ' An empty code after the lookup is replaced by a fixed default.
            If Trim(FlexFA.TextMatrix(0, 0)) = "" Then
                FlexFA.TextMatrix(0, 0) = StringTable.GetString2(44588)
            End If
        End If
        ' The message appears only for a non-empty fiscal code that differs from a fixed value,
        ' ignoring case. The selection is kept either way.
        If zzzContoDare <> "" And UCase(zzzContoDare) <> StringTable.GetString2(8586) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(501980), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If
    End Sub
    ''' <summary>
    ''' Resolves the client in txtCodCliente in the same way as SelectContract, with its own action
    ''' code and all eight status fields set to one value. If FlexFV row 0 has no code, it fills
    ''' that row.
    ''' </summary>
    Private Sub SelectClient()
        Dim zzzRagSocFT As String = ""
        Dim zzzRagSoc As String
        Dim zzzConto As String
        Dim zzzFileOrigine As String = ""
        zzzConto = txtCodCliente.Text
        zzzConto = Replace(zzzConto, StringTable.GetString2(1308), StringTable.GetString2(480), 1)
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = zzzConto
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectionConfirmed = False
        AppState.InvoiceStatus = StringTable.GetString2(417656)
        AppState.LedgerStatus = StringTable.GetString2(417656)
        AppState.JournalStatus = StringTable.GetString2(417656)
        AppState.DueDateStatus = StringTable.GetString2(417656)
        AppState.CollectionStatus = StringTable.GetString2(417656)
        AppState.IntrastatStatus = StringTable.GetString2(417656)
        AppState.PendingInvoiceStatus = StringTable.GetString2(417656)
        AppState.PaymentStatus = StringTable.GetString2(417656)
        lookupForm.ClearFilters()
        lookupForm.ActionCode = StringTable.GetString2(58)
        AppState.SelectionConfirmed = False
        AppState.CurrentCode = zzzConto
        AppState.CurrentDescription = StringTable.GetString2(30560)
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If
        lookupForm.Close()
        lookupForm.Dispose()
        txtCodCliente.Text = AppState.CurrentCode
        zzzRagSoc = Mid(AppState.CurrentDescription, 1, 30)
        zzzFileOrigine = AppState.CurrentReference
        zzzConto = mskDeskOp.Text & Space(30)
        ' Uses the same 13-character mskDeskOp prefix as OnNumberValidating, followed by the
        ' client name.
        txtDeskFV.Text = Mid(zzzConto, 1, 13) & zzzRagSoc
        txtDeskCliente.Text = zzzRagSoc

        If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' Unlike SelectContract, there is no fallback seek and the name is not trimmed.
                If zzzFileOrigine <> "" AndAlso ApolloAPI.sx_Seek(zzzFileOrigine) <> 0 Then
                    zzzRagSocFT = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                End If
                ApolloAPI.sx_Close()
            End If
            FlexFV.TextMatrix(0, 0) = zzzFileOrigine
            FlexFV.TextMatrix(0, 1) = zzzRagSocFT
            If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
                FlexFV.TextMatrix(0, 0) = StringTable.GetString2(44570)
            End If
        End If
    End Sub

    Private Sub OnGridCellEvent(sender As Object, e As DataGridViewCellEventArgs) Handles FlexGC.CellContentClick
    End Sub
    Private Sub OnSelectionIdle(sender As Object, e As EventArgs) Handles mskConto.TextChanged
    End Sub
    Private Sub OnSectionChanged(sender As Object, e As EventArgs) Handles mskDataDoc.TextChanged
    End Sub

    ''' <summary>
    ''' Runs a lookup for one row of FlexFV or FlexFA and writes the chosen code and description
    ''' back into that row.
    ''' </summary>
    Private Sub SelectFlexRow(ByRef fila As Short, tipoRag As String)
        Dim zzzConto As String
        Dim zzzOrigine As String
        ' FlexFA is the default, so any tipoRag other than the FlexFV value reads from and writes
        ' to FlexFA.
        zzzConto = FlexFA.TextMatrix(fila, 0).Trim()
        If tipoRag = StringTable.GetString2(132828) Then
            zzzConto = FlexFV.TextMatrix(fila, 0).Trim()
        End If
        If tipoRag = StringTable.GetString2(59224) Then
            zzzConto = FlexFA.TextMatrix(fila, 0).Trim()
        End If
        zzzOrigine = zzzConto
        zzzOrigine = Replace(zzzOrigine, StringTable.GetString2(1308), StringTable.GetString2(480), 1)
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = zzzOrigine
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectionConfirmed = False
        ' Each status field gets its own value before the lookup.
        AppState.InvoiceStatus = StringTable.GetString2(46092)
        AppState.LedgerStatus = StringTable.GetString2(16796)
        AppState.JournalStatus = StringTable.GetString2(46092)
        AppState.DueDateStatus = StringTable.GetString2(45954)
        AppState.CollectionStatus = StringTable.GetString2(46104)
        AppState.IntrastatStatus = StringTable.GetString2(46098)
        AppState.PendingInvoiceStatus = StringTable.GetString2(45960)
        AppState.PaymentStatus = StringTable.GetString2(16802)
        lookupForm.ClearFilters()
        lookupForm.ActionCode = ""
        AppState.SelectionConfirmed = False
        AppState.CurrentCode = zzzOrigine
        AppState.CurrentDescription = StringTable.GetString2(30560)
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If
        lookupForm.Close()
        lookupForm.Dispose()
        zzzConto = AppState.CurrentCode
        ' Checks only the first character of the chosen code. The message is informational, and
        ' the row is still written below.
        If Mid(zzzConto, 1, 1) <> StringTable.GetString2(16796) And Mid(zzzConto, 1, 1) <> StringTable.GetString2(46092) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(496646), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
        If tipoRag = StringTable.GetString2(132828) Then
            FlexFV.TextMatrix(fila, 0) = AppState.CurrentCode
            FlexFV.TextMatrix(fila, 1) = AppState.CurrentDescription
            FlexFV.Focus()
        Else
            FlexFA.TextMatrix(fila, 0) = AppState.CurrentCode
            FlexFA.TextMatrix(fila, 1) = AppState.CurrentDescription
            FlexFA.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Formats and checks the document date, warns about an earlier year, checks it against the
    ''' registration date, then spreads the registration date into the VAT date and FlexRatei.
    ''' </summary>
    Private Sub OnDocumentDateValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Any runtime error jumps to errDataDoc, which resets the field to the current date and
        ' cancels.
        On Error GoTo errDataDoc
        Dim ris_Date As Integer
        Dim formatter As New DateFormatter
        If IsLocked Then
        Else
            mskDataDoc.Text = formatter.Format(mskDataDoc.Text, StringTable.GetString2(1114))
            ' An invalid date is reset to the current date text, focus returns to the field, and
            ' leaving it is cancelled.
            If Not IsDate(mskDataDoc.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(487580), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                mskDataDoc.Text = AppState.CurrentDateTimeText
                Cancel = True
                mskDataDoc.Focus()
                GoTo EventExitSub
            End If
            DocumentDate = mskDataDoc.Text
            RegistrationDate = mskDataReg.Text
            ' Characters 7 to 10 are compared as the year. For example, 15/03/2023 against a
            ' current 02/01/2024 compares 2023 with 2024 and shows the warning, which does not
            ' cancel.
            If Val(Mid(DocumentDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                Dim warningDialog As New MessageDialog
                warningDialog.lblTesto.Text = StringTable.GetString2(62644)
                warningDialog.ShowDialog()
            End If
            ris_Date = 0
            ' ris_Date is reset first because the call reports its result through it. A value of 1
            ' cancels and beeps.
            DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, ris_Date)
            If ris_Date = 1 Then
                Cancel = True
                mskDataDoc.Focus()
                Beep()
            End If
            txtDataIVA.Text = mskDataReg.Text
            If Not AbortOnFailure Then
                Dim ii As Integer = 0
                ' Do…Loop While runs the body before testing, so rows 0 to 8 (nine rows) get the
                ' registration date and the currency symbol.
                Do
                    FlexRatei.TextMatrix(ii, 3) = mskDataReg.Text
                    FlexRatei.TextMatrix(ii, 4) = AppState.CurrencySymbol
                    ii = ii + 1
                Loop While ii <= 8
            End If
        End If
        ' Skips the error block on the normal path.
        GoTo EventExitSub
errDataDoc:
        MsgBoxOverrides.MsgBox(StringTable.GetString2(28576), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        mskDataDoc.Text = AppState.CurrentDateTimeText
        Cancel = True
        mskDataDoc.Focus()
EventExitSub:
        e.Cancel = Cancel
    End Sub


End Class
End Namespace
