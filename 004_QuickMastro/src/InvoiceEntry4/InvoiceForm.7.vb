' Adds invoice-entry actions to the invoice form: importing scheduled invoice lines from a table
' into the flexFatture grid, saving payment methods and carriers to a shared lookup table, merging
' duplicate grid rows, and keeping the two rate boxes mutually exclusive. Table work goes through
' the sx_ routines on an area opened by a BatchRunner call. Each routine that opens a table closes
' it before it returns. The routines that change grid rows finish by calling
' RecalculateInvoiceTotals(False), so the totals match the rows. Payment and carrier entries share
' one record layout: a group key in the first field, a description, and for payments a code.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports AccountImport5
Imports Accounting
Imports ApolloFormatting
Imports Calculation
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits Form

#Region "Proprieta"
#End Region

#Region "Funct0"

#Region "IMPORTA FATTURAZIONE PROGRAMMATA"
    ''' <summary>
    ''' Runs ImportForm for the current customer and invoice number, then copies matching records
    ''' from the opened table into free grid rows. Each record holds up to 16 lines, each in its own
    ''' fixed-width text field. Lines with a blank code are not written to the grid.
    ''' </summary>
    Private Sub ImportInvoices()

        Dim X As New ImportForm
        Dim Cliente, NumeroFT As String
        Dim ClienteLetto, NumeroLetto As String
        Dim DatiRiga As String
        Dim RowAttuale, Riga, IDriga, ColorLine As Integer

        ' The customer and invoice number used for matching are read from the text boxes only
        ' after the dialog has closed.
        X.ImportaDati(txtCliente.Text, InvoiceNumberTextBox.Text)

        X.FrameImport.Visible = True
        X.ShowDialog()
        X.Close()
        X.Dispose()

        Cliente = txtCliente.Text
        NumeroFT = InvoiceNumberTextBox.Text

        Call BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
        ' The seek key is the invoice number followed by the customer. A result of 0 means there
        ' is no match, and nothing is imported.
        If sx_Seek(InvoiceNumberTextBox.Text & Cliente) <> 0 Then
            ' ColorLine rises by 15 for each record read. The loop runs only while it is under
            ' 1465, so at most 98 records are read (1, 16, ... 1456).
            ColorLine = 1
            IDriga = 0

            ' Imported lines go to the rows with a blank code from the first one on; filled rows
            ' are skipped, so if no row is blank, writing goes to the last row.
            For Riga = 0 To flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(Riga, 0)) = "" Then
                    IDriga = Riga
                    Exit For
                End If
            Next Riga

            ' Reads records in index order and stops at the first whose trimmed number or customer
            ' differs, at the cap, or at end of file.
            Do
                sx_Select(BatchRunner.ReportExtraColumnACArea)
                NumeroLetto = sx_GetString(StringTable.GetString2(93306)).Trim
                ClienteLetto = sx_GetString(StringTable.GetString2(29648)).Trim
                If NumeroLetto = NumeroFT And Cliente = ClienteLetto And ColorLine < 1465 Then
                    ' This loop runs 16 times, so RowAttuale goes from 1 to 16. It picks the line
                    ' field whose name is the prefix plus RowAttuale, formatted by the format
                    ' string.
                    For Riga = ColorLine To ColorLine + 15
                        RowAttuale = 1 + (Riga - ColorLine)
                        With flexFatture
                            ' The line text is fixed-width: the code is in chars 1-13 and the
                            ' description in 14-83. Values and flags follow at fixed offsets, e.g.
                            ' Mid(DatiRiga, 84, 16) is the 16 chars starting at 84.
                            DatiRiga = sx_GetString(StringTable.GetString2(29806) & RowAttuale.ToString(StringTable.GetString2(498)))
                            _invoiceRows(RowAttuale).Field1 = Trim(Mid(DatiRiga, 1, 13))
                            ' descrizione in due righe max
                            _invoiceRows(RowAttuale).Field2 = Trim(Mid(DatiRiga, 14, 70))
                            ' A blank code resets the stored row, so values left by an earlier
                            ' record's line with the same number are cleared. IDriga does not
                            ' move, so the grid row stays free.
                            If Trim(_invoiceRows(RowAttuale).Field1) = "" Then
                                _invoiceRows(RowAttuale).Field3 = ""
                                _invoiceRows(RowAttuale).Field4 = ""
                                _invoiceRows(RowAttuale).Field12 = ""
                                _invoiceRows(RowAttuale).Field6 = ""
                                _invoiceRows(RowAttuale).Field7 = StringTable.GetString2(1580)
                                _invoiceRows(RowAttuale).Field8 = ""
                                _invoiceRows(RowAttuale).Field10 = ""
                                _invoiceRows(RowAttuale).Field9 = ""
                                _invoiceRows(RowAttuale).Field11 = StringTable.GetString2(1580)
                            Else
                                _invoiceRows(RowAttuale).Field3 = AmountFormatter.FormatDecimal(Val(Mid(DatiRiga, 84, 16)), 2)

                                ' When the value at offset 100 is non-zero, the value at 137 is
                                ' formatted with two decimals. Otherwise its raw 16 chars are kept
                                ' untrimmed.
                                If Val(Mid(DatiRiga, 100, 10)) <> 0 Then
                                    _invoiceRows(RowAttuale).Field4 = Trim(Mid(DatiRiga, 100, 10))
                                    _invoiceRows(RowAttuale).Field10 = AmountFormatter.FormatDecimal(Val(Mid(DatiRiga, 137, 16)), 2)
                                Else
                                    _invoiceRows(RowAttuale).Field4 = Trim(Mid(DatiRiga, 100, 10))
                                    _invoiceRows(RowAttuale).Field10 = Mid(DatiRiga, 137, 16)
                                End If

                                _invoiceRows(RowAttuale).Field12 = AmountFormatter.FormatDecimal(Val(Mid(DatiRiga, 161, 7)), 2)
                                _invoiceRows(RowAttuale).Field6 = Trim(Mid(DatiRiga, 115, 5))
                                If Mid(DatiRiga, 120, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(RowAttuale).Field7 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(RowAttuale).Field7 = StringTable.GetString2(16796)
                                End If
                                ' Here the number of decimals comes from AppState.PaymentTermsDays
                                ' rather than a fixed 2.
                                _invoiceRows(RowAttuale).Field8 = AmountFormatter.FormatDecimal(Val(Mid(DatiRiga, 121, 16)), AppState.PaymentTermsDays)
                                _invoiceRows(RowAttuale).Field9 = Trim(Mid(DatiRiga, 153, 7))
                                If Mid(DatiRiga, 160, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(RowAttuale).Field11 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(RowAttuale).Field11 = StringTable.GetString2(16796)
                                End If

                                ' Rows after the first blank one may already hold data, so they
                                ' are passed over. At RowCount - 1 the search stops and that row
                                ' is written.
                                Do While IDriga < .RowCount - 1 AndAlso Trim(.TextMatrix(IDriga, 0)) <> ""
                                    IDriga += 1
                                Loop
                                ' Grid columns do not follow the stored field order: code 0,
                                ' description 1, Field12 2, Field6 3, Field8 4, Field3 5, Field4
                                ' 6, Field10 7, and the two flags in 9 and 10.
                                .TextMatrix(IDriga, 0) = _invoiceRows(RowAttuale).Field1
                                .TextMatrix(IDriga, 1) = _invoiceRows(RowAttuale).Field2
                                .TextMatrix(IDriga, 5) = _invoiceRows(RowAttuale).Field3
                                .TextMatrix(IDriga, 6) = _invoiceRows(RowAttuale).Field4
                                .TextMatrix(IDriga, 7) = _invoiceRows(RowAttuale).Field10
                                .TextMatrix(IDriga, 2) = _invoiceRows(RowAttuale).Field12
                                .TextMatrix(IDriga, 3) = _invoiceRows(RowAttuale).Field6
                                .TextMatrix(IDriga, 4) = _invoiceRows(RowAttuale).Field8
                                ' For the non-default case, the grid shows a different text from
                                ' the one stored in the row.
                                If _invoiceRows(RowAttuale).Field7 = StringTable.GetString2(1580) Then
                                    .TextMatrix(IDriga, 9) = StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(IDriga, 9) = StringTable.GetString2(8578)
                                End If
                                If _invoiceRows(RowAttuale).Field11 = StringTable.GetString2(1580) Then
                                    .TextMatrix(IDriga, 10) = StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(IDriga, 10) = StringTable.GetString2(8578)
                                End If
                                IDriga = IDriga + 1
                            End If
                        End With
                    Next Riga
                Else
                    Exit Do
                End If
                sx_Skip(1)
                If sx_Eof() <> 0 Then Exit Do
                ColorLine = ColorLine + 15
            Loop
        End If
        ' Closes every open area, including the one opened by OpenReportExtraColumnALTable.
        sx_CloseAll()

        ' Totals are recomputed from the grid, including the imported rows.
        Call RecalculateInvoiceTotals(False)
    End Sub
#End Region

#End Region

#Region "CREA PAGAMENTO"
    ''' <summary>
    ''' Saves the payment method typed in cmbPagamento, with the code in txtCodPagamento, to the
    ''' lookup table. An existing record with the same description (uppercased, padded to 50) gets
    ''' its code rewritten. Otherwise a new record is appended at the end of the group.
    ''' </summary>
    Private Sub SavePaymentMethod(sender As Object, e As EventArgs) Handles cmdRegModPag.Click

        ' Only the first 50 characters count, and text that is blank there is ignored.
        If Trim(Mid(cmbPagamento.Text & Space(50), 1, 50)) = "" Then Exit Sub

        Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
        ' If the payment group has no record at all, the first one is appended after this block.
        If sx_Seek(StringTable.GetString2(79058)) <> 0 Then
            Dim Str01 As String

            ' The key pads the uppercase text to 50 characters. On a hit the group, description
            ' and code fields are all rewritten, which updates the code of an existing method.
            If sx_Seek(StringTable.GetString2(79058) & UCase(Mid(cmbPagamento.Text & Space(50), 1, 50))) <> 0 Then
                sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
                sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
                sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
                sx_Close()

                'Aggiorna Lista Modalità Pagamento
                Dim TestoPagamento As String
                TestoPagamento = cmbPagamento.Text
                ' LoadPaymentMethods rebuilds the list, which can change the combo text, so the
                ' text is saved before and restored after.
                Call LoadPaymentMethods()
                cmbPagamento.Text = TestoPagamento
                Exit Sub
            End If

            ' Walks the group's records from the first one. Reaching end of file or a record of
            ' another group means the description is new.
            Do
                If sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(79058) Then
                    sx_AppendBlank()
                    sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
                    sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
                    sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
                    sx_Close()

                    Str01 = UCase(cmbPagamento.Text)
                    cmbPagamento.Items.Add(Str01)
                    Exit Sub
                End If
                ' A record with the same trimmed description ends the walk and leaves its code
                ' unchanged.
                If sx_GetString(StringTable.GetString2(79066)).Trim = UCase(Trim(cmbPagamento.Text)) Then
                    sx_Close()
                    Exit Sub
                End If
                sx_Skip(1)
            Loop
        End If

        ' This is reached only when the group key was not found, so the new record is the group's
        ' first.
        sx_AppendBlank()
        sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
        sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
        sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
        sx_Close()
        cmbPagamento.Items.Add(UCase(cmbPagamento.Text))

    End Sub
