' Imports a set of delivery documents into the invoice grid, then checks and saves the invoice and
' stamps the source records with the invoice number. The import button opens an import dialog
' filtered to the current customer. If one document is chosen, its rows are loaded directly. If
' several are picked, each is recorded in DescriptionList and UnitList and passed to
' ProcessInvoice. The OK button first fills in a default payment installment where needed, then
' either calls ProcessSaveAction (when IsCancelMode is set) or ValidateRows. These paths share
' form-level state: QuantityList, DiscountList, ResultCode, IsCancelledExit and the SearchMode
' register number.
Imports Microsoft.Web.WebView2.Core
Imports Microsoft.Web.WebView2.WinForms
Imports UC_FLEXGRID
Imports MigraDoc
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.Rendering

Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip

Imports System.Runtime
Imports System.Math
Imports DGVPrinterHelper
Imports System.ComponentModel

Imports System.Security
Imports System.Security.Cryptography
Imports System.Web
Imports System.Xml.Serialization
Imports GemBox.Spreadsheet
Imports System.Security.Cryptography.X509Certificates

Imports QuickMastro
Imports Resources2
Imports Formatting
Imports SessionState


Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form


    ' DATI FATTURA

    Private IsOkPressed As Boolean


    ''' <summary>
    ''' Handles the import button and works in one of two modes, chosen by how the import dialog was
    ''' closed: a single chosen document, or a list of selected documents.
    ''' </summary>
    Private Sub AddInvoiceClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportDDT.Click


        Dim intRigaDDT As Integer
        Dim strNumDDT As String
        Dim i As Object
        Dim x As Object
        Dim strDateDDT As String

        ' A customer code is required before importing, because the dialog's grid is filled from
        ' that code.
        If Trim(txtCliente.Text) = "" Then
            MsgBox(StringTable.GetString2(91780), vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim frmSceltaDDT As New ConversionImport.ImportForm


        With frmSceltaDDT
            .SelectedCode = Name
            .DialogFilter = InvoiceNumberBox.Text & StringTable.GetString2(684) & AppState.ClientNote
            .IsDataChanged = True
            .OperationType = StringTable.GetString2(54286)
            .SequenceNumber = SearchMode
            .LoadCustomerGrid(Trim(txtCliente.Text))
            .Text = StringTable.GetString2(91858) & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)

            .ShowDialog()

            ' When a search is still pending and the dialog did not end with code 27, exactly one
            ' document was chosen, and its rows are loaded in one call. Val turns the dialog's
            ' InvoiceYear text into the row number, so non-numeric text gives 0.
            If .IsSearchPending And .DialogResultCode <> 27 Then
                IsValid = True
                intRigaDDT = CInt(Val(.InvoiceYear))
                strNumDDT = .DocumentNumber
                LoadInvoiceRows(frmSceltaDDT, intRigaDDT, StringTable.GetString2(54286), StringTable.GetString2(106), strNumDDT)

                .Close()

                flexFatture.Focus()
            Else

                ' Each selected entry packs the row number in characters 1–5 and the document
                ' number in characters 7–8. For example, "00012-AB" yields row 12 and number "AB".
                ' The date is read from _excludedDocuments at the same index, so that list must be
                ' at least as long as _selectedDocuments.
                For i = 0 To ._selectedDocuments.Count - 1
                    intRigaDDT = CInt(Val(Mid(._selectedDocuments.Item(CInt(i)), 1, 5)))
                    strNumDDT = Mid(._selectedDocuments.Item(CInt(i)), 7, 2)
                    strDateDDT = ._excludedDocuments.Item(CInt(i))

                    ' Entries whose first five characters parse to zero are skipped entirely.
                    If intRigaDDT > 0 Then
                        ' Records the document in the first blank slot of DescriptionList and
                        ' UnitList, from 1 to 300. If all 300 slots are filled, nothing is
                        ' recorded, but ProcessInvoice below still runs for the entry.
                        For x = 1 To 300

                            If Trim(DescriptionList(CInt(x))) = "" Then
                                DescriptionList(CInt(x)) = intRigaDDT.ToString
                                UnitList(CInt(x)) = strNumDDT
                                IsAutoRounding = True
                                Exit For
                            End If
                        Next

                        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
                        End If

                        ProcessInvoice(intRigaDDT, StringTable.GetString2(54286), StringTable.GetString2(360), strNumDDT)

                    End If
                Next

                ' The dialog is closed after the loop, even when no documents were selected.
                .Close()

                flexFatture.Focus()

            End If

        End With

    End Sub


    ''' <summary>
    ''' Reports failure only by setting intEscape to 99; on success the caller's value is left
    ''' untouched. Totals are recalculated first so that txtNetto holds the current net amount for
    ''' the installment check at the end.
    ''' </summary>
    Private Sub ValidateInvoice(ByRef intEscape As Short)

        Dim i As Integer
        Dim intIndex As Integer

        Dim curImportoTotDoc As Decimal
        Dim curTotDoc As Decimal
        Dim strResto As String
        Dim strCodIva As String

        Dim intRighe As Integer


        RecalculateTotals(False)

        If Not IsDate(txtDataDoc.Text) Then
            txtDataDoc.Focus()
            MsgBox(StringTable.GetString2(29392), vbExclamation, StringTable.GetString2(1720))
            intEscape = 99
            Exit Sub
        End If


        intRighe = 0

        intIndex = 0

        ' Copies every grid row with a non-blank column 0 into _invoiceRows, starting at index 1.
        ' intRighe counts all rows, blank ones included, and stops the loop one row early. With
        ' RowCount 5, rows 0 to 3 are read and row 4 never is.
        For i = 0 To flexFatture.RowCount - 1


            strCodIva = Trim(flexFatture.TextMatrix(CInt(i), 0))

            If Trim(strCodIva) <> "" Then

                intIndex = intIndex + 1
                '    VALORI PER IL CONTROLLO

                _invoiceRows(intIndex).Field1 = flexFatture.TextMatrix(i, 0)
                _invoiceRows(intIndex).Field2 = flexFatture.TextMatrix(i, 1)
                _invoiceRows(intIndex).Field12 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(i, 2))
                _invoiceRows(intIndex).Field6 = flexFatture.TextMatrix(i, 3)
                _invoiceRows(intIndex).Field3 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(i, 5), 2)
                _invoiceRows(intIndex).Field4 = flexFatture.TextMatrix(i, 6)

                ' When column 6 has a nonzero value, column 7 is normalised as a decimal;
                ' otherwise it is kept as trimmed text.
                If Val(_invoiceRows(intIndex).Field4) <> 0 Then
                    _invoiceRows(intIndex).Field10 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(i, 7))
                Else
                    _invoiceRows(intIndex).Field10 = Trim(flexFatture.TextMatrix(i, 7))
                End If


                ' Columns 9 and 10 are reduced to one of two fixed strings: one for zero or
                ' non-numeric values, the other for anything else.
                If Val(flexFatture.TextMatrix(i, 9)) = 0 Then
                    _invoiceRows(intIndex).Field7 = StringTable.GetString2(1580)
                Else
                    _invoiceRows(intIndex).Field7 = StringTable.GetString2(16796)
                End If

                ' The number of decimals used for this rounding comes from
                ' AppState.PaymentTermsDays.
                _invoiceRows(intIndex).Field8 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(i, 4), CShort(AppState.PaymentTermsDays))

                If Val(flexFatture.TextMatrix(i, 10)) = 0 Then
                    _invoiceRows(intIndex).Field11 = StringTable.GetString2(1580)
                Else
                    _invoiceRows(intIndex).Field11 = StringTable.GetString2(16796)
                End If

            End If

            intRighe = intRighe + 1

            If intRighe >= flexFatture.RowCount - 1 Then
                Exit For
            End If


        Next

        ' Having no valid rows is an error only during normal editing; in cancel mode or while
        ' loading, the check is skipped.
        If intIndex = 0 And Not IsCancelMode And Not IsLoading Then
            MsgBox(StringTable.GetString2(59302), vbCritical, StringTable.GetString2(1720))
            intEscape = 99
            Exit Sub
        End If


        ' PER DIMINUIRE GLI SCARTI
        curTotDoc = 0

        ' SCADENZA1
        If chkScade0.Checked Then
            ' The amount of each ticked installment is added up. Unticked installments count as
            ' zero, whatever their text.
            curImportoTotDoc = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
            curTotDoc = curTotDoc + curImportoTotDoc
        End If

        If chkScade1.Checked Then
            curImportoTotDoc = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
            curTotDoc = curTotDoc + curImportoTotDoc
        End If

        If chkScade2.Checked Then
            curImportoTotDoc = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
            curTotDoc = curTotDoc + curImportoTotDoc
        End If

        If chkScade3.Checked Then
            curImportoTotDoc = CDec(Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
            curTotDoc = curTotDoc + curImportoTotDoc
        End If

        ' The check runs only when at least one ticked installment has a nonzero total. For
        ' example, installments of 60 and 40 against a net of 100.50 report a difference of -0.50
        ' and block the save.
        If curTotDoc <> 0 And Not (curTotDoc = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))) Then
            strResto = AmountFormatter.FormatDecimal(CDec(curTotDoc - Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))), 2)
            MsgBox(StringTable.GetString2(91918) & strResto & StringTable.GetString2(92044), vbCritical, StringTable.GetString2(1720))
            intEscape = 99
            Exit Sub
        Else

        End If

    End Sub

    ''' <summary>
    ''' Ignored while the form is loading. A customer is required before anything is saved.
    ''' </summary>
    Private Sub PrepareForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        If IsLoading Then Exit Sub

        If Trim(txtCliente.Text) = "" Then
            MsgBox(StringTable.GetString2(92112), vbCritical, StringTable.GetString2(1720))
            Exit Sub
        End If

        IsOkPressed = True
        IsBusy = False

        ' Unless installments are disabled, a first installment that is unticked or has a zero
        ' rate is replaced by one installment on the document date. Installments 1–3 are cleared
        ' and totals are recalculated, so the later checks see a consistent schedule.
        If chkNoScadAliq.Checked = False Then
            If Val(txtAliqRata0.Text) = 0 Or chkScade0.Checked = False Then
                txtScade0.Text = txtDataDoc.Text
                chkScade0.Checked = True
                txtAliqRata0.Text = StringTable.GetString2(92164)
                txtAliqRata1.Text = ""
                txtAliqRata2.Text = ""
                txtAliqRata3.Text = ""
                RecalculateTotals(False)
            End If
        End If

        Dim ssss As Short
        ' Cancel mode saves through SaveInvoice; normal mode validates tax rows and saves through
        ' ExportInvoice.
        If IsCancelMode Then
            ssss = ProcessSaveAction()
        Else
            ssss = ValidateRows()
        End If

        IsGridFilled = False

        Exit Sub

    End Sub


    ''' <summary>
    ''' Interprets SaveInvoice's result. A result of 1 saves the tax settings and reloads the data.
    ''' A result of 2 clears the matching invoice number and closes the form with ResultCode 27. A
    ''' result of 99 returns 27 and leaves the form open.
    ''' </summary>
    Private Function ProcessSaveAction() As Short

        Dim intRet1 As Integer

        SaveInvoice(intRet1)

        ' Any result other than 1, 2 or 99 leaves the function here and returns 0.
        If intRet1 = 1 Then

            SaveTaxSettings()
            LoadInvoiceData2()

        ElseIf intRet1 <> 2 And intRet1 <> 99 Then
            Exit Function
        End If

        ' After a successful save whose CustomerNote matches a specific string, the form closes
        ' with ResultCode 13 instead of asking for the next number.
        If intRet1 = 1 AndAlso Trim(CustomerNote) = StringTable.GetString2(28486) Then
            ResultCode = 13
            IsCancelledExit = True
            Me.Close()

        Else


            If intRet1 = 99 Then
                ProcessSaveAction = 27
            Else
                If intRet1 = 2 Then
                    ClearMatchingInvoiceNumber()
                    ResultCode = 27
                    IsCancelledExit = True
                    Me.Close()
                Else

                    If intRet1 = 1 Then
                        ' Asks for the next document number for this register. If the dialog
                        ' returns 2, the form closes with ResultCode 27; otherwise the entered
                        ' number becomes FormattedNumber.
                        Dim frmNumSingle As New frm_FT_AskNumSingle
                        frmNumSingle.pubNUMREGISTRO = SearchMode
                        frmNumSingle.pubTipoDOC = StringTable.GetString2(50566)
                        frmNumSingle.ShowDialog()

                        If frmNumSingle.pubResult = 2 Then
                            ResultCode = 27
                            IsCancelledExit = True
                            Me.Close()
                            Exit Function
                        Else
                            FormattedNumber = frmNumSingle.txtNumOp.Text
                        End If

                    End If

                    ' The form stays open, with focus on the number box, only when SetModCancella
                    ' succeeds; otherwise it closes with ResultCode 27.
                    If Not SetModCancella() Then
                        ResultCode = 27
                        IsCancelledExit = True
                        Me.Close()
                    Else
                        ProcessSaveAction = 0
                        InvoiceNumberBox.Focus()
                    End If

                End If
            End If
        End If

    End Function


    ''' <summary>
    ''' Returns 27 to block the save, and 0 otherwise. Every grid row is checked before anything is
    ''' exported.
    ''' </summary>
    Private Function ValidateRows() As Short

        Dim intRet1 As Short
        Dim i As Integer

        Dim strResto As String

        Dim strCodIva As String

        '    CONTROLLO DI CORRETTEZZA DELLE IMPOSTE
        ValidateRows = 0

        For i = 0 To flexFatture.RowCount - 1

            strCodIva = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(i, 5), 2)

            strResto = Trim(flexFatture.TextMatrix(i, 6))

            ' A row with a nonzero rounded amount in column 5 must have a tax code in column 6
            ' that is neither blank nor a specific placeholder string. The message shows the
            ' zero-based row index.
            If Val(strCodIva) <> 0 And (strResto = "" Or strResto = StringTable.GetString2(1580)) Then
                MsgBox(StringTable.GetString2(28326) & i.ToString, vbInformation, StringTable.GetString2(1720))
                Return 27
            End If

        Next

        ' Source records are stamped only when the export returns 1 and no row is being edited.
        ' After stamping, the invoice number is cleared, the tax settings are saved and the form
        ' is reloaded.
        ExportInvoice(intRet1)

        If Not IsEditingRow Then
            If intRet1 = 1 Then

                SaveRowsToDatabase()

                ClearMatchingInvoiceNumber()
                SaveTaxSettings()

                LoadInvoiceData()

                If Me.Visible = True Then txtDataDoc.Focus()

            End If
        End If

        If intRet1 = 99 Then

            Return 27

        Else

            ' A result of 2 closes the form with ResultCode 27. The function then falls through
            ' and returns the 0 set at the start.
            If intRet1 = 2 Then

                ClearMatchingInvoiceNumber()
                ResultCode = 27
                IsCancelledExit = True
                Me.Close()

            Else

                Return 0

            End If


        End If

    End Function


    ''' <summary>
    ''' Writes the current invoice number into the source records of every code held in
    ''' QuantityList. DiscountList supplies each code's document number at the same index. Index 0
    ''' of both lists is never read.
    ''' </summary>
    Private Sub SaveRowsToDatabase()

        Dim k As Integer
        Dim strKey As String

        Dim intCount1 As Short
        Dim i As Integer
        Dim intCount As Integer

        intCount = 0
        Dim strRes As String
        Dim strNumOp As String


        ' Blanks every later copy of a code so that each code is stamped once. For example,
        ' {"7","3","7"} becomes {"7","3",""}. The first occurrence is the one kept.
        For i = 1 To UBound(QuantityList)
            strKey = QuantityList(i)

            For k = 1 To UBound(QuantityList)
                If strKey = QuantityList(k) And i <> k Then
                    QuantityList(k) = ""
                End If
            Next


        Next

        For i = 1 To UBound(QuantityList)

            ' CODICI
            If Trim(QuantityList(i)) <> "" Then

                ' SearchMode selects which register's table is opened. Any other value opens no
                ' table here.
                Select Case SearchMode
                    Case 1
                        Data.BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
                End Select

                ' When the document number differs from AppState.ClientNote, one record is found
                ' by the formatted code joined to that number. Otherwise, the code alone is used
                ' as the key.
                If DiscountList(i) <> AppState.ClientNote Then

                    strNumOp = Val(QuantityList(i)).ToString(StringTable.GetString2(894)) & StringTable.GetString2(59736) & DiscountList(i)

                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))

                    If Apollo.ApolloAPI.sx_Seek(strNumOp) <> 0 Then
                        intCount = intCount + 1
                        If intCount1 = 0 Then
                            intCount1 = CShort(i)
                        End If
                        ' The invoice number plus a fixed suffix is written into a 1024-byte field
                        ' and committed at once, record by record.
                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) & StringTable.GetString2(330)))
                        Call Apollo.ApolloAPI.sx_Commit()
                    Else
                        MsgBox(StringTable.GetString2(60292) & QuantityList(i) & StringTable.GetString2(666) & DiscountList(i), vbInformation, StringTable.GetString2(1720))
                    End If

                Else

                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    ' With the code-only key, every consecutive record whose field matches the
                    ' formatted code is stamped. The walk stops at the first record that does not
                    ' match, or at end of file.
                    If Apollo.ApolloAPI.sx_Seek(Val(QuantityList(i)).ToString(StringTable.GetString2(894))) <> 0 Then
                        intCount = intCount + 1
                        If intCount1 = 0 Then
                            intCount1 = CShort(i)
                        End If


                        Do
                            strRes = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29616)).Trim
                            If strRes = Val(QuantityList(i)).ToString(StringTable.GetString2(894)) Then
                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(InvoiceNumberBox.Text) & StringTable.GetString2(330)))
                                Call Apollo.ApolloAPI.sx_Commit()

                                Apollo.ApolloAPI.sx_Skip(1)
                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                            Else

                                Exit Do

                            End If

                        Loop


                    Else

                        MsgBox(StringTable.GetString2(60292) & QuantityList(i) & StringTable.GetString2(666) & DiscountList(i), vbInformation, StringTable.GetString2(1720))
                    End If
                End If

            End If


            ' Runs for every index, including blank codes that opened no table.
            Apollo.ApolloAPI.sx_Close()

        Next

        ' NUMERO FINESTRE

        If intCount > 1 And Not IsSplitPaymentEnabled Then

            ' Finding more than one code is reported only when split payment is off. intCount
            ' counts codes found, not records stamped.
            MsgBox(StringTable.GetString2(92272), vbInformation, StringTable.GetString2(1720))

        End If

        If intCount = 1 Then
        End If

    End Sub


End Class
End Namespace
