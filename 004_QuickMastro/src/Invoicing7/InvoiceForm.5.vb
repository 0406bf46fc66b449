' Fills and saves the invoice lines held in the flexFatture grid. There are two import paths.
' OnImportClick takes documents chosen in a ConversionImport.ImportForm dialog.
' OnSearchClick/ImportFromApollo copies fixed-width line records from an Apollo table straight
' into empty grid rows. ValidateDocument copies non-blank grid rows into the shared Rows array in
' a fixed column-to-field mapping, and ImportFromApollo writes that same mapping back into the
' grid. OnSaveClick sends work to CancelDocument or ValidateAndCommitRows, depending on
' _cancelMode; each one reacts to the intK status code its save routine sets.
Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Cleared at the end of every OnSaveClick that gets past the customer check, whatever the save
    ''' outcome was.
    ''' </summary>
    Dim _pendingSave As Boolean
    ''' <summary>
    ''' Document numbers stored as text, filled from index 1 upward by OnImportClick (slot 0 is
    ''' never written there), parallel to _documentValues at the same index.
    ''' </summary>
    Dim _rowNumbers() As String

    ''' <summary>
    ''' Needs a customer code first. The dialog's results are read after ShowDialog returns, while
    ''' FRP is still referenced.
    ''' </summary>
    Private Sub OnImportClick(sender As System.Object, e As System.EventArgs) Handles cmdImportOF.Click
        Dim i As Integer
        Dim intok As Integer
        Dim strRG As String

        If Trim(txtCliente.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59492), vbInformation, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim FRP = New ConversionImport.ImportForm
        With FRP
            .SelectedCode = Me.Name
            .DialogFilter = InvoiceNumberTextBox.Text & Resources2.StringTable.GetString2(684) & SessionState.AppState.ClientNote
            .IsDataChanged = True
            .OperationType = Resources2.StringTable.GetString2(55262)
            .SequenceNumber = BranchId
            .LoadCustomerGrid(Trim(txtCliente.Text))
            .Text = Resources2.StringTable.GetString2(99778) & Trim(txtCliente.Text) & Resources2.StringTable.GetString2(480) & Trim(mskDeskConto.Text)
            .ShowDialog()
            ' Both operands are evaluated because And does not short-circuit. Any other result,
            ' including a dialog result of 27, falls to the multi-document loop below.
            If .IsSearchPending = True And .DialogResultCode <> 27 Then
                _hasImported = True
                intok = Val(.InvoiceYear)
                strRG = .DocumentNumber
                AddInvoiceRows(FRP, intok, Resources2.StringTable.GetString2(55262), Resources2.StringTable.GetString2(106), strRG)
                .Close()
                flexFatture.Focus()
            Else
                ' Each selected entry is parsed positionally: characters 1–5 give the numeric
                ' document number and characters 7–8 give the second key. For example, "00042-X1"
                ' yields intok 42 and strRG "X1".
                For i = 0 To ._selectedDocuments.Count - 1
                    intok = Val(Mid(._selectedDocuments.Item(i), 1, 5))
                    strRG = Mid(._selectedDocuments.Item(i), 7, 2)
                    Dim strcod As String
                    strcod = ._excludedDocuments.Item(i)
                    ' Entries whose first five characters are not numeric, or are zero, give intok
                    ' 0 and are skipped entirely.
                    If intok > 0 Then
                        Dim lcnt As Integer
                        ' The first blank slot gets the pair. If every slot is full, nothing is
                        ' recorded, but LoadFatturaData below still runs for the document.
                        For lcnt = 1 To UBound(_rowNumbers)
                            If Trim(_rowNumbers(lcnt)) = "" Then
                                _rowNumbers(lcnt) = intok.ToString
                                _documentValues(lcnt) = strRG
                                _hasChanges = True
                                Exit For
                            End If
                        Next
                        LoadFatturaData(intok, Resources2.StringTable.GetString2(55262), Resources2.StringTable.GetString2(360), strRG)
                    End If
                Next
                .Close()
                FRP = Nothing
                flexFatture.Focus()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sets intK to 99 on failure and otherwise leaves it as the caller passed it, so the caller
    ''' must initialise it. Totals are recalculated before the rows are read.
    ''' </summary>
    Private Sub ValidateDocument(ByRef intK As Short)
        Dim r As Integer
        Dim ctrlarea As String
        Dim i As Integer

        Call RecalculateTotals(False)

        ' A non-date document date stops validation before any row is copied into Rows.
        If IsDate(txtDataDoc.Text) = False Then
            txtDataDoc.Focus()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), vbExclamation, Resources2.StringTable.GetString2(1720))
            intK = 99
            Exit Sub
        End If

        i = 0
        r = 0
        With flexFatture
            ' Do…Loop While runs at least once, so row 0 is always read, and the final grid row is
            ' never read. With RowCount 5, rows 0–3 are examined.
            Do
                ctrlarea = Trim(flexFatture.TextMatrix(i, 0))
                If Trim(ctrlarea) <> "" Then
                    ' r counts only rows with a non-blank column 0, so Rows is compacted from
                    ' index 1 with no gaps. Three filled grid rows at 0, 2 and 3 become
                    ' Rows(1..3).
                    r = r + 1
                    Rows(r).Field1 = flexFatture.TextMatrix(i, 0)
                    Rows(r).Field2 = flexFatture.TextMatrix(i, 1)
                    Rows(r).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(i, 2))
                    Rows(r).Field6 = flexFatture.TextMatrix(i, 3)
                    Rows(r).Field3 = Formatting.AmountFormatter.FormatAmountText(flexFatture.TextMatrix(i, 5), 2)
                    Rows(r).Field4 = flexFatture.TextMatrix(i, 6)
                    ' Column 7 is normalised as a decimal only when column 6 holds a non-zero
                    ' number; otherwise its trimmed text is kept as is.
                    If Val(Rows(r).Field4) <> 0 Then
                        Rows(r).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(i, 7))
                    Else
                        Rows(r).Field10 = Trim(flexFatture.TextMatrix(i, 7))
                    End If

                    ' Columns 9 and 10 are reduced to two flag strings: a value of zero maps to
                    ' one, and anything else maps to the other.
                    If Val(flexFatture.TextMatrix(i, 9)) = 0 Then
                        Rows(r).Field7 = Resources2.StringTable.GetString2(1580)
                    Else
                        Rows(r).Field7 = Resources2.StringTable.GetString2(16796)

                    End If
                    Rows(r).Field8 = Formatting.AmountFormatter.FormatAmountText(flexFatture.TextMatrix(i, 4), SessionState.AppState.PaymentTermsDays)
                    If Val(flexFatture.TextMatrix(i, 10)) = 0 Then
                        Rows(r).Field11 = Resources2.StringTable.GetString2(1580)
                    Else
                        Rows(r).Field11 = Resources2.StringTable.GetString2(16796)
                    End If

                End If
                i = i + 1
            Loop While i < .RowCount - 1
        End With

        ' An empty grid is an error only when the form is neither in cancel mode nor cancel-only.
        If r = 0 And _cancelMode = False And _isCancelOnly = False Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            intK = 99
        End If
    End Sub

    ''' <summary>
    ''' Does nothing in cancel-only mode or without a customer. The Short results of CancelDocument
    ''' and ValidateAndCommitRows are discarded, so failures are reported only through their own
    ''' messages and form closing.
    ''' </summary>
    Private Sub OnSaveClick(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        If _isCancelOnly = True Then Exit Sub
        If Trim(txtCliente.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99828), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        _includeDetails = True
        _isCancelled = False
        If _cancelMode = True Then
            CancelDocument()
        Else

            ValidateAndCommitRows()

        End If

        _pendingSave = False
    End Sub

    ''' <summary>
    ''' SaveInvoice2 sets intK. Only a status of 1 continues past the first check, and each abort
    ''' path sets DialogResultCode to 27 before closing the form.
    ''' </summary>
    Private Function CancelDocument() As Short
        Dim intK As Integer
        Call SaveInvoice2(intK)
        If intK = 1 Then
            Call LoadInvoice()
        Else
            Exit Function
        End If
        If intK = 2 Then
            DialogResultCode = 27
            HasUnsavedChanges = True
            Me.Close()
            Exit Function
        End If
        ' When ActionCode matches this value, the form closes with code 13 right after the reload,
        ' without asking for a number.
        If Trim(ActionCode) = Resources2.StringTable.GetString2(28486) Then
            DialogResultCode = 13
            HasUnsavedChanges = True
            Me.Close()
            Exit Function
        End If
        If intK = 1 Then

            ' Asks for a single number for this branch and document type. A pubResult of 2
            ' abandons the form; otherwise the typed number becomes InvoiceNumber before
            ' SetModCancella runs.
            Dim frm = New QuickMastro.frm_FT_AskNumSingle
            frm.pubNUMREGISTRO = BranchId
            frm.pubTipoDOC = Resources2.StringTable.GetString2(55270)
            frm.ShowDialog()
            If frm.pubResult = 2 Then
                DialogResultCode = 27
                HasUnsavedChanges = True
                Me.Close()
                Exit Function
            Else
                InvoiceNumber = frm.txtNumOp.Text
            End If
        End If
        If SetModCancella() = False Then
            DialogResultCode = 27
            HasUnsavedChanges = True
            Me.Close()
            Exit Function
        End If
        InvoiceNumberTextBox.Focus()
    End Function

    ''' <summary>
    ''' Returns 27 when a row check fails or the save reports 99, and 0 otherwise, including after a
    ''' successful save (1) that reloads the invoice.
    ''' </summary>
    Private Function ValidateAndCommitRows() As Short

        Dim intK As Short
        Dim strrg As String
        Dim strArt As String
        Dim i As Integer

        intK = 0
        ' Scans every grid row, including the last one that ValidateDocument skips.
        For i = 0 To flexFatture.RowCount - 1
            strrg = Formatting.AmountFormatter.FormatAmountText(flexFatture.TextMatrix(i, 5), 2)
            strArt = Trim(flexFatture.TextMatrix(i, 6))
            ' A row with a non-zero amount in column 5 must have column 6 filled with something
            ' other than this value. The message appends the zero-based grid row index.
            If Val(strrg) <> 0 And (strArt = "" Or strArt = Resources2.StringTable.GetString2(1580)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28326) & i.ToString, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                ValidateAndCommitRows = 27
                Exit Function
            End If
        Next i
        ' intK starts at 0. Status 1 reloads the invoice only when _isCancelled is still False,
        ' and focus moves to the date only if the form is shown.
        Call SaveInvoice(intK)
        If intK = 1 And _isCancelled = False Then
            LoadInvoice()
            If Me.Visible = True Then txtDataDoc.Focus()
        End If
        If intK = 99 Then
            ValidateAndCommitRows = 27
            Exit Function
        End If
        If intK = 2 Then
            DialogResultCode = 27
            HasUnsavedChanges = True
            Me.Close()
            Exit Function
        End If
        ValidateAndCommitRows = 0
    End Function

    ''' <summary>
    ''' Requires a customer, then runs the Apollo import and returns focus to the grid.
    ''' </summary>
    Private Sub OnSearchClick(sender As System.Object, e As System.EventArgs) Handles cmdPromemoria.Click
        If Trim(txtCliente.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99884), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If
        ImportFromApollo()
        flexFatture.Focus()

    End Sub

    ''' <summary>
    ''' Shows the AccountImport5 dialog modally first. Then it reads records matching invoice number
    ''' plus customer, and appends every non-blank line to the first free grid rows before
    ''' recalculating totals.
    ''' </summary>
    Private Sub ImportFromApollo()
        Dim intrg As Integer
        Dim intcnt As Integer
        Dim strrg As String
        Dim strRecFattura As String
        Dim strRecFornitore As String

        Dim strFornitore As String
        Dim strFattura As String

        Dim iris As Integer
        Dim intRow As Integer
        Dim sql As String
        Dim i As Integer

        Dim FRP = New AccountImport5.ImportForm
        FRP.ImportaDati(txtCliente.Text, InvoiceNumberTextBox.Text)
        FRP.FrameImport.Visible = True
        FRP.ShowDialog()
        FRP.Close()
        FRP.Dispose()
        strFornitore = txtCliente.Text
        strFattura = InvoiceNumberTextBox.Text
        Data.BatchRunner.OpenTable(Resources2.StringTable.GetString2(70), True)
        Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
        ' The seek key is the untrimmed invoice number text followed directly by the customer
        ' text, with no separator or padding added.
        sql = InvoiceNumberTextBox.Text & strFornitore

        If Apollo.ApolloAPI.sx_Seek(sql) <> 0 Then
            iris = 1
            intRow = 0
            ' intRow starts at the first row with an empty column 0, or stays 0 if none is found;
            ' the loop further down skips filled rows anyway.
            With flexFatture
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) = "" Then
                        intRow = i
                        Exit For
                    End If
                Next
            End With
            Do
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnACArea)
                strRecFattura = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93306)).Trim()
                strRecFornitore = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim()
                ' Each matching record adds 15 to iris, so iris takes the values 1, 16, 31, … and
                ' the cap of 1465 admits at most 98 records (the 98th has iris 1456).
                If strRecFattura = strFattura And strFornitore = strRecFornitore And iris < 1465 Then
                    ' Runs 16 times per record with intcnt 1–16, so Rows(1..16) is overwritten by
                    ' each record and serves only as a staging area for the grid.
                    For intrg = iris To iris + 15
                        intcnt = 1 + (intrg - iris)
                        With flexFatture
                            strrg = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & intcnt.ToString(Resources2.StringTable.GetString2(498)))
                            ' Each line field is fixed-width: the code is at 1–13 and the
                            ' description at 14–83. A blank code clears the staging entry and
                            ' writes nothing to the grid.
                            Rows(intcnt).Field1 = Trim(Mid(strrg, 1, 13))
                            Rows(intcnt).Field2 = Trim(Mid(strrg, 14, 70))
                            If Trim(Rows(intcnt).Field1) = "" Then
                                Rows(intcnt).Field3 = ""
                                Rows(intcnt).Field4 = ""
                                Rows(intcnt).Field12 = ""
                                Rows(intcnt).Field6 = ""
                                Rows(intcnt).Field7 = Resources2.StringTable.GetString2(1580)
                                Rows(intcnt).Field8 = ""
                                Rows(intcnt).Field10 = ""
                                Rows(intcnt).Field9 = ""
                                Rows(intcnt).Field11 = Resources2.StringTable.GetString2(1580)
                            Else
                                Rows(intcnt).Field3 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(strrg, 84, 16))), 2)
                                ' As in ValidateDocument, the value at 137–152 is formatted as a
                                ' 2-decimal number only when the field at 100–109 is non-zero;
                                ' otherwise it is copied untrimmed.
                                If Val(Mid(strrg, 100, 10)) <> 0 Then
                                    Rows(intcnt).Field4 = Trim(Mid(strrg, 100, 10))
                                    Rows(intcnt).Field10 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(strrg, 137, 16))), 2)
                                Else
                                    Rows(intcnt).Field4 = Trim(Mid(strrg, 100, 10))
                                    Rows(intcnt).Field10 = Mid(strrg, 137, 16)
                                End If
                                Rows(intcnt).Field12 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(strrg, 161, 7))), 2)
                                Rows(intcnt).Field6 = Trim(Mid(strrg, 115, 5))
                                If Mid(strrg, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                    Rows(intcnt).Field7 = Resources2.StringTable.GetString2(1580)
                                Else
                                    Rows(intcnt).Field7 = Resources2.StringTable.GetString2(16796)
                                End If
                                Rows(intcnt).Field8 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(strrg, 121, 16))), SessionState.AppState.PaymentTermsDays)
                                Rows(intcnt).Field9 = Trim(Mid(strrg, 153, 7))
                                If Mid(strrg, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                                    Rows(intcnt).Field11 = Resources2.StringTable.GetString2(1580)
                                Else
                                    Rows(intcnt).Field11 = Resources2.StringTable.GetString2(16796)
                                End If
                                ' Skips rows already filled but stops at the last row, so once the
                                ' grid is full the last row is overwritten by each further line.
                                Do While intRow < .RowCount - 1 AndAlso Trim(.TextMatrix(intRow, 0)) <> ""
                                    intRow += 1
                                Loop
                                .TextMatrix(intRow, 0) = Rows(intcnt).Field1
                                .TextMatrix(intRow, 1) = Rows(intcnt).Field2
                                .TextMatrix(intRow, 5) = Rows(intcnt).Field3
                                .TextMatrix(intRow, 6) = Rows(intcnt).Field4
                                .TextMatrix(intRow, 7) = Rows(intcnt).Field10
                                .TextMatrix(intRow, 2) = Rows(intcnt).Field12
                                .TextMatrix(intRow, 3) = Rows(intcnt).Field6
                                .TextMatrix(intRow, 4) = Rows(intcnt).Field8
                                ' The grid flag uses a different string from the Rows flag for the
                                ' non-default case, so the two are not interchangeable.
                                If Rows(intcnt).Field7 = Resources2.StringTable.GetString2(1580) Then
                                    .TextMatrix(intRow, 9) = Resources2.StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(intRow, 9) = Resources2.StringTable.GetString2(8578)
                                End If
                                If Rows(intcnt).Field11 = Resources2.StringTable.GetString2(1580) Then
                                    .TextMatrix(intRow, 10) = Resources2.StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(intRow, 10) = Resources2.StringTable.GetString2(8578)
                                End If
                                intRow = intRow + 1
                            End If
                        End With
                    Next
                Else
                    Exit Do
                End If
                ' Advances one record and stops at end of file; a non-matching record also ends
                ' the loop, relying on the seek order grouping matches together.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                iris = iris + 15
            Loop
        End If
        ' Tables are closed and totals recalculated whether or not the seek found anything.
        Apollo.ApolloAPI.sx_CloseAll()
        RecalculateTotals(False)
    End Sub

End Class
End Namespace
