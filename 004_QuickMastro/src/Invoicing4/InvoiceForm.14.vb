' Expands a kit or article code into rows of the invoice grid and asks once for a serial value
' that may be saved for the current mode. ImportInvoiceRows reads consecutive records of one data
' area that share a code. Depending on a type field, it may write a header row priced for the
' customer. It then seeks each record's component code in the same area and writes one nested row
' per matching record. It updates both flexFatture and _importedRows, and returns the next free
' row through its ByRef argument. AskSerialAndValidate runs from the date field's Enter handler,
' at most once per pending flag.
Imports Apollo.ApolloAPI

Namespace Invoicing4
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Indexed by grid row. Columns 1 to 3 receive the row's code and the normalized text of
        ''' the two prices read into adbl_PrzTrOrBase and adbl_PrzTrOrCons.
        ''' </summary>
        Private _importedRows(1480, 3) As String

        ''' <summary>
        ''' alng_Riga is both the first grid row to write and, on return, the next free row. The
        ''' loop starts at the data area's current record, so the caller must position it on the
        ''' first record for astr_CodKit.
        ''' </summary>
        Private Sub ImportInvoiceRows(ByVal astr_CodKit As String, ByRef alng_Riga As Integer, ByVal alng_Tipo As Integer, ByVal astr_Titolo As String)
            Dim astr_DesIva, astr_Des As String
            Dim lngPrec, int_PercDedAcq, i123 As Integer
            Dim lstr_SrvCliente As String
            Dim adbl_QtaTrOr As Decimal
            Dim astr_QtaTrOr, astr_DesArtTrOr As String
            Dim adbl_PrzTrOrExtra, adbl_PrzTrOrCons, adbl_PrzTrOrBase As Decimal
            Dim astr_RifEsterno, astr_Descrive, astr_DataRif, astr_Sconto, astr_TipoImpBollo, astr_CodIvaTrOr As String
            Dim adbl_PrzTrOr As Decimal
            Dim astr_RigaComp, atxtCodArt, atxtCodIvaSottoCon As String
            Dim lngRecNo As Integer
            Dim astr_CodArtTrOr As String
            Dim b As Decimal
            Dim lbln_Limite As Boolean = False

            ' In modes 4 and 0 no quantity is asked and the multiplier is 1. Otherwise the user
            ' enters it.
            If (SessionState.AppState.RecentFiles(ModeIndex) = 4 Or SessionState.AppState.RecentFiles(ModeIndex) = 0) Then
                b = 1
            Else
                Dim bEA As New QuantityPrompts.QuantityDialog
                With bEA
                    .lblDescrive.Text = Resources2.StringTable.GetString2(31408)
                    .lblDescrive2.Text = Trim(astr_Titolo)
                    .ShowDialog()
                    b = .Quantity
                    .Close()
                    .Dispose()
                End With
                ' The multiplier stays positive in both branches: a zero or negative entry falls
                ' back to 1, while 0.5 is kept as 0.5.
                If b <= 0 Then b = 1
            End If

            While (True)
                ' The limit is checked before any write, so writing stops once alng_Riga reaches
                ' 1001.
                If alng_Riga > 1000 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Exit While
                End If
                ' The area is reselected each pass because the header branch switches to another
                ' area.
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                atxtCodIvaSottoCon = Space(10)
                'Controllo se l'articolo esiste e se è valido
                atxtCodArt = sx_GetString(Resources2.StringTable.GetString2(31266))
                ' Records for one code are consecutive, so the first record with a different code
                ' ends the run.
                If astr_CodKit <> atxtCodArt Then Exit While

                astr_RigaComp = sx_GetString(Resources2.StringTable.GetString2(31282))
                adbl_PrzTrOr = sx_GetDouble(Resources2.StringTable.GetString2(28878))
                astr_CodIvaTrOr = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                astr_TipoImpBollo = sx_GetString(Resources2.StringTable.GetString2(31298))
                astr_Sconto = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))
                astr_DataRif = sx_GetString(Resources2.StringTable.GetString2(31342))
                astr_Descrive = sx_GetString(Resources2.StringTable.GetString2(29026))
                astr_RifEsterno = sx_GetString(Resources2.StringTable.GetString2(31190))
                adbl_PrzTrOrBase = sx_GetDouble(Resources2.StringTable.GetString2(45670))
                adbl_PrzTrOrCons = sx_GetDouble(Resources2.StringTable.GetString2(45692))
                adbl_PrzTrOrExtra = sx_GetDouble(Resources2.StringTable.GetString2(45714))
                ' Fixed-width layout: characters 1-13 give the component code, 16-85 the
                ' description and 86-95 the quantity. A shorter string yields empty or partial
                ' pieces.
                astr_CodArtTrOr = Mid(astr_RigaComp, 1, 13)
                astr_DesArtTrOr = Mid(astr_RigaComp, 16, 70)
                astr_QtaTrOr = Trim(Mid(astr_RigaComp, 86, 10))
                ' Val stops at the first invalid character and uses a period for decimals: "2,5"
                ' gives 2 and a blank gives 0.
                adbl_QtaTrOr = Val(astr_QtaTrOr)

                ' A non-blank default VAT code in the form replaces the record's code, here and
                ' for every nested row.
                If Trim(txtCodIVAPredf.Text) <> "" Then astr_CodIvaTrOr = txtCodIVAPredf.Text

                ' Only records whose type field matches this value produce a header row. The
                ' others go straight to component expansion.
                If astr_TipoImpBollo = Resources2.StringTable.GetString2(31520) Then
                    sx_Select(CShort(Data.BatchRunner.Counter64))
                    If ClientCodePrefix <> "" Then
                        lstr_SrvCliente = Resources2.StringTable.GetString2(31362) & ClientCodePrefix
                    Else
                        lstr_SrvCliente = txtCliente.Text
                    End If

                    ' The key is the client key followed by the kit code. On a match the
                    ' client-specific price replaces the record's price; otherwise the record
                    ' price is kept.
                    If sx_Seek(lstr_SrvCliente & astr_CodKit) Then
                        adbl_PrzTrOr = sx_GetDouble(Resources2.StringTable.GetString2(31378))
                    End If

                    _importedRows(alng_Riga, 1) = astr_CodKit
                    _importedRows(alng_Riga, 2) = Formatting.AmountFormatter.NormalizeDecimalText(adbl_PrzTrOrBase)
                    _importedRows(alng_Riga, 3) = Formatting.AmountFormatter.NormalizeDecimalText(adbl_PrzTrOrCons)
                    '-----------------------------------------
                    flexFatture.TextMatrix(alng_Riga, 0) = astr_CodKit 'Codice Articolo
                    ' Column 2 gets the multiplier itself, not a quantity from the record.
                    flexFatture.TextMatrix(alng_Riga, 2) = b
                    flexFatture.TextMatrix(alng_Riga, 3) = astr_Sconto
                    flexFatture.TextMatrix(alng_Riga, 4) = adbl_PrzTrOr
                    flexFatture.TextMatrix(alng_Riga, 5) = adbl_PrzTrOr
                    flexFatture.TextMatrix(alng_Riga, 6) = astr_CodIvaTrOr 'Codice IVA
                    flexFatture.TextMatrix(alng_Riga, 11) = ""
                    flexFatture.TextMatrix(alng_Riga, 12) = ""
                    flexFatture.TextMatrix(alng_Riga, 13) = Resources2.StringTable.GetString2(30566)

                    'Cerco il codice iva nell'array delle aliquote iva
                    'per capire se l'iva applicata può avere una detrazione indeduc se bene/servizio
                    For i123 = 1 To 100
                        ' Only the first 100 entries are scanned and the first match wins. If no
                        ' entry matches, columns 9 and 10 keep their earlier contents.
                        If _vatTable(1, i123) = astr_CodIvaTrOr Then
                            ' The Double from Val is rounded into an Integer, so "0.4" gives 0,
                            ' and column 9 then gets the alternative text even when the VAT entry
                            ' asks for it.
                            int_PercDedAcq = Val(txtAliqRitAcc.Text)
                            If _vatTable(3, i123) = Resources2.StringTable.GetString2(106) And int_PercDedAcq > 0 Then
                                'La perc. detr. acquisti è > 0 e l'iva deve avere una detraz. Acq.
                                flexFatture.TextMatrix(alng_Riga, 9) = Resources2.StringTable.GetString2(8578)
                            Else
                                flexFatture.TextMatrix(alng_Riga, 9) = Resources2.StringTable.GetString2(1580)
                            End If
                            If _vatTable(4, i123) = Resources2.StringTable.GetString2(106) Then
                                'Iva deve avere indetraibilita'
                                flexFatture.TextMatrix(alng_Riga, 10) = Resources2.StringTable.GetString2(8578)
                            Else
                                flexFatture.TextMatrix(alng_Riga, 10) = Resources2.StringTable.GetString2(1580)
                            End If
                            Exit For
                        End If
                    Next i123
                    '-----------------------------------------

                    flexFatture.TextMatrix(alng_Riga, 1) = astr_DesArtTrOr
                    flexFatture.TextMatrix(alng_Riga, 8) = astr_DataRif
                    ' The row advances only when a header row was written.
                    alng_Riga = alng_Riga + 1
                End If

                ' The record number is saved because the seek and nested loop below move the
                ' pointer in this same area. It is restored after the nested run.
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                lngRecNo = sx_RecNo()
                ' The component code is looked up in the same area, so a component that has its
                ' own records expands one level. Nested rows are not expanded further. If the seek
                ' fails, no nested rows are written.
                If sx_Seek(astr_CodArtTrOr) Then
                    ' Marks the first nested row, which alone gets the code, scaled quantity,
                    ' discount and description.
                    lngPrec = alng_Riga
                    '-----------------------------------------
                    While (True)
                        If alng_Riga > 1000 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(31210), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            ' Set so the outer loop also stops after restoring its record
                            ' position.
                            lbln_Limite = True
                            Exit While
                        End If
                        sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        atxtCodIvaSottoCon = Space(10)
                        'Controllo se l'articolo esiste e se è valido
                        atxtCodArt = sx_GetString(Resources2.StringTable.GetString2(31266))
                        If astr_CodArtTrOr <> atxtCodArt Then Exit While

                        astr_RigaComp = sx_GetString(Resources2.StringTable.GetString2(31282))
                        adbl_PrzTrOr = sx_GetDouble(Resources2.StringTable.GetString2(28878))
                        astr_CodIvaTrOr = sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                        astr_TipoImpBollo = sx_GetString(Resources2.StringTable.GetString2(31298))
                        astr_Sconto = Formatting.AmountFormatter.NormalizeTextSafe(sx_GetString(Resources2.StringTable.GetString2(31320)))
                        astr_DataRif = sx_GetString(Resources2.StringTable.GetString2(31342))
                        astr_Descrive = sx_GetString(Resources2.StringTable.GetString2(29026))
                        astr_RifEsterno = sx_GetString(Resources2.StringTable.GetString2(31190))
                        adbl_PrzTrOrBase = sx_GetDouble(Resources2.StringTable.GetString2(45670))
                        adbl_PrzTrOrCons = sx_GetDouble(Resources2.StringTable.GetString2(45692))
                        adbl_PrzTrOrExtra = sx_GetDouble(Resources2.StringTable.GetString2(45714))

                        ' Every nested row records its code here, even though grid column 0 shows
                        ' it only on the first nested row.
                        _importedRows(alng_Riga, 1) = atxtCodArt
                        _importedRows(alng_Riga, 2) = Formatting.AmountFormatter.NormalizeDecimalText(adbl_PrzTrOrBase)
                        _importedRows(alng_Riga, 3) = Formatting.AmountFormatter.NormalizeDecimalText(adbl_PrzTrOrCons)

                        If Trim(txtCodIVAPredf.Text) <> "" Then astr_CodIvaTrOr = txtCodIVAPredf.Text

                        ' These columns are preset for every nested row, then overwritten on the
                        ' first one.
                        flexFatture.TextMatrix(alng_Riga, 0) = Resources2.StringTable.GetString2(30530)
                        flexFatture.TextMatrix(alng_Riga, 2) = ""
                        flexFatture.TextMatrix(alng_Riga, 3) = ""
                        flexFatture.TextMatrix(alng_Riga, 6) = astr_CodIvaTrOr
                        flexFatture.TextMatrix(alng_Riga, 13) = ""
                        ' Only the first row of the nested run carries the code, quantity,
                        ' discount and description; later rows carry text and the VAT code. For
                        ' example, component quantity 2.5 with multiplier 3 gives 7.5.
                        If lngPrec = alng_Riga Then
                            flexFatture.TextMatrix(alng_Riga, 0) = atxtCodArt
                            flexFatture.TextMatrix(alng_Riga, 2) = (adbl_QtaTrOr * b)
                            flexFatture.TextMatrix(alng_Riga, 3) = astr_Sconto
                            flexFatture.TextMatrix(alng_Riga, 6) = astr_CodIvaTrOr
                            flexFatture.TextMatrix(alng_Riga, 13) = astr_Descrive
                        End If
                        flexFatture.TextMatrix(alng_Riga, 4) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(alng_Riga, 5) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(alng_Riga, 7) = ""
                        flexFatture.TextMatrix(alng_Riga, 11) = ""
                        flexFatture.TextMatrix(alng_Riga, 12) = ""
                        flexFatture.TextMatrix(alng_Riga, 9) = Resources2.StringTable.GetString2(1580)
                        flexFatture.TextMatrix(alng_Riga, 10) = Resources2.StringTable.GetString2(1580)
                        ' Column 1 gets the whole raw component text, not the extracted
                        ' description.
                        flexFatture.TextMatrix(alng_Riga, 1) = astr_RigaComp
                        flexFatture.TextMatrix(alng_Riga, 8) = astr_DataRif

                        ' Val gives 0 for a blank or non-numeric code such as "" or "A1", so those
                        ' codes also open the VAT form.
                        If Val(astr_CodIvaTrOr) = 0 Then
                            astr_Des = flexFatture.TextMatrix(alng_Riga, 6)
                            astr_Des = Replace(astr_Des, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Dim frmIva As New App.VatDetails.VatRateForm
                            frmIva.SelectedCode = Trim(astr_Des)
                            frmIva.SelectedDescription = Resources2.StringTable.GetString2(30560)
                            frmIva.PopulateForm()
                            frmIva.IsClosing = False
                            ' The dialog is shown only when the description still equals the
                            ' placeholder after PopulateForm. Otherwise the values PopulateForm
                            ' left are taken without user input.
                            If frmIva.SelectedDescription = Resources2.StringTable.GetString2(30560) Then frmIva.ShowDialog()
                            astr_CodIvaTrOr = frmIva.SelectedCode
                            astr_DesIva = frmIva.SelectedDescription
                            flexFatture.TextMatrix(alng_Riga, 6) = astr_CodIvaTrOr
                            flexFatture.TextMatrix(alng_Riga, 7) = astr_DesIva
                            frmIva.Dispose()
                        End If
                        '-----------------------------------------
                        alng_Riga = alng_Riga + 1
                        ' End of file ends the nested run, just as a code change does.
                        sx_Skip(1)
                        If sx_Eof() Then Exit While
                    End While
                    '-----------------------------------------
                End If
                ' The outer record is restored before the limit check, so the area's position is
                ' consistent even when stopping early.
                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                sx_Go(lngRecNo)
                If lbln_Limite Then Exit While
                sx_Skip(1)
                If sx_Eof() Then Exit While
            End While
            ' In modes 4 and 0 the grid's next current row moves to the first free row. In other
            ' modes only the column is reset.
            If (SessionState.AppState.RecentFiles(ModeIndex) = 4 Or SessionState.AppState.RecentFiles(ModeIndex) = 0) Then
                flexFatture.NextCurrentRow = alng_Riga
                flexFatture.NextCurrentCol = 0
            Else
                flexFatture.NextCurrentCol = 0
            End If
        End Sub

        ''' <summary>
        ''' Runs on each Enter of the date field, but prompts only while the pending flag is set.
        ''' </summary>
        Private Sub HandleFormActivated(ByVal Sender As Object, ByVal e As System.EventArgs) Handles txtDataDoc.Enter
            If _askSerialPending = True Then
                AskSerialAndValidate()
                ' The flag is cleared after the prompt finishes, so later entries into the field
                ' do not prompt again.
                _askSerialPending = False
            End If
        End Sub

        Private Sub AskSerialAndValidate()
            ' The default is padded or cut to exactly five characters: "AB" becomes "AB   " and
            ' "ABCDEFG" becomes "ABCDE".
            Dim lstr_SerialeDefault As String = Mid(_defaultVatCode & Space(5), 1, 5)

            Dim clsSeriale As New QuickMastro.frm_FT_AskSeriale
            clsSeriale.pubIsFromMenu = HasWithholding
            clsSeriale.Text = Resources2.StringTable.GetString2(56162)
            clsSeriale.lblTitle.Text = Resources2.StringTable.GetString2(55912)
            clsSeriale.txtSeriale.Text = lstr_SerialeDefault
            clsSeriale.ShowDialog()
            Dim lstr_Seriale As String = clsSeriale.pubSeriale
            clsSeriale.Dispose()

            ' Both comparisons must differ before anything is saved. With default "AB", an answer
            ' of "AB" matches after trimming and nothing is written, while "cd" is saved as "CD".
            If lstr_Seriale.Trim <> _defaultVatCode.Trim And lstr_Seriale <> lstr_SerialeDefault Then
                Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
                ' The record written is the one numbered by the numeric value of ModeIndex.
                sx_Go(Val(ModeIndex))
                sx_Replace(Resources2.StringTable.GetString2(77052), &H400, ApolloFormatting.ByteConverter.ToDefaultBytes(lstr_Seriale.ToUpper.Trim))
                ' The table opened above is closed here, right after the single field write.
                sx_Close()
            End If
        End Sub

    End Class
End Namespace
