' Validation and lookup handlers for the invoice's account, number and date fields. The lookups
' talk to AccountLookupForm only through shared AppState fields: a method seeds CurrentCode,
' CurrentDescription and SelectionConfirmed, calls LookupItemCode, opens the dialog only when
' needed, then reads the results back from AppState into text boxes and grid cells. IsLoading
' stops the Validating handlers while fields are filled by code. IsLoading2 separately stops the
' duplicate check and the FlexRatei refresh. Each ApolloAPI table read is opened, searched and
' closed within the one method that uses it.
Option Strict Off
Option Explicit On

Imports AccountLookup
Imports Apollo
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the account lookup, then copies the resulting code and description into FlexFV's header
    ''' and row 2 of FlexGC. Cancel is read and written back unchanged, so this handler never keeps
    ''' focus in the field.
    ''' </summary>
    Private Sub SyncContoToGrids(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Without this guard, loading a record would open the lookup dialog.
        If IsLoading = True Then Exit Sub

        SelectConto()
        FlexFV.TextMatrix(0, 5) = mskConto.Text
        FlexGC.TextMatrix(2, 0) = mskConto.Text
        FlexGC.TextMatrix(2, 1) = mskDeskConto.Text
        eventArgs.Cancel = Cancel
    End Sub


    Private Sub ValidateNumberField(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskNumFT.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsLoading = True Then Exit Sub
        ' The number is upper-cased before it is embedded in the operation description and passed
        ' to the duplicate check.
        mskNumFT.Text = UCase(mskNumFT.Text)
        Dim TestoCodiceProd As String
        ' The 30 trailing spaces keep the Mid calls below from running past the end of a short
        ' description.
        TestoCodiceProd = mskDeskOp.Text & Space(30)
        Dim codice As String
        codice = Mid(Trim(mskNumFT.Text) & Space(10), 1, 10) & StringTable.GetString2(480)
        ' The description is rebuilt as fixed-width text: its first 3 characters are kept, then
        ' the number padded or cut to 10 characters plus a separator, then everything from
        ' character 15 on. For example, "ab12" becomes "AB12" and six spaces, then the separator.
        mskDeskOp.Text = Mid(TestoCodiceProd, 1, 3) & codice & Mid(TestoCodiceProd, 15, Len(TestoCodiceProd) - 14)
        If IsLoading2 = False Then
            CheckDuplicateCode(mskConto.Text, DefaultDocType, mskNumFT.Text)
        End If
        ' The first 13 characters of the rebuilt description, then a separator, then the customer
        ' description.
        txtDeskFV.Text = Mid(mskDeskOp.Text & Space(11), 1, 13) & StringTable.GetString2(480) & txtDeskCliente.Text
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Looks up the account typed in mskConto, writes the chosen code, description and tax
    ''' identifiers back to the form, and fills FlexFA's first row when it is empty.
    ''' </summary>
    Private Sub SelectConto()
        Dim k As String
        Dim w As String
        Dim Cp As String
        Dim testo As String = ""
        Cp = Trim(mskConto.Text)
		' The typed code has one table string replaced by another before it is used as the lookup
		' key.
		Cp = Replace(Cp, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim CercaConto As New AccountLookupForm

        With CercaConto
            .ClearFilters()
            .ActionCode = StringTable.GetString2(330)
            ' LookupItemCode may resolve the code without the dialog. The dialog opens only if
            ' that returns an empty string and CurrentDescription still holds the seed value set
            ' here.
            AppState.SelectionConfirmed = False
            AppState.CurrentCode = Cp
            AppState.CurrentDescription = StringTable.GetString2(30560)
            ._allowEdit = True
            ._showColumn10 = True
            ._showColumn9 = True
            ._showColumn11 = True
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            ' The country code is taken before the form is closed and disposed.
            k = AppState.CurrentCountryCode
            .Close()
            .Dispose()
        End With
        ' SelectionConfirmed is not checked, so these fields take whatever AppState holds after
        ' the lookup.
        mskConto.Text = AppState.CurrentCode
        w = Mid(AppState.CurrentDescription, 1, 30)
        testo = AppState.CurrentReference
        Cp = mskDeskOp.Text & Space(30)
        ' The first 14 characters of mskDeskOp are kept, and the account description, cut to 30
        ' characters, is appended.
        mskDeskOp.Text = Mid(Cp, 1, 14) & w
        mskDeskConto.Text = w
        lblPartitaIVA.Text = "Cod.fisc. " & AppState.CurrentFiscalCode & " Cod.ident.fisc. " &
										k & StringTable.GetString2(480) & AppState.CurrentVat
        ' The country code and VAT number are joined with no separator, unlike in the label above.
        CombinedDescription = k & AppState.CurrentVat

        ' FlexFA's first row is filled only when it is empty, so a value already there is not
        ' overwritten.
        If FlexFA.TextMatrix(0, 0).Trim = "" Then
            Dim gruppo As String = ""
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' The account's reference is tried first. If the reference is empty or not found,
                ' a fixed key is sought, and both the code and the group come from that record.
                If testo <> "" AndAlso ApolloAPI.sx_Seek(testo) <> 0 Then
                    gruppo = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd
                Else
                    If ApolloAPI.sx_Seek(StringTable.GetString2(46092)) <> 0 Then
                        testo = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                        gruppo = ApolloAPI.sx_GetString(StringTable.GetString2(44606)).TrimEnd
                    End If
                End If
                ' The table is closed only on the path where it opened.
                ApolloAPI.sx_Close()
            End If
            FlexFA.TextMatrix(0, 0) = testo
            FlexFA.TextMatrix(0, 1) = gruppo
            ' If no code was found, a fixed default is used.
            If Trim(FlexFA.TextMatrix(0, 0)) = "" Then FlexFA.TextMatrix(0, 0) = StringTable.GetString2(44588)
        End If

    End Sub

    ''' <summary>
    ''' Customer counterpart of SelectConto. It also sets all eight account filters to the same
    ''' value. There is no fallback seek, and the result fills FlexFV's first row instead of
    ''' FlexFA's.
    ''' </summary>
    Private Sub SelectCustomer()

        Dim x As String
        Dim CodiceCliente As String
        CodiceCliente = txtCodCliente.Text
        CodiceCliente = Replace(CodiceCliente, StringTable.GetString2(1308), StringTable.GetString2(480))
        Dim CercaConto As New AccountLookupForm

        AppState.CurrentCode = CodiceCliente
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectionConfirmed = False
        AppState.AccountFilter1 = StringTable.GetString2(417656)
        AppState.AccountFilter2 = StringTable.GetString2(417656)
        AppState.AccountFilter3 = StringTable.GetString2(417656)
        AppState.AccountFilter4 = StringTable.GetString2(417656)
        AppState.AccountFilter5 = StringTable.GetString2(417656)
        AppState.AccountFilter6 = StringTable.GetString2(417656)
        AppState.AccountFilter7 = StringTable.GetString2(417656)
        AppState.AccountFilter8 = StringTable.GetString2(417656)

        With CercaConto
            .ClearFilters()
            .ActionCode = StringTable.GetString2(58)
            AppState.SelectionConfirmed = False
            AppState.CurrentCode = CodiceCliente
            AppState.CurrentDescription = StringTable.GetString2(30560)
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
            .Dispose()
        End With

        Dim testo As String = ""
        txtCodCliente.Text = AppState.CurrentCode
        x = Mid(AppState.CurrentDescription, 1, 30)
        testo = AppState.CurrentReference
        CodiceCliente = mskDeskOp.Text & Space(30)
        ' Unlike ValidateNumberField, the description follows the 13 characters directly, with no
        ' separator.
        txtDeskFV.Text = Mid(CodiceCliente, 1, 13) & x
        txtDeskCliente.Text = x

        If Trim(FlexFV.TextMatrix(0, 0)) = "" Then
            Dim grupp As String = ""
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                ' If the reference is empty or not found, grupp stays empty and the default below
                ' is used.
                If testo <> "" Then
                    If ApolloAPI.sx_Seek(testo) <> 0 Then
                        grupp = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    End If
                End If
                ApolloAPI.sx_Close()
            End If
            FlexFV.TextMatrix(0, 0) = testo
            FlexFV.TextMatrix(0, 1) = grupp
            If Trim(FlexFV.TextMatrix(0, 0)) = "" Then FlexFV.TextMatrix(0, 0) = StringTable.GetString2(44570)
        End If

    End Sub

    Private Sub HandleGridCellEvent(ByVal eventSender As Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles FlexGC.CellContentClick

    End Sub

    Private Sub HandleIgnoredEvent(sender As Object, e As EventArgs) Handles mskConto.TextChanged

    End Sub

    Private Sub HandleUnusedEvent(sender As Object, e As EventArgs) Handles mskDataDoc.TextChanged

    End Sub

    ''' <summary>
    ''' Opens the account lookup for one row of a grid. When d equals the given table string, FlexFV
    ''' is used, otherwise FlexFA. RowDeskFA is the row index, and the row's current code is the
    ''' starting key.
    ''' </summary>
    Private Sub EditGridRow(ByRef RowDeskFA As Short, d As String)
        Dim codiceScelto As String
        Dim D1 As String
        Dim Cp As String = FlexFA.TextMatrix(RowDeskFA, 0).Trim
        If d = StringTable.GetString2(132828) Then Cp = FlexFV.TextMatrix(RowDeskFA, 0).Trim
        D1 = Cp
        D1 = Replace(D1, StringTable.GetString2(1308), StringTable.GetString2(480))
        Dim fFt As New AccountLookupForm
        AppState.CurrentCode = D1
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.SelectionConfirmed = False
        ' These eight filter values restrict what the lookup offers for grid rows.
        AppState.AccountFilter1 = StringTable.GetString2(46092)
        AppState.AccountFilter2 = StringTable.GetString2(16796)
        AppState.AccountFilter3 = StringTable.GetString2(46092)
        AppState.AccountFilter4 = StringTable.GetString2(45954)
        AppState.AccountFilter5 = StringTable.GetString2(46104)
        AppState.AccountFilter6 = StringTable.GetString2(46098)
        AppState.AccountFilter7 = StringTable.GetString2(45960)
        AppState.AccountFilter8 = StringTable.GetString2(16802)

        With fFt
            .ClearFilters()
            ' An empty ActionCode, unlike the values that SelectConto and SelectCustomer pass.
            .ActionCode = ""
            AppState.SelectionConfirmed = False
            AppState.CurrentCode = D1
            AppState.CurrentDescription = StringTable.GetString2(30560)
            If .LookupItemCode(StringTable.GetString2(1580)) = "" Then
                If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With
        codiceScelto = AppState.CurrentCode
        ' A code whose first character matches neither of two table strings only triggers a
        ' message. It is still written to the grid below.
        If Mid(codiceScelto, 1, 1) <> StringTable.GetString2(16796) And Mid(codiceScelto, 1, 1) <> StringTable.GetString2(46092) Then MsgBox(StringTable.GetString2(496646), MsgBoxStyle.Information, StringTable.GetString2(1720))

        If d = StringTable.GetString2(132828) Then
            FlexFV.TextMatrix(RowDeskFA, 0) = AppState.CurrentCode
            FlexFV.TextMatrix(RowDeskFA, 1) = AppState.CurrentDescription
            FlexFV.Focus()
        Else
            FlexFA.TextMatrix(RowDeskFA, 0) = AppState.CurrentCode
            FlexFA.TextMatrix(RowDeskFA, 1) = AppState.CurrentDescription
            FlexFA.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Reformats and checks the document date, compares it with the registration date, and copies
    ''' the registration date into the IVA field and FlexRatei.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskDataDoc.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Any runtime error below shows a message, resets the date to the current one and cancels
        ' validation.
        On Error GoTo ControlloDataerr
        Dim kr As New DateFormatter
        Dim k As Integer
        If IsLoading = True Then GoTo EventExitSub
        mskDataDoc.Text = kr.Format(mskDataDoc.Text, StringTable.GetString2(1114))
        ' An unparseable date is replaced by the current date, and focus stays in the field.
        If Not IsDate(mskDataDoc.Text) Then
            MsgBox(StringTable.GetString2(487580), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            mskDataDoc.Text = AppState.CurrentDateTimeText
            Cancel = True
            mskDataDoc.Focus()
            GoTo EventExitSub
        End If
        DocumentDate = mskDataDoc.Text
        DateText = mskDataReg.Text
        ' The year is read from characters 7 to 10. For "15/03/2023" that gives 2023. An earlier
        ' year than the current one only shows a notice and does not cancel.
        If Val(Mid(DocumentDate, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
            With New Dialogs.MessageDialog
                .lblTesto.Text = StringTable.GetString2(62644)
                .ShowDialog()
            End With
        End If
        ' k is reset to 0 before the call. If it comes back as 1, validation is cancelled and the
        ' user hears a beep.
        k = 0
        Calculations.DateChecks.IsSecondDateEarlier(DocumentDate, DateText, k)
        If k = 1 Then
            Cancel = True
            mskDataDoc.Focus()
            Beep()
        End If
        txtDataIVA.Text = mskDataReg.Text
        If IsLoading2 = False Then
            ' Rows 0 to 8 of FlexRatei get the registration date in column 3 and the currency
            ' symbol in column 4.
            For k = 0 To 8
                FlexRatei.TextMatrix(k, 3) = mskDataReg.Text
                FlexRatei.TextMatrix(k, 4) = AppState.CurrencySymbol
            Next k
        End If
        ' Jumps past the error block on the normal path.
        GoTo EventExitSub
ControlloDataerr:
        MsgBox(StringTable.GetString2(28576), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        mskDataDoc.Text = AppState.CurrentDateTimeText
        Cancel = True
        mskDataDoc.Focus()
' Every path ends here, so the Cancel decision is always written back to the event.
EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub
End Class
End Namespace
