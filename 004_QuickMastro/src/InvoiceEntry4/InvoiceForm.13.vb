' Builds invoice grid rows from records in an Apollo work area, shows a serial prompt the first
' time the date field is entered, and writes changed bank details back to the customer record.
' ImportInvoiceRows scans the records for one item code and may add a priced row for each. It then
' seeks the series code taken from that record's description and appends the rows of that group.
' Each row is written both to the flexFatture grid and to _gridCache, and the caller's row index
' is advanced. txtDataDoc_Enter calls PromptSerialNumber at most once each time _hasDueDates is
' set. PromptSerialNumber and SaveBankDetails both write fields through sx_Replace and then call
' sx_Close.
Imports QuickMastro

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits Form

#Region "Dichiarazioni"

#End Region

#Region "Sub inserimento riga"

        ''' <summary>
        ''' Appends grid rows for itemCode starting at rowIndex, which is ByRef so the caller gets
        ''' back the next free row. It reads the current record of the ReportExtraColumnAFArea area
        ''' before any seek, so the cursor must already sit on the first record for itemCode.
        ''' itemDescription is only shown in the quantity dialog.
        ''' </summary>
        Private Sub ImportInvoiceRows(ByVal itemCode As String _
                               , ByRef rowIndex As Integer _
                               , ByVal mode As Integer _
                               , ByVal itemDescription As String)

            Dim liInd As Integer
            Dim lsTipoPar As String
            Dim lsDescrizione As String
            Dim lsCod As String
            Dim lsCodIva As String
            Dim lsLiquid As String
            Dim lsTipo As String
            Dim lsTipoBuonoImpegno As String
            Dim lsIva As String
            Dim lyPrezzo As Decimal
            Dim lsTemp As String
            Dim lsCodSerie As String
            Dim lsNumDoc As String
            Dim lyMoltip As Decimal
            Dim liIndex As Integer
            Dim liAliqRitAcc As Integer
            Dim lsDDT As String
            Dim lsSearchKey As String
            ' Record number of the item record, saved so the outer scan can resume after the
            ' series lookup moves the cursor.
            Dim liRecOld As Integer
            Dim lyRifAcc As Decimal
            Dim lyImpKWH As Decimal
            Dim lyCTSKWH As Decimal
            Dim lyImpSpKWH As Decimal

            With flexFatture

                ' In operation modes 4 and 0 no quantity is asked and the multiplier is 1. In
                ' other modes the user enters it, and a zero or negative answer falls back to 1.
                If SessionState.AppState.RecentFiles(OperationMode) = 4 Or SessionState.AppState.RecentFiles(OperationMode) = 0 Then
                    lyMoltip = 1
                Else
                    Dim messaggio As New QuantityPrompts.QuantityDialog
                    With messaggio
                        .lblDescrive.Text = Resources2.StringTable.GetString2(31408)
                        .lblDescrive2.Text = Trim(itemDescription)
                        .ShowDialog()
                        lyMoltip = .Quantity
                        .Close()
                        .Dispose()
                    End With

                    If lyMoltip <= 0 Then
                        lyMoltip = 1
                    End If
                End If

                ' Outer scan, one pass per record of the current item. Each pass may add a priced
                ' row and then the rows of the series group named in that record's description.
                While True

                    ' Stops adding once rowIndex passes 1000 and shows an error. The inner group
                    ' loop checks the same bound.
                    If rowIndex > 1000 Then

                        MsgBox(Resources2.StringTable.GetString2(31210) _
                               , MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Exit While
                    End If

                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    lsCod = Space(10)
                    lsTemp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

                    ' The record's key field; the first record whose key differs from itemCode
                    ' ends the scan.
                    If itemCode <> lsTemp Then
                        Exit While
                    End If

                    lsDescrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))

                    lyPrezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))

                    ' The VAT code is trimmed so it can match the codes in _vatRateTable.
                    lsCodIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                    lsTipoPar = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))

                    lsIva = AmountTools.AppHelpers.CleanText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))

                    lsLiquid = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))

                    lsTipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))

                    lsTipoBuonoImpegno = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))

                    lyImpKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
                    lyCTSKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
                    lyImpSpKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

                    ' The description has a fixed layout. Chars 1-13 give the series code sought
                    ' in step 2, chars 16-85 the document number shown in column 1, and chars
                    ' 86-95 a number used as the first group row's quantity. For example, "12" in
                    ' chars 86-95 gives lyRifAcc 12, and with a multiplier of 3 that row shows 36.
                    lsCodSerie = Mid(lsDescrizione, 1, 13)
                    lsNumDoc = Mid(lsDescrizione, 16, 70)
                    lsDDT = Trim(Mid(lsDescrizione, 86, 10))
                    lyRifAcc = Val(lsDDT)

                    ' A non-blank default VAT code on the form replaces the record's code; its
                    ' untrimmed text is used.
                    If Trim(txtCodIVAPredf.Text) <> "" Then lsCodIva = txtCodIVAPredf.Text

                    ' Only records whose type field equals resource 31520 produce a priced item
                    ' row. Other records go straight to the series lookup without advancing
                    ' rowIndex.
                    If lsTipoPar = Resources2.StringTable.GetString2(31520) Then

                        Apollo.ApolloAPI.sx_Select(CType(Data.BatchRunner.Counter64, Short))

                        ' The price-list key is resource 31362 plus the customer prefix when one
                        ' is set, otherwise the customer code typed on the form, followed by the
                        ' item code. If the seek fails, the record's own price is kept.
                        If _customerCodePrefix <> "" Then
                            lsSearchKey = Resources2.StringTable.GetString2(31362) & _customerCodePrefix
                        Else
                            lsSearchKey = txtCliente.Text
                        End If
                        If (Apollo.ApolloAPI.sx_Seek(lsSearchKey & itemCode)) Then lyPrezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378)) ' prezzo listino

                        ' _gridCache holds the item code and the two kWh values as normalized
                        ' decimal text, at the same row index as the grid.
                        _gridCache(rowIndex, 1) = itemCode 'codice
                        _gridCache(rowIndex, 2) = Formatting.AmountFormatter.NormalizeDecimalText(lyImpKWH)
                        _gridCache(rowIndex, 3) = Formatting.AmountFormatter.NormalizeDecimalText(lyCTSKWH)

                        ' Column 2 shows the multiplier as the quantity, and columns 4 and 5 both
                        ' start with the same formatted price.
                        .TextMatrix(rowIndex, 0) = itemCode
                        .TextMatrix(rowIndex, 2) = lyMoltip
                        .TextMatrix(rowIndex, 3) = lsIva
                        .TextMatrix(rowIndex, 4) = Formatting.AmountFormatter.FormatAmountText(lyPrezzo)
                        .TextMatrix(rowIndex, 5) = Formatting.AmountFormatter.FormatAmountText(lyPrezzo)
                        .TextMatrix(rowIndex, 6) = lsCodIva

                        .TextMatrix(rowIndex, 11) = ""
                        .TextMatrix(rowIndex, 12) = ""
                        .TextMatrix(rowIndex, 13) = Resources2.StringTable.GetString2(30566)

                        ' Searches the first 100 entries of _vatRateTable for the VAT code. On the
                        ' first match, column 9 gets resource 8578 only when table row 3 equals
                        ' resource 106 and the withholding rate field is positive. Column 10
                        ' depends on table row 4 alone. With no match, columns 9 and 10 keep what
                        ' the grid already held.
                        For liIndex = 1 To 100

                            If _vatRateTable(1, liIndex) = lsCodIva Then

                                liAliqRitAcc = Val(txtAliqRitAcc.Text)

                                If _vatRateTable(3, liIndex) = Resources2.StringTable.GetString2(106) And
                                   liAliqRitAcc > 0 Then
                                    .TextMatrix(rowIndex, 9) = Resources2.StringTable.GetString2(8578)
                                Else
                                    .TextMatrix(rowIndex, 9) = Resources2.StringTable.GetString2(1580)
                                End If

                                If _vatRateTable(4, liIndex) = Resources2.StringTable.GetString2(106) Then
                                    .TextMatrix(rowIndex, 10) = Resources2.StringTable.GetString2(8578)
                                Else
                                    .TextMatrix(rowIndex, 10) = Resources2.StringTable.GetString2(1580)
                                End If

                                Exit For
                            End If
                        Next liIndex

                        .TextMatrix(rowIndex, 1) = lsNumDoc
                        .TextMatrix(rowIndex, 8) = lsLiquid

                        ' Advanced only after a priced row is written.
                        rowIndex = rowIndex + 1
                    End If

                    '2 STEP
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    ' Saves the item record's position before seeking the series code, because
                    ' sx_Seek moves the cursor of this same work area.
                    liRecOld = Apollo.ApolloAPI.sx_RecNo
                    If Apollo.ApolloAPI.sx_Seek(lsCodSerie) Then

                        ' liInd marks the first row of the group, the only one that shows the
                        ' code, quantity, VAT text and type. Later group rows show resource 30530
                        ' in column 0 and blank numeric columns.
                        liInd = rowIndex

                        ' Reads consecutive records from the sought position while their key
                        ' equals the series code. It stops at the first other key or at end of
                        ' file.
                        While True

                            ' Exits only this inner loop; if the outer scan continues, its own
                            ' check at the top stops it as well.
                            If rowIndex > 1000 Then
                                MsgBox(Resources2.StringTable.GetString2(31210) _
                                       , MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                Exit While
                            End If
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                            lsCod = Space(10)
                            lsTemp = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266))

                            If lsCodSerie = lsTemp Then
                                lsDescrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31282))

                                lyPrezzo = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878))

                                lsCodIva = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                                lsTipoPar = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31298))

                                lsIva = AmountTools.AppHelpers.CleanText(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31320)))

                                lsLiquid = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31342))

                                lsTipo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026))
                                lsTipoBuonoImpegno = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31190))

                                lyImpKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45670))
                                lyCTSKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45692))
                                lyImpSpKWH = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(45714))

                                ' The cache stores this group record's key on every group row.
                                ' Grid column 0 shows it only on the first group row.
                                _gridCache(rowIndex, 1) = lsTemp
                                _gridCache(rowIndex, 2) = Formatting.AmountFormatter.NormalizeDecimalText(lyImpKWH)
                                _gridCache(rowIndex, 3) = Formatting.AmountFormatter.NormalizeDecimalText(lyCTSKWH)

                                If Trim(txtCodIVAPredf.Text) <> "" Then lsCodIva = txtCodIVAPredf.Text

                                .TextMatrix(rowIndex, 0) = Resources2.StringTable.GetString2(30530)
                                .TextMatrix(rowIndex, 2) = ""
                                .TextMatrix(rowIndex, 3) = ""
                                .TextMatrix(rowIndex, 6) = ""
                                .TextMatrix(rowIndex, 13) = ""

                                If liInd = rowIndex Then

                                    .TextMatrix(rowIndex, 0) = lsTemp
                                    ' The quantity comes from the item record's description times
                                    ' the multiplier, not from this group record.
                                    .TextMatrix(rowIndex, 2) = lyRifAcc * lyMoltip
                                    .TextMatrix(rowIndex, 3) = lsIva

                                    .TextMatrix(rowIndex, 6) = ""
                                    .TextMatrix(rowIndex, 13) = lsTipo
                                End If

                                .TextMatrix(rowIndex, 4) = ""
                                .TextMatrix(rowIndex, 5) = ""
                                .TextMatrix(rowIndex, 7) = ""

                                .TextMatrix(rowIndex, 11) = ""
                                .TextMatrix(rowIndex, 12) = ""

                                .TextMatrix(rowIndex, 9) = Resources2.StringTable.GetString2(1580)
                                .TextMatrix(rowIndex, 10) = Resources2.StringTable.GetString2(1580)

                                .TextMatrix(rowIndex, 1) = lsDescrizione
                                .TextMatrix(rowIndex, 8) = lsLiquid

                                ' A VAT code that Val reads as zero, such as a blank or
                                ' non-numeric one, goes through a VatRateForm. The form is seeded
                                ' from column 6 after replacing resource 1308 with 480,
                                ' PopulateForm is called, and the selected code and description
                                ' are written to columns 6 and 7. Otherwise columns 6 and 7 stay
                                ' blank on group rows.
                                If Val(lsCodIva) = 0 Then

                                    lsTemp = .TextMatrix(rowIndex, 6)
                                    lsTemp = Replace(lsTemp, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

                                    Dim sch As New App.VatDetails.VatRateForm
                                    sch.SelectedCode = Trim(lsTemp)
                                    sch.SelectedDescription = Resources2.StringTable.GetString2(30560)
                                    sch.PopulateForm()
                                    sch.IsClosing = False

                                    lsCodIva = sch.SelectedCode
                                    lsTemp = sch.SelectedDescription

                                    .TextMatrix(rowIndex, 6) = lsCodIva
                                    .TextMatrix(rowIndex, 7) = lsTemp

                                End If

                                rowIndex = rowIndex + 1

                                ' Moves to the next group record; end of file ends the group.
                                Apollo.ApolloAPI.sx_Skip(1)
                                If Apollo.ApolloAPI.sx_Eof Then Exit While

                            Else
                                Exit While
                            End If

                        End While
                    End If

                    ' Returns to the saved item record and skips past it, so the outer scan
                    ' continues with the next record for itemCode. Without sx_Go, the scan would
                    ' resume wherever the group scan stopped.
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                    Apollo.ApolloAPI.sx_Go(liRecOld)

                    Apollo.ApolloAPI.sx_Skip(1) ' salta cod merce
                    If Apollo.ApolloAPI.sx_Eof Then Exit While

                End While

                ' In modes 4 and 0 the grid's next current row moves to the first free row. In
                ' other modes only the column is reset to 0.
                If SessionState.AppState.RecentFiles(OperationMode) = 4 Or SessionState.AppState.RecentFiles(OperationMode) = 0 Then
                    .NextCurrentRow = rowIndex
                    .NextCurrentCol = 0
                Else
                    .NextCurrentCol = 0
                End If

            End With

        End Sub

#End Region

        ''' <summary>
        ''' Shows the serial prompt on the first entry into the date field after _hasDueDates is
        ''' set, then clears the flag so later entries skip it.
        ''' </summary>
        Private Sub txtDataDoc_Enter(ByVal sender As Object _
                               , ByVal e As EventArgs) Handles txtDataDoc.Enter

            If _hasDueDates Then
                PromptSerialNumber()
                _hasDueDates = False
            End If
        End Sub

#Region "Apertura archivio serialeLotto"

        ''' <summary>
        ''' Asks for a serial value prefilled with the company code. It stores the answer in the
        ''' table record numbered by OperationMode, but only when the answer differs from the
        ''' company code.
        ''' </summary>
        Private Sub PromptSerialNumber()

            Dim lsTemp As String

            ' Pads or cuts the company code to exactly 5 characters. For example, "AB" becomes
            ' "AB" plus three spaces, and "ABCDEFG" becomes "ABCDE".
            lsTemp = Mid(_companyCode & Space(5), 1, 5)

            Dim richiesta As New frm_FT_AskSeriale
            ' pubIsFromMenu is true only when the dialog's caption equals resource 56162.
            richiesta.pubIsFromMenu = (richiesta.Text = Resources2.StringTable.GetString2(56162))
            richiesta.lblTitle.Text = Resources2.StringTable.GetString2(109756)
            richiesta.txtSeriale.Text = lsTemp
            richiesta.ShowDialog()
            Dim stringa As String = richiesta.pubSeriale
            richiesta.Dispose()

            ' Writes only when the answer differs both from the trimmed company code and from the
            ' padded prefill. With company code "AB", the answers "AB" and "AB   " write nothing,
            ' while "xy " is stored as "XY".
            If stringa.Trim <> _companyCode.Trim And stringa <> lsTemp Then

                Call Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)

                ' Moves to the record whose number is the numeric value of OperationMode and
                ' replaces the field with the upper-cased, trimmed answer.
                Apollo.ApolloAPI.sx_Go(CInt(Val(OperationMode)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77974), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stringa.ToUpper.Trim))

                Apollo.ApolloAPI.sx_Close()
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Writes the six bank fields to the customer record when any text box, with trailing
        ''' spaces removed, differs from the cached field paired with it.
        ''' </summary>
        Private Sub SaveBankDetails()

            If _customerAddress <> txtIntestaCC.Text.TrimEnd() _
                Or _customerCity <> txtCIN.Text.TrimEnd() _
                Or _customerProvince <> txtIBAN.Text.TrimEnd() _
                Or _customerZip <> txtABI.Text.TrimEnd() _
                Or _customerCountry <> txtCAB.Text.TrimEnd() _
                Or _customerEmail <> AccountNumberText.Text.TrimEnd() Then

                ' If all six boxes are blank, nothing is written, so clearing every field leaves
                ' the stored record unchanged.
                If txtIntestaCC.Text.TrimEnd() <> "" _
                    Or txtCIN.Text.TrimEnd() <> "" _
                    Or txtIBAN.Text.TrimEnd() <> "" _
                    Or txtABI.Text.TrimEnd() <> "" _
                    Or txtCAB.Text.TrimEnd() <> "" _
                    Or AccountNumberText.Text.TrimEnd() <> "" Then

                    ' The seek and the writes happen only when the batch call returns True. The
                    ' record is found by the customer code exactly as typed in txtCliente.
                    If Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True) Then

                        If (Apollo.ApolloAPI.sx_Seek(txtCliente.Text)) Then

                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94190), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestaCC.Text.ToUpper.Trim))
                            ' The IBAN text passes through EncodeField before storage; the other
                            ' five fields are stored upper-cased and trimmed.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeField(txtIBAN.Text.ToUpper.Trim)))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94212), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AccountNumberText.Text.ToUpper.Trim))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(85458), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCIN.Text.ToUpper.Trim))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtABI.Text.ToUpper.Trim))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCAB.Text.ToUpper.Trim))

                        End If
                        ' Called whenever the batch call returned True, whether or not the
                        ' customer record was found.
                        Apollo.ApolloAPI.sx_Close()
                    End If
                End If
            End If
        End Sub

    End Class
End Namespace
