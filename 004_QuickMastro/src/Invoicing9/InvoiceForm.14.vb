' Expands one article code into invoice grid rows. ImportRows scans consecutive records in a work
' area whose code equals the article. For each flagged record it writes a priced main row, then
' seeks the first 13 description characters and copies the matching records as detail rows. It
' returns the cursor to the scanned record before advancing. The shared row index riga is passed
' ByRef and grows by one per written row, capped at 1000. OnFormShown calls PromptForCode once per
' IsCalculating flag; that prompt may write one uppercased value into a fixed record of another
' table.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports Data
Imports QuantityPrompts
Imports App.VatDetails
Imports SessionState.AppState
Imports AmountTools.AppHelpers
Imports Formatting.AmountFormatter
Imports ApolloFormatting.ByteConverter
Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

    Private Sub ImportRows(codArticolo As String, ByRef riga As Integer, opzione As Integer, descCliente As String)
        Dim toAdd As Integer
        Dim cod As String
        Dim codiva As String
        Dim nettoUnit As Decimal
        Dim imponibile As Decimal
        Dim qta As Decimal
        Dim nome As String
        Dim cogn As String
        Dim cli As String
        Dim parIva As Decimal
        Dim acc As Integer
        Dim faPed As String
        Dim moltip As Decimal
        Dim descriv As String
        Dim idxDaInserire As Integer
        Dim tipoFatt As String
        Dim predTsn As String
        Dim codArtPred As String
        Dim descBase As String
        Dim ivaPred As String
        Dim lisArt As String
        Dim dataDoc As String
        Dim qtaX As Decimal
        Dim x As Integer
        Dim capShown As Boolean
        ' Modes 4 and 0 skip the quantity dialog and use a multiplier of 1. Any other mode asks
        ' for it, and a zero or negative answer also falls back to 1.
        If RecentFiles(SearchMode) = 4 Or RecentFiles(SearchMode) = 0 Then
            moltip = 1
        Else
            Dim fm As New QuantityDialog
            With fm
                .lblDescrive.Text = GetString2(31408)
                .lblDescrive2.Text = Trim(descCliente)
                .ShowDialog()
                moltip = .Quantity
                .Close()
            End With
            fm.Dispose()
            If moltip <= 0 Then
                moltip = 1
            End If
        End If
        ' Starts from whichever record is current in the area and stops at the first record whose
        ' code differs, at end of file, or when the 1000-row cap is passed.
        While True
            If riga > 1000 Then
                ' capShown is set when the inner loop has already shown the cap message, so the
                ' outer loop exits without showing it a second time.
                If Not capShown Then MsgBox(GetString2(31210), MsgBoxStyle.Critical, GetString2(1720))
                Exit While
            End If
            ' The area must be reselected every pass because the price lookup and the seek below
            ' switch or move the current area.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            codArtPred = Space(10)
            cod = sx_GetString(GetString2(31266))
            If codArticolo <> cod Then
                Exit While
            End If
            descriv = sx_GetString(GetString2(31282))
            nettoUnit = sx_GetDouble(GetString2(28878))
            ivaPred = sx_GetString(GetString2(30308)).Trim
            predTsn = sx_GetString(GetString2(31298))
            tipoFatt = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(GetString2(31320)))
            faPed = sx_GetString(GetString2(31342))
            lisArt = sx_GetString(GetString2(29026))
            dataDoc = sx_GetString(GetString2(31190))
            qtaX = sx_GetDouble(GetString2(45670))
            qta = sx_GetDouble(GetString2(45692))
            imponibile = sx_GetDouble(GetString2(45714))
            ' Fixed-position slices of the description: characters 1–13 are the seek key, 16–85
            ' are the row text, and 86–95 hold a number. For example, "3" in that slot gives
            ' parIva 3, so a multiplier of 2 shows 6 on the first detail row.
            nome = Mid(descriv, 1, 13)
            descBase = Mid(descriv, 16, 70)
            cogn = Trim(Mid(descriv, 86, 10))
            parIva = Val(cogn)
            ' A non-empty default VAT code typed on the form overrides the code read from every
            ' record.
            If Trim(txtCodIVAPredf.Text) <> "" Then
                ivaPred = txtCodIVAPredf.Text
            End If
            ' Only records whose flag equals this string produce a main priced row. The detail
            ' expansion below runs for every scanned record regardless.
            If predTsn = GetString2(31520) Then
                sx_Select(BatchRunner.Counter64)
                If ContribTypeCode <> "" Then
                    cli = GetString2(31362) & ContribTypeCode
                Else
                    cli = txtCliente.Text
                End If

                ' The key is the client (or the prefixed contribution type) followed by the
                ' article code. When that key is found, its price replaces the record's net price
                ' in both price columns.
                If sx_Seek(cli & codArticolo) Then
                    nettoUnit = sx_GetDouble(GetString2(31378))
                End If
                PriceRows(riga, 1) = codArticolo
                PriceRows(riga, 2) = NormalizeDecimalText(qtaX)
                PriceRows(riga, 3) = NormalizeDecimalText(qta)
                flexFatture.TextMatrix(riga, 0) = codArticolo
                flexFatture.TextMatrix(riga, 2) = moltip
                flexFatture.TextMatrix(riga, 3) = tipoFatt
                flexFatture.TextMatrix(riga, 4) = nettoUnit
                flexFatture.TextMatrix(riga, 5) = nettoUnit
                flexFatture.TextMatrix(riga, 6) = ivaPred
                flexFatture.TextMatrix(riga, 11) = ""
                flexFatture.TextMatrix(riga, 12) = ""
                flexFatture.TextMatrix(riga, 13) = GetString2(30566)

                ' Looks in the first 100 columns of MatrixValues for the VAT code. The first match
                ' sets columns 9 and 10 from its entries 3 and 4; column 9 also requires a
                ' positive withholding rate. With no match, both columns are left as they were.
                For x = 1 To 100
                    If MatrixValues(1, x) = ivaPred Then
                        acc = Val(txtAliqRitAcc.Text)
                        If MatrixValues(3, x) = GetString2(106) And acc > 0 Then
                            flexFatture.TextMatrix(riga, 9) = GetString2(8578)
                        Else
                            flexFatture.TextMatrix(riga, 9) = GetString2(1580)
                        End If
                        If MatrixValues(4, x) = GetString2(106) Then
                            flexFatture.TextMatrix(riga, 10) = GetString2(8578)
                        Else
                            flexFatture.TextMatrix(riga, 10) = GetString2(1580)
                        End If

                        Exit For
                    End If
                Next
                flexFatture.TextMatrix(riga, 1) = descBase
                flexFatture.TextMatrix(riga, 8) = faPed
                ' riga is ByRef, so the caller sees the next free row.
                riga = riga + 1
            End If
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ' Remembers the scanned record because the seek below moves the cursor within the same
            ' area.
            toAdd = sx_RecNo
            If sx_Seek(nome) Then
                idxDaInserire = riga
                While True
                    If riga > 1000 Then
                        MsgBox(GetString2(31210), MsgBoxStyle.Critical, GetString2(1720))
                        capShown = True
                        Exit While
                    End If
                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    codArtPred = Space(10)
                    cod = sx_GetString(GetString2(31266))
                    If nome <> cod Then Exit While
                    descriv = sx_GetString(GetString2(31282))
                    nettoUnit = sx_GetDouble(GetString2(28878))
                    ivaPred = sx_GetString(GetString2(30308)).Trim
                    predTsn = sx_GetString(GetString2(31298))
                    tipoFatt = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(GetString2(31320)))
                    faPed = sx_GetString(GetString2(31342))
                    lisArt = sx_GetString(GetString2(29026))
                    dataDoc = sx_GetString(GetString2(31190))
                    qtaX = sx_GetDouble(GetString2(45670))
                    qta = sx_GetDouble(GetString2(45692))
                    imponibile = sx_GetDouble(GetString2(45714))
                    PriceRows(riga, 1) = cod
                    PriceRows(riga, 2) = NormalizeDecimalText(qtaX)
                    PriceRows(riga, 3) = NormalizeDecimalText(qta)
                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        ivaPred = txtCodIVAPredf.Text
                    End If
                    flexFatture.TextMatrix(riga, 0) = GetString2(30530)
                    flexFatture.TextMatrix(riga, 2) = ""
                    flexFatture.TextMatrix(riga, 3) = ""
                    flexFatture.TextMatrix(riga, 6) = ""
                    flexFatture.TextMatrix(riga, 13) = ""
                    ' Only the first detail row gets the code, the scaled quantity, the type and
                    ' the list value. Later rows get the fixed marker in column 0 and blanks.
                    If idxDaInserire = riga Then
                        flexFatture.TextMatrix(riga, 0) = cod
                        flexFatture.TextMatrix(riga, 2) = parIva * moltip
                        flexFatture.TextMatrix(riga, 3) = tipoFatt
                        flexFatture.TextMatrix(riga, 6) = ""
                        flexFatture.TextMatrix(riga, 13) = lisArt
                    End If

                    flexFatture.TextMatrix(riga, 4) = GetString2(1580)
                    flexFatture.TextMatrix(riga, 5) = GetString2(1580)

                    flexFatture.TextMatrix(riga, 7) = ""
                    flexFatture.TextMatrix(riga, 11) = ""
                    flexFatture.TextMatrix(riga, 12) = ""
                    flexFatture.TextMatrix(riga, 9) = GetString2(1580)
                    flexFatture.TextMatrix(riga, 10) = GetString2(1580)
                    flexFatture.TextMatrix(riga, 1) = descriv
                    flexFatture.TextMatrix(riga, 8) = faPed
                    ' A VAT code that Val reads as zero (empty, zero or non-numeric) goes through
                    ' VatRateForm. The dialog opens only if PopulateForm leaves the description at
                    ' its initial value, and the chosen code and description fill columns 6 and 7.
                    If Val(ivaPred) = 0 Then

                        codiva = ivaPred
                        codiva = Replace(codiva, GetString2(1308), GetString2(480))
                        Dim zift As New VatRateForm
                        With zift
                            .SelectedCode = Trim(codiva)
                            .SelectedDescription = GetString2(30560)
                            .PopulateForm()
                            .IsClosing = False
                            If .SelectedDescription = GetString2(30560) Then .ShowDialog()
                            ivaPred = .SelectedCode
                            codiva = .SelectedDescription
                            flexFatture.TextMatrix(riga, 6) = ivaPred
                            flexFatture.TextMatrix(riga, 7) = codiva
                        End With
                        zift.Dispose()

                    End If

                    riga = riga + 1
                    ' Detail records must be contiguous under the same code; the loop ends at the
                    ' first mismatch or at end of file.
                    sx_Skip(1)
                    If sx_Eof() Then Exit While
                End While
            End If
            ' Goes back to the remembered record and steps one forward so the outer scan resumes
            ' where it left off, not after the detail records.
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Go(toAdd)
            sx_Skip(1)
            If sx_Eof() Then
                Exit While
            End If
        End While

        ' Decides where the grid's current cell moves next: the new row at column 0 in modes 4 and
        ' 0, otherwise column 2 of the current row.
        If RecentFiles(SearchMode) = 4 Or RecentFiles(SearchMode) = 0 Then
            flexFatture.NextCurrentRow = riga
            flexFatture.NextCurrentCol = 0
        Else
            flexFatture.NextCurrentCol = 2
        End If
    End Sub

    Private Sub OnFormShown(sender As Object, e As EventArgs) Handles txtDataDoc.Enter
        ' The flag is cleared after one prompt, so later entries into the date box do not ask
        ' again until it is set again.
        If IsCalculating = True Then
            PromptForCode()
            IsCalculating = False
        End If
    End Sub

    Private Sub PromptForCode()

        Dim DataIniz As String
        Dim DatX As String
        ' Pads before cutting, so the default is always 5 characters. For example, "AB" becomes
        ' "AB" followed by three spaces.
        DataIniz = Mid(CurrentRowKey + Space(5), 1, 5)

        DatX = Trim(InputBox(GetString2(216306), GetString2(56162), DataIniz))
        ' Writes only when the answer is non-empty, differs from the current key after trimming,
        ' and differs from the padded default.
        If DatX <> "" And DatX.Trim <> CurrentRowKey.Trim And DatX <> DataIniz Then
            BatchRunner.OpenReportExtraColumnAGTable(GetString2(70), True)
            ' The target record depends on the search mode; for example, a mode of 2 moves to
            ' record 10.
            sx_Go(8 + Val(SearchMode))
            ' Stores the trimmed, uppercased answer converted to bytes, with 1024 as the length
            ' argument, and then closes the table.
            sx_Replace(GetString2(77052), 1024, ToDefaultBytes(DatX.ToUpper.Trim))
            sx_Close()
        End If

    End Sub


End Class
End Namespace
