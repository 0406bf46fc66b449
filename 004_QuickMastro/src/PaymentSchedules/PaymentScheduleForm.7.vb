' Fills a payment schedule from an operation number. When the number box is validated, the
' operation is looked up through the Apollo table API, and its customer, bank, amount and type
' fields are copied into form state. Up to four instalments are then built from the customer's
' record: each amount is a percentage of the total, and each due date counts forward from
' BaseDate. Apollo areas are opened, searched and closed in a fixed order, with sx_CloseAll
' resetting between stages. After a successful load, IsDataLoaded and a read-only number box stop
' later validations from reloading.
Namespace PaymentSchedules
    Partial Friend Class PaymentScheduleForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Used as the seek key for the CashCode lookup and only read here, so it must already hold
        ''' the wanted value before txtNumOp is validated.
        ''' </summary>
        Public PaymentTypeCode As String

        ''' <summary>
        ''' Every failure path sets c.Cancel, which keeps focus in txtNumOp until a valid operation
        ''' number is entered or the form is loading.
        ''' </summary>
        Private Sub ValidateAndLoadDeadlines(a As Object, c As System.ComponentModel.CancelEventArgs) Handles txtNumOp.Validating

            ' Returns at once while the form is loading or once a schedule has been filled, so a
            ' loaded schedule is never rebuilt over the user's edits.
            If IsLoading = True Or IsDataLoaded = True Then Exit Sub
            Dim dueDate1 As String
            Dim dueDate2 As String
            Dim dueDate3 As String
            Dim dueDate4 As String
            Dim pos1 As Integer
            Dim pos2 As Integer
            Dim pos3 As Integer
            Dim pos4 As Integer
            Dim days1 As String
            Dim days2 As String
            Dim days3 As String
            Dim days4 As String
            Dim terms1 As String
            Dim terms2 As String
            Dim terms3 As String
            Dim terms4 As String
            Dim amount1 As String = ""
            Dim amount2 As String = ""
            Dim amount3 As String = ""
            Dim amount4 As String = ""
            Apollo.ApolloAPI.sx_CloseAll()
            ' Val turns non-numeric text into 0, so the box always ends up holding a number
            ' formatted with NumberFormat, and that text becomes the seek key below.
            txtNumOp.Text = Val(txtNumOp.Text).ToString(SessionState.AppState.NumberFormat)
            Dim share4 As Decimal
            Dim share3 As Decimal
            Dim share2 As Decimal
            Dim share1 As Decimal
            Dim baseAmount As Decimal
            Dim clientCode As String
            Dim clientName As String
            Dim paymentDateText As String
            Dim mode As Integer
            Dim docRef As String
            Dim accountType As String
            Dim docDate As Integer
            Dim leadRecord As String
            Dim keyRef As String
            Dim paymentDate As String
            Dim sourceResult As Integer
            ' Compares characters 7 to 10 of RecordKey with the same characters of the current
            ' date text. For example, 12 against 15 takes the first branch unless DocumentNumber
            ' equals ClientNote, while 0 or 15 open the default operations archive instead.
            If Val(Mid(RecordKey, 7, 4)) > 0 And Val(Mid(RecordKey, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) And Not (Val(DocumentNumber) = Val(SessionState.AppState.ClientNote)) Then
                sourceResult = 0
                Data.BatchRunner.ResolveSourceFile(sourceResult, Mid(RecordKey, 9, 2))
                ' ResolveSourceFile reports through its ByRef argument, and a result of 99 makes
                ' the handler close the area, cancel validation and refocus the box.
                If sourceResult = 99 Then
                    Apollo.ApolloAPI.sx_Close()
                    c.Cancel = True
                    txtNumOp.Focus()
                    Exit Sub
                End If
            Else
                Data.BatchRunner.OpenOperationsArchive("", True)
            End If


            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

            ' sx_Seek returns 0 when no record matches. Validation is cancelled whichever button
            ' the user picks, and only the OK choice also moves focus back to the box.
            If Apollo.ApolloAPI.sx_Seek(Formatting.AmountFormatter.FormatNumberText((txtNumOp.Text))) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(682246), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    c.Cancel = True
                Else
                    c.Cancel = True
                    txtNumOp.Focus()
                End If
                Exit Sub
            Else

                ' Every field needed later is copied into locals or form fields before the area is
                ' closed, because the record is not read again after the close.
                paymentDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                keyRef = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                CodePrefix = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                leadRecord = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                docDate = CInt(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))
                Apollo.ApolloAPI.sx_Close()

                ' A matching record whose numeric date field is 0 gets the same message and
                ' cancellation as a missing record.
                If docDate = 0 Then
                    Apollo.ApolloAPI.sx_Close()
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(682246), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        c.Cancel = True
                    Else
                        c.Cancel = True
                        txtNumOp.Focus()
                    End If
                    Exit Sub
                End If

                ' As read here, keyRef holds the customer code in characters 1-7, an encoded
                ' amount in 8-16 and the account type in 17, and leadRecord holds the bank code in
                ' characters 4-8.
                CustomerCode = Mid(keyRef, 1, 7)
                BankCode = Mid(leadRecord, 4, 5)
                accountType = Mid(keyRef, 17, 1) 'Tipo conto
                docRef = leadRecord
                ' Only when chkTotale is ticked are chkFatNC and TotalAmount refreshed from the
                ' record; otherwise the instalment amounts below use whatever TotalAmount already
                ' held.
                If chkTotale.Checked = True Then
                    ' The account-type value that ticks chkFatNC depends on whether the trimmed
                    ' CodePrefix equals the first resource string.
                    If Trim(CodePrefix) = Resources2.StringTable.GetString2(59224) Then
                        If accountType = Resources2.StringTable.GetString2(64) Then chkFatNC.Checked = True Else chkFatNC.Checked = False
                    Else
                        If (accountType = Resources2.StringTable.GetString2(46)) Then chkFatNC.Checked = True Else chkFatNC.Checked = False
                    End If

                    TotalAmount = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(keyRef, 8, 9)))
                    txtTotale.Text = Formatting.AmountFormatter.FormatDecimal(Val(Formatting.AmountFormatter.NormalizeDecimalText(CStr(TotalAmount))), 2)
                End If

                ' The date is offset by HeaderRowHeight before ApplyMode sets mode by reference.
                ' Mode 3 closes everything and returns without setting IsDataLoaded, so the next
                ' validation tries again.
                docDate += SessionState.AppState.HeaderRowHeight

                ModeRouting.ModeRouter.ApplyMode(docDate, mode, Resources2.StringTable.GetString2(70))

                If mode = 3 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                ' When no record matches PaymentTypeCode, CashCode is five spaces, so later code
                ' always gets a five-character value.
                If Apollo.ApolloAPI.sx_Seek(PaymentTypeCode) <> 0 Then
                    CashCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))
                Else
                    CashCode = Space(5)
                End If
                Apollo.ApolloAPI.sx_Close()

                ' The eight characters of paymentDate are split into groups of 2, 2 and 4 and
                ' joined with a separator string.
                paymentDateText = Mid(paymentDate, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(paymentDate, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(paymentDate, 5, 4)

                flexScadenze.TextMatrix(0, 0) = SessionState.AppState.CurrentDateTimeText
                Apollo.ApolloAPI.sx_CloseAll()

                ' The two prefix checks are independent; a prefix matching neither leaves both
                ' labels as they were.
                If Mid(CodePrefix, 1, 2) = Resources2.StringTable.GetString2(59224) Then
                    lblPagInc.Text = Resources2.StringTable.GetString2(417132)
                    lblForCli.Text = Resources2.StringTable.GetString2(59020)
                End If
                If Mid(CodePrefix, 1, 2) = Resources2.StringTable.GetString2(132828) Then
                    lblPagInc.Text = Resources2.StringTable.GetString2(682072)
                    lblForCli.Text = Resources2.StringTable.GetString2(27392)
                End If

                Data.BatchRunner.OpenReportTertiaryTable("", True)
                clientName = CustomerCode
                clientCode = CustomerCode
                ' clientCode and clientName both start as CustomerCode, and the text boxes show
                ' whatever LoadRecordBatch leaves in them afterwards.
                CodeUtils.RecordLookup.LoadRecordBatch(clientCode, clientName, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), mode, Resources2.StringTable.GetString2(30326), True)
                txtCodCliForni.Text = clientCode
                txtDeskCliForni.Text = clientName
                Apollo.ApolloAPI.sx_CloseAll()

                flexScadenze.TextMatrix(0, 0) = SessionState.AppState.CurrentDateTimeText
                Data.BatchRunner.RunOrderedPageBatch("", True)
                ' If the customer is not found, all four amounts stay empty, and the unset terms
                ' count as 0 days, so every due date falls on BaseDate.
                If Apollo.ApolloAPI.sx_Seek(clientCode) <> 0 Then
                    baseAmount = TotalAmount
                    share1 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132194)))
                    share2 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132216)))
                    share3 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132238)))
                    share4 = Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132260)))
                    ' Each share is a percentage of the total. For example, a share of 30 on a
                    ' total of 1000 gives 300.00 for that instalment.
                    amount1 = Formatting.AmountFormatter.FormatDecimal(share1 * baseAmount / 100, 2)
                    amount2 = Formatting.AmountFormatter.FormatDecimal(share2 * baseAmount / 100, 2)
                    amount3 = Formatting.AmountFormatter.FormatDecimal(share3 * baseAmount / 100, 2)
                    amount4 = Formatting.AmountFormatter.FormatDecimal(share4 * baseAmount / 100, 2)
                    terms1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132282))
                    terms2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132296))
                    terms3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132310))
                    terms4 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132324))
                    ' If every percentage gives zero, the whole total goes to the first
                    ' instalment; for example, all shares at 0 on a total of 250 put 250.00 in row
                    ' 0.
                    If Val(amount1) + Val(amount2) + Val(amount3) + Val(amount4) = 0 Then amount1 = Formatting.AmountFormatter.FormatDecimal(baseAmount, 2)
                End If
                Apollo.ApolloAPI.sx_Close()
                flexScadenze.TextMatrix(0, 1) = amount1
                flexScadenze.TextMatrix(1, 1) = amount2
                flexScadenze.TextMatrix(2, 1) = amount3
                flexScadenze.TextMatrix(3, 1) = amount4

                days1 = terms1
                days2 = terms2
                days3 = terms3
                days4 = terms4

                ' When a term contains the marker string, only the text before it counts as days
                ' and the date comes from AddDaysToDate; otherwise the whole term's numeric value
                ' is added with DateAdd. For example, 60 followed by the marker adds 60 days
                ' through AddDaysToDate. CShort throws if the day count is above 32767.
                pos1 = InStr(1, terms1, Resources2.StringTable.GetString2(94330), CompareMethod.Binary)
                pos2 = InStr(1, terms2, Resources2.StringTable.GetString2(94330), CompareMethod.Binary)
                pos3 = InStr(1, terms3, Resources2.StringTable.GetString2(94330), CompareMethod.Binary)
                pos4 = InStr(1, terms4, Resources2.StringTable.GetString2(94330), CompareMethod.Binary)
                If pos1 = 0 Then
                    dueDate1 = CStr(DateAdd(DateInterval.Day, Val(terms1), CDate(BaseDate)))
                Else
                    days1 = Mid(terms1, 1, pos1 - 1)
                    dueDate1 = CodeValues.DataHelper.AddDaysToDate(BaseDate, CShort(Val(days1)))
                End If
                If pos2 = 0 Then
                    dueDate2 = CStr(DateAdd(DateInterval.Day, Val(terms2), CDate(BaseDate)))
                Else
                    days2 = Mid(terms2, 1, pos2 - 1)
                    dueDate2 = CodeValues.DataHelper.AddDaysToDate(BaseDate, CShort(Val(days2)))
                End If
                If pos3 = 0 Then
                    dueDate3 = CStr(DateAdd(DateInterval.Day, Val(terms3), CDate(BaseDate)))
                Else
                    days3 = Mid(terms3, 1, pos3 - 1)
                    dueDate3 = CodeValues.DataHelper.AddDaysToDate(BaseDate, CShort(Val(days3)))
                End If
                If pos4 = 0 Then
                    dueDate4 = CStr(DateAdd(DateInterval.Day, Val(terms4), CDate(BaseDate)))
                Else
                    days4 = Mid(terms4, 1, pos4 - 1)
                    dueDate4 = CodeValues.DataHelper.AddDaysToDate(BaseDate, CShort(Val(days4)))
                End If

                ' Column 0 of the grid holds the due dates and column 1 the amounts, with one row
                ' per instalment.
                flexScadenze.TextMatrix(0, 0) = dueDate1 'Scadenza 1
                flexScadenze.TextMatrix(1, 0) = dueDate2 'Scadenza 2
                flexScadenze.TextMatrix(2, 0) = dueDate3 'Scadenza 3
                flexScadenze.TextMatrix(3, 0) = dueDate4 'Scadenza 4

                ' Two spaces are appended so that a prefix shorter than two characters is still
                ' compared as two characters.
                If Mid(CodePrefix + Space(2), 1, 2) = Resources2.StringTable.GetString2(59224) Then
                    txtDescrizione.Text = Resources2.StringTable.GetString2(682050) & docRef
                End If
                If Mid(CodePrefix + Space(2), 1, 2) = Resources2.StringTable.GetString2(132828) Then
                    txtDescrizione.Text = Resources2.StringTable.GetString2(318322) & docRef
                End If
                ' Locking txtNumOp together with IsDataLoaded stops the loaded operation from
                ' being changed or reloaded.
                IsDataLoaded = True
                txtNumOp.ReadOnly = True
                Exit Sub
            End If

        End Sub


        ''' <summary>
        ''' Passes the typed code and a resource key to ApplySelection, and never cancels
        ''' validation, so focus can always leave the box.
        ''' </summary>
        Private Sub LookupSupplierCode(a As Object, c As System.ComponentModel.CancelEventArgs) Handles txtCodCliForni.Validating
            ApplySelection(txtCodCliForni.Text, Resources2.StringTable.GetString2(682232))
        End Sub

        ''' <summary>
        ''' Works like the supplier lookup but with the cash-code box and its own resource key.
        ''' </summary>
        Private Sub LookupCashCode(a As Object, c As System.ComponentModel.CancelEventArgs) Handles txtCodCassa.Validating
            ApplySelection(txtCodCassa.Text, Resources2.StringTable.GetString2(682204))
        End Sub


    End Class
End Namespace
