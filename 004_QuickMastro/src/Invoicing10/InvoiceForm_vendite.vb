' The form's sales-side actions work from the flexFatture grid. Documents for the entered customer
' are imported through ImportForm. Grid rows are copied into _invoiceRows, and extra account codes
' from AccountSelectionForm are collected into _extraCodes before saving. The batch buttons run
' ProcessInvoiceLines, which calls ValidateAndBuildRows, then the account dialog, then
' ValidateGridLines, ReplaceMatchingRecords and LoadInvoiceData. cmdOK reaches ValidateGridLines
' or RunPaymentFlow directly. ConfirmOnly and FlagPending must be set before ValidateGridLines
' runs, because FlagPending decides whether it reloads the data itself.
Imports AccountSelection2
Imports ConversionImport
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

#Region "Aggiunta nuova riga "


    ''' <summary>
    ''' Needs a customer code first. The import dialog ends one of two ways: a single pending
    ''' document goes to LoadInvoiceRows, or each document picked in the dialog is recorded and
    ''' imported one at a time.
    ''' </summary>
    Private Sub OnSearchClick(sender As Object, e As EventArgs) Handles cmdImportDDT.Click
        If Trim(txtCliente.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(91780), MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else
            Dim Loop1 As Object
            Dim Loop2 As Object
            Dim DDTdeleted As String
            Dim Riga As Integer
            Dim F As New ImportForm
            F.SelectedCode = Name
            F.DialogFilter = InvoiceNumberBox.Text & StringTable.GetString2(684) & AppState.ClientNote
            F.IsDataChanged = True
            F.OperationType = StringTable.GetString2(54286)
            F.SequenceNumber = ActionMode
            F.LoadCustomerGrid(Trim(txtCliente.Text))
            F.Text = StringTable.GetString2(91858) & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)
            F.ShowDialog()

            Dim TipoOpe As String
            ' This branch runs when the dialog reports a pending search and did not end with code
            ' 27. The row number comes from InvoiceYear through Val, so non-numeric text gives 0.
            If F.IsSearchPending And F.DialogResultCode <> 27 Then
                _isPrinted = True
                Riga = Val(F.InvoiceYear)
                TipoOpe = F.DocumentNumber
                LoadInvoiceRows(F, Riga, StringTable.GetString2(54286), StringTable.GetString2(106), TipoOpe)
                F.Close()
                flexFatture.Focus()
            Else

                Dim UM As String
                For Loop1 = 0 To F._selectedDocuments.Count - 1
                    ' Each selected entry is fixed-width text. Characters 1–5 hold the number and
                    ' characters 7–8 a two-character code, so "00042 XY" gives Riga 42 and UM
                    ' "XY". A blank or non-numeric prefix gives 0, and that entry is skipped.
                    Riga = Val(Mid(F._selectedDocuments.Item(Loop1), 1, 5))
                    UM = Mid(F._selectedDocuments.Item(Loop1), 7, 2)
                    DDTdeleted = F._excludedDocuments.Item(Loop1)
                    If Riga > 0 Then

                        ' Puts the number and its code into the first blank slot among indexes 1
                        ' to 300 and sets SlotsChanged. When all 300 slots are filled nothing is
                        ' stored, but the import below still runs.
                        For Loop2 = 1 To 300
                            If Trim(InvoiceIds(Loop2)) = "" Then
                                InvoiceIds(Loop2) = Riga.ToString
                                InvoiceDescriptions(Loop2) = UM
                                SlotsChanged = True
                                Exit For
                            End If
                        Next

                        ImportInvoiceRecords(Riga, StringTable.GetString2(54286), StringTable.GetString2(360), UM)
                    End If

                Next

                F.Close()
                F = Nothing
                flexFatture.Focus()

            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The form is disabled while processing so the button can't be clicked again mid-run. _isDirty
    ''' is cleared whatever the result.
    ''' </summary>
    Private Sub OnConfirmClick(sender As Object, e As EventArgs) Handles cmdMultipla.Click
        Me.Enabled = False
        Dim SenzaStampa As Object = ProcessInvoiceLines(True)
        Me.Enabled = True
        If SenzaStampa Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, "")
        End If
        _isDirty = False
    End Sub

    ''' <summary>
    ''' Same flow as the other batch button, but passes False, which ends up in ConfirmOnly.
    ''' </summary>
    Private Sub OnPreviewClick(sender As Object, e As EventArgs) Handles cmdMultipleNoPrint.Click
        Me.Enabled = False
        Dim SenzaStampa As Boolean = ProcessInvoiceLines(False)
        Me.Enabled = True
        If SenzaStampa Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
        _isDirty = False
    End Sub

    ''' <summary>
    ''' Returns True only when the rows validate, at least one extra code is picked within capacity,
    ''' and the user confirms. FlagPending is set to True so that ValidateGridLines skips its own
    ''' reload; the reload is done here after ReplaceMatchingRecords instead.
    ''' </summary>
    Private Function ProcessInvoiceLines(TestPrint As Boolean) As Boolean
        ProcessInvoiceLines = True
        ConfirmOnly = TestPrint
        FlagPending = True
        Dim CtrlCodice As String
        Dim IndexEx As Integer
        Dim I As Integer
        Dim kk As Integer
        Dim Ok As Short
        ' Clears every slot of _extraCodes so codes from an earlier run can't be kept.
        kk = UBound(_extraCodes)
        For I = 0 To kk
            _extraCodes(I) = ""
        Next
        ' ValidateAndBuildRows sets Ok to 99 only on failure and otherwise leaves it at 0.
        ValidateAndBuildRows(Ok)
        If Ok <> 99 Then
            Dim U As String = ""
            U = Replace(U, StringTable.GetString2(1308), StringTable.GetString2(480))
            AppState.CurrentCode = U
            AppState.CurrentDescription = StringTable.GetString2(30560)
            AppState.InputBoxAllowCreate = True
            AppState.InputBoxTextCli = StringTable.GetString2(36966)
            AppState.InputBoxTextAlert = StringTable.GetString2(36966)
            AppState.InputBoxTextFtSalePrice = StringTable.GetString2(36966)
            AppState.InputBoxTextPrev = StringTable.GetString2(36966)
            AppState.InputBoxTextFtCosto = StringTable.GetString2(36966)
            AppState.InputBoxTextFtLotti = StringTable.GetString2(36966)
            AppState.InputBoxTextFtPurchase = StringTable.GetString2(36966)
            AppState.InputBoxTextBuono = StringTable.GetString2(36966)
            AppState.InputBoxLength = StringTable.GetString2(58)
            Dim F As New AccountSelectionForm
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then F.ShowDialog()
            ' A non-empty AppState.CurrentCode after the dialog is what lets the selection grid be
            ' read.
            If AppState.CurrentCode <> "" Then
                IndexEx = 0
                With F.FlexConti
                    For I = 0 To .RowCount - 1

                        CtrlCodice = .get_TextMatrix(I, 0).Trim
                        ' Rows whose column 0 matches string 1580 are skipped. Every other row
                        ' adds its column 1 text to _extraCodes in grid order.
                        If CtrlCodice <> StringTable.GetString2(1580) Then
                            _extraCodes(IndexEx) = .get_TextMatrix(I, 1)
                            IndexEx = IndexEx + 1
                            ' The limit trips when the count reaches UBound. With UBound 10, nine
                            ' codes are accepted; the tenth makes IndexEx 10, so a message is
                            ' shown and False is returned.
                            If IndexEx >= UBound(_extraCodes) Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108398) & UBound(_extraCodes).ToString & StringTable.GetString2(108466), MsgBoxStyle.Information, StringTable.GetString2(53912))
                                ProcessInvoiceLines = False
                                Exit Function
                            End If
                        End If
                    Next
                End With
                F.Close()
                If IndexEx > 0 Then

                    ' Ok is reused to hold the button result. DefaultButton2 makes Cancel the
                    ' default, so pressing Enter declines.
                    Ok = QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108474), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, StringTable.GetString2(53912))

                    If Ok = MsgBoxResult.Ok Then
                        ' Saves the rows, replaces matching records and reloads. Focus is only
                        ' moved when the form is visible.
                        ValidateGridLines()
                        ReplaceMatchingRecords()
                        LoadInvoiceData()
                        If Me.Visible Then txtDataDoc.Focus()
                    Else

                        ProcessInvoiceLines = False
                    End If
                Else
                    ' No code survived the filter, so nothing is saved and False is returned.
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108570), MsgBoxStyle.Information, StringTable.GetString2(53912))
                    ProcessInvoiceLines = False
                End If
            Else
                F.Close()
            End If
        Else
            ProcessInvoiceLines = False
        End If
    End Function


    ''' <summary>
    ''' Copies every grid row with a non-blank column 0 into _invoiceRows, starting at index 1. Ok
    ''' is set to 99 when the date is invalid or when no row is found and the message isn't
    ''' suppressed.
    ''' </summary>
    Private Sub ValidateAndBuildRows(ByRef Ok As Short)
        ' Totals are recalculated before the rows are read.
        RecalculateTotals(False)
        If Not IsDate(txtDataDoc.Text) Then

            txtDataDoc.Focus()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(29392), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Ok = 99

        Else

            Dim K As Integer, Sk As String
            Dim ArLine As Integer
            ArLine = 0
            K = 0

            With flexFatture

                ' Rows are packed without gaps. Grid rows "A", blank, "B" fill _invoiceRows(1) and
                ' (2), and slot 0 is not written.
                Do
                    Sk = Trim(.get_TextMatrix(K, 0))
                    If Trim(Sk) <> "" Then
                        ArLine = ArLine + 1
                        _invoiceRows(ArLine).Field1 = .get_TextMatrix(K, 0)
                        _invoiceRows(ArLine).Field2 = .get_TextMatrix(K, 1)
                        _invoiceRows(ArLine).Field12 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(K, 2))
                        _invoiceRows(ArLine).Field6 = .get_TextMatrix(K, 3)
                        ' Column 5 is rounded to 2 decimals. Column 4 is rounded further down to
                        ' AppState.PaymentTermsDays decimals.
                        _invoiceRows(ArLine).Field3 = AmountFormatter.RoundToDecimals(.get_TextMatrix(K, 5), 2)
                        _invoiceRows(ArLine).Field4 = .get_TextMatrix(K, 6)
                        ' Column 7 is normalised as a decimal only when column 6 is numerically
                        ' non-zero; otherwise it is kept as trimmed text.
                        If Val(_invoiceRows(ArLine).Field4) <> 0 Then
                            _invoiceRows(ArLine).Field10 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(K, 7))
                        Else
                            _invoiceRows(ArLine).Field10 = Trim(.get_TextMatrix(K, 7))
                        End If
                        ' Columns 9 and 10 become flags: a zero or non-numeric value gives string
                        ' 1580, anything else gives string 16796.
                        If Val(.get_TextMatrix(K, 9)) = 0 Then
                            _invoiceRows(ArLine).Field7 = StringTable.GetString2(1580)
                        Else
                            _invoiceRows(ArLine).Field7 = StringTable.GetString2(16796)
                        End If
                        _invoiceRows(ArLine).Field8 =
                            AmountFormatter.RoundToDecimals(
                                .get_TextMatrix(K, 4), AppState.PaymentTermsDays)
                        _invoiceRows(ArLine).Field9 = .get_TextMatrix(K, 8)
                        If Val(.get_TextMatrix(K, 10)) = 0 Then
                            _invoiceRows(ArLine).Field11 = StringTable.GetString2(1580)
                        Else
                            _invoiceRows(ArLine).Field11 = StringTable.GetString2(16796)
                        End If
                    End If
                    K = K + 1
                Loop While K < .RowCount
            End With

            ' An empty grid is only an error when neither _attachmentLockedByPdf nor
            ' SuppressInfoMessage is set; otherwise Ok is left unchanged.
            If ArLine = 0 And Not _attachmentLockedByPdf And Not SuppressInfoMessage Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(108698), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Ok = 99
            Else
                Dim TotImp As Decimal

                TotImp = 0
                If TotImp <> 0 _
                    And Not (TotImp = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))) Then

                    Dim errtot As String
                    errtot = AmountFormatter.FormatDecimal(
                        TotImp - Val(
                            AmountFormatter.NormalizeDecimalText(
                                txtNetto.Text)), 2)
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(91918) & errtot & StringTable.GetString2(92044), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Ok = 99

                Else

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while SuppressInfoMessage is set. FlagPending is set to False here so
    ''' ValidateGridLines reloads the data after a successful save.
    ''' </summary>
    Private Sub OnConfirmSaveClick(sender As Object, e As EventArgs) Handles cmdOK.Click
        If SuppressInfoMessage Then Exit Sub
        If Trim(txtCliente.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(92112), MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Else
            ConfirmOnly = True
            FlagPending = False
            If _attachmentLockedByPdf Then
                RunPaymentFlow()
            Else
                ValidateGridLines()
            End If
            _isDirty = False
        End If
    End Sub

    ''' <summary>
    ''' The return value is 0 on every path. A total above 400 stops the flow before anything is
    ''' saved. After that, only xOk 1 from SaveInvoiceBatch goes on to SaveInvoices and the steps
    ''' below.
    ''' </summary>
    Private Function RunPaymentFlow() As Short
        Dim xOk As Integer
        If Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)) > 400 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(238844), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            RunPaymentFlow = 0
            Exit Function
        End If
        SaveInvoiceBatch(xOk)
        If xOk = 1 Then
            SaveInvoices()
        Else
            Exit Function
        End If
        If xOk = 2 Then
            ReplaceMatchingRecords()
            ClosingMode = 27
            IsAborted = True
            Me.Close()
            Exit Function
        End If
        ' When the trimmed CustomerCity matches string 28486, the form closes with ClosingMode 13
        ' instead of asking for a number.
        If Trim(CustomerCity) = StringTable.GetString2(28486) Then
            ClosingMode = 13
            IsAborted = True
            Me.Close()
            Exit Function
        End If
        If xOk = 1 Then
            ' Asks for the document number. A dialog result of 2 closes the form with ClosingMode
            ' 27; otherwise the typed text becomes InvoiceNumber.
            Dim fDNS As New QuickMastro.frm_FT_AskNumSingle
            fDNS.pubNUMREGISTRO = ActionMode
            fDNS.ShowDialog()
            If fDNS.pubResult = 2 Then
                ClosingMode = 27
                IsAborted = True
                Me.Close()
                Exit Function
            End If
            InvoiceNumber = fDNS.txtNumOp.Text
        End If
        ' If SetModCancella returns False, the form closes as aborted with ClosingMode 27.
        If SetModCancella() = False Then
            ClosingMode = 27
            IsAborted = True
            Me.Close()
            Exit Function
        End If
        InvoiceNumberBox.Focus()

    End Function

    ''' <summary>
    ''' Returns 27 when a row fails a check or the save reports 99, and 0 otherwise. A total above
    ''' 400 also returns 0, after a warning and with nothing saved.
    ''' </summary>
    Private Function ValidateGridLines() As Short
        If Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)) > 400 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(238844), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ValidateGridLines = 0
            Exit Function
        End If
        ValidateGridLines = 0
        Dim I As Integer
        Dim xOk As Short = 0
        Dim prezzo0 As String, prezzo1 As String

        Dim TestCausale As String

        For I = 0 To flexFatture.RowCount - 1
            prezzo0 = AmountFormatter.RoundToDecimals(flexFatture.get_TextMatrix(I, 5), 2)
            prezzo1 = Trim(flexFatture.get_TextMatrix(I, 6))
            ' A row with a non-zero price in column 5 and a blank column 6 (or one matching string
            ' 1580) is rejected. Its 0-based index is shown, so price "12.50" with an empty column
            ' 6 on the first row reports 0.
            If Val(prezzo0) <> 0 And (prezzo1 = "" Or prezzo1 = StringTable.GetString2(1580)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(28326) & I.ToString, MsgBoxStyle.Information, StringTable.GetString2(1720))
                ValidateGridLines = 27
                Exit Function
            End If

            TestCausale = Trim(flexFatture.get_TextMatrix(I, 0))
            ' For rows whose column 0 matches string 31160, a zero price is only allowed when
            ' column 11 is 100. Price 0 with 50 is rejected; price 0 with 100 passes.
            If TestCausale = Trim(StringTable.GetString2(31160)) Then
                Dim PercentVal As Decimal = Val(flexFatture.get_TextMatrix(I, 11))
                Dim PriceVal As Decimal = Val(AmountFormatter.RoundToDecimals(flexFatture.get_TextMatrix(I, 5), 2))
                If PriceVal = 0 And PercentVal <> 100 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(97206) & TestCausale, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    ValidateGridLines = 27
                    Exit Function
                End If
            End If
        Next


        ' SaveInvoice sets xOk. A value of 1 runs SaveInvoices and both ID passes, 99 makes this
        ' function return 27, and 2 replaces matching records and closes the form as aborted.
        SaveInvoice(xOk)
        If xOk = 1 Then
            SaveInvoices()
            ProcessSelectedIds()
            ProcessReferenceIds()
        End If
        ' The reload here happens only on the cmdOK path, where FlagPending is False.
        ' ProcessInvoiceLines sets FlagPending to True and reloads by itself.
        If xOk = 1 And Not FlagPending Then
            ReplaceMatchingRecords()
            LoadInvoiceData()
            If Me.Visible Then txtDataDoc.Focus()
        End If
        If xOk = 99 Then
            ValidateGridLines = 27
        Else
            If xOk = 2 Then
                ReplaceMatchingRecords()
                ClosingMode = 27
                IsAborted = True
                Me.Close()
                Exit Function
            Else
                ValidateGridLines = 0
            End If
        End If
    End Function

End Class
End Namespace
