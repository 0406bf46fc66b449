' Posts an invoice's payment schedule as one accounting registration. It first checks the form's
' required fields, the registration date and that the schedule grid adds up to TotalAmount. It
' then appends a journal record: a header line for the customer and one numbered detail slot per
' usable grid row, plus an extra slot for a credit note. Next it adds the amounts to the balances
' of the customer and of each row account. Finally it stamps the new registration number on the
' linked output records, may show a settlement view or export an archive entry, and closes the
' form.
Imports Apollo
Imports QuickMastro
Imports Resources2
Imports Data
Imports Formatting
Imports ApolloFormatting
Imports Calculations
Imports SessionState
Imports PaymentAllocation
Imports DataFileTools
Namespace Invoicing
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub PostDueDates(sender As Object, e As EventArgs) Handles cmdContabilizza.Click
        Dim sRecord As String
        Dim nRiga As Integer
        Dim sImporto As String
        Dim sSegno As String
        Dim sCausaleAbbuono As String
        Dim iSpon As Integer
        Dim strNumDoc As String
        Dim StrCausale As String
        Dim StrDa As String
        Dim StrImp As String
        Dim StrConto As String
        Dim sSegnoAbbuono As String
        Dim StrCodCliente As String
        Dim sPrefisso As String
        Dim sDataReg As String
        Dim sDataDoc As String
        Dim sNumReg As String
        Dim nImporto As Decimal
        Dim sConto As String
        Dim nR As Object
        Dim Esito As Object
        Dim sTipoDoc As String
        Dim nUltima As Short


        ' Both checks run before any table is opened, so an early exit here leaves nothing to
        ' undo.
        If Trim(txtCodCassa.Text) = "" Then
            MsgBox(StringTable.GetString2(704046), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        If Trim(txtCodCliForni.Text) = "" Then
            MsgBox(StringTable.GetString2(704146), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        Dim DatReg As String = txtDatReg.Text
        Esito = 0
        ' Esito is filled in by the call; only a result of 3 stops the posting, and any other
        ' value lets it continue.
        DateChecks.CheckRemoteExpiry(DatReg, Esito)
        Select Case Esito
            Case 3
                MsgBox(StringTable.GetString2(704246), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Exit Sub
        End Select
        ' Grid columns used below are 1 amount, 3 description, 4 account, 5 record number and 6
        ' sign. Each row amount is rounded to two decimals before summing. For example, rows of
        ' 100 and 50.005 give 150.01, which fails against a TotalAmount of 150 and reports a
        ' difference of 0.01.
        Dim Totale As Double = 0
        Dim nSpon As Integer = 0
        For nR = 0 To FlexScadenze.RowCount - 1
            Totale = Totale + Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexScadenze.TextMatrix(nR, 1))), 2)
            sConto = FlexScadenze.TextMatrix(nR, 4)
            nImporto = Val(FlexScadenze.TextMatrix(nR, 1))
            If Trim(sConto) <> "" And nImporto <> 0 Then
                nSpon = nSpon + 1
            End If
        Next
        ' More than nine rows that have both an account and a non-zero amount abort the posting,
        ' because each such row needs its own numbered detail slot.
        If nSpon > 9 Then
            MsgBox(StringTable.GetString2(704586), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If
        'Paragono con im importo totale
        If Math.Round(Totale, 2) <> Math.Round(TotalAmount, 2) Then
            MsgBox(StringTable.GetString2(704750) & Math.Round(((Totale - TotalAmount)), 2) & StringTable.GetString2(204534), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' A zero total skips all posting, but the form still closes and the archive step below
        ' still runs.
        If Totale <> 0 Then
            Call BatchRunner.RunPrimaryCapture(StringTable.GetString2(70), True)
            ApolloAPI.sx_GoBottom()
            ' The next registration number comes from the bottom record's value, normalised and
            ' then incremented. If IncrementWithLimits returns the reserved result checked next,
            ' everything is closed and nothing is appended.
            sNumReg = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
            sNumReg = AmountFormatter.NormalizeTextSafe(sNumReg)
            sNumReg = AmountFormatter.IncrementWithLimits(sNumReg)
            If sNumReg = StringTable.GetString2(30804) Then
                ApolloAPI.sx_CloseAll()
                Me.Close()
                Exit Sub
            End If
            ApolloAPI.sx_AppendBlank()
            If Not (IsDate(InvoiceDate)) Then InvoiceDate = txtDatReg.Text
            ' The separators at positions 3 and 6 of a two-digit-day, two-digit-month,
            ' four-digit-year text are dropped, leaving eight digits. If InvoiceDate is not a
            ' valid date, the registration date has already been put in its place.
            sDataDoc = Mid(InvoiceDate, 1, 2) & Mid(InvoiceDate, 4, 2) & Mid(InvoiceDate, 7, 4)
            sDataReg = Mid(txtDatReg.Text, 1, 2) & Mid(txtDatReg.Text, 4, 2) & Mid(txtDatReg.Text, 7, 4)
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumReg)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            sPrefisso = ""
            ' La registrazione è coerente. Fare la sua operazione
            If Mid(CompanyTypeCode, 1, 2) = StringTable.GetString2(59224) Then
                ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(282214)))
                sTipoDoc = StringTable.GetString2(279626)
                sPrefisso = StringTable.GetString2(318312)
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(282200)))
                sTipoDoc = StringTable.GetString2(279546)
                sPrefisso = StringTable.GetString2(318322)
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sPrefisso & Trim(txtDescrizione.Text)))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360) & Space(2)))
            ' A negative total is posted as its absolute value with CashCode swapped to the other
            ' marker. CashCode itself is changed, not a local copy, so the row slots and the
            ' credit-note sign below see the swapped value.
            If Totale < 0 Then
                Totale = Totale * -1
                If CashCode = StringTable.GetString2(64) Then
                    CashCode = StringTable.GetString2(46)
                Else
                    CashCode = StringTable.GetString2(64)
                End If
            End If
            nImporto = Totale
            StrCodCliente = Trim(txtCodCliForni.Text)
            ' For a credit note to the same customer, DefaultAmount is added to the header amount,
            ' and the matching credit-note slot is written after the loop.
            If CreditNote And Trim(ClientCode) = Trim(StrCodCliente) Then
                nImporto += DefaultAmount
            End If
            If CreditNote Then
                sSegnoAbbuono = StringTable.GetString2(64)
                If CashCode = StringTable.GetString2(64) Then sSegnoAbbuono = StringTable.GetString2(46)
            End If
            ' Every line is a fixed-width text: a 7-character account, a 9-character amount, a
            ' 1-character sign, a 14-character description, then the document number. A code such
            ' as C12 becomes C12 followed by four spaces, and longer values are cut.
            StrConto = Mid(StrCodCliente & Space(7), 1, 7)
            StrImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) & Space(9), 1, 9)
            StrDa = Mid(CashCode & Space(1), 1, 1)
            StrCausale = Mid(txtDescrizione.Text & Space(14), 1, 14)
            strNumDoc = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(StrConto & StrImp & StrDa & StrCausale & strNumDoc))
            iSpon = 0
            nUltima = 0
            ' Rows without an account or with a zero amount use no slot, so slot numbers stay
            ' contiguous from 1. With three qualifying rows, the slots end at 3 and nUltima is 3.
            For I = 0 To FlexScadenze.RowCount - 1
                nImporto = Math.Round(Val(AmountFormatter.NormalizeDecimalText(FlexScadenze.TextMatrix(I, 1))), 2)
                sConto = FlexScadenze.TextMatrix(I, 4)
                Dim Descrizione As String = FlexScadenze.TextMatrix(I, 3)
                If Trim(sConto) <> "" And nImporto <> 0 Then
                    StrConto = Mid(sConto & Space(7), 1, 7)
                    ' Each row starts on the opposite side from CashCode, and a negative amount
                    ' flips it back while its absolute value is written.
                    If CashCode = StringTable.GetString2(64) Then
                        StrDa = Mid(StringTable.GetString2(46), 1, 1)
                    Else
                        StrDa = Mid(StringTable.GetString2(64), 1, 1)
                    End If
                    If nImporto < 0 Then
                        nImporto = nImporto * -1
                        If StrDa = StringTable.GetString2(64) Then
                            StrDa = StringTable.GetString2(46)
                        Else
                            StrDa = StringTable.GetString2(64)
                        End If
                    End If
                    StrCausale = Mid(Descrizione & Space(14), 1, 14)
                    strNumDoc = StringTable.GetString2(360)
                    StrImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) & Space(9), 1, 9)
                    ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(iSpon + 1)), 1024, ByteConverter.ToDefaultBytes(StrConto & StrImp & StrDa & StrCausale & strNumDoc))
                    iSpon = iSpon + 1
                    nUltima = iSpon
                End If
            Next
            ' The credit-note line takes the slot right after the last row slot. Its sign is
            ' opposite to CashCode as it stands after any swap.
            If CreditNote Then
                sCausaleAbbuono = StringTable.GetString2(327478)
                nImporto = DefaultAmount
                StrConto = Mid(LinkedDescription & Space(7), 1, 7)
                StrImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) & Space(9), 1, 9)
                StrDa = Mid(sSegnoAbbuono & Space(1), 1, 1)
                If nImporto < 0 Then
                    nImporto = nImporto * -1
                    If StrDa = StringTable.GetString2(64) Then
                        StrDa = StringTable.GetString2(46)
                    Else
                        StrDa = StringTable.GetString2(64)
                    End If
                End If
                StrCausale = Mid(sCausaleAbbuono & Space(14), 1, 14)
                strNumDoc = StringTable.GetString2(360)
                ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(nUltima + 1)), 1024, ByteConverter.ToDefaultBytes(StrConto & StrImp & StrDa & StrCausale & strNumDoc))
            End If
            ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0.0#)
            ' Acquisisco i saldi per sede
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            ApolloAPI.sx_Close()
            ' Balance updates go to the table opened here, whose records are found by a seek on
            ' the 7-character padded account code. A failed seek shows a message but does not stop
            ' the other updates.
            If BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                sSegno = FlexScadenze.TextMatrix(0, 6)
                If ApolloAPI.sx_Seek(Mid(txtCodCliForni.Text & Space(7), 1, 7)) = 0 Then
                    MsgBox(StringTable.GetString2(326502) & Mid(txtCodCliForni.Text & Space(7), 1, 7), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    ' The customer's side is chosen by the sign in row 0 alone, and the whole
                    ' rounded TotalAmount is added to that side.
                    If sSegno = StringTable.GetString2(64) Then
                        Dim nSaldo As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574)) + Math.Round(TotalAmount, 2)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), nSaldo)
                    Else
                        Dim nSaldo As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584)) + Math.Round(TotalAmount, 2)
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), nSaldo)
                    End If
                End If
                ' This default is applied after the journal slots were written, so it affects only
                ' the balance update, not the posted lines.
                If Trim(FlexScadenze.TextMatrix(0, 4)) = "" Then FlexScadenze.TextMatrix(0, 4) = CompanyCode
                For iSpon = 0 To FlexScadenze.RowCount - 1
                    sConto = FlexScadenze.TextMatrix(iSpon, 4)
                    sImporto = AmountFormatter.NormalizeDecimalText(FlexScadenze.TextMatrix(iSpon, 1))
                    If Trim(sConto) <> "" And Val(sImporto) <> 0 Then
                        ' Each row account is credited on the side opposite its grid sign. Signed
                        ' amounts are added as they are, unlike the journal slots, where negatives
                        ' were made positive.
                        sSegno = FlexScadenze.TextMatrix(iSpon, 6)
                        If sSegno = StringTable.GetString2(64) Then
                            sSegno = StringTable.GetString2(46)
                        Else
                            sSegno = StringTable.GetString2(64)
                        End If
                        If ApolloAPI.sx_Seek(Mid(sConto & Space(7), 1, 7)) = 0 Then
                            MsgBox(StringTable.GetString2(326502) & sConto, MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Else
                            If sSegno = StringTable.GetString2(64) Then
                                Dim nSaldo As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574)) + Math.Round(Val(sImporto), 2)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), nSaldo)
                            Else
                                Dim nSaldo As Decimal = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584)) + Math.Round(Val(sImporto), 2)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), nSaldo)
                            End If
                        End If
                    End If
                Next
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()
            End If
            If BatchRunner.OpenReportOutputTextTable(StringTable.GetString2(70), True) Then
                ' Only rows with a non-zero record number in column 5 are touched. Each of those
                ' records is marked and given the new registration number, and then committed on
                ' its own.
                For nRiga = 0 To FlexScadenze.RowCount - 1
                    sRecord = FlexScadenze.TextMatrix(nRiga, 5)
                    If Val(sRecord) <> 0 Then
                        Call ApolloAPI.sx_Go(Val(sRecord))
                        ApolloAPI.sx_Replace(StringTable.GetString2(327312), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                        ApolloAPI.sx_Replace(StringTable.GetString2(320506), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumReg)))
                        ApolloAPI.sx_Commit()
                    End If
                Next nRiga
                ApolloAPI.sx_Close()
            End If
            ApolloAPI.sx_CloseAll()
            ' The settlement dialog is shown only when LoadSettlement succeeds, with this form
            ' hidden so that only the dialog is on screen.
            If AppState.CacheMinutes = 4 Then
                Me.Visible = False
                Dim settlementForm As New FlexGridForm
                FlexGridForm.DocumentType = sTipoDoc
                FlexGridForm.DocumentCode = sNumReg
                If FlexGridForm.LoadSettlement() Then FlexGridForm.ShowDialog()
                FlexGridForm.Close()
            End If
        End If
        ApolloAPI.sx_CloseAll()
        ' The exported entry carries the registration number worked out above, together with the
        ' archive document type.
        If AppState.IsReadOnly Then
            Dim Id As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim Idx As New List(Of FileHelper.RecordEntry)
            Dim newIdX As New FileHelper.RecordEntry
            newIdX.Title = sNumReg
            newIdX.Detail = StringTable.GetString2(46)
            newIdX.Note = AppState.ArchiveDocumentType
            Idx.Add(newIdX)
            Call FileHelper.ExportRecords(Id, Idx)
        End If
        ' IsClosing is set before Close, so it is already true when the form's closing events run.
        IsClosing = True
        Me.Close()
    End Sub
End Class
End Namespace