#End Region

#Region "CREA VETTORE"
    ''' <summary>
    ''' Adds the carrier typed in cmbVettore under the carrier group key, unless a record with the
    ''' same name already exists. Unlike payments, existing records are never rewritten.
    ''' </summary>
    Private Sub CarrierChanged(sender As Object, e As EventArgs) Handles cmdRegVettore.Click
        ' Both the stored name and the comparison use uppercase trimmed text, so "abc " and "ABC"
        ' count as the same carrier.
        cmbVettore.Text = UCase(Trim(cmbVettore.Text))
        If cmbVettore.Text = "" Then Exit Sub

        Dim Str01 As String
        Dim Esiste As Boolean = False

        Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
        ' When no group record exists, Esiste stays False and the first pass appends straight
        ' away.
        If sx_Seek(StringTable.GetString2(93348)) <> 0 Then Esiste = True
        Do
            If Not Esiste Or sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim() <> StringTable.GetString2(93348) Then
                sx_AppendBlank()
                sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(93348)))
                sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbVettore.Text)))
                sx_Close()

                Str01 = cmbVettore.Text
                ' The new name is added to the combo list directly, without reloading it.
                cmbVettore.Items.Add(Str01)
                Exit Do
            End If

            If sx_GetString(StringTable.GetString2(79066)).Trim = Trim(cmbVettore.Text) Then
                sx_Close()
                Exit Do
            End If
            sx_Skip(1)
        Loop
    End Sub
