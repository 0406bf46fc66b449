' Saves the invoice shown on the form into the database tables and reports the outcome through
' Ris1, set to 99 when the save stops early and to 1 when it finishes. The grid rows are checked
' first, then every non-blank row is copied into the 1-based _invoiceRows, RowAmounts and RowFlags
' arrays. Any stored records with the same invoice number are then removed, and the invoice is
' rewritten as header records of up to 15 rows each in the table chosen by ActionMode. After that
' come customer totals, row details, the attachment, the search key and the schedule grids.
' _suppressWarnings stays True for the whole run and is reset on every exit path.
Imports System.IO

Imports Apollo

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Ris1 is ByRef so the caller can read the outcome: 99 when a check fails or the number is
        ''' still taken after cleanup, 1 after the full save.
        ''' </summary>
        Private Sub SaveInvoiceBatch(ByRef Ris1 As Integer)
            ' Stays True until each Exit Sub or the end of the method, and each early exit resets
            ' it by hand before leaving.
            _suppressWarnings = True

            Dim cmq As Integer
            Dim Cod1 As String, Art1 As String, CodArt As Integer, Riga As Integer
            Dim ScontoRiga As String, CodDoc As String, OldF As String
            Dim Aliquo As String
            Dim NewId As String, NomeAllegato As String
            Dim Riga1 As Integer, Riga2 As String, RowDest As Integer
            Dim Prefat1 As String, Prefat2 As String
            Dim InfoMaggIva As String, SceltaDoc As String, DocOrdCliente As String
            Dim ContaRig As Integer, NrBlank As Integer
            Dim CodSerE As String, totOk As String
            Dim LoopRighe As Integer, UltimoCampo As String, Destin As String, destin2 As String
            Dim Impo1 As Decimal, TotFatt As Decimal, TotNonFatt As Decimal
            Dim PrefDoc As String

            ' Rows whose code equals one particular resource string must carry a non-zero total in
            ' column 5, unless their column 11 value is exactly 100. For example, total 0 with
            ' column 11 at 50 stops the save, while total 0 with column 11 at 100 passes.
            For ContaRig = 0 To flexFatture.RowCount - 1
                CodSerE = Trim(flexFatture.TextMatrix(ContaRig, 0))
                If CodSerE = Trim(Resources2.StringTable.GetString2(31160)) Then
                    totOk = Formatting.AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(ContaRig, 5), 2)
                    totOk = Val(totOk)
                    ScontoRiga = Val(flexFatture.TextMatrix(ContaRig, 11))
                    If totOk = 0 And ScontoRiga <> 100 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97206) & CodSerE, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Ris1 = 99
                        _suppressWarnings = False
                        Exit Sub
                    End If
                End If
            Next

            ' Totals are recalculated before any check reads them, so the header text boxes
            ' written later (net, VAT, taxable, total) match the current grid.
            Call RecalculateTotals(False)

            ' The client and date checks run before any table is opened or any balance is changed,
            ' so a failure here leaves stored data untouched.
            If Trim(txtCliente.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29288), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Ris1 = 99
                _suppressWarnings = False
                Exit Sub
            End If
            If Not IsDate(txtDataDoc.Text) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                txtDataDoc.Focus()
                Ris1 = 99
                _suppressWarnings = False
                Exit Sub
            End If

            Dim NrMot As Integer = 0
            Dim OkMot As Integer = 0
            cmq = 0
            Dim Stato As String
            With flexFatture
                ' Blank rows in column 0 are skipped, so OkMot counts only the rows kept. Kept
                ' rows are packed from index 1 with no gaps, and _invoiceRows, RowAmounts and
                ' RowFlags must each hold at least as many entries as there are non-blank grid
                ' rows.
                Do While cmq < .RowCount
                    Stato = Trim(.TextMatrix(cmq, 0))
                    If Trim(Stato) <> "" Then
                        OkMot = OkMot + 1
                        ' Field5 is always five spaces, which fills its 5-character slot in the
                        ' fixed-width row text built later.
                        _invoiceRows(OkMot).Field5 = Space(5)
                        _invoiceRows(OkMot).Field1 = .TextMatrix(cmq, 0)
                        _invoiceRows(OkMot).Field2 = .TextMatrix(cmq, 1)
                        _invoiceRows(OkMot).Field12 = Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(cmq, 2)))
                        _invoiceRows(OkMot).Field6 = .TextMatrix(cmq, 3)
                        _invoiceRows(OkMot).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(cmq, 5), 2)
                        _invoiceRows(OkMot).Field4 = .TextMatrix(cmq, 6)

                        Aliquo = Trim(.TextMatrix(cmq, 11))
                        ' When column 11 starts with a given resource letter (case-insensitive),
                        ' the row amount becomes 500 plus column 12, so a column 12 value of 4
                        ' stores 504. Otherwise column 11 is normalised and stored as a number.
                        ' Appending a space keeps Mid safe when column 11 is empty.
                        If UCase(Mid(Aliquo & Space(1), 1, 1)) = Resources2.StringTable.GetString2(106) Then
                            RowAmounts(OkMot) = 500 + Val(.TextMatrix(cmq, 12))
                        Else
                            RowAmounts(OkMot) = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(cmq, 11)))
                        End If
                        RowFlags(OkMot) = Val(.TextMatrix(cmq, 13))
                        ' Column 7 is normalised as a decimal only when Field4 is numeric and
                        ' non-zero; otherwise it is kept as trimmed text.
                        If Val(_invoiceRows(OkMot).Field4) <> 0 Then
                            _invoiceRows(OkMot).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(cmq, 7))
                        Else
                            _invoiceRows(OkMot).Field10 = Trim(.TextMatrix(cmq, 7))
                        End If
                        ' Column 4 is rounded to the number of decimals held in
                        ' SessionState.AppState.PaymentTermsDays, not to a fixed 2 like Field3.
                        _invoiceRows(OkMot).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(cmq, 4), SessionState.AppState.PaymentTermsDays)

                        ' Rows whose status begins with this resource string keep their code and
                        ' description, but every amount field is cleared, so they print as blank
                        ' amounts in the stored row text.
                        If Stato.StartsWith(Resources2.StringTable.GetString2(30530).Trim) Then
                            _invoiceRows(OkMot).Field12 = ""
                            _invoiceRows(OkMot).Field8 = ""
                            _invoiceRows(OkMot).Field3 = ""
                            _invoiceRows(OkMot).Field10 = ""
                            _invoiceRows(OkMot).Field4 = ""
                        End If

                        ' Columns 9 and 10 become one-character flags: 0 or non-numeric gives one
                        ' resource string and any other value gives the other, and each then fills
                        ' a 1-character slot.
                        If Val(.TextMatrix(cmq, 9)) = 0 Then
                            _invoiceRows(OkMot).Field7 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(OkMot).Field7 = Resources2.StringTable.GetString2(16796)
                        End If
                        _invoiceRows(OkMot).Field9 = .TextMatrix(cmq, 8)
                        If Val(.TextMatrix(cmq, 10)) = 0 Then
                            _invoiceRows(OkMot).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(OkMot).Field11 = Resources2.StringTable.GetString2(16796)
                        End If
                    End If
                    cmq = cmq + 1
                Loop
            End With

            ' A grid with no non-blank rows is refused before any table is touched.
            If OkMot = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(108698), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Ris1 = 99
                _suppressWarnings = False
                Exit Sub
            End If

            '******CONTROLLO SUL NETTO******
            Dim TotDiff As Decimal = 0, TotDare As Decimal, diff As String
            TotDare = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))
            diff = Math.Round(TotDiff - TotDare, 2).ToString
            If TotDiff <> 0 And Math.Round(TotDiff, 2) <> Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Val(diff)) > 0.05 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(91918) & diff & Resources2.StringTable.GetString2(92044), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Ris1 = 99
                _suppressWarnings = False
                Exit Sub
            End If

            ' Balances are deducted only after every check has passed, and before the existing
            ' records for this number are removed and rewritten.
            Call DeductFromBalances()
            Riga = 1
            NrBlank = 1
            ' A new progressive attachment name is generated only when none is stored yet and the
            ' file at _attachmentPath really exists; otherwise the current AttachmentName is kept,
            ' even if it is empty.
            If Trim(AttachmentName) = "" AndAlso _attachmentPath <> "" AndAlso File.Exists(_attachmentPath) Then
                NomeAllegato = AmountTools.AppHelpers.NextProgressiveNumber()
            Else
                NomeAllegato = AttachmentName
            End If

            CodDoc = Resources2.StringTable.GetString2(360)

            ' ActionMode picks which table is opened, and the area selected inside the write loop
            ' follows the same value. A value outside 1–4 opens nothing here.
            Select Case ActionMode
                Case 1
                    Call Data.BatchRunner.OpenReportExtraColumnAETable(Resources2.StringTable.GetString2(70), True)
                Case 2
                    Call Data.BatchRunner.OpenReportExtraColumnAATable(Resources2.StringTable.GetString2(70), True)
                Case 3
                    Call Data.BatchRunner.OpenReportExtraColumnASTable(Resources2.StringTable.GetString2(70), True)
                Case 4
                    Call Data.BatchRunner.OpenReportExtraColumnATTable(Resources2.StringTable.GetString2(70), True)
            End Select

            ' Every record already stored under this invoice number is deleted and packed one at a
            ' time; the loop runs until the seek finds no match, so an invoice split over several
            ' records is fully removed before rewriting.
            Do While ApolloAPI.sx_Seek(InvoiceNumberBox.Text) <> 0
                ApolloAPI.sx_Delete()
                ApolloAPI.sx_Pack()
            Loop
            ApolloAPI.sx_Pack()

            NewId = InvoiceNumberBox.Text
            If OkMot > 0 Then

                ' If a record with the number is still found after the cleanup, the save stops and
                ' every open table is closed before returning 99.
                If ApolloAPI.sx_Seek(NewId) <> 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(112234) & NewId, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    ApolloAPI.sx_CloseAll()
                    Ris1 = 99
                    _suppressWarnings = False
                    Exit Sub
                End If

                ' Each pass appends one header record carrying up to 15 rows. For example, with
                ' OkMot = 32 the passes start at Riga 1, 16 and 31, the records get sequence
                ' numbers 01, 02 and 03, and the last record fills only slots 1 and 2.
                Do
                    Select Case ActionMode
                        Case 1
                            Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnATArea)
                    End Select
                    ' Every record repeats the full header (client, address, dates, totals), so
                    ' each one stands alone and the rows are told apart only by the sequence
                    ' number written below.
                    ApolloAPI.sx_AppendBlank()

                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(55384), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NewId)) 'nr.doc
                    ' NrBlank is the 1-based record sequence for this invoice, padded to two
                    ' characters.
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(NrBlank), 2)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29648), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCliente.Text)) 'Nome Cliente
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text)) 'indirizzo
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text)) 'indirizzo
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text)) 'indirizzo

                    ' The attachment field is blanked only when no path is set and the attachment
                    ' was marked deleted; in every other case the name chosen earlier is stored.
                    If Trim(_attachmentPath) = "" And _attachmentDeleted Then
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Else
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(NomeAllegato))
                    End If

                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110414), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(InfoMaggIva))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110438), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SceltaDoc))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110460), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DocOrdCliente))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(73486), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodDoc))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94630), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113844), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_initialAccount))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110478), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94670), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94686), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94702), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94718), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94734), 0)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94756), 0)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94778), 0)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94800), 0)

                    ' optFattura decides which of two document-type codes is written; the same
                    ' choice later decides which customer total receives the amounts.
                    If optFattura.Checked Then
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(54278)))
                    Else
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(110500)))
                    End If

                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text)) 'data doc
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(56436), 1)
                    Dim ww0 As Integer

                    ' ww0 walks the 15 global row indexes for this record, and RowDest maps them
                    ' back to slots 1–15. With Riga = 16, row 20 lands in slot 5. Indexes past
                    ' OkMot are skipped, so unused slots in the last record are left as appended.
                    For ww0 = Riga To Riga + 14
                        If ww0 <= OkMot Then
                            RowDest = ww0 - Riga + 1
                            ' Builds one fixed-width line of 167 characters. Each field is padded
                            ' with spaces or cut to its width in the order 13, 70, 16, 10, 5, 5,
                            ' 1, 16, 16, 7, 1, 7. Field10 comes before Field9, so readers of this
                            ' text must use the same offsets.
                            Riga2 = Mid(_invoiceRows(ww0).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(ww0).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(ww0).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(ww0).Field4 & Space(10), 1, 10) & Mid(_invoiceRows(ww0).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(ww0).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(ww0).Field7 & Space(1), 1, 1) & Mid(_invoiceRows(ww0).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(ww0).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(ww0).Field9 & Space(7), 1, 7) & Mid(_invoiceRows(ww0).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(ww0).Field12 & Space(7), 1, 7)
                            ' The row-text and flag field names carry a slot suffix formatted by a
                            ' resource format string, while the amount field name uses the plain
                            ' slot number.
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29806) & RowDest.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Riga2))
                            ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(29994) & RowDest.ToString(), RowAmounts(ww0))
                            ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29026) & RowDest.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(RowFlags(ww0))))
                        End If
                    Next

                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94932), _exchangeRate)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))

                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPIVA.Text)) 'Partita IVA
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFiscale.Text)) 'CodFiscale
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91488), StampDuty)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91664), TotalAmountDue)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91688), NetAmountRaw)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94956), TaxableAmount)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94980), RoundingAmount)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(95004), _discountAmount)
                    ' The full count of kept rows is written into every record, not just the
                    ' number of rows that record holds.
                    ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(29818), OkMot) 'numeriga
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ReferenceText))
                    Prefat2 = Resources2.StringTable.GetString2(36966)
                    Prefat1 = Resources2.StringTable.GetString2(36966)
                    Dim VbTagRec As String = Resources2.StringTable.GetString2(1580)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Prefat1))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91736), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Prefat2))
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(VbTagRec))
                    ' The record is committed before Riga moves on, so each chunk is saved even if
                    ' a later pass fails.
                    ApolloAPI.sx_Commit()
                    Riga = Riga + 15
                    NrBlank = NrBlank + 1
                    ' The loop stops once the next start index passes the last kept row, so OkMot
                    ' rows always make exactly ceiling(OkMot / 15) records.
                    If Riga > OkMot Then
                        Exit Do
                    End If
                Loop
            End If

            ' Closes the invoice table before the optional import and balance posting, which run
            ' only when their change flags are set.
            ApolloAPI.sx_Close()

            Dim ImpoMerce(4) As Decimal
            Dim DestImpoMerce(4) As String

            If SlotsChanged2 Then
                Call ImportInvoices()
            End If

            If SlotsChanged Then
                Call PostDocumentBalances()
            End If

            'aggiorna i totali dei clienti
            With flexFatture
                ' The customer table is opened once for the whole grid, and its area is selected
                ' again before every seek because the steps above may have changed the current
                ' area.
                Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
                For LoopRighe = 0 To .RowCount - 1
                    ' The lookup key is the row code, trimmed and then padded or cut to 13
                    ' characters to match the stored key width.
                    UltimoCampo = Mid(Trim(.TextMatrix(LoopRighe, 0)) & Space(13), 1, 13)
                    Impo1 = 0
                    ' Blank rows and the two special row kinds handled above are left out, so they
                    ' never change customer totals.
                    If Trim(UltimoCampo) <> "" And Trim(UltimoCampo) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(UltimoCampo) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                        Impo1 = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(LoopRighe, 2)))
                        ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        ' The amount in column 2 is added to a field whose name is a resource
                        ' prefix followed by the ActionMode digits, so each mode keeps its own
                        ' running total. For example, 100.10 stored plus 20.25 gives 120.35,
                        ' rounded to 2 decimals.
                        If ApolloAPI.sx_Seek(UltimoCampo) <> 0 Then
                            If optFattura.Checked Then
                                Destin = Resources2.StringTable.GetString2(61256) & Trim(ActionMode.ToString)
                                TotFatt = ApolloAPI.sx_GetDouble(Destin)
                                ApolloAPI.sx_PutDouble(Destin, Math.Round(TotFatt + Impo1, 2))
                            Else
                                destin2 = Resources2.StringTable.GetString2(61206) & Trim(ActionMode.ToString)
                                TotNonFatt = ApolloAPI.sx_GetDouble(destin2)
                                ApolloAPI.sx_PutDouble(destin2, Math.Round(TotNonFatt + Impo1, 2))
                            End If
                            ApolloAPI.sx_Commit()
                        Else
                            ' A code missing from the customer table only shows an information
                            ' message; the loop goes on with the next row and the save still
                            ' counts as done.
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61274) & UltimoCampo, MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
                        End If
                    End If
                Next
                ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                ApolloAPI.sx_Close()
            End With

            ' Row details are saved under the new number, with ActionMode formatted by a resource
            ' format string.
            Call SaveInvoiceRows(NewId, SessionState.AppState.ClientNote, ActionMode.ToString(Resources2.StringTable.GetString2(1580)))

            If Trim(NomeAllegato) <> "" Then
                ' In VB, And binds tighter than Or, so the document is saved either when a path is
                ' set, or when no path is set but the attachment was marked deleted.
                If Trim(_attachmentPath) = "" And _attachmentDeleted Or Trim(_attachmentPath) <> "" Then
                    Call AmountTools.AppHelpers.SaveDocument(_attachmentPath, NomeAllegato)
                End If
            End If

            ' The stored search key is updated only when it differs from the current pattern. The
            ' client is looked up by trimmed name, and the key is padded with 50 spaces before
            ' being written.
            If _pendingSearchKey <> _searchPattern Then
                Dim NewCliR As String = Trim(txtCliente.Text)
                Dim tmp1 As String
                Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
                If ApolloAPI.sx_Seek(NewCliR) <> 0 Then
                    tmp1 = _pendingSearchKey & Space(50)
                    ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tmp1))
                    ApolloAPI.sx_Commit()
                End If
                ApolloAPI.sx_Close()
            End If

            ' The same key (invoice number plus a resource suffix) links the two schedule grids to
            ' this invoice. The parentheses around the grids pass them as expressions, so a ByRef
            ' parameter in the callee cannot replace the form's grid references.
            Dim Chiave As String = NewId & Resources2.StringTable.GetString2(330)
            Call Lookup.ScheduleHelper.UpdateRecordsByKey(ActionMode, Chiave)
            Call Lookup.ScheduleHelper.SaveGridItems(ActionMode, Chiave, (flexPreventivi))
            Call Lookup.ScheduleHelper.UpdateRecordsByCode(ActionMode, Chiave)
            Call Lookup.ScheduleHelper.SaveGridRecords(ActionMode, Chiave, (flexOrdini))

            Riga1 = 0
            OldF = ""
            PrefDoc = ""
            For ContaRig = 0 To flexOrdini.RowCount - 1
                CodArt = CInt(Val(Trim(flexOrdini.TextMatrix(ContaRig, 0))))
                Art1 = Trim(flexOrdini.TextMatrix(ContaRig, 1))
                Cod1 = flexOrdini.TextMatrix(ContaRig, 2)

                If CodArt = Resources2.StringTable.GetString2(8578) And Art1 <> "" Then
                    Riga1 = Riga1 + 1
                    OldF = Art1
                    PrefDoc = Mid(Cod1, 9, 2)
                End If
            Next

            'Fine salvataggio
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(112576), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            ' Success is reported only after every step above has run; the deduction, the
            ' rewritten records and the totals are not undone here if a later step fails.
            Ris1 = 1

            _suppressWarnings = False
        End Sub

    End Class
End Namespace
