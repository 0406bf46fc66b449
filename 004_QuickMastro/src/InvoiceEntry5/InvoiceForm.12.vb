' Cancels an invoice and reverses what it did to account balances, working on tables through
' Apollo API calls that act on whichever table is currently open or selected. TryCancelInvoice
' asks the user to confirm and checks the invoice against the number from GetLastInvoiceNumber. It
' then warns about a payment reference, calls AdjustRelatedBalances to subtract the invoice's line
' amounts from account balances, and deletes every record matching the invoice key. Each method
' opens, selects and closes its own tables, so a caller must reopen a table after a callee has
' closed everything. The remaining handlers drive the cancel button, split edited grid cells into
' rows and open a print preview.
Imports vb = Microsoft.VisualBasic
Imports QuickMastro
Imports ReportPrinting2

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ' numeratore del movimento

    Private Overloads Function TryCancelInvoice() As Boolean

        ' The result stays False on every path except the full deletion. Setting _isLoading to
        ' True here also stops AdjustRelatedBalances from showing its not-found message while it
        ' runs as part of a cancellation.
        TryCancelInvoice = False
        _isLoading = True

        ' DefaultButton2 makes Cancel the preselected answer, so pressing Enter leaves the
        ' function with False.
        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(63172), vb.MsgBoxStyle.Question + vb.MsgBoxStyle.OkCancel + vb.MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = vb.MsgBoxResult.Cancel Then
            Exit Function
        Else
            Dim lastNumber As String
            Dim dateFilter As String
            Dim filter As String
            Dim docDate As String

            ' Fetched before the table below is opened, because GetLastInvoiceNumber opens,
            ' filters and closes a table of its own.
            lastNumber = Trim(GetLastInvoiceNumber())
            Data.BatchRunner.OpenReportExtraColumnALTable(Resources2.StringTable.GetString2(70), True)

            docDate = txtDataDoc.Text
            ' Takes characters 1–2, 4–5 and 7–10 of the document date, joins them with a resource
            ' separator and wraps them in a resource delimiter. The text box must therefore hold a
            ' fixed-width date for the filter to line up.
            dateFilter = Resources2.StringTable.GetString2(1978) + vb.Mid(docDate, 1, 2) + Resources2.StringTable.GetString2(684) + vb.Mid(docDate, 4, 2) + Resources2.StringTable.GetString2(684) + vb.Mid(docDate, 7, 4) + Resources2.StringTable.GetString2(1978)
            filter = Resources2.StringTable.GetString2(221304) & dateFilter & Resources2.StringTable.GetString2(55328) & Format(RegistrationNumber, Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(221482)

            Apollo.ApolloAPI.sx_SetFilter(filter)
            Call Apollo.ApolloAPI.sx_Query(filter)

            Dim recCount As Integer
            recCount = Apollo.ApolloAPI.sx_QueryRecCount()

            'apro i movimenti contabili legati a questa fattura d'acquisto
            If Apollo.ApolloAPI.sx_Seek(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & vb.Mid(txtDataDoc.Text, 7, 4) & InvoiceNumberBox.Text) = 0 Then
                ' Seek returned 0, so no record has the key made of the formatted registration
                ' number, characters 7–10 of the date and the invoice number. The table is closed
                ' and the user is warned.
                Apollo.ApolloAPI.sx_Close()
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(221490) + InvoiceNumberBox.Text + Resources2.StringTable.GetString2(208798) + txtDataDoc.Text, vb.MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(2244))
                _isLoading = False
            Else
                Dim registerNumber As String
                Dim paymentRef As String
                Dim movementDate As String


                registerNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59744))
                paymentRef = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim()
                movementDate = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676)).Trim()

                ' Cancelling goes ahead only if this invoice carries the number
                ' GetLastInvoiceNumber returned, or if that function returned its empty-set value.
                ' For example, with last number "105" and box "103", the invoice is refused.
                If lastNumber <> InvoiceNumberBox.Text And lastNumber <> Resources2.StringTable.GetString2(894) Then

                    'questo movimento non corrisponde a questa fattura
                    Apollo.ApolloAPI.sx_Close()

                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(221548), vb.MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    _isLoading = False
                Else

                    ' A non-blank payment reference that differs from the resource value gets a
                    ' Yes/No question with No preselected. Answering No closes the table and
                    ' returns False before any balance or record changes.
                    If paymentRef <> "" And paymentRef <> Resources2.StringTable.GetString2(94598) Then
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(221708), vb.MsgBoxStyle.Critical + vb.MsgBoxStyle.YesNo + vb.MsgBoxStyle.DefaultButton2 + vb.MsgBoxStyle.Question, "") = vb.MsgBoxResult.No Then
                            Apollo.ApolloAPI.sx_Close()
                            _isLoading = False
                            Exit Function
                        End If
                    End If

                    ' All tables are closed before balances are adjusted, because
                    ' AdjustRelatedBalances selects its own areas and ends with sx_CloseAll.
                    Apollo.ApolloAPI.sx_CloseAll()
                    Call AdjustRelatedBalances()

                    'cerco i movimenti contabili 
                    Data.BatchRunner.OpenReportExtraColumnALTable(Resources2.StringTable.GetString2(70), True)

                    ' The table was reopened just above because AdjustRelatedBalances closed
                    ' everything. Each pass seeks the invoice key again, deletes the record found
                    ' and packs, and the loop ends at the first seek that returns 0.
                    Do
                        If Apollo.ApolloAPI.sx_Seek(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & vb.Mid(txtDataDoc.Text, 7, 4) & InvoiceNumberBox.Text) <> 0 Then
                            Apollo.ApolloAPI.sx_Delete()
                            Apollo.ApolloAPI.sx_Pack()
                        Else
                            Exit Do
                        End If
                    Loop

                    Apollo.ApolloAPI.sx_Pack()
                    Apollo.ApolloAPI.sx_Close()
                    ' True is returned only here, after balances were adjusted and all matching
                    ' records removed.
                    TryCancelInvoice = True
                    _isLoading = False
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Subtracts each account line of the matching posting records from that account's balance
    ''' field. This undoes what the invoice added to the balances.
    ''' </summary>
    Private Overloads Sub AdjustRelatedBalances()
        Dim operationField As String
        Dim invoiceNumber As String
        Dim currentBalance As Decimal
        Dim amount As Decimal
        Dim newBalance As Decimal
        Dim invoiceDate As String
        Dim tableHandle As Integer

        ' Opens the table holding account balances, which is later selected through
        ' ReportExtraColumnAFArea.
        Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)

        invoiceNumber = InvoiceNumberBox.Text
        invoiceDate = txtDataDoc.Text

        If invoiceNumber <> "" Then
            'recupero le rapresentazioni contabili 
            tableHandle = Lookup.ScheduleHelper.ResolveActionCode(Resources2.StringTable.GetString2(55262), RegistrationNumber, Resources2.StringTable.GetString2(390))
            ' A handle of -1 means the posting table could not be resolved for this document type
            ' and register. The method stops with an error message and changes nothing.
            If tableHandle = -1 Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(221940), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(2244))
                Exit Sub
            End If
            Apollo.ApolloAPI.sx_Select(tableHandle)
            If Apollo.ApolloAPI.sx_Seek(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & vb.Mid(txtDataDoc.Text, 7, 4) & InvoiceNumberBox.Text) = 0 Then
                Apollo.ApolloAPI.sx_Close()
                ' While called from TryCancelInvoice, _isLoading is True, so this message is
                ' suppressed there.
                If _isLoading = False Then
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62906) & invoiceNumber, vb.MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                End If
                Exit Sub
            Else

                Dim offset As Integer

                ' The offset runs 0, 15, … 990, which is at most 67 passes, one per posting
                ' record. Each pass reads the current record and then skips to the next.
                For offset = 0 To 990 Step 15
                    operationField = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))

                    ' A record is processed only if the first 5 characters of its operation field
                    ' equal OperationNumber, its date equals the invoice date and its numeric
                    ' register field equals RegistrationNumber. The first record that fails, or
                    ' the pass at offset 990, ends the scan.
                    If vb.Mid(operationField, 1, 5) = OperationNumber And Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676)) = invoiceDate And Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59744))) = RegistrationNumber And offset < 985 Then
                        Dim rowDescription As String

                        rowDescription = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138))

                        ' Runs 16 times; lineNumber goes from 1 to 16 whatever the offset, so
                        ' every record is read from line field 1 to 16.
                        For lineIndex As Integer = offset To offset + 15

                            ' Reselected on every line because the balance lookup below switches
                            ' the current area to the balance table.
                            Apollo.ApolloAPI.sx_Select(tableHandle)

                            'recupero le prime 13 cifre del conto 
                            Dim lineNumber As Integer
                            lineNumber = 1 + lineIndex - offset
                            Dim lineData As String

                            lineData = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) + Format(lineNumber, Resources2.StringTable.GetString2(498)))
                            Dim accountCode As String
                            accountCode = vb.Trim(vb.Mid(lineData, 1, 13))

                            ' Blank account codes and the two resource codes are skipped, so those
                            ' lines never touch a balance.
                            If vb.Trim(accountCode) <> "" And vb.Trim(accountCode) <> vb.Trim(Resources2.StringTable.GetString2(31160)) And vb.Trim(accountCode) <> vb.Trim(Resources2.StringTable.GetString2(30530)) Then
                                ' The amount is the 7 characters from position 161 of the line
                                ' text. Val stops at the first character it cannot read, so text
                                ' that is not a number gives 0.
                                amount = Val(vb.Mid(lineData, 161, 7))
                                'recupero il saldo del conto
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                                If (Apollo.ApolloAPI.sx_Seek(accountCode) <> 0) Then
                                    Dim fldName As String

                                    ' The balance field name is a resource prefix followed by the
                                    ' formatted registration number, so each register updates its
                                    ' own balance column.
                                    fldName = Resources2.StringTable.GetString2(222044) & RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580))

                                    currentBalance = Apollo.ApolloAPI.sx_GetDouble(fldName)

                                    ' For example, a balance of 100.50 minus an amount of 20.25
                                    ' gives 80.25, rounded to 2 decimals before it is written
                                    ' back.
                                    newBalance = Math.Round(currentBalance - amount, 2)

                                    Apollo.ApolloAPI.sx_PutDouble(fldName, newBalance)

                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next lineIndex
                    Else
                        Exit For
                    End If
                    ' The posting table is reselected before skipping, since the inner loop may
                    ' have left the balance table current; reaching end of file stops the scan.
                    Apollo.ApolloAPI.sx_Select(tableHandle)
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit For
                Next

            End If
        End If

        ' Closes every table on the completed paths, which is why TryCancelInvoice reopens its
        ' table afterwards.
        Apollo.ApolloAPI.sx_CloseAll()

    End Sub
    ''' <summary>
    ''' Returns the operation field of the last record in the filtered set, or a fixed resource
    ''' value when the set is empty. TryCancelInvoice compares that value with the invoice number.
    ''' </summary>
    Private Overloads Function GetLastInvoiceNumber() As String
        Dim lastNumber As String
        Dim dateText As String
        Dim dateFilter As String
        Dim filter As String
        Dim recCount As Decimal
        Dim queryResult As Decimal

        Data.BatchRunner.OpenReportExtraColumnALTable("", True)
        ' The date text is built from a resource prefix and the session's archive key, then cut at
        ' the same fixed positions as the document date in TryCancelInvoice.
        dateText = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ArchiveKey
        dateFilter = Resources2.StringTable.GetString2(1978) + vb.Mid(dateText, 1, 2) + Resources2.StringTable.GetString2(684) + vb.Mid(dateText, 4, 2) + Resources2.StringTable.GetString2(684) + vb.Mid(dateText, 7, 4) + Resources2.StringTable.GetString2(1978)
        filter = Resources2.StringTable.GetString2(54522) & dateFilter & Resources2.StringTable.GetString2(55328) & Format(RegistrationNumber, Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(55372)

        Apollo.ApolloAPI.sx_SetFilter(filter)
        queryResult = Apollo.ApolloAPI.sx_Query(filter)
        recCount = Apollo.ApolloAPI.sx_QueryRecCount()

        lastNumber = ""
        ' Either an empty table or a filter that matches nothing gives the resource value, which
        ' TryCancelInvoice accepts as allowing the cancellation.
        If Apollo.ApolloAPI.sx_RecCount = 0 Or recCount = 0 Then
            lastNumber = Resources2.StringTable.GetString2(894)
        Else
            ' GoBottom moves to the final record of the filtered set, and its operation field is
            ' taken as the last number.
            Apollo.ApolloAPI.sx_GoBottom()
            lastNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
        End If
        Apollo.ApolloAPI.sx_Close()

        Return lastNumber

    End Function
    ''' <summary>
    ''' Whether or not the cancellation went through, the next step depends only on _askForNumber.
    ''' </summary>
    Private Sub OnCancelClick(sender As Object, e As EventArgs) Handles cmdCancella.Click
        Dim askForm As frm_FT_AskNumSingle

        TryCancelInvoice()

        ' Without a request for a new number, the form closes with the Esc code as its exit code.
        If _askForNumber = False Then
            ExitCode = vb.Asc(vbEsc)
            Cancelled = True
            Me.Close()
        Else
            askForm = New frm_FT_AskNumSingle
            askForm.pubNUMREGISTRO = RegistrationNumber
            askForm.pubTipoDOC = Resources2.StringTable.GetString2(55262)
            askForm.ShowDialog()
            If askForm.pubResult = vbCancel Then
                ExitCode = vb.Asc(vbEsc)
                Cancelled = True
                Me.Close()
            Else
                ' The operation number typed in the dialog replaces OperationNumber. If
                ' SetModCancella then returns False, the form closes as if the dialog had been
                ' cancelled.
                OperationNumber = askForm.txtNumOp.Text
                If SetModCancella() = False Then
                    ExitCode = vb.Asc(vbEsc)
                    Cancelled = True
                    Me.Close()
                Else
                    InvoiceNumberBox.Focus()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on every cell value change, not on clicks. It only acts on column 1 of rows whose first
    ''' cell starts with one of two resource codes.
    ''' </summary>
    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellValueChanged
        Dim row As Integer, col As Integer
        Dim firstCell As String
        Dim cellText As Object
        Dim parts() As String
        Dim isFirst As Boolean
        Dim insertIndex As Integer
        Dim clonedRow As DataGridViewRow

        If Me.Visible = False Then Exit Sub

        ' The flag stops this handler from running again when the cell writes below change values
        ' in the grid.
        If _inCellEdit = True Then Exit Sub
        _inCellEdit = True

        row = e.RowIndex
        col = e.ColumnIndex

        firstCell = flexFatture.TextMatrix(row, 0)

        If col = 1 And (firstCell.StartsWith(Resources2.StringTable.GetString2(31160).Trim) Or firstCell.StartsWith(Resources2.StringTable.GetString2(30530).Trim)) Then
            cellText = flexFatture.TextMatrix(row, 1).TrimEnd
            ' Two methods are called by name on the cell text, chosen by resource strings, and the
            ' result is cast to an array of strings.
            parts = CType(CallByName(CallByName(cellText, Resources2.StringTable.GetString2(100284), CallType.Method, Resources2.StringTable.GetString2(11544), ""), Resources2.StringTable.GetString2(100302), CallType.Method, Resources2.StringTable.GetString2(2238)), String())

            ' A single part leaves the row unchanged. With three parts, the edited row keeps the
            ' first, and copies inserted at row+1 and row+2 receive the second and third.
            If parts.Length > 1 Then
                isFirst = True
                insertIndex = row + 1

                For Each part As String In parts
                    Try

                        If isFirst = True Then
                            isFirst = False
                            flexFatture.EndEdit()
                            ' EndEdit comes first so that the grid does not overwrite this
                            ' assignment with the text still being edited.
                            flexFatture.TextMatrix(row, 1) = part
                        Else
                            clonedRow = flexFatture.Rows(row).Clone
                            ' Each copy goes directly below the previous one, because insertIndex
                            ' advances after every insertion. All columns are copied from the
                            ' original row and only column 1 differs.
                            flexFatture.Rows.InsertCopy(row, insertIndex)
                            For colIndex As Integer = 0 To flexFatture.ColumCount - 1
                                flexFatture.TextMatrix(insertIndex, colIndex) = flexFatture.TextMatrix(row, colIndex)
                            Next
                            flexFatture.TextMatrix(insertIndex, 1) = part
                            insertIndex = insertIndex + 1
                        End If

                    Catch ex As Exception
                        ' A failure on one part is written to the console and the loop moves on,
                        ' so the grid can end up with only some of the parts split out.
                        Console.WriteLine(ex.Message)
                    End Try
                Next
                flexFatture.Update()
                flexFatture.Refresh()
            End If

        End If

        _inCellEdit = False
    End Sub

    Private Sub OnShowDetailsClick2(sender As Object, e As EventArgs) Handles cmdStampa.Click
        Dim preview As PrintPreviewForm
        ' Val returns 0 for empty or non-numeric text, so the preview only opens for a non-zero
        ' invoice number.
        If Val(InvoiceNumberBox.Text) = 0 Then Exit Sub
        preview = New PrintPreviewForm
        preview.Category = RegistrationNumber
        ' The invoice number is passed through Val and reformatted with the resource format
        ' string, so the preview receives the number in a fixed layout rather than the raw text.
        preview.BaseAddress = Val(InvoiceNumberBox.Text).ToString(Resources2.StringTable.GetString2(894))
        preview.DocumentType = Resources2.StringTable.GetString2(55262)
        preview.ShowDialog()

    End Sub

End Class
End Namespace
