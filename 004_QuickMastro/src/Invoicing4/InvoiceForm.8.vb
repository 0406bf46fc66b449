' Moves invoice lines between the flexFatture grid and records reached through the sx_ table
' functions, and saves payment-term and carrier choices as lookup records. ImportInvoices first
' shows ImportForm for the current customer and number. It then copies matching stored lines into
' the _invoiceRows buffer and onto blank grid rows. MergeDuplicateRows folds identical grid lines
' together. Both grid-changing methods finish with RecalculateTotals(False). The save handlers,
' SavePaymentOption and SaveCarrierOption, open a table, search it, write to it and close it
' within each click, so no table stays open between calls.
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

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form
#Region "Variabili"

#End Region

    ''' <summary>
    ''' Reads stored invoice lines keyed by invoice number plus customer and writes each non-blank
    ''' slot into the next free grid row. Each matching record holds 16 fixed-width slots, and s
    ''' runs 1 to 16 for every record, so _invoiceRows(1..16) is overwritten on each pass. max
    ''' starts at 1 and grows by 15 per record, and the max &lt; 1465 test allows 1 + 15k for k = 0
    ''' to 97, so at most 98 records are read.
    ''' </summary>
    Private Sub ImportInvoices()

        Dim cliente As String
        Dim numero As String
        Dim num As String
        Dim max As Integer
        Dim vet As Integer
        Dim s As Integer
        Dim riga As Integer
        Dim affe As String
        Dim pagam As String

        ' The dialog is modal and is disposed before any table is opened, so the import below only
        ' starts after the user closes it.
        Dim frmProrata As New ImportForm

        Call frmProrata.ImportaDati(txtCliente.Text, _txtNumFT.Text)

        frmProrata.FrameImport.Visible = True

        frmProrata.ShowDialog()
        frmProrata.Close()
        frmProrata.Dispose()


        cliente = txtCliente.Text
        numero = _txtNumFT.Text
        Call BatchRunner.OpenTable(StringTable.GetString2(70), True)
        Call sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        ' The seek key is the number followed by the customer, in that order, matching the index
        ' tag set just above; if nothing matches, the grid is left as it is and only the totals
        ' are recalculated.
        If sx_Seek(_txtNumFT.Text & cliente) <> 0 Then

            max = 1
            vet = 0

            With flexFatture
                ' If no row has a blank first cell, vet stays 0; filled rows are skipped, so the
                ' import writes from the last row.
                For riga = 0 To .RowCount - 1
                    If Trim(.TextMatrix(riga, 0)) = "" Then
                        vet = riga
                        Exit For
                    End If
                Next
            End With
            Do

                ' The work area is reselected on every pass, so the field reads and the later skip
                ' and end-of-file test act on that area.
                Call sx_Select(BatchRunner.ReportExtraColumnACArea)

                num = sx_GetString(StringTable.GetString2(93306)).Trim
                affe = sx_GetString(StringTable.GetString2(29648)).Trim
                ' Reading stops at the first record whose number or customer differs, relying on
                ' the index order to keep matching records together.
                If num = numero And cliente = affe And max < 1465 Then

                    For riga = max To max + 15

                        s = 1 + riga - max

                        With flexFatture
                            ' pagam is a fixed-width slot: 1-13 code, 14-83 text, 84-99 amount,
                            ' 100-109, 115-119, flag at 120, 121-136 amount, 137-152, 153-159,
                            ' flag at 160, 161-167.
                            pagam = sx_GetString(StringTable.GetString2(29806) & s.ToString(StringTable.GetString2(498)))

                            _invoiceRows(s).Field1 = Trim(Mid(pagam, 1, 13))
                            _invoiceRows(s).Field2 = Trim(Mid(pagam, 14, 70))

                            ' A slot with a blank code is treated as empty: its buffer fields are
                            ' cleared and both flags set to the 1580 string, but no grid row is
                            ' written and vet does not move.
                            If Trim(_invoiceRows(s).Field1) = "" Then
                                _invoiceRows(s).Field3 = ""
                                _invoiceRows(s).Field4 = ""
                                _invoiceRows(s).Field12 = ""
                                _invoiceRows(s).Field6 = ""
                                _invoiceRows(s).Field7 = StringTable.GetString2(1580)
                                _invoiceRows(s).Field8 = ""
                                _invoiceRows(s).Field10 = ""
                                _invoiceRows(s).Field9 = ""
                                _invoiceRows(s).Field11 = StringTable.GetString2(1580)
                            Else

                                _invoiceRows(s).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid(pagam, 84, 16))), 2)

                                ' The 137-152 value is formatted to two decimals only when the
                                ' 100-109 value is non-zero; otherwise the raw sixteen characters
                                ' are copied untrimmed.
                                If Val(Mid(pagam, 100, 10)) <> 0 Then
                                    _invoiceRows(s).Field4 = Trim(Mid(pagam, 100, 10))
                                    _invoiceRows(s).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid(pagam, 137, 16))), 2)

                                Else

                                    _invoiceRows(s).Field4 = Trim(Mid(pagam, 100, 10))
                                    _invoiceRows(s).Field10 = Mid(pagam, 137, 16)
                                End If
                                _invoiceRows(s).Field12 = AmountFormatter.FormatDecimal(CDec(Val(Mid(pagam, 161, 7))), 2)
                                _invoiceRows(s).Field6 = Trim(Mid(pagam, 115, 5))

                                If Mid(pagam, 120, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(s).Field7 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(s).Field7 = StringTable.GetString2(16796)
                                End If
                                ' This amount is formatted with AppState.PaymentTermsDays decimals
                                ' rather than the fixed two used for the other amounts.
                                _invoiceRows(s).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(pagam, 121, 16))), AppState.PaymentTermsDays)
                                _invoiceRows(s).Field9 = Trim(Mid(pagam, 153, 7))

                                If Mid(pagam, 160, 1) = StringTable.GetString2(1580) Then
                                    _invoiceRows(s).Field11 = StringTable.GetString2(1580)
                                Else
                                    _invoiceRows(s).Field11 = StringTable.GetString2(16796)
                                End If

                                ' vet stops at the last row even when it is filled, so once the
                                ' grid is full each further slot overwrites that last row.
                                Do While vet < .RowCount - 1 AndAlso Trim(.TextMatrix(vet, 0)) <> ""
                                    vet += 1
                                Loop
                                ' Buffer fields map to grid columns 0 to 7, 9 and 10; column 8 is
                                ' never written here.
                                .TextMatrix(vet, 0) = _invoiceRows(s).Field1
                                .TextMatrix(vet, 1) = _invoiceRows(s).Field2
                                .TextMatrix(vet, 5) = _invoiceRows(s).Field3
                                .TextMatrix(vet, 6) = _invoiceRows(s).Field4
                                .TextMatrix(vet, 7) = _invoiceRows(s).Field10
                                .TextMatrix(vet, 2) = _invoiceRows(s).Field12
                                .TextMatrix(vet, 3) = _invoiceRows(s).Field6
                                .TextMatrix(vet, 4) = _invoiceRows(s).Field8
                                ' The stored flag is turned into display text: the 1580 string
                                ' stays as is and anything else becomes the 8578 string.
                                If _invoiceRows(s).Field7 = StringTable.GetString2(1580) Then
                                    .TextMatrix(vet, 9) = StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(vet, 9) = StringTable.GetString2(8578)
                                End If
                                If _invoiceRows(s).Field11 = StringTable.GetString2(1580) Then
                                    .TextMatrix(vet, 10) = StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(vet, 10) = StringTable.GetString2(8578)
                                End If
                                vet += 1
                            End If
                        End With
                    Next

                Else
                    Exit Do
                End If
                Call sx_Skip(1)

                If sx_Eof() <> 0 Then Exit Do
                max += 15
            Loop
        End If


        ' All work areas are closed before the totals are rebuilt from the grid.
        Call sx_CloseAll()

        Call RecalculateTotals(False)

    End Sub

    ''' <summary>
    ''' Saves the combo text as a payment-term lookup record, keyed by the 79058 type string plus
    ''' the uppercased text padded to 50 characters.
    ''' </summary>
    Private Sub SavePaymentOption(a As Object, c As EventArgs) Handles cmdRegModPag.Click

        Dim desc As String

        ' Padding with 50 spaces before taking 50 characters lets texts shorter than 50 be cut
        ' without error; all-blank text saves nothing.
        If Trim(Mid(cmbPagamento.Text & Space(50), 1, 50)) = "" Then Exit Sub

        Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)

        ' When the table holds no record of this type, the entry is appended as the first one.
        If sx_Seek(StringTable.GetString2(79058)) <> 0 Then

            ' An exact key match updates that record in place with the type, the uppercased text
            ' and txtCodPagamento, then reloads the list.
            If sx_Seek(StringTable.GetString2(79058) & UCase(Mid(cmbPagamento.Text & Space(50), 1, 50))) <> 0 Then
                sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
                sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
                sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
                Call sx_Close()

                ' LoadPaymentTerms repopulates the combo, so the typed text is saved beforehand
                ' and put back after.
                Dim vall As String = cmbPagamento.Text
                Call LoadPaymentTerms()
                cmbPagamento.Text = vall
                Exit Sub
            End If

            ' Records of this type are scanned in order; a trimmed, uppercased text equal to the
            ' combo's means the entry exists, and the table is closed without writing.
            Do While sx_Eof() = 0 And sx_GetString(StringTable.GetString2(31266)).Trim = StringTable.GetString2(79058)
                If sx_GetString(StringTable.GetString2(79066)).Trim = UCase(Trim(cmbPagamento.Text)) Then
                    Call sx_Close()
                    Exit Sub
                End If
                Call sx_Skip(1)
            Loop
            Call sx_AppendBlank()
            sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
            sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
            sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
            Call sx_Close()

            ' The new item is added uppercased but untrimmed, while the stored text is trimmed.
            desc = UCase(cmbPagamento.Text)
            cmbPagamento.Items.Add(desc)

        Else

            Call sx_AppendBlank()
            sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
            sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
            sx_Replace(StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
            Call sx_Close()

            desc = UCase(cmbPagamento.Text)
            cmbPagamento.Items.Add(desc)

        End If
    End Sub

    ''' <summary>
    ''' Adds the carrier text as a lookup record of the 93348 type unless a record of that type
    ''' already holds the same text. Unlike payment terms, no code is stored and an existing record
    ''' is never rewritten.
    ''' </summary>
    Private Sub SaveCarrierOption(a As Object, c As EventArgs) Handles cmdRegVettore.Click

        Dim desc As String, pre As Boolean
        ' Normalising the combo text first makes the stored value, the comparison and the added
        ' list item identical.
        cmbVettore.Text = UCase(Trim(cmbVettore.Text))
        If cmbVettore.Text = "" Then Exit Sub

        pre = False
        Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
        ' As with payment terms, a carrier is still appended when no record of this type exists,
        ' because pre then skips the search loop.
        If sx_Seek(StringTable.GetString2(93348)) <> 0 Then pre = True

        ' The scan ends at end of file or at the first record of another type, which assumes
        ' records of one type are contiguous after the seek.
        Do Until (pre = False Or sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(93348))

            If sx_GetString(StringTable.GetString2(79066)).Trim = Trim(cmbVettore.Text) Then
                Call sx_Close()
                Exit Sub
            End If
            Call sx_Skip(1)
        Loop

        Call sx_AppendBlank()
        sx_Replace(StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(93348)))
        sx_Replace(StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbVettore.Text)))
        Call sx_Close()

        desc = cmbVettore.Text
        cmbVettore.Items.Add(desc)

    End Sub

    ''' <summary>
    ''' Merges grid rows that share code (column 0), description (1), column 6 and price (column 4
    ''' rounded to PaymentTermsDays decimals). The column 2 values are summed into the first such
    ''' row and the later rows are removed. For example, two rows "A" with column 2 values 2 and 3
    ''' become one row "A" showing 5, formatted by DecimalFieldFormatter. Other columns of the
    ''' removed rows are not carried over.
    ''' </summary>
    Public Sub MergeDuplicateRows(a As Object, c As EventArgs) Handles cmdRiordina.Click

        Dim codice As String = ""
        Dim descr As String = ""
        Dim prezzo As Decimal
        Dim riga As Integer
        Dim d As Integer
        Dim SCMT As String
        Dim subtot As String

        Dim temp As String
        Dim tempsubtot As Decimal
        Dim aliq As String
        Dim aliq1 As String
        Dim conto1 As String

        Dim righe As Integer
        Dim totale As Integer
        ' A grid with at most one row has nothing to compare, so it is left unchanged.
        If flexFatture.RowCount - 1 <= 0 Then Exit Sub

        totale = 0
        For righe = 0 To flexFatture.RowCount - 1

            d = 0

            riga = righe
            Do While riga <= flexFatture.RowCount - 1

                If Trim(flexFatture.TextMatrix(riga, 0)) <> "" Then
                    With flexFatture

                        ' The first non-blank row at or after righe becomes the reference, and
                        ' totale records its index so sums go into that row.
                        If d = 0 Then
                            codice = Trim(.TextMatrix(riga, 0))
                            descr = .TextMatrix(riga, 1)
                            SCMT = .TextMatrix(riga, 6)
                            prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(riga, 4), AppState.PaymentTermsDays))
                            totale = riga
                            d = 1
                        Else

                            If prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(riga, 4), AppState.PaymentTermsDays)) And codice = Trim(.TextMatrix(riga, 0)) And descr = .TextMatrix(riga, 1) And SCMT = .TextMatrix(riga, 6) Then

                                aliq1 = AmountFormatter.NormalizeDecimalText(.TextMatrix(riga, 2))
                                conto1 = AmountFormatter.RoundToDecimals(.TextMatrix(riga, 5), 2)
                                SCMT = .TextMatrix(riga, 6)
                                aliq = AmountFormatter.NormalizeDecimalText(.TextMatrix(riga, 7))
                                prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(riga, 4), AppState.PaymentTermsDays))
                                subtot = AmountFormatter.NormalizeDecimalText(.TextMatrix(totale, 2))

                                tempsubtot = CDec(Val(subtot) + Val(aliq1))
                                Call DecimalFieldFormatter.FormatDecimalField(tempsubtot, temp, 15, AppState.ColumnWeights(ModeIndex))
                                .TextMatrix(totale, 2) = Trim(temp)
                                .RemoveItem(riga)
                                ' RemoveItem shifts the following rows up, so the index is stepped
                                ' back to recheck the row that moved into this position.
                                riga = riga - 1
                            End If
                        End If
                    End With
                End If
                riga = riga + 1
            Loop
        Next

        ' Blank rows are removed except the very last one; totale ends on the last kept non-blank
        ' row above it.
        righe = 0
        Do While righe < flexFatture.RowCount - 1
            If Trim(flexFatture.TextMatrix(righe, 0)) = "" Then
                flexFatture.RemoveItem(righe)
            Else
                totale = righe
                righe = righe + 1
            End If
        Loop

        Call RecalculateTotals(False)
        ' Removals shrink the grid, so it is reset to 1480 rows after the totals are recalculated,
        ' and the cursor is placed on column 0 of totale.
        flexFatture.RowCount = 1480
        flexFatture.Row = totale
        flexFatture.Col = 0
        Refresh()
        flexFatture.Focus()
    End Sub

    Private Sub ValidateVatRate(a As Object, c As CancelEventArgs) Handles txtAliqRivalsa.Validating
        ' c.Cancel is read and written back unchanged, so this handler never stops focus from
        ' leaving the field.
        Dim cancel As Boolean = c.Cancel
        ' Val reads up to the first character it cannot parse and always uses a period for
        ' decimals, so a comma is turned into a period first. "4,5" becomes " 4.5", and text that
        ' is not a number becomes " 0".
        txtAliqRivalsa.Text = Str(Val(Replace(txtAliqRivalsa.Text, ",", ".")))
        ' A non-zero value here clears txtAliqContrib, so both fields are never left filled by
        ' this handler.
        If Val(txtAliqRivalsa.Text) <> 0 Then txtAliqContrib.Text = ""
        c.Cancel = cancel
    End Sub

End Class
End Namespace
