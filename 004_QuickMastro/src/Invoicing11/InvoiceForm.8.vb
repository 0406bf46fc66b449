' Handles lookups and invoice links on the invoice form: it opens VAT and account lookup dialogs,
' writes their results back into form controls, and walks the GIORNFT table through the Apollo API
' to clear, stamp or test rows for the current invoice and client. The _suppressWarnings flag is
' shared by EditActiveText, SelectGridRow and SelectClient as a re-entry guard while a dialog or
' reload is running. SelectGridRow drives the flow by calling SelectClient, then
' UpdateReminderVisibility and payment validation, then LoadRecipients, and finally placing any
' pending DocumentNumber into the invoice grid.
Imports Apollo

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a VAT rate lookup on the text of whichever control has focus and writes the resulting
    ''' code back into it; the guard flag is cleared before LoadRowsFromApollo reloads rows.
    ''' </summary>
    Private Sub EditActiveText()
        Dim xString, xDesc, xStr As Object

        If Not _suppressWarnings Then
            _suppressWarnings = True
            Dim fCerca As New App.VatDetails.VatRateForm()

            xStr = ActiveControl.Text
            ' Carriage returns become line feeds before the text is trimmed and passed as the
            ' starting code.
            xStr = Replace(xStr, Chr(13), Chr(10))
            fCerca.IsClosing = False
            fCerca.SelectedCode = Trim(xStr)
            ' The description holds the marker "Anagraf", and the dialog opens only if
            ' PopulateForm leaves that marker in place.
            fCerca.SelectedDescription = "Anagraf"
            fCerca.PopulateForm()
            If fCerca.SelectedDescription = "Anagraf" Then
                fCerca.ShowDialog()
            End If
            ' Whatever code the form holds afterwards replaces the control text, whether or not
            ' the dialog was shown.
            xString = fCerca.SelectedCode
            xDesc = fCerca.SelectedDescription
            ActiveControl.Text = xString
            fCerca.Close()
            fCerca.Dispose()
            _suppressWarnings = False
            LoadRowsFromApollo()
        End If
    End Sub

    Private Sub SelectGridRow()
        Dim xCodOk As String
        Dim i As Integer
        Dim trovato As Boolean
        Dim primoLibero As Integer


        If Not _suppressWarnings Then
            SelectClient()
            If Not IsReadOnly Then
                UpdateReminderVisibility()
                ValidatePaymentSelection(Nothing, Nothing)
            End If
            LoadRecipients()
            If DocumentNumber <> "" Then
                primoLibero = -1
                trovato = False
                For i = 0 To flexFatture.RowCount - 1
                    ' Grid keys are trimmed, then padded or cut to exactly 13 characters, so "A12"
                    ' compares as "A12" followed by ten spaces and DocumentNumber matches only in
                    ' that same padded form.
                    xCodOk = Mid(Trim(flexFatture.TextMatrix(i, 0)) & Space(13), 1, 13)
                    If DocumentNumber = xCodOk Then
                        trovato = True
                        Exit For
                    Else
                        ' The first blank row takes the pending number. If no row matches and none
                        ' is blank, primoLibero stays -1 and no row is edited.
                        If Trim(xCodOk) = "" Then
                            'rigo libero
                            flexFatture.TextMatrix(i, 0) = DocumentNumber
                            primoLibero = i
                            Exit For
                        End If
                    End If
                Next i
                ' Only a blank row that was just filled gets selected; a number already present in
                ' the grid leaves the grid unchanged.
                If Not trovato And primoLibero >= 0 Then
                    SelectInvoiceRow(primoLibero, False)
                End If
                ' DocumentNumber is cleared whatever the outcome, so a later call does not place
                ' the same number again.
                DocumentNumber = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks GIORNFT in CLIOTT order from the first row for the client and blanks NUMFDT on rows
    ''' with a blank TIPORIGA whose NUMFDT equals the trimmed invoice number.
    ''' </summary>
    Private Sub ClearOrderLinks()
        Dim xNumRiga As String
        Dim xNumFT As String

        'TESTA
        xNumFT = Trim(InvoiceNumberTextBox.Text)


        If txtCliente.Text <> "" Then
            Call Global.Data.BatchRunner.OpenTable("GIORNFT", True)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("CLIOTT"))
            If ApolloAPI.sx_Seek(txtCliente.Text) <> 0 Then
                Do
                    ' Rows with a non-blank TIPORIGA are passed over; the first blank-TIPORIGA row
                    ' carrying another number ends the scan, so only the run right after the seek
                    ' is cleared.
                    If ApolloAPI.sx_GetString("TIPORIGA").Trim = "" Then
                        xNumRiga = ApolloAPI.sx_GetString("NUMFDT").Trim
                        If xNumRiga = xNumFT Then
                            ' Each change is committed at once, row by row.
                            ApolloAPI.sx_Replace("NUMFDT", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Commit()
                        Else
                            Exit Do
                        End If
                    End If
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
            End If
            ' The close sits inside the client check because the table is opened only when a
            ' client is set.
            ApolloAPI.sx_Close()
        End If


    End Sub

    ''' <summary>
    ''' Seeks invoice number plus client code in NUMCLIOTT order and writes a string table value
    ''' into TIPORIGA on the matching rows whose TIPORIGA is blank, stopping at the first
    ''' blank-TIPORIGA row with another number or at end of file.
    ''' </summary>
    Private Sub AssignInvoiceToOrders()
        Dim xNumRiga As String
        Dim xNumFT As String

        'TESTA
        xNumFT = Trim(InvoiceNumberTextBox.Text)


        Call Global.Data.BatchRunner.OpenTable("GIORNFT", True)

        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("NUMCLIOTT"))
        ' The seek key is the trimmed invoice number joined directly to the untrimmed client text.
        If ApolloAPI.sx_Seek(xNumFT + txtCliente.Text) <> 0 Then
            Do
                If ApolloAPI.sx_GetString("TIPORIGA").Trim = "" Then
                    xNumRiga = ApolloAPI.sx_GetString("NUMFDT").Trim
                    If xNumRiga = xNumFT Then
                        ApolloAPI.sx_Replace("TIPORIGA", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                        ApolloAPI.sx_Commit()
                    Else
                        Exit Do
                    End If
                End If
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop
        End If
        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Shows cmdPromemoria only when the first row found for the trimmed client code has both
    ''' TIPORIGA and NUMFDT blank; the button starts hidden, so a failed seek keeps it hidden.
    ''' </summary>
    Private Sub UpdateReminderVisibility()
        Dim xNumFT As String

        cmdPromemoria.Visible = False

        'TESTA
        xNumFT = Trim(InvoiceNumberTextBox.Text)


        Call Global.Data.BatchRunner.OpenTable("", True)


        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("CLIOTT"))
        If ApolloAPI.sx_Seek(Trim(txtCliente.Text)) <> 0 Then
            If ApolloAPI.sx_GetString("TIPORIGA").Trim = "" And ApolloAPI.sx_GetString("NUMFDT").Trim = "" Then
                cmdPromemoria.Visible = True
            End If
        End If
        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Opens the account lookup for the client code, passing parameters through
    ''' SessionState.AppState and reading the chosen code and description back from that same state;
    ''' it does nothing while the form is hidden or the guard is set.
    ''' </summary>
    Private Sub SelectClient()
        Dim xCod As String
        Dim xDes As String
        Dim p_Articoli As String

        If Not _suppressWarnings And Me.Visible Then
            _suppressWarnings = True
            Dim xString As String
            xString = txtCliente.Text

            xString = Replace(xString, Chr(13), Chr(10))
            Dim fCerca As New AccountLookup.AccountLookupForm

            SessionState.AppState.CurrentCode = xString
            SessionState.AppState.CurrentDescription = "Anagraf"
            SessionState.AppState.FilterEnabled = False
            ' Every filter field is reset first so a filter from an earlier lookup does not carry
            ' over.
            SessionState.AppState.FilterPrefix = ""
            SessionState.AppState.FilterArea1 = ""
            SessionState.AppState.FilterArea2 = ""
            SessionState.AppState.FilterArea3 = ""
            SessionState.AppState.FilterArea4 = ""
            SessionState.AppState.FilterArea5 = ""
            SessionState.AppState.FilterArea6 = ""
            SessionState.AppState.FilterArea7 = ""

            ' IsTaxExempt swaps the action code for a different string table entry.
            fCerca.ActionCode = Resources2.StringTable.GetString2(58)
            If IsTaxExempt Then
                fCerca.ActionCode = Resources2.StringTable.GetString2(61580)
            End If
            Dim tipcli As String
            tipcli = ""
            Select Case ActionKind
                Case 1
                    tipcli = SessionState.AppState.TaxCode
                Case 2
                    tipcli = SessionState.AppState.VatNumber
                Case 3
                    tipcli = SessionState.AppState.ClientType3
                Case 4
                    tipcli = SessionState.AppState.ClientType4
            End Select
            ' ActionKind values other than 1 to 4 leave tipcli empty and no filter is applied.
            If Trim(tipcli) <> "" Then
                SessionState.AppState.FilterEnabled = False
                ' The prefix is the first three characters of the client type value picked by
                ' ActionKind.
                SessionState.AppState.FilterPrefix = Mid(tipcli, 1, 3)
                SessionState.AppState.FilterArea1 = "Clienti"
                SessionState.AppState.FilterArea2 = "Clienti"
                SessionState.AppState.FilterArea3 = "Clienti"
                SessionState.AppState.FilterArea4 = "Clienti"
                SessionState.AppState.FilterArea5 = "Clienti"
                SessionState.AppState.FilterArea6 = "Clienti"
                SessionState.AppState.FilterArea7 = "Clienti"
            End If
            ' The dialog opens only if LookupItemCode returns an empty string and the description
            ' still holds the "Anagraf" marker.
            If fCerca.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = "Anagraf" Then
                    fCerca.ShowDialog(Me)

                End If
            End If
            fCerca.Close()
            fCerca.Dispose()
            txtCliente.Text = SessionState.AppState.CurrentCode.Trim
            ' The description is cut to 30 characters before it goes into mskDeskConto.
            xDes = Mid(SessionState.AppState.CurrentDescription, 1, 30)
            p_Articoli = SessionState.AppState.CurrentReference


            xString = xCod & Space(100)
            xCod = Mid(xString, 1, 13) & xDes

            mskDeskConto.Text = xDes
            ' LoadClientData runs while the flag is still set, so any call back into the guarded
            ' methods from it does nothing.
            LoadClientData()
            _suppressWarnings = False
        End If
    End Sub
End Class
End Namespace