#End Region

#Region "RIORDINA"
    ''' <summary>
    ''' Merges grid rows that share code, description, column 6 and the column 4 value rounded to
    ''' AppState.PaymentTermsDays decimals, summing their column 2 into the first such row. It then
    ''' removes blank-code rows. For example, two matching rows with 2 and 3 in column 2 become one
    ''' row holding 5.
    ''' </summary>
    Public Sub MergeDuplicateRows(sender As Object, e As EventArgs) Handles cmdRiordina.Click

        Dim QArtArticolo, QArtArticolo1, QArtImporto, QArtIVA As String
        Dim Valore, Valore2, Valore4 As Decimal
        Dim ValoreStr1, ValoreStr2, ValoreStr5, ValoreStr7 As String
        Dim I, Z, X, Y As Integer

        'Ordina Flex Fatture

        If (flexFatture.RowCount - 1) <= 0 Then Exit Sub

        Y = 0
        For X = 0 To flexFatture.RowCount - 1
            Z = 0
            I = X
            ' For each X, the first non-blank row at or after X becomes the reference row Y, and
            ' each later row that matches it is merged into it.
            Do While I <= flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(I, 0)) <> "" Then
                    With flexFatture
                        If Z = 0 Then
                            QArtArticolo = Trim(.TextMatrix(I, 0))
                            QArtArticolo1 = .TextMatrix(I, 1)
                            QArtIVA = .TextMatrix(I, 6)
                            Valore2 = Val(AmountFormatter.RoundToDecimals(.TextMatrix(I, 4), CShort(AppState.PaymentTermsDays)))
                            Y = I
                            Z = 1
                        Else
                            Valore = Val(AmountFormatter.RoundToDecimals(.TextMatrix(I, 4), CShort(AppState.PaymentTermsDays)))
                            ' QArtIVA and Valore2 are then re-read from the matching row, but
                            ' since they matched, their values stay the same.
                            If Valore2 = Valore And QArtArticolo = Trim(.TextMatrix(I, 0)) And QArtArticolo1 = .TextMatrix(I, 1) And QArtIVA = .TextMatrix(I, 6) Then
                                ValoreStr1 = AmountFormatter.NormalizeDecimalText(.TextMatrix(I, 2))
                                ValoreStr7 = AmountFormatter.RoundToDecimals(.TextMatrix(I, 5), 2)
                                QArtIVA = .TextMatrix(I, 6)
                                ValoreStr5 = AmountFormatter.NormalizeDecimalText(.TextMatrix(I, 7))
                                Valore2 = Val(AmountFormatter.RoundToDecimals(.TextMatrix(I, 4), CShort(AppState.PaymentTermsDays)))
                                ValoreStr2 = AmountFormatter.NormalizeDecimalText(.TextMatrix(Y, 2))
                                ' Column 2 texts are normalised and read with Val, so they add as
                                ' numbers. The sum is formatted into QArtImporto with width 15 and
                                ' decimals from AppState.ColumnWeights(OperationMode).
                                Valore4 = Val(ValoreStr2) + Val(ValoreStr1)
                                Call DecimalFieldFormatter.FormatDecimalField(Valore4, QArtImporto, 15, CShort(AppState.ColumnWeights(OperationMode)))
                                .TextMatrix(Y, 2) = Trim(QArtImporto)
                                .RemoveItem(I)
                                I = I - 1
                            End If
                        End If
                    End With
                End If
                I = I + 1
            Loop
        Next X

        'Cancella Righe Vuote
        X = 0
        ' The last row is never tested, so one row always remains. Y ends on the last non-blank
        ' row this loop kept.
        Do While X < flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(X, 0)) = "" Then
                flexFatture.RemoveItem(X)
            Else
                Y = X
                X = X + 1
            End If
        Loop

        Call RecalculateInvoiceTotals(False)

        ' Restores the grid to 1480 rows after the removals, so empty entry rows are available
        ' again.
        flexFatture.RowCount = 1480
        flexFatture.Row = Y
        flexFatture.Col = 0
        Me.Refresh()
        flexFatture.Focus()
    End Sub

