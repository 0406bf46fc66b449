' Saves the invoice being edited on the form. It checks the header, copies the filled grid lines
' into the form's row arrays, and writes them to the invoice table through the Apollo API. It
' writes one record per block of fifteen lines, and each record repeats the full header and
' totals. Before anything is appended, the invoice number is checked against existing records
' keyed by registration number, year text and number. A second pass opens another table and, for
' each grid code found there, adds the line's column-2 value to a field named after the
' registration number. The ByRef argument reports 99 when the save is refused and 1 when it
' completes.
Imports Apollo
Imports ApolloFormatting
Imports Data
Imports Dialogs
Imports Formatting
Imports QuickMastro.MsgBoxOverrides
Imports ReportPrinting2
Imports Resources2
Imports SessionState

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' a is an out code only: 99 for a blank supplier, an invalid date, no filled lines or an
    ''' existing invoice number; 1 once both table passes and the optional preview are done.
    ''' </summary>
    Private Sub SaveInvoice2(ByRef a As Integer)
        ' Runs before validation, so it happens even when the save is then refused.
        RecalculateTotals(False)
        If Trim(txtFornitore.Text) = "" Then
            MsgBox(StringTable.GetString2(99956), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            a = 99
            Exit Sub

        End If
        If Not IsDate(txtDataDoc.Text) Then
            Dim frmMsg As New MessageDialog
            frmMsg.lblTesto.Text = StringTable.GetString2(29392)
            txtDataDoc.Focus()
            frmMsg.ShowDialog()
            a = 99
            Exit Sub
        End If
        Dim Totale As Decimal
        Dim Risultato As String
        Dim i As Integer
        Dim _numeroRighe As Integer
        Dim NumFat As String
        Dim AGGIORNA As Boolean
        AGGIORNA = True
        NumFat = ""
        Dim pagina As Integer
        pagina = 0
        _numeroRighe = 0
        With flexFatture
            ' Do...Loop While runs at least once, so row 0 is read even in an empty grid. It reads
            ' up to the last grid row. Rows with a blank column 0 are skipped, so pagina counts
            ' only filled lines and is their 1-based index.
            Do
                Dim _xLetta As String = Trim(.TextMatrix(_numeroRighe, 0))
                If Trim(_xLetta) <> "" Then
                    pagina += 1

                    ' Field5 is always five blanks, so its slot in the fixed-width line string is
                    ' always empty.
                    _invoiceRows(pagina).Field5 = Space(5)
                    _invoiceRows(pagina).Field1 = .TextMatrix(_numeroRighe, 0)
                    _invoiceRows(pagina).Field2 = .TextMatrix(_numeroRighe, 1)
                    _invoiceRows(pagina).Field12 = AmountFormatter.NormalizeDecimalText((Me.flexFatture.TextMatrix(_numeroRighe, 2)))
                    _invoiceRows(pagina).Field6 = .TextMatrix(_numeroRighe, 3)
                    _invoiceRows(pagina).Field3 = AmountFormatter.NormalizeDecimalText(.TextMatrix(_numeroRighe, 5))
                    _invoiceRows(pagina).Field4 = .TextMatrix(_numeroRighe, 6)

                    Dim tmpST As String
                    tmpST = Trim(.TextMatrix(_numeroRighe, 11))
                    ' When column 11 starts with the table character, the amount is 500 plus
                    ' column 12's value. For example, column 12 holding 3 gives 503. Otherwise
                    ' column 11's own value is used.
                    If Mid(tmpST, 1, 1) = StringTable.GetString2(106) Then
                        _amounts(pagina) = 500.0# + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(_numeroRighe, 12)))
                    Else
                        _amounts(pagina) = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(_numeroRighe, 11)))
                    End If
                    _lineStatuses(pagina) = Val(.TextMatrix(_numeroRighe, 13))

                    ' Column 7 is normalized as a decimal only when the line's column-6 value is
                    ' nonzero; otherwise its trimmed text is kept as is.
                    If Val(_invoiceRows(pagina).Field4) <> 0 Then
                        _invoiceRows(pagina).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(_numeroRighe, 7))
                    Else
                        _invoiceRows(pagina).Field10 = Trim(.TextMatrix(_numeroRighe, 7))
                    End If
                    ' Columns 9 and 10 are reduced to one of two table strings, zero or nonzero.
                    ' The line string keeps only their first character.
                    If Val(.TextMatrix(_numeroRighe, 9)) = 0 Then
                        _invoiceRows(pagina).Field7 = StringTable.GetString2(1580)

                    Else
                        _invoiceRows(pagina).Field7 = StringTable.GetString2(16796)
                    End If
                    _invoiceRows(pagina).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(_numeroRighe, 4), AppState.PaymentTermsDays)
                    _invoiceRows(pagina).Field9 = .TextMatrix(_numeroRighe, 8)
                    If Val(.TextMatrix(_numeroRighe, 10)) = 0 Then
                        _invoiceRows(pagina).Field11 = StringTable.GetString2(1580)
                    Else
                        _invoiceRows(pagina).Field11 = StringTable.GetString2(16796)

                    End If
                End If
                _numeroRighe += 1
            Loop While _numeroRighe < .RowCount

        End With

        ' At least one grid row must have a non-blank code.
        If pagina = 0 Then
            MsgBox(StringTable.GetString2(222064), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            a = 99
            Exit Sub
        End If

        Dim ProgrAtt As Integer
        ProgrAtt = 1
        i = 1

        ' NumFat is whatever InvoiceNumberBox holds after this call, so the number checked and
        ' saved is the suggested one.
        SuggestNextInvoiceNumber()

        NumFat = Me.InvoiceNumberBox.Text
        ' The tag order set next is what the duplicate seek below searches, so it must be set
        ' after the table opens and before the seek.
        BatchRunner.OpenReportExtraColumnALTable(StringTable.GetString2(70), True)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Dim X As String
        If pagina > 0 Then
            ' Characters 7 to 10 of the date text become part of the duplicate key, between the
            ' formatted registration number and the invoice number.
            X = Mid(txtDataDoc.Text, 7, 4)
            If ApolloAPI.sx_Seek(RegistrationNumber.ToString(StringTable.GetString2(1580)) + X + NumFat) <> 0 Then
                MsgBox(StringTable.GetString2(153288) + NumFat, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                ' A duplicate closes every open area and sets a to 99. No record has been appended
                ' at this point.
                ApolloAPI.sx_CloseAll()
                a = 99
                Exit Sub
            End If
            Do
                ' The primary cursor is reselected before each append, so every block record goes
                ' into the same table.
                ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                ApolloAPI.sx_AppendBlank()
                ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                ApolloAPI.sx_Replace(StringTable.GetString2(59744), 1024, ByteConverter.ToDefaultBytes(RegistrationNumber.ToString(StringTable.GetString2(1580))))
                ApolloAPI.sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(NumFat))
                ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(ProgrAtt, 2)))
                ' The supplier name is stored upper-cased. The other header texts are stored as
                ' typed.
                ApolloAPI.sx_Replace(StringTable.GetString2(59760), 1024, ByteConverter.ToDefaultBytes(UCase(txtFornitore.Text)))
                ApolloAPI.sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                Dim xcee As String
                xcee = Trim(UCase(CeeCode.Text))
                ' A blank EU code is replaced by a fixed table string, so this field is never
                ' written empty.
                If xcee = "" Then xcee = StringTable.GetString2(360)
                ApolloAPI.sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(xcee))
                ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(_txtDestina_0.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(_txtDestina_1.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_0.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_1.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_2.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))
                ' Val reads only up to the first character it cannot parse, so a comma-decimal
                ' text such as "1,5" is stored as 1.
                ApolloAPI.sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))


                Dim h As Integer
                For h = 1 To 1
                    ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(55262)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                Next
                ApolloAPI.sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(100064), 1024, ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(100086), 1024, ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(100106), 1024, ByteConverter.ToDefaultBytes(txtRiferimento.Text))


                ' Line slots restart at 1 in each record (xRiga = NumeroRiga - i + 1). The loop
                ' ends early once the last filled line is written. Fifteen lines go in each record,
                ' as the next record starts fifteen lines on, so slot 16 stays blank.
                For NumeroRiga = i To i + 14
                    If NumeroRiga > pagina Then Exit For

                    Dim xRiga As Integer
                    xRiga = 1 + (NumeroRiga - i)

                    ' Each field is padded with spaces, then cut to a fixed width: 13, 70, 16, 10,
                    ' 5, 5, 1, 16, 16, 7, 1 and 7, giving 167 characters. Field10 comes before
                    ' Field9. Longer texts are silently truncated.
                    Risultato = Mid(_invoiceRows(NumeroRiga).Field1 + Space(13), 1, 13) & Mid(_invoiceRows(NumeroRiga).Field2 + Space(70), 1, 70) & Mid(_invoiceRows(NumeroRiga).Field3 + Space(16), 1, 16) & Mid(_invoiceRows(NumeroRiga).Field4 + Space(10), 1, 10) & Mid(_invoiceRows(NumeroRiga).Field5 + Space(5), 1, 5) & Mid(Me._invoiceRows(NumeroRiga).Field6 + Space(5), 1, 5) & Mid(_invoiceRows(NumeroRiga).Field7 + Space(1), 1, 1) & Mid(_invoiceRows(NumeroRiga).Field8 + Space(16), 1, 16) & Mid(_invoiceRows(NumeroRiga).Field10 + Space(16), 1, 16) & Mid(_invoiceRows(NumeroRiga).Field9 + Space(7), 1, 7) & Mid(_invoiceRows(NumeroRiga).Field11 + Space(1), 1, 1) & Mid(_invoiceRows(NumeroRiga).Field12 + Space(7), 1, 7)
                    ' Here and for the status field the slot number uses a format string, but the
                    ' amount field name below uses plain CStr. For slot 1 the suffixes can
                    ' therefore differ.
                    ApolloAPI.sx_Replace(StringTable.GetString2(29806) & xRiga.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(Risultato + Space(164)))
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(29994) & CStr(xRiga), _amounts(NumeroRiga))

                    ApolloAPI.sx_Replace(StringTable.GetString2(29026) & xRiga.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(_lineStatuses(NumeroRiga))))
                Next
                ApolloAPI.sx_PutDouble(StringTable.GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(94932), LastTaxableTotal)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(28908), Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                ApolloAPI.sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                ' The total count of filled lines is stored, and every block record of the invoice
                ' carries the same value.
                ApolloAPI.sx_PutDouble(StringTable.GetString2(29818), pagina)
                ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                Dim strPagamento As String
                strPagamento = ""
                ' SelectedIndex is −1 when nothing is chosen, leaving the description empty.
                ' Otherwise _descriptions is read at the same position as the combo item.
                If cmbPagamento.SelectedIndex >= 0 Then
                    strPagamento = _descriptions(cmbPagamento.SelectedIndex)
                End If

                ApolloAPI.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                ApolloAPI.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(strPagamento))

                ' Commits this block's record before the loop appends the next one.
                ApolloAPI.sx_Commit()

                i = i + 15
                ProgrAtt = ProgrAtt + 1
                ' With 32 lines, i goes 1, 16, 31, 46; the loop stops after the third record.
                If i > pagina Then Exit Do
            Loop
        End If

        ' Closes the invoice table before the second table is opened for the per-code updates.
        ApolloAPI.sx_CloseAll()


        With Me.flexFatture
            BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
            Dim _numRighe As Integer
            Dim Tot_Errore As Integer
            Tot_Errore = .RowCount - 1
            For _numRighe = 0 To Tot_Errore

                Dim xVk As String
                ' The key is cut or padded to 13 characters, the same width as the code in the
                ' saved line string.
                xVk = Mid(Trim(.TextMatrix(_numRighe, 0)) + Space(13), 1, 13)


                Dim xImp As Decimal
                xImp = 0
                ' Blank codes and the two table codes are skipped; every other row is looked up.
                If Trim(xVk) <> "" And Trim(xVk) <> Trim(StringTable.GetString2(31160)) And Trim(xVk) <> Trim(StringTable.GetString2(30530)) Then
                    xImp = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(_numRighe, 2))))
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    ' A code missing from the table only shows an informational message. The loop
                    ' goes on, and the invoice stays saved.
                    If ApolloAPI.sx_Seek(xVk) <> 0 Then
                        Dim nchiave As String
                        nchiave = StringTable.GetString2(222044) & Trim(RegistrationNumber)
                        Dim ValoreAttualeGiacenza As Decimal
                        ValoreAttualeGiacenza = ApolloAPI.sx_GetDouble(nchiave)
                        ' The row's column-2 value is added to the stored value and committed row
                        ' by row. A code that appears on several rows is added once per row.
                        ApolloAPI.sx_PutDouble(nchiave, ValoreAttualeGiacenza + xImp)
                        ApolloAPI.sx_Commit()
                    Else
                        MsgBox(StringTable.GetString2(61274) + xVk, vbInformation, StringTable.GetString2(53912))
                    End If
                End If
            Next
        End With

        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_Close()

        ' The preview uses the invoice number read back through Val and formatted, with the same
        ' document-type string written into the records.
        If MsgBox(StringTable.GetString2(222186), vbQuestion + vbYesNo, StringTable.GetString2(1720)) = vbYes Then
            With New PrintPreviewForm
                .Category = RegistrationNumber
                .BaseAddress = Val(InvoiceNumberBox.Text).ToString(StringTable.GetString2(894))
                .DocumentType = StringTable.GetString2(55262)
                .ShowDialog()
            End With
        End If
        ' Reached only after both passes, whichever answer the user gives to the print question.
        a = 1
        txtDataDoc.Focus()
    End Sub

End Class
End Namespace
