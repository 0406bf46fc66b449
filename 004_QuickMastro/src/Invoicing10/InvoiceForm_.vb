' Manages the customer side of an invoice form through the sx_ table cursor: each routine opens a
' table, sets an index order, seeks a key, reads or replaces fields and closes the cursor again.
' SelectCustomerFromSearch seeds the shared AppState filters, runs the account lookup, reads the
' chosen code back into txtCliente and then calls LoadCustomerDetails. LoadCustomerDetails fills
' the address, tax and price-list controls from the customer record. MarkInvoiceRows stamps the
' current customer's unmarked rows whose reference equals the invoice number, and
' UpdateReminderVisibility shows cmdPromemoria only when the seeked record has two empty fields.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only when LoadCustomerDetails finds the customer, so after a failed seek it keeps the
    ''' previous customer's value.
    ''' </summary>
    Private _reminderDate As String
    ''' <summary>
    ''' Cleared at the start of each LoadCustomerDetails call; a non-empty value makes
    ''' cmdShowAllegatoCliente visible.
    ''' </summary>
    Private _attachmentText As String


    Private Sub MarkInvoiceRows()

        Dim stRef As String

        Dim szAppo As String = Trim(InvoiceNumberBox.Text)

        Global.Data.BatchRunner.OpenTable(StringTable.GetString2(70), True)
        ' The seek and the forward skips below follow this tag's order, so the seek key has to
        ' match that index.
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        ' The key is the trimmed invoice number followed by the untrimmed customer text, for
        ' example "123" and "C01" give "123C01".
        If sx_Seek(szAppo & txtCliente.Text) Then
            ' The walk skips rows that are already marked and stops at the first unmarked row
            ' whose reference differs from the invoice number, at another customer's row, or at
            ' end of file.
            Do While sx_GetString(StringTable.GetString2(29648)).Trim = Trim(txtCliente.Text)
                ' Rows whose mark field is already filled are passed over without checking their
                ' reference.
                If sx_GetString(StringTable.GetString2(93946)).Trim = "" Then
                    stRef = sx_GetString(StringTable.GetString2(93306)).Trim
                    If stRef = szAppo Then
                        sx_Replace(StringTable.GetString2(93946), 1024, Global.ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                        ' Each row is committed right after it is stamped, so rows marked before a
                        ' later stop remain saved.
                        sx_Commit()
                    Else
                        Exit Do
                    End If
                End If

                sx_Skip(1)
                ' Ends the walk at end of table so the loop condition never reads past the last
                ' row.
                If sx_Eof() Then Exit Do
            Loop
        End If

        ' Reached whether or not the seek succeeded, so the cursor is closed on both paths.
        sx_Close()
    End Sub

    Private Sub UpdateReminderVisibility()

        ' Hidden first so a failed seek leaves the button hidden.
        cmdPromemoria.Visible = False
        Dim szAppo As String = Trim(InvoiceNumberBox.Text)

        Global.Data.BatchRunner.OpenTable("", True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))

        If sx_Seek(Trim(txtCliente.Text)) Then
            If sx_GetString(StringTable.GetString2(93946)).Trim = "" And sx_GetString(StringTable.GetString2(93306)).Trim = "" Then
                cmdPromemoria.Visible = True
            End If
        End If


        sx_Close()

    End Sub

    Private Sub SelectCustomerFromSearch()
        Dim szAppo As String

        ' _suppressWarnings stops this routine from running again while a selection is already in
        ' progress, and a hidden form is ignored.
        If _suppressWarnings = True Then Exit Sub
        If Me.Visible = False Then Exit Sub

        _suppressWarnings = True


        Dim szShared$
        Dim rcCodice As String

        rcCodice = txtCliente.Text
        ' The customer code has one string-table value replaced by another before it is passed to
        ' the lookup as the current code.
        rcCodice = Replace(rcCodice, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim szDati$
        Dim szRiferimento As String
        Dim frmLookup As New Global.AccountLookup.AccountLookupForm

            ' All filters are cleared so values from an earlier lookup do not carry over into this
            ' one.
            Global.SessionState.AppState.CurrentCode = rcCodice
            ' This marker is tested again after LookupItemCode to tell whether a match already
            ' replaced the description.
            Global.SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
            Global.SessionState.AppState.ExactMatch = False
            Global.SessionState.AppState.FilterCode = ""
            Global.SessionState.AppState.FilterBarcode = ""
            Global.SessionState.AppState.FilterShippingCode = ""
            Global.SessionState.AppState.FilterCompanyName = ""
            Global.SessionState.AppState.FilterCity = ""
            Global.SessionState.AppState.FilterState = ""
            Global.SessionState.AppState.FilterIsoCode = ""
            Global.SessionState.AppState.FilterFiscalCode = ""

        frmLookup.ActionCode = StringTable.GetString2(58)
        If _hasAlternateLookup Then frmLookup.ActionCode = StringTable.GetString2(61580)

        szShared = ""

        ' Modes 1 to 4 choose which AppState code seeds the filter; any other mode leaves szShared
        ' empty and the filters cleared.
        Select Case ActionMode
            Case 1 : szShared = Global.SessionState.AppState.TaxCode
            Case 2 : szShared = Global.SessionState.AppState.VatNumber
            Case 3 : szShared = Global.SessionState.AppState.EstimateCode
            Case 4 : szShared = Global.SessionState.AppState.QuotationCode
        End Select

        If Trim(szShared) <> "" Then
                Global.SessionState.AppState.ExactMatch = False
                ' The filter is at most the first three characters of szShared.
                Global.SessionState.AppState.FilterCode = Mid(szShared, 1, 3)
                Global.SessionState.AppState.FilterBarcode = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterShippingCode = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterCompanyName = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterCity = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterState = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterIsoCode = StringTable.GetString2(408)
                Global.SessionState.AppState.FilterFiscalCode = StringTable.GetString2(408)
        End If

        If frmLookup.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            ' The dialog opens only when the direct lookup returned nothing and the description
            ' still holds the marker from before.
            If Global.SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then frmLookup.ShowDialog(Me)
        End If

        frmLookup.Close()
        frmLookup.Dispose()

        txtCliente.Text = Global.SessionState.AppState.CurrentCode.Trim
        ' The description is cut to 30 characters before it is shown.
        szDati = Mid$(Global.SessionState.AppState.CurrentDescription, 1, 30)

        szRiferimento = Global.SessionState.AppState.CurrentReference

        rcCodice = szAppo & Space(100)
        szAppo = Mid(rcCodice, 1, 13) & szDati

        ' LoadCustomerDetails overwrites this field when it finds the customer record.
        mskDeskConto.Text = szDati

        LoadCustomerDetails()

        ' Cleared only when the routine reaches its end.
        _suppressWarnings = False

    End Sub

    ''' <summary>
    ''' Does nothing for a blank customer code. It clears the attachment and prefix state before
    ''' seeking, so a missing customer leaves them empty, then copies record fields into the
    ''' controls, resolves the attachment path and selects the matching price list.
    ''' </summary>
    Private Sub LoadCustomerDetails()
        Dim appoKm As Integer

        With Me
            If Trim(txtCliente.Text) = "" Then Exit Sub

            cmdShowAllegatoCliente.Visible = False


            Global.Data.BatchRunner.RunOrderedPageBatch("", True)

            Dim conv As String
            Dim szCivico As String
            Dim szPaese As String
            Dim szCodIso As String
            Dim szCodCig As String
            Dim szCodCup As String
            Dim szDestinazione As String

            _attachmentText = ""
            _clientCodePrefix = ""
            CustomerAttachmentName = ""
            btnAllegatoAnagrafica.Visible = False

            If sx_Seek(txtCliente.Text) Then

                _attachmentText = Trim(sx_GetString(StringTable.GetString2(93970)))
                _clientCodePrefix = sx_GetString(StringTable.GetString2(31530)).Trim


                szCivico = sx_GetString(StringTable.GetString2(31566))
                _contactRole = sx_GetString(StringTable.GetString2(93992))
                mskDeskConto.Text = sx_GetString(StringTable.GetString2(31548))
                mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(31556))


                txtPIVA.Text = sx_GetString(StringTable.GetString2(31582)).Trim & sx_GetString(StringTable.GetString2(31592))
                txtCodFiscale.Text = sx_GetString(StringTable.GetString2(31600))


                szPaese = sx_GetString(StringTable.GetString2(94010))

                _txtIndirizzo_0.Text = sx_GetString(StringTable.GetString2(31608)).Trim & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(94020)).Trim

                _txtIndirizzo_1.Text = sx_GetString(StringTable.GetString2(31616)).Trim
                _txtIndirizzo_1.Text = _txtIndirizzo_1.Text & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(31624)).Trim

                _txtIndirizzo_2.Text = sx_GetString(StringTable.GetString2(31632)).Trim
                If Trim(_txtIndirizzo_2.Text) <> "" Then
                    ' The third address line is wrapped in two string-table delimiters only when
                    ' it is non-empty.
                    _txtIndirizzo_2.Text = StringTable.GetString2(672) & sx_GetString(StringTable.GetString2(31632)).Trim & StringTable.GetString2(678)
                End If

                CustomerAttachmentName = Trim(sx_GetString(StringTable.GetString2(93970))) 'path allegato

                If CustomerAttachmentName <> "" Then
                    btnAllegatoAnagrafica.Visible = True
                End If

                szCodIso = UCase(sx_GetString(StringTable.GetString2(94108)).Trim)
                szCodCig = sx_GetString(StringTable.GetString2(94174))
                szCodCup = sx_GetString(StringTable.GetString2(94182))

                conv = sx_GetString(StringTable.GetString2(94230)).Trim
                ' _billingAddress is set only when the flag matches and is never reset here, so
                ' otherwise it keeps its earlier value.
                If conv = StringTable.GetString2(106) Then
                    _billingAddress = StringTable.GetString2(106)
                End If

                _reminderDate = sx_GetString(StringTable.GetString2(94250)).Trim
                _customerFax = sx_GetString(StringTable.GetString2(94270)).Trim
                szDestinazione = sx_GetString(StringTable.GetString2(94280)).Trim

                Dim szAp1 As String
                szAp1 = txtDataDoc.Text

                btnModCliente.Visible = True
            End If

            ' The cursor is closed before the price-list search, which uses only values already
            ' read.
            sx_Close()

            If CustomerAttachmentName <> "" Then
                If Trim(CustomerAttachmentName) <> "" Then
                    ' The stored name is turned into a full path through LookupFilePath.
                    CustomerAttachmentPath = Global.AmountTools.AppHelpers.LookupFilePath(CustomerAttachmentName)
                End If
            End If

            'Ricerca e visualizzazione del listino di vendita
            If _clientCodePrefix = "" Then
                ' An empty prefix selects the first entry, which needs cmbListino to hold at least
                ' one item.
                cmbListino.SelectedIndex = 0
            Else
                ' Entries are compared in order and the first match wins; with no match the
                ' previous selection stays.
                For appoKm = 0 To cmbListino.Items.Count - 1
                    If cmbListino.Items(appoKm) = _clientCodePrefix Then
                        cmbListino.SelectedIndex = appoKm
                        Exit For
                    End If
                Next
            End If
        End With

        ' _attachmentText was read from the same field as CustomerAttachmentName, so both buttons
        ' follow the same record value.
        If _attachmentText <> "" Then
            With Me
                .cmdShowAllegatoCliente.Visible = True
            End With
        End If

    End Sub

End Class
End Namespace