#End Region

#Region "ALIQ. RIVALSA % - ALIQ. CONTRIB. PREV"
    ''' <summary>
    ''' Normalises the contribution rate, and when it is non-zero, blanks the surcharge rate, so
    ''' entering one rate clears the other. e.Cancel is saved and written back unchanged, so this
    ''' validation never keeps focus in the box.
    ''' </summary>
    Private Sub ContribRateValidating(sender As Object, e As CancelEventArgs) Handles txtAliqContrib.Validating

        Dim Cancel As Boolean = e.Cancel
        ' Val reads only a leading number with a period as the decimal separator, so a comma is
        ' turned into a period first: "5,5" gives 5.5. Str adds a leading space for non-negative
        ' values, so the box shows " 5.5".
        txtAliqContrib.Text = Str(Val(Replace(txtAliqContrib.Text, ",", ".")))
        ' A box blanked here becomes " 0" the next time it is validated, since Val("") is 0.
        If Val(txtAliqContrib.Text) <> 0 Then
            txtAliqRivalsa.Text = ""
        End If

        e.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Works the same way as ContribRateValidating with the two boxes swapped: a non-zero surcharge
    ''' rate blanks the contribution rate.
    ''' </summary>
    Private Sub SurchargeRateValidating(sender As Object, e As CancelEventArgs) Handles txtAliqRivalsa.Validating

        Dim Cancel As Boolean = e.Cancel
        txtAliqRivalsa.Text = Str(Val(Replace(txtAliqRivalsa.Text, ",", ".")))
        If Val(txtAliqRivalsa.Text) <> 0 Then
            txtAliqContrib.Text = ""
        End If

        e.Cancel = Cancel
    End Sub

#End Region

End Class
End Namespace
