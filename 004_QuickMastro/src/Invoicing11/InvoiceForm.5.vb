' Imports documents into the invoice grid for the current customer, checks the invoice before
' saving, runs the save, and writes the invoice number onto matching records in an Apollo table.
' OpenCustomerSelection either fills the grid straight from the import dialog or records each
' selected document in the first free ItemDescriptions/ItemUnits slot and loads it.
' OnDueDatesClick may set a default single due date, then calls ConfirmSave when IsReadOnly is set
' and ValidateAndSave otherwise. Both read a save result where 1 reloads the form, 2 clears order
' links and closes with code 27, and 99 keeps the form open. UpdateApolloRecords reads the shared
' CodeColumn and ItemBarcodes arrays.
Option Strict Off
Option Explicit On

Imports Accounting
Imports ApolloFormatting
Imports ConversionImport
Imports Formatting
Imports QuickMastro
Imports Resources2.StringTable
Imports SessionState

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs a customer code before opening ImportForm modally. When the dialog reports a pending
    ''' search and was not left with code 27, the grid is filled in one call from its year and
    ''' number and the method ends. Otherwise every selected document is loaded in turn. The And in
    ''' that test is not short-circuit, so both properties are always read.
    ''' </summary>
    Private Sub OpenCustomerSelection(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdImportDDT.Click
        Dim docIndex As Object
        Dim slot As Object
        Dim excludedDoc As String
        Dim docNumber As Integer
        Dim frmSel As ImportForm
        Dim selForm As ImportForm
        Dim docSeries As String

        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox(GetString2(91780), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
            Exit Sub
        End If
        frmSel = New ImportForm
        ' frmSel and selForm refer to the same ImportForm instance, so FillGridFromRecords sees
        ' the settings made through selForm.
        selForm = frmSel
        selForm.SelectedCode = Me.Name
        selForm.DialogFilter = InvoiceNumberTextBox.Text & GetString2(684) & AppState.ClientNote
        selForm.IsDataChanged = True
        selForm.OperationType = GetString2(54286)
        selForm.SequenceNumber = ActionKind
        selForm.LoadCustomerGrid(Trim(txtCliente.Text))
        selForm.Text = GetString2(91858) & Trim(txtCliente.Text) & GetString2(480) & Trim(mskDeskConto.Text)
        selForm.ShowDialog()
        If selForm.IsSearchPending And selForm.DialogResultCode <> 27 Then
            IsCustomerChanged = True
            docNumber = Val(selForm.InvoiceYear)
            docSeries = selForm.DocumentNumber
            FillGridFromRecords(frmSel, docNumber, GetString2(54286), GetString2(106), docSeries)
            selForm.Close()
            flexFatture.Focus()
            Exit Sub
        End If

        ' Each selected entry is parsed by position: characters 1 to 5 give the number and 7 to 8
        ' the series, and character 6 is skipped. For "00042/AB", docNumber is 42 and docSeries is
        ' "AB". _excludedDocuments is read at the same index, so it must hold at least as many
        ' entries.
        For docIndex = 0 To selForm._selectedDocuments.Count - 1
            docNumber = Val(Mid(selForm._selectedDocuments(docIndex), 1, 5))
            docSeries = Mid(selForm._selectedDocuments(docIndex), 7, 2)
            excludedDoc = selForm._excludedDocuments(docIndex)
            ' A number that reads as zero or is not numeric skips the entry entirely.
            If docNumber > 0 Then

                ' The number and series go into the first blank slot among 1 to 300. If every slot
                ' is taken nothing is recorded, but LoadInvoice still runs below.
                For slot = 1 To 300
                    If Trim(ItemDescriptions(slot)) = "" Then
                        ItemDescriptions(slot) = docNumber.ToString
                        ItemUnits(slot) = docSeries
                        IsTotalsValid = True
                        Exit For
                    End If
                Next

                If AppState.UnitOfMeasure = GetString2(360) Then
                End If
                LoadInvoice(docNumber, GetString2(54286), GetString2(360), docSeries)
            End If
        Next

        selForm.Close()
        selForm = Nothing
        flexFatture.Focus()
    End Sub
    ''' <summary>
    ''' On return a holds 0 when the document passes and 99 when a check fails and a message has
    ''' been shown. Totals are recalculated first so that txtNetto matches the grid before the
    ''' instalments are compared with it.
    ''' </summary>
    Private Sub ValidateDocument(ByRef a As Short)
        Dim cellText As String
        Dim instalment As Decimal
        Dim instalmentsTotal As Decimal
        Dim difference As String
        Dim rowIndex As Integer
        Dim rowStart As Integer
        Dim itemCount As Integer

        a = 0

        Call RecalculateTotals(False)
        If Not IsDate(txtDataDoc.Text) Then
            txtDataDoc.Focus()
            MsgBoxOverrides.MsgBox(GetString2(29392), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, GetString2(1720))
            a = 99
            Exit Sub
        End If

        rowStart = 0
        itemCount = 0
        rowIndex = 0
        ' The Do body runs at least once and stops before the last grid row. With RowCount 5, rows
        ' 0 to 3 are read. Non-blank rows fill Items from index 1 upward, so Items must cover that
        ' many rows.
        With flexFatture
            Do

                cellText = Trim(.TextMatrix(rowIndex, 0))

                If Trim(cellText) <> "" Then

                    itemCount = itemCount + 1

                    Items(itemCount).Field1 = .TextMatrix(rowIndex, 0)
                    Items(itemCount).Field2 = .TextMatrix(rowIndex, 1)
                    Items(itemCount).Field12 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 2))
                    Items(itemCount).Field6 = .TextMatrix(rowIndex, 3)
                    Items(itemCount).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 5), 2)
                    Items(itemCount).Field4 = .TextMatrix(rowIndex, 6)

                    ' Column 7 is normalised as a decimal only when column 6 holds a nonzero
                    ' number. Otherwise it is kept as trimmed text.
                    If Val(Items(itemCount).Field4) <> 0 Then
                        Items(itemCount).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 7))
                    Else
                        Items(itemCount).Field10 = Trim(.TextMatrix(rowIndex, 7))
                    End If

                    ' Columns 9 and 10 are reduced to one of two fixed strings, depending on
                    ' whether they read as zero.
                    If Val(.TextMatrix(rowIndex, 9)) = 0 Then
                        Items(itemCount).Field7 = GetString2(1580)
                    Else
                        Items(itemCount).Field7 = GetString2(16796)
                    End If

                    ' Column 4 is rounded to the number of decimals held in
                    ' AppState.PaymentTermsDays.
                    Items(itemCount).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), AppState.PaymentTermsDays)

                    If Val(.TextMatrix(rowIndex, 10)) = 0 Then
                        Items(itemCount).Field11 = GetString2(1580)
                    Else
                        Items(itemCount).Field11 = GetString2(16796)
                    End If

                End If

                rowIndex = rowIndex + 1
            Loop While rowIndex < .RowCount - 1

        End With

        ' An invoice with no rows is rejected only when it is neither read-only nor dirty.
        If itemCount = 0 And Not IsReadOnly And Not IsDirty Then
            MsgBoxOverrides.MsgBox(GetString2(59302), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, GetString2(1720))
            a = 99
            Exit Sub
        End If

        ' Only the checked instalments are summed. If they total 60 + 40 = 100 against a net of
        ' 120, the message shows -20.00. A total of zero skips the comparison.
        instalmentsTotal = 0

        If chkScade0.Checked Then
            instalment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
            instalmentsTotal = instalmentsTotal + instalment
        End If

        If chkScade1.Checked Then
            instalment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            instalmentsTotal = instalmentsTotal + instalment
        End If

        If chkScade2.Checked Then
            instalment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            instalmentsTotal = instalmentsTotal + instalment
        End If

        If chkScade3.Checked Then
            instalment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
            instalmentsTotal = instalmentsTotal + instalment
        End If

        If instalmentsTotal <> 0 And instalmentsTotal <> Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)) Then
            difference = AmountFormatter.FormatDecimal(instalmentsTotal - Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2)
            MsgBoxOverrides.MsgBox(GetString2(91918) & difference & GetString2(92044), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, GetString2(1720))
            a = 99
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Does nothing while IsDirty is set. Unless chkNoScadAliq is checked, a missing first
    ''' instalment rate or an unchecked first instalment is replaced by a single instalment dated on
    ''' the document date. Totals are then recalculated before saving. The return values of
    ''' ConfirmSave and ValidateAndSave are not used, and IsGridModified is cleared whatever the
    ''' save outcome.
    ''' </summary>
    Private Sub OnDueDatesClick(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdOK.Click
        If IsDirty Then Exit Sub

        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox(GetString2(92112), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, GetString2(1720))
            Exit Sub
        End If

        IsPaymentFlagged = True

        If Not chkNoScadAliq.Checked Then
            If Val(txtAliqRata0.Text) = 0 Or Not chkScade0.Checked Then
                txtScade0.Text = txtDataDoc.Text
                chkScade0.Checked = True
                txtAliqRata0.Text = GetString2(92164)
                txtAliqRata1.Text = ""
                txtAliqRata2.Text = ""
                txtAliqRata3.Text = ""
                Call RecalculateTotals(False)
            End If
        End If

        If IsReadOnly Then
            ConfirmSave()
        Else
            ValidateAndSave()
        End If

        IsGridModified = False

    End Sub
    ''' <summary>
    ''' lst, as read after SaveInvoiceDocument, decides the path. 99 returns 27 and leaves the form
    ''' open, and 2 clears order links and closes with code 27. 1 reloads and reinitialises the
    ''' form, then closes with 13 for the matching CustomerAddress or asks for a number.
    ''' </summary>
    Private Function ConfirmSave() As Short
        Dim lst As Integer
        Dim askNumForm As frm_FT_AskNumSingle

        SaveInvoiceDocument(lst)

        ' Any result other than 1, 2 or 99 leaves here with the return value 0.
        If lst = 1 Then

            OnFormLoad()

            Call InitializeInvoice()

        ElseIf lst <> 2 And lst <> 99 Then
            Exit Function
        End If

        ' AndAlso keeps CustomerAddress from being compared unless the save result is 1.
        If lst = 1 AndAlso Trim(CustomerAddress) = GetString2(28486) Then
            DialogResultCode = 13
            _exitRequested = True
            Me.Close()
            Exit Function
        End If

        If lst = 99 Then
            ConfirmSave = 27
            Exit Function
        End If

        If lst = 2 Then
            ClearOrderLinks()
            DialogResultCode = 27
            _exitRequested = True
            Me.Close()
            Exit Function
        End If

        If lst = 1 Then

            ' The number dialog is modal. A pubResult of 2 closes the form with 27, and any other
            ' result stores the entered text in DocumentType2.
            askNumForm = New frm_FT_AskNumSingle
            askNumForm.pubNUMREGISTRO = ActionKind
            askNumForm.pubTipoDOC = GetString2(50548)
            askNumForm.ShowDialog()
            If askNumForm.pubResult = 2 Then
                DialogResultCode = 27
                _exitRequested = True
                Me.Close()
                Exit Function
            Else
                DocumentType2 = askNumForm.txtNumOp.Text
            End If

        End If

        ' Only the result-1 path reaches this point, because every other result has already left
        ' the function.
        If Not SetModCancella() Then

            DialogResultCode = 27
            _exitRequested = True
            Me.Close()
            Exit Function

        End If

        ConfirmSave = 0

        InvoiceNumberTextBox.Focus()

    End Function

    ''' <summary>
    ''' Unlike ValidateDocument, this scan reads every row, the last one included. A nonzero amount
    ''' in column 5 with a blank or excluded VAT code in column 6 stops the save with return value
    ''' 27. The message shows the zero-based row index.
    ''' </summary>
    Private Function ValidateAndSave() As Short
        Dim vatCode As String
        Dim amountText As String
        Dim rowIndex As Integer
        Dim result As Short

        ValidateAndSave = 0

        For rowIndex = 0 To flexFatture.RowCount - 1

            amountText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 5), 2)
            vatCode = Trim(flexFatture.TextMatrix(rowIndex, 6))

            If Val(amountText) <> 0 And (vatCode = "" Or vatCode = GetString2(1580)) Then
                MsgBoxOverrides.MsgBox(GetString2(28326) & rowIndex.ToString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
                ValidateAndSave = 27
                Exit Function
            End If

        Next

        result = 0

        Call SaveDocument(result)

        ' When IsSplitPayment is set, a result of 1 skips renumbering and reloading, and the
        ' function returns 0.
        If Not IsSplitPayment Then

            If result = 1 Then

                ProcessInvoiceNumbers()

                ClearOrderLinks()

                Call OnFormLoad()

                Call LoadInvoiceData()

                If Me.Visible Then txtDataDoc.Focus()

            End If

        End If

        If result = 99 Then
            ValidateAndSave = 27
            Exit Function
        End If

        If result = 2 Then

            ClearOrderLinks()

            DialogResultCode = 27
            _exitRequested = True

            Me.Close()
            Exit Function

        End If

        ValidateAndSave = 0

    End Function

    ''' <summary>
    ''' Writes the invoice number onto the records that match each distinct code in CodeColumn,
    ''' warning about codes that are not found and about multiple matches. The arrays are read from
    ''' index 1, and index 0 is ignored.
    ''' </summary>
    Private Sub UpdateApolloRecords()
        Dim seekKey As String
        Dim code As String
        Dim foundCount As Integer
        Dim index As Integer
        Dim otherIndex As Integer
        Dim firstFoundIndex As Short
        Dim recordCode As String

        foundCount = 0
        firstFoundIndex = 0

        ' Blanks every later copy of a code so that each code is processed once. {"7","9","7"}
        ' becomes {"7","9",""}.
        For index = 1 To UBound(CodeColumn)

            code = CodeColumn(index)

            For otherIndex = 1 To UBound(CodeColumn)
                If code = CodeColumn(otherIndex) And index <> otherIndex Then
                    CodeColumn(otherIndex) = ""
                End If
            Next

        Next

        For index = 1 To UBound(CodeColumn)

            If Trim(CodeColumn(index)) <> "" Then

                ' Only ActionKind values 1 to 4 open a table here.
                Select Case ActionKind

                    Case 1
                        Data.BatchRunner.RunOrderFive(GetString2(70), True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnBBTable(GetString2(70), True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnBFTable(GetString2(70), True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnBGTable(GetString2(70), True)

                End Select

                ' With a barcode other than ClientNote, a composite key made of the formatted
                ' code, a separator and the barcode locates a single record. Otherwise the code
                ' alone is sought and every following record with the same code is updated.
                If ItemBarcodes(index) <> AppState.ClientNote Then

                    seekKey = Val(CodeColumn(index)).ToString(GetString2(894)) & GetString2(59736) & ItemBarcodes(index)

                    Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(92264)))

                    If Apollo.ApolloAPI.sx_Seek(seekKey) <> 0 Then

                        foundCount = foundCount + 1

                        If firstFoundIndex = 0 Then firstFoundIndex = index

                        Call Apollo.ApolloAPI.sx_Replace(GetString2(29592), 1024, ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) & GetString2(330)))
                        Call Apollo.ApolloAPI.sx_Commit()

                    Else
                        MsgBoxOverrides.MsgBox(GetString2(60292) & CodeColumn(index) & GetString2(666) & ItemBarcodes(index), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
                    End If
                Else

                    Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(GetString2(30350)))

                    If Apollo.ApolloAPI.sx_Seek(Val(CodeColumn(index)).ToString(GetString2(894))) <> 0 Then

                        foundCount = foundCount + 1
                        If firstFoundIndex = 0 Then firstFoundIndex = index

                        Do
                            recordCode = Apollo.ApolloAPI.sx_GetString(GetString2(29616)).Trim

                            ' The walk depends on the selected order keeping records with equal
                            ' codes next to each other. It stops at the first record with a
                            ' different code.
                            If recordCode <> Val(CodeColumn(index)).ToString(GetString2(894)) Then Exit Do

                            Call Apollo.ApolloAPI.sx_Replace(GetString2(29592), 1024, ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) & GetString2(330)))
                            Call Apollo.ApolloAPI.sx_Commit()
                            Call Apollo.ApolloAPI.sx_Skip(1)

                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do

                        Loop

                    Else
                        MsgBoxOverrides.MsgBox(GetString2(60292) & CodeColumn(index) & GetString2(666) & ItemBarcodes(index), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
                    End If

                End If

            End If
            ' The close runs on every pass, so each non-blank code reopens its table through the
            ' Select Case above.
            Call Apollo.ApolloAPI.sx_Close()

        Next

        ' foundCount counts codes that were found, not records, so one code updating many records
        ' adds 1.
        If foundCount > 1 And Not AllowMultipleMatches Then
            MsgBoxOverrides.MsgBox(GetString2(92272), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, GetString2(1720))
        End If

        If foundCount = 1 Then
        End If

    End Sub

End Class
End Namespace
