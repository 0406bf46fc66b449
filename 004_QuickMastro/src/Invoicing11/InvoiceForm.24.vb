' Drives an invoice entry form from Apollo tables through an API whose sx_ calls act on whichever
' work area is currently selected. ComputeNextInvoiceNumber proposes the next invoice number from
' a table chosen by ActionKind. LoadInvoiceData3 fills the instalment fields and the line grid
' from the records on SecondPassCursor, then resolves coded grid values through a lookup and calls
' RecalculateTotals. The data routines follow a select, read, then close order so that later sx_
' calls do not run against a stale area. The remaining handlers keep the chosen attachment in
' _attachmentPath and show the customer-edit button for qualifying codes.
Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens one of four tables by ActionKind; any other value opens nothing, so the sx_ calls
    ''' below act on whatever area is current. The result is six digits: the last filtered record's
    ''' NU plus one, or ShipTo when nothing matches. For example, NU "000041" gives "000042".
    ''' </summary>
    Private Sub ComputeNextInvoiceNumber()
        Select Case ActionKind
            Case 1
                Data.BatchRunner.RunOrderFive("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
        End Select

        Dim str2 As String
        ' Concatenating with "" turns a Nothing ClientNote into an empty string, so Mid$ below
        ' gets text to slice.
        Dim dataElab As String = "" & SessionState.AppState.ClientNote
        ' Takes characters 1-2, 4-5 and 7-10 of ClientNote and joins them with StringTable
        ' fragments to build a value for the filter expression.
        Dim dat As String = StringTable.GetString2(1978) & Mid$(dataElab, 1, 2) & StringTable.GetString2(684) & Mid$(dataElab, 4, 2) & StringTable.GetString2(684) & Mid(dataElab, 7, 4) & StringTable.GetString2(1978)
        str2 = StringTable.GetString2(54522) & dat & StringTable.GetString2(54702)

        Apollo.ApolloAPI.sx_SetFilter(str2)
        ' Only matchCount decides the branch below; the filter and the query use the same
        ' expression.
        Dim queryCount As Integer = Apollo.ApolloAPI.sx_Query(str2)
        Dim matchCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()

        ' Moving to the bottom makes sx_GetString("NU") read the last record in the current order.
        Apollo.ApolloAPI.sx_GoBottom()
        Dim nu As String = ""
        ' Or evaluates both counts, and either being zero falls back to ShipTo. A blank ShipTo
        ' becomes "1", so the result is "000001", while ShipTo "7" gives "000007".
        If Apollo.ApolloAPI.sx_RecCount() = 0 Or matchCount = 0 Then
            nu = ShipTo

            If Trim(nu) = "" Then nu = "1"
            nu = Format(Val(nu), "000000")
        Else
            ' nu holds Val's number as text, and nu + 1 is numeric addition under late binding.
            ' For example, "41" becomes 42, formatted as "000042".
            nu = Val(Apollo.ApolloAPI.sx_GetString("NU"))
            nu = (nu + 1).ToString("000000")
        End If
        ' Closes the table opened at the top so the next routine starts without it selected.
        Apollo.ApolloAPI.sx_Close()

        InvoiceNumberTextBox.Text = nu

    End Sub

    ''' <summary>
    ''' Reads consecutive records on SecondPassCursor that share the first record's NU and CF, and
    ''' each record supplies slots IV01-IV16. Items, ItemQuantities and ItemFlags are indexed by
    ''' slot (1-16) and reused for every record. ItemTitles, ItemSizes, ItemWeights and ItemColors
    ''' are indexed by the running position i.
    ''' </summary>
    Private Sub LoadInvoiceData3()
        Dim cont As Integer = 0
        Dim sInd As Integer = 1

        ' Clears all per-position arrays from 1 to 1480 so that text from a previous document
        ' cannot survive in positions this one does not reach.
        For j As Integer = 1 To 1480

            ItemTitles(j) = ""
            ItemSizes(j) = ""
            ItemColors(j) = ""
            ItemWeights(j) = ""

        Next


        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)

        ' Header values come from the record current on the cursor at entry, and the loop below
        ' compares every following record against docNumber and accountCode.
        Dim docNumber As String = Apollo.ApolloAPI.sx_GetString("NU")
        Dim docDate As String = Apollo.ApolloAPI.sx_GetString("DA")
        Dim docSeries As String = UCase(Apollo.ApolloAPI.sx_GetString("SE").Trim)
        Dim accountCode As Integer = Val(Apollo.ApolloAPI.sx_GetString("CF"))
        Dim currencyCode As String = Apollo.ApolloAPI.sx_GetString("CU")
        Dim customerText As String = Apollo.ApolloAPI.sx_GetString("CL").Trim
        Dim previousSuppress As Boolean = _suppressWarnings

        ' The previous value is kept in previousSuppress before the flag is set for the filling
        ' below.
        _suppressWarnings = True

        ' The outer Do makes a single pass, because Exit Do follows the inner loop
        ' unconditionally.
        Do
            sInd = 1
            Do

                Dim numDoca As String = Apollo.ApolloAPI.sx_GetString("NU")
                Dim recordAccount As Integer = Val(Apollo.ApolloAPI.sx_GetString("CF").Trim)


                ' Stops at the first record with another NU or CF, or once sInd reaches 1465,
                ' which caps how far positions advance.
                If numDoca = docNumber And accountCode = recordAccount And sInd < 1465 Then
                    txtChange_Val.Text = Str(Apollo.ApolloAPI.sx_GetDouble("T8"))
                    ' A T8 value of zero is shown as "1" rather than left at 0.
                    If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = "1"
                    txtCliente.Text = Apollo.ApolloAPI.sx_GetString("CL").Trim

                    Dim scadKey As String
                    Dim rataKey As String
                    Dim scadText As String
                    Dim rataValue As Decimal

                    ' Instalments use keys Y11-Y14 for the date text and V11-V14 for the amount.
                    ' An empty date unchecks the slot, shows the current date-time text and sets
                    ' the amount to "0".
                    For i As Integer = 0 To 3

                        scadKey = "Y1" & CStr(i + 1)
                        rataKey = "V1" & CStr(i + 1)
                        scadText = Apollo.ApolloAPI.sx_GetString(scadKey).Trim
                        rataValue = Apollo.ApolloAPI.sx_GetDouble(rataKey)

                        If scadText = "" Then
                            Select Case i
                                Case 0
                                    chkScade0.Checked = False
                                    txtScade0.Text = SessionState.AppState.CurrentDateTimeText
                                    txtRataScad0.Text = "0"
                                Case 1
                                    chkScade1.Checked = False
                                    txtScade1.Text = SessionState.AppState.CurrentDateTimeText
                                    txtRataScad1.Text = "0"
                                Case 2
                                    chkScade2.Checked = False
                                    txtScade2.Text = SessionState.AppState.CurrentDateTimeText
                                    txtRataScad2.Text = "0"
                                Case 3
                                    chkScade3.Checked = False
                                    txtScade3.Text = SessionState.AppState.CurrentDateTimeText
                                    txtRataScad3.Text = "0"
                            End Select

                        Else
                            Select Case i
                                Case 0
                                    chkScade0.Checked = True
                                    txtScade0.Text = scadText
                                    txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(rataValue, 2)
                                Case 1
                                    chkScade1.Checked = True
                                    txtScade1.Text = scadText
                                    txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(rataValue, 2)
                                Case 2
                                    chkScade2.Checked = True
                                    txtScade2.Text = scadText
                                    txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(rataValue, 2)
                                Case 3
                                    chkScade3.Checked = True
                                    txtScade3.Text = scadText
                                    txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(rataValue, 2)
                            End Select
                        End If
                    Next


                    optFattura.Checked = True
                    optNota.Checked = False
                    txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString("DA")

                    ' Covers 16 slots per record, with f running from 1 to 16 while i runs from
                    ' sInd to sInd+15. sInd then grows by 15, so on the second record (sInd 16)
                    ' slot IV01 lands in grid row 15.
                    For i As Integer = sInd To sInd + 15

                        Dim f As Integer = i - sInd + 1
                        With flexFatture

                            ' Each IVnn string is fixed-width. Characters 1-13 hold the code,
                            ' 14-83 the description and 84-99 an amount. Characters 168-177,
                            ' 178-187, 188-189 and 190 feed the per-position arrays.
                            Dim sRecord As String = Apollo.ApolloAPI.sx_GetString(("IV") & Format(f, "00"))

                            Items(f).Field1 = Trim(Mid$(sRecord, 1, 13))
                            Items(f).Field2 = Trim(Mid$(sRecord, 14, 70))
                            ItemTitles(i) = Trim(Mid$(sRecord, 168, 10))
                            ItemSizes(i) = Trim(Mid$(sRecord, 178, 10))
                            ItemWeights(i) = Trim(Mid$(sRecord, 188, 2))
                            ItemColors(i) = Trim(Mid$(sRecord, 190, 1))

                            ' Only slots with a code get values; empty slots are blanked and given
                            ' "00" flags, so grid rows from a previous record are overwritten.
                            If Trim(Items(f).Field1) <> "" Then

                                ItemQuantities(f) = Apollo.ApolloAPI.sx_GetDouble("VO" & CStr(f))

                                ItemFlags(f) = CShort(Formatting.AmountFormatter.ParseRoundedInt(Apollo.ApolloAPI.sx_GetString("CM" & Format(f, "00"))))

                                Items(f).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(sRecord, 84, 16)), 2)

                                ' A nonzero number in characters 100-109 is shown as its integer
                                ' part with 137-152 formatted to 2 decimals. Otherwise both are
                                ' copied as raw text.
                                If Val(Mid$(sRecord, 100, 10)) <> 0 Then

                                    Items(f).Field4 = Int(Val(Mid$(sRecord, 100, 10)))
                                    Items(f).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(sRecord, 137, 16)), 2)
                                Else

                                    Items(f).Field4 = Trim(Mid$(sRecord, 100, 10))
                                    Items(f).Field10 = Mid$(sRecord, 137, 16)
                                End If

                                Items(f).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid$(sRecord, 161, 7)))
                                Items(f).Field6 = Trim(Mid$(sRecord, 115, 5))

                                ' Character 120 maps "0" to "00" and any other character to "1";
                                ' character 160 is mapped the same way into Field11.
                                If Mid$(sRecord, 120, 1) = "0" Then
                                    Items(f).Field7 = "00"
                                Else
                                    Items(f).Field7 = "1"
                                End If

                                ' The number of decimals for Field8 comes from
                                ' SessionState.AppState.PaymentTermsDays, not a fixed 2.
                                Items(f).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid$(sRecord, 121, 16)), SessionState.AppState.PaymentTermsDays)
                                Items(f).Field9 = Trim(Mid$(sRecord, 153, 7))

                                If Mid$(sRecord, 160, 1) = "0" Then
                                    Items(f).Field11 = "00"
                                Else
                                    Items(f).Field11 = "1"
                                End If
                            Else
                                Items(f).Field3 = ""
                                Items(f).Field4 = ""
                                Items(f).Field12 = ""
                                Items(f).Field6 = ""
                                Items(f).Field7 = "00"
                                Items(f).Field8 = ""
                                Items(f).Field10 = ""
                                Items(f).Field9 = ""
                                Items(f).Field11 = "00"
                                ItemQuantities(f) = 0
                                ItemFlags(f) = 0
                            End If

                            ' Grid rows are zero-based, so position i goes to row i-1. Columns are
                            ' filled out of field order, with Field12 in column 2 and Field8 in
                            ' column 4.
                            Dim pos As Integer = i - 1
                            .set_TextMatrix(pos, 0, Items(f).Field1)
                            .set_TextMatrix(pos, 1, Items(f).Field2)
                            .set_TextMatrix(pos, 5, Items(f).Field3)
                            .set_TextMatrix(pos, 6, Items(f).Field4)
                            .set_TextMatrix(pos, 7, Items(f).Field10)
                            .set_TextMatrix(pos, 2, Items(f).Field12)
                            .set_TextMatrix(pos, 3, Items(f).Field6)
                            .set_TextMatrix(pos, 4, Items(f).Field8)
                            .set_TextMatrix(pos, 9, Items(f).Field7)
                            .set_TextMatrix(pos, 10, Items(f).Field11)

                            If Val(ItemQuantities(f)) <> 0 Then
                                .set_TextMatrix(pos, 11, Formatting.AmountFormatter.FormatDecimal(ItemQuantities(f), 2))
                            Else
                                .set_TextMatrix(pos, 11, "0")
                            End If


                            ' Rows whose code is "AVERE" or empty get "00" in column 13. Other
                            ' rows get Str of the flag, which keeps a leading space for values
                            ' that are not negative.
                            If Trim(.get_TextMatrix(pos, 0)) = Trim("AVERE") Or Trim(.get_TextMatrix(pos, 0)) = "" Then
                                .set_TextMatrix(pos, 13, "00")
                            Else
                                .set_TextMatrix(pos, 13, Str(ItemFlags(f)))
                            End If

                        End With
                    Next
                Else
                    Exit Do
                End If

                ' Re-selecting the cursor makes sx_Skip and sx_Eof act on SecondPassCursor.
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)
                Apollo.ApolloAPI.sx_Skip(1)

                If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                sInd = sInd + 15
                cont = cont + 1
            Loop
            Exit Do
        Loop
        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondPassCursor)
        Apollo.ApolloAPI.sx_Close()

        ' Opens the lookup table and orders it by its NU tag before the grid pass below.
        Data.BatchRunner.OpenReportExtraColumnBHTable("", True)

        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("NU"))

        Dim sTipoDoc As String = ""
        Dim asErrTextCC As String = ""

        With flexFatture
            ' Column 11 holds the quantity written above. Values over 500 are treated as a code,
            ' and 500 is subtracted before the lookup. For example, "512" gives 12, whose
            ' formatted text is the seek key.
            For j As Integer = 0 To .RowCount - 1

                If Trim(.get_TextMatrix(j, 0)) <> "" Then
                    Dim ftImporto As String = Trim(.get_TextMatrix(j, 11))
                    If Val(ftImporto) > 500 Then

                        Dim dbl As Decimal = CDec(Val(ftImporto) - 500)
                        Dim importoText As String = CStr(dbl)
                        Dim ver As String = Formatting.AmountFormatter.FormatDecimal(importoText)
                        dbl = CDec(importoText)

                        Dim sMastri As String = ver
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                        ' If the key is not found, a message is shown, column 11 becomes "ND" and
                        ' column 12 is blanked. If it is found, GF goes to column 11 and GT to
                        ' column 12.
                        If Apollo.ApolloAPI.sx_Seek(sMastri) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox("Conto corrispondente al controllo non trovato: " & Str(dbl), MsgBoxStyle.Critical, "Attenzione")
                            asErrTextCC = "ND"
                            sTipoDoc = ""
                        Else
                            sTipoDoc = Apollo.ApolloAPI.sx_GetString("GT").Trim
                            asErrTextCC = Apollo.ApolloAPI.sx_GetString("GF").Trim
                        End If

                        .set_TextMatrix(j, 11, asErrTextCC)
                        .set_TextMatrix(j, 12, sTipoDoc)

                    End If

                End If

            Next
        End With

        Apollo.ApolloAPI.sx_Close()
        ' Totals are recalculated only after the grid has been filled and its codes resolved.
        RecalculateTotals(True)
    End Sub

    ''' <summary>
    ''' The handler is empty, so text edits in txtCliente do nothing here; the button check runs on
    ''' Validated instead.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
    End Sub

    ''' <summary>
    ''' The default attachment name is "FT", the six-digit invoice number, the two-digit ActionKind
    ''' and then "PDF.txt". For example, invoice 42 with ActionKind 3 gives "FT00004203PDF.txt".
    ''' </summary>
    Private Sub AttachFileClick(sender As Object, e As EventArgs) Handles btnAllegatoTesto.Click
        'Salvaguardia allegato 
        '---------------------
        Dim sPER_PDF As String = "FT" & (Val(InvoiceNumberTextBox.Text)).ToString("000000") & ActionKind.ToString("00") & "PDF.txt"
        ' An existing attachment file supplies its own name as the default. A path whose file has
        ' gone is cleared.
        If _attachmentPath <> "" AndAlso IO.File.Exists(_attachmentPath) Then
            sPER_PDF = IO.Path.GetFileName(_attachmentPath)
        Else
            _attachmentPath = ""
        End If
        '-----------------

        If IsReadOnly Or IsDirty Or IsLocked Then

            'Casistica di Fatture nelle Note credito o Prima Note originate direttamente senza registrazione
            If IsReadOnly Or IsLocked Then

                ' Read-only or locked documents can still receive an attachment, and choosing one
                ' also clears IsSplitVat. A document that is only dirty leaves at the Exit Sub
                ' below without attaching anything.
                Dim FtFileNameNew As String = AmountTools.AppHelpers.EditTextFile(sPER_PDF)
                If FtFileNameNew.Trim = "" Then Exit Sub

                IsSplitVat = False
                _attachmentPath = FtFileNameNew

                cmdEraseAllegato.Visible = True
                cmdShowAllegato.Visible = True

            End If

            Exit Sub
        Else

            ' An empty result means the edit produced no file, and the handler leaves without
            ' changing _attachmentPath.
            Dim FtFileName As String = AmountTools.AppHelpers.EditTextFile(sPER_PDF)
            If FtFileName.Trim = "" Then Exit Sub

            Dim ObjFile As New IO.FileInfo(FtFileName)
            Dim lLungFile As Long = ObjFile.Length
            ' Files longer than 3788800 bytes are rejected, and the previous _attachmentPath is
            ' kept.
            If lLungFile > Val("3788800") Then
                QuickMastro.MsgBoxOverrides.MsgBox("La dimensione del file provvisorio da allegare non può superare " & (Val("3700")).ToString("n0") & " byte.", MsgBoxStyle.Critical, "Attenzione")
                Exit Sub
            End If

            _attachmentPath = FtFileName

            cmdEraseAllegato.Visible = True
            cmdShowAllegato.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Opens the account form on the current customer text, waits modally, and disposes the form
    ''' once it closes.
    ''' </summary>
    Private Sub SelectCustomerClick(sender As Object, e As EventArgs) Handles btnModCliente.Click
        Dim frmMod As New Invoicing2.AccountEntryForm
        frmMod.LoadAccount(txtCliente.Text)
        frmMod.ShowDialog()
        frmMod.Dispose()
    End Sub

    Private Sub CustomerTextChanged(sender As Object, e As EventArgs) Handles txtCliente.Validated

        ' Shows the button only for a seven-character code whose value exceeds 1000001. For
        ' example, "1000002" shows it, while "1000001" and "0999999" hide it.
        If txtCliente.Text.Trim.Length = 7 AndAlso Val(txtCliente.Text.Trim) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If

    End Sub

End Class
End Namespace
