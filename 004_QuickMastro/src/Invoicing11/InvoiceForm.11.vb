' Reverses posted costs for a document's rows and resets or clears the invoice form.
' ApplyRowAdjustments opens the account table and a second table picked by ActionKind. It then
' walks 300 row slots, and for each keyed row whose unit equals AppState.ClientNote it reads
' consecutive records and subtracts per-account amounts from an ActionKind-suffixed field of the
' account table. ResetForm clears flags, arrays and fields, sets currency values per ActionKind,
' and refills the payment and carrier combos from one lookup table. LoadPaymentMethods fills
' parallel name and code arrays plus a count that SelectPaymentMethod searches. The sx_ calls act
' on whichever area was selected last, so the per-kind area must be reselected before reading or
' skipping.
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports SessionState
Imports Data

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    'Costi contabilizzati
    Private Sub ApplyRowAdjustments()
        Dim Code, Key1, Key2, Choice, tmpConto, CodConto As String
        Dim tmpIndex, tmpSubIndex, ww, i As Integer
        Dim Quantity As Decimal
        Dim tmpPromemoria As Boolean

        ' Limits the information message to one showing per run, however many rows trigger it.
        tmpPromemoria = False

        ' The account table opens first and the per-kind table second; both stay open until
        ' sx_CloseAll at the end or on the early exit.
        BatchRunner.OpenReportExtraColumnAFTable(GetString2(70), True)
        Select Case ActionKind
            Case 1
                BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                BatchRunner.AcquireOrderLock("")
            Case 3
                BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                BatchRunner.RunScanSequence("", True)
        End Select

        ' Slots are 1-based and fixed at 300, the same range that ResetForm and ClearLines empty.
        For ww = 1 To 300
            ' Val takes the leading number of the description, and the stored format string turns
            ' it into the seek key.
            Key1 = Val(ItemDescriptions(ww)).ToString(GetString2(894))
            ' A keyed row whose unit differs from AppState.ClientNote is not adjusted; it only
            ' raises the one-time message.
            If Key1 <> "" And ItemUnits(ww) <> AppState.ClientNote And tmpPromemoria = False Then
                QuickMastro.MsgBoxOverrides.MsgBox(GetString2(95098), MsgBoxStyle.Information, GetString2(1720))
                tmpPromemoria = True
            End If
            If Key1 <> "" And ItemUnits(ww) = AppState.ClientNote Then
                Select Case ActionKind
                    Case 1
                        Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        Call sx_Select(BatchRunner.Setting68)
                    Case 3
                        Call sx_Select(BatchRunner.QuaternaryCursor)
                    Case 4
                        Call sx_Select(BatchRunner.ScanCursor)
                End Select
                ' A missing key closes every table and leaves the method. Later rows are not
                ' processed, while adjustments already committed for earlier rows remain.
                If sx_Seek(Key1) = 0 Then
                    Call sx_CloseAll()
                    If _suppressWarnings = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(GetString2(95302) + Key1 + GetString2(45662), MsgBoxStyle.Exclamation, GetString2(1720))
                    End If
                    Exit Sub
                End If
                ' Key2 holds the group value of the first record found; the loop continues only
                ' while consecutive records carry the same value.
                Key2 = sx_GetString(GetString2(29616))
                tmpIndex = 1
                Do While True
                    Code = sx_GetString(GetString2(29616))
                    ' tmpIndex goes 1, 16, 31, … and must stay below 1465, so at most 98 records
                    ' per row are processed (1 + 15×97 = 1456 passes, 1471 does not).
                    If Code = Key2 And tmpIndex < 1465 Then

                        Choice = sx_GetString(GetString2(61138))

                        ' Each record gets 16 passes, and tmpSubIndex always runs 1 to 16 whatever
                        ' tmpIndex is; for example, tmpIndex 16 gives i from 16 to 31.
                        For i = tmpIndex To tmpIndex + 15
                            ' The area is selected again on every pass because the account update
                            ' below switches to ReportExtraColumnAFArea. Reading the next slot without
                            ' this would read the wrong table.
                            Select Case ActionKind
                                Case 1
                                    Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                                Case 2
                                    Call sx_Select(BatchRunner.Setting68)
                                Case 3
                                    Call sx_Select(BatchRunner.QuaternaryCursor)
                                Case 4
                                    Call sx_Select(BatchRunner.ScanCursor)
                            End Select
                            ' With i = tmpIndex + 4 this gives 5, so the field name ends in 5
                            ' formatted by the stored format string.
                            tmpSubIndex = 1 + (i - tmpIndex)
                            'Corrispondenza al conto
                            tmpConto = sx_GetString(GetString2(29806) + tmpSubIndex.ToString(GetString2(498)))
                            ' Padding then cutting always yields exactly 13 characters, so a
                            ' 3-character code becomes that code plus 10 spaces, the form used for
                            ' the seek.
                            CodConto = Mid$(tmpConto + Space(13), 1, 13)
                            ' Blank slots and the two reserved values are skipped without touching
                            ' the account table.
                            If Trim(CodConto) <> "" And Trim(CodConto) <> Trim(GetString2(31160)) And Trim(CodConto) <> Trim(GetString2(30530)) Then
                                'Storno dei costi sul conto relativo
                                Quantity = Val(Mid$(tmpConto, 161, 7))
                                Call sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                ' Accounts that are not found are skipped silently, unlike a
                                ' missing row key, which aborts the run.
                                If sx_Seek(CodConto) Then
                                    ' Choice selects one of two field prefixes.
                                    ' Trim(Str(ActionKind)) removes the leading space Str adds, so
                                    ' ActionKind 3 appends "3".
                                    If Choice = GetString2(54286) Then
                                        tmpConto = GetString2(61256) + Trim(Str(ActionKind))
                                        Dim Appv As Decimal = sx_GetDouble(tmpConto)
                                        sx_PutDouble(tmpConto, Appv - Quantity)
                                    Else
                                        tmpConto = GetString2(61206) + Trim(Str(ActionKind))
                                        Dim Appv As Decimal = sx_GetDouble(tmpConto)
                                        sx_PutDouble(tmpConto, Appv - Quantity)
                                    End If
                                    ' Each account change is committed as soon as it is made, not
                                    ' once at the end.
                                    sx_Commit()
                                End If
                            End If
                        Next

                    Else
                        ' A record from another group, or reaching the 1465 cap, ends the walk for
                        ' this row.
                        Exit Do
                    End If
                    ' ReportExtraColumnAFArea may still be selected, so the per-kind area must be
                    ' current before Skip moves to the next record.
                    Select Case ActionKind
                        Case 1
                            Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            Call sx_Select(BatchRunner.Setting68)
                        Case 3
                            Call sx_Select(BatchRunner.QuaternaryCursor)
                        Case 4
                            Call sx_Select(BatchRunner.ScanCursor)
                    End Select
                    ' Skip and Eof both act on the area selected just above, which is why the
                    ' reselect must come first.
                    Call sx_Skip(1)
                    If sx_Eof() Then Exit Do
                    tmpIndex = tmpIndex + 15
                Loop
            End If
        Next

        ' Closes the account table and the per-kind table together.
        Call sx_CloseAll()
    End Sub
    Private Sub ResetForm()
        'Funzione di reset grandezze...
        Dim WWi As Integer
        Me.IsPrinted = False
        Me.IsAttachmentChanged = False
        Me.IsCustomerChanged = False
        Me.CarrierDescription = ""
        Me.AgentDescription = ""
        ' Rows 0 to 1480 are emptied in columns 1–3; column 0 is left as it is.
        For WWi = 0 To 1480
            RateTable(WWi, 1) = ""
            RateTable(WWi, 2) = ""
            RateTable(WWi, 3) = ""
        Next
        Me.IsGridModified = False
        Dim TmpChangeISO As String = GetString2(96226)
        Dim TmpChangeVal As Integer = 1
        Dim TmpisEUROConversion As Boolean = False
        ' Defaults apply when ActionKind is not 1–4; otherwise label, rate and conversion flag all
        ' come from the same kind's AppState settings.
        Select Case ActionKind
            Case 1
                TmpChangeISO = AppState.HeaderLabel
                TmpChangeVal = AppState.ScaleFactorY
                TmpisEUROConversion = AppState.ShowTotals
            Case 2
                TmpChangeISO = AppState.FooterLabel
                TmpChangeVal = AppState.ScaleFactorX
                TmpisEUROConversion = AppState.ShowPrices
            Case 3
                TmpChangeISO = AppState.SubtotalLabel
                TmpChangeVal = AppState.ZoomLevel
                TmpisEUROConversion = AppState.IsCompact
            Case 4
                TmpChangeISO = AppState.TotalLabel
                TmpChangeVal = AppState.PrintScale
                TmpisEUROConversion = AppState.ShowFooter
        End Select
        txtChange_ISO.Text = TmpChangeISO
        ' Str puts a leading space before non-negative numbers, so the default rate shows as " 1".
        txtChange_Val.Text = Str(TmpChangeVal)
        Me.IsDueDatesChanged = TmpisEUROConversion

        'Azzeramento CostiRicavi (se ce ne fossero altri a livello di Testata Documento)
        For WWi = 1 To UBound(Me.CodeColumn, 1)
            Me.CodeColumn(WWi) = ""
            Me.ItemBarcodes(WWi) = ""
        Next
        Me.IsDiscountApplied = False

        'Azzeramento Bolli (se ce ne fossero altri a livello di Testata Documento)
        For WWi = 1 To UBound(Me.ItemLots, 1)
            Me.ItemLots(WWi) = ""
            Me.ItemNotes(WWi) = ""
        Next
        Me.IsEditing = False

        Me.IsTotalsValid = False
        ' The 300 description and unit slots are the ones ApplyRowAdjustments reads.
        For WWi = 1 To 300
            Me.ItemDescriptions(WWi) = ""
            Me.ItemUnits(WWi) = ""
        Next

        Dim TmpUBoundVet5 As Integer
        TmpUBoundVet5 = UBound(Me.ItemCodes, 1)

        For WWi = 1 To TmpUBoundVet5
            Me.ItemCodes(WWi) = ""
        Next

        cmdPromemoria.Visible = False

        TmpUBoundVet5 = UBound(Me.ItemCosts, 1)

        For WWi = 1 To TmpUBoundVet5
            Me.ItemCosts(WWi) = ""
        Next

        txtAliqRata0.Text = ""
        txtAliqRata1.Text = ""
        txtAliqRata2.Text = ""
        txtAliqRata3.Text = ""

        'Codice CEE
        Me.CeeCode.Text = GetString2(360)
        'Codice Cliente
        Me.txtCliente.Text = ""

        optFattura.Checked = True
        optNota.Checked = False

        ' The document date must be set here because the four due dates below are computed from
        ' it.
        txtDataDoc.Text = AppState.LastRunStamp
        txtNOTE1.Text = ""
        txtNOTE2.Text = ""
        txtNOTE3.Text = ""
        Me.mskDeskContoExtra.Text = ""
        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)

        'Finestra dei Costi e Ricavi Contabili
        txtNonImponibile.Text = GetString2(1580)
        txtImponibileRivalsa.Text = GetString2(1580)
        txtIVA.Text = GetString2(1580)
        txtImponibile.Text = GetString2(1580)
        txtTotFattura.Text = GetString2(1580)
        txtRitenuta.Text = GetString2(1580)
        txtContributi.Text = GetString2(1580)
        txtRivalsa.Text = GetString2(1580)

        'Finestra dei Costi e Ricavi Contabili
        txtNetto.Text = GetString2(1580)
        txtTotSconto.Text = GetString2(1580)

        ' LoadPaymentMethods opens and closes the lookup table itself before it is opened again
        ' here for carriers.
        LoadPaymentMethods()

        cmbVettore.Items.Clear()
        cmbVettore.Text = ""
        BatchRunner.OpenReportExtraColumnAMTable("", True)
        ' The seek lands on the first carrier record; the walk stops at end of file or at the
        ' first record of another group.
        If sx_Seek(GetString2(93348)) Then
            Do While True
                If sx_Eof() Or sx_GetString(GetString2(31266)).Trim() <> GetString2(93348) Then
                    Exit Do
                Else
                    cmbVettore.Items.Add(sx_GetString(GetString2(79066)).Trim())
                    Call sx_Skip(1)
                End If
            Loop
        End If
        ' Closes the lookup table opened for the carrier list.
        Call sx_Close()

        txtDataSped.Text = AppState.CurrentDateTimeText


        chkScade0.Checked = False
        ' The four instalments fall 30, 60, 90 and 120 days after the document date, each
        ' unchecked with the same default amount text.
        txtScade0.Text = DateAdd(DateInterval.Day, 30, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text)).ToString
        txtRataScad0.Text = GetString2(31134)

        chkScade1.Checked = False
        txtScade1.Text = DateAdd(DateInterval.Day, 60, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text)).ToString
        txtRataScad1.Text = GetString2(31134)

        chkScade2.Checked = False
        txtScade2.Text = DateAdd(DateInterval.Day, 90, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text)).ToString
        txtRataScad2.Text = GetString2(31134)

        chkScade3.Checked = False
        txtScade3.Text = DateAdd(DateInterval.Day, 120, AmountTools.AppHelpers.ParseDate(txtDataDoc.Text)).ToString()
        txtRataScad3.Text = GetString2(31134)
    End Sub
    ' ************************************* METODI INTERNI PROCEDURA **************************
    Private Sub LoadPaymentMethods()
        cmbPagamento.Items.Clear()
        cmbPagamento.Text = ""
        BatchRunner.OpenReportExtraColumnAMTable("", True)
        ' Items are indexed from 0, and each combo item sits at the same index as its entry in
        ' _paymentNames and _paymentCodes.
        If sx_Seek(GetString2(79058)) Then
            Dim tmpIndice As Integer = 0
            Dim tmpButton As String
            Do While True
                If sx_Eof() Or sx_GetString(GetString2(31266)).Trim() <> GetString2(79058) Then
                    Exit Do
                Else
                    tmpButton = Trim(sx_GetString(GetString2(79066)))
                    cmbPagamento.Items.Add(tmpButton)
                    _paymentNames(tmpIndice) = tmpButton
                    _paymentCodes(tmpIndice) = sx_GetString(GetString2(93328)).Trim()
                    tmpIndice = tmpIndice + 1
                    Call sx_Skip(1)
                End If
            Loop
            ' The count is updated only when the seek finds the payment group.
            Me._paymentCount = tmpIndice
        End If
        Call sx_Close()
    End Sub
    Private Sub SelectPaymentMethod()
        ' Only the first _paymentCount entries are searched, and the first name equal to
        ' _referenceCode wins.
        For ii As Object = 0 To Me._paymentCount - 1

            If _paymentNames(ii) = Me._referenceCode Then
                txtCodPagamento.Text = _paymentCodes(ii)
                cmbPagamento.Text = Me._referenceCode
                ' Runs the same validation as when the user leaves the combo, passing arguments
                ' that are not cancelled, so dependent fields update after a programmatic
                ' selection.
                ValidatePaymentSelection(cmbPagamento, New System.ComponentModel.CancelEventArgs(False))
                Exit Sub
            End If
        Next
    End Sub
    Private Sub ClearLines(ByVal eventsender As System.Object, ByVal eventargs As System.EventArgs) Handles cmdAzzera.Click
        ' The default button is No, and only an explicit Yes clears anything.
        If QuickMastro.MsgBoxOverrides.MsgBox(GetString2(28640), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            Dim tmpUBoundVet5 As Integer
            tmpUBoundVet5 = UBound(Me.CodeColumn, 1)

            For WWi As Integer = 1 To tmpUBoundVet5
                Me.CodeColumn(WWi) = ""
                Me.ItemBarcodes(WWi) = ""
            Next
            Me.IsDiscountApplied = False

            'Azzeramento Bolli (se ce ne fossero altri a livello di Testata Documento)
            tmpUBoundVet5 = UBound(Me.ItemLots, 1)

            For WWi As Integer = 1 To tmpUBoundVet5
                Me.ItemLots(WWi) = ""
                Me.ItemNotes(WWi) = ""
            Next
            Me.IsEditing = False

            Me.IsTotalsValid = False
            Dim TmpI As Integer
            For TmpI = 1 To 300
                Me.ItemDescriptions(TmpI) = ""
                Me.ItemUnits(TmpI) = ""
            Next
            tmpUBoundVet5 = UBound(Me.ItemCodes, 1)

            For WWi As Integer = 1 To tmpUBoundVet5
                Me.ItemCodes(WWi) = ""
            Next

            ' Dropping to 0 rows and rebuilding 600 discards every grid row. Header fields,
            ' ItemCosts and RateTable keep their values, unlike in ResetForm.
            Me.flexFatture.RowCount = 0
            Me.flexFatture.RowCount = (600)
        End If
    End Sub
End Class
End Namespace
