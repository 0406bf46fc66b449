' Checks an invoice entered on the form, writes it to the accounting tables, then hands off to
' follow-up steps. Validation runs first (amounts, withholding, invoice number, dates, account
' codes, and that the grid totals balance the invoice total); any failure shows a message and
' returns False with resultCode left at 0. The grid rows are then copied into a fixed-field array,
' and several records are built from it: the main operation record, a VAT register row, an
' optional deferred-VAT record, optional accruals and an optional second withholding operation.
' Every non-blank account line from the operation records is collected in one list and passed to
' the balance update at the end. Due-date forms and an archive export may follow.
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports SessionState
Imports Data
Imports Calculations
Imports Dialogs
Imports MessageDialogs
Imports AmountTools
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports PostingDialogs
Imports DataFileTools
Imports Accounting
Imports ApolloFormatting

Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function TrySaveInvoice(ByRef resultCode As Integer) As Boolean

        Dim i As Integer
        Dim iAnno As Integer
        Dim nRow As Integer
        Dim k As Integer

        Dim IvaTot As Decimal
        Dim ImpAttuale As Decimal

        Dim cTotAcconto As Decimal
        Dim cTotAltreRitenute As Decimal
        Dim cCompensoRit As Decimal
        Dim xcr As Decimal
        Dim xcr1 As Decimal

        Dim cCap As Decimal
        Dim cImpon As Decimal
        Dim Dr As Decimal
        Dim Ac As Decimal

        Dim ss As String
        Dim sImp As String
        Dim sCod As String
        Dim sObiettivo As String
        Dim sTesto As String
        Dim cDare As String
        Dim cAvere As String
        Dim MyMeseAnno As String
        Dim sDataDoc As String
        Dim sDataReg As String
        Dim sObjXr As String
        Dim sNumRiga As String = ""
        Dim sNumOp As String = ""
        Dim sFirstOp As String = ""
        Dim cTestoRit As String = ""

        Dim MyCodConto2 As String
        Dim MyCodContoOp As String
        Dim MyCodContoCee As String
        Dim MyDataReg As String
        Dim MyDataIVA As String

        Dim cMyDat As String
        Dim cMyMese As String
        Dim cMyAnno As String
        Dim sTipoIva As String
        Dim sTipoMov As String
        Dim sRifOp As String
        Dim sSecondOp As String
        Dim sDescOp As String
        Dim sDataScad As String
        Dim sContoCli As String

        Dim wb As Integer
        Dim iDateCheck As Short
        Dim nEsito As Integer
        Dim aVoActionRit As Boolean

        Dim xcVari As classConti
        Dim xcRit As classConti
        Dim ListConti As New List(Of classConti)

        ' Holds ten elements, 0 to 9. Elements 1 to 9 mirror grid rows 0 to 8, and element 0 only
        ' receives the Part6 value from the first loop. tArCod and tArRatei use the same 1-based
        ' indexing.
        Dim infArrayCont(9) As RecordExporter.FixedCharLayoutOne
        Dim tArCod(9), tArRatei(9) As String

        resultCode = 0

        ' When CheckDigit equals string 64, every element's Part6 is set to string 46; otherwise
        ' it is set to string 64. For those two values, each row flag therefore differs from the
        ' header's CheckDigit. Part6 is later written as the one-character side of each row line.
        For i = 0 To UBound(infArrayCont)
            If CheckDigit = StringTable.GetString2(64) Then
                infArrayCont(i).Part6 = StringTable.GetString2(46).ToCharArray
            Else
                infArrayCont(i).Part6 = StringTable.GetString2(64).ToCharArray
            End If
        Next

        ' No message is shown here, so any message for a failed row check comes from
        ' ValidateVatRows itself.
        If Not ValidateVatRows() Then
            Return False
        End If

        If Not AreAmountsNonNegative() Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(511220), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Return False
        End If

        ' Runs before the grid is read below, so the row copy loop sees whatever UpdateRateRows
        ' leaves in FlexConti.
        UpdateRateRows()

        _currentRecordKey = ""

        ' Takes the year from a dd/mm/yyyy text, e.g. "15/03/2024" gives 2024. Val turns
        ' non-numeric text into 0.
        iAnno = CInt(Val(Mid(mskDataReg.Text, 7, 4)))
        ' An empty reference year is filled from the document date's year, so the comparison below
        ' always has a value.
        If Trim(txtAnnoFatRif.Text) = "" Then
            txtAnnoFatRif.Text = Mid(mskDataDoc.Text, 7, 4)
        End If
        ' The two comparisons together mean "not equal". The user can still accept a different
        ' reference year; DefaultButton2 makes No the default answer.
        If Val(txtAnnoFatRif.Text) > iAnno Or Val(txtAnnoFatRif.Text) < iAnno Then
            If MsgBoxOverrides.MsgBox(StringTable.GetString2(511420) & txtAnnoFatRif.Text & StringTable.GetString2(291212), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(511484)) = MsgBoxResult.No Then
                Return False
            End If
        End If

        ' The empty-number test comes after FormatInvoiceNumber, so it checks the text as that
        ' call leaves it.
        RecalculateWithholding()
        FormatInvoiceNumber()
        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            mskNumFT.Focus()
            Return False
        End If

        cTotAcconto = 0
        cTotAltreRitenute = 0
        cCompensoRit = 0

        ' Decodes the formatted invoice total into a number. Val reads only the leading numeric
        ' part, and this first value is not rounded.
        cCap = CDec(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)))

        cTotAcconto = 0
        cTotAltreRitenute = 0

        ' The withholding checks apply only when totals are visible and the first three characters
        ' of mskDeskOp match string 483188. Otherwise the three withholding amounts stay 0 for the
        ' rest of the method.
        If AppState.IsVisibleTotals And Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(483188) Then

            cTotAcconto = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtRitAcconto.Text)), 2))
            cTotAltreRitenute = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtAltreRitenute.Text)), 2))
            cCompensoRit = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtCompensoRitAccto.Text)), 2))

            ' A compensation amount with no withholding is suspicious but allowed: Cancel aborts,
            ' OK continues.
            If cCompensoRit <> 0 And (cTotAcconto = 0 And cTotAltreRitenute = 0) Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(511512), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    Return False
                End If
            End If

            ' The withholdings together cannot exceed the invoice total. For example, a total of
            ' 1000 with 200 on account and 900 in other withholdings gives 1100 > 1000 and is
            ' rejected.
            If cTotAcconto + cTotAltreRitenute > cCap Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(511680), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return False
            End If

            ' CacheMinutes = 4 adds limits tied to the compensation amount. It cannot be below the
            ' amount on account, cannot be negative, and cannot exceed the total.
            If AppState.CacheMinutes = 4 Then

                If cTotAcconto > cCompensoRit Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(511818), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return False
                End If

                If cCompensoRit < 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(511980), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return False
                End If

                If cCompensoRit > cCap Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(512168), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return False
                End If

            End If

        End If

        If cCap < 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491488), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        ' The total is re-read and rounded to two decimals here, then read again without rounding
        ' before the balance check.
        cCap = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)), 2))

        If mskNumFT.Text = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(491270), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        ' Checks grid rows 0 to 8. A row with an account in column 0 but an empty code in column 3
        ' is rejected. Str(nRow) shows the 0-based row index with a leading space.
        For nRow = 0 To 8
            If Trim(FlexConti.TextMatrix(nRow, 0)) <> "" And Trim(FlexConti.TextMatrix(nRow, 3)) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(491766) & Str(nRow) & StringTable.GetString2(491818), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Return False
            End If
        Next

        ' The year stored with the register row comes from the VAT date when the list frame is
        ' hidden or no reference year was entered. Otherwise the typed reference year is used as
        ' is.
        If Not frameElenchi.Visible Or Trim(txtAnnoFatRif.Text) = "" Then
            If Not IsDate(txtDataIVA.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(486756), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                txtDataIVA.Focus()
                Return False
            End If
            cMyAnno = CDate(txtDataIVA.Text).Year.ToString(StringTable.GetString2(486))
        Else
            cMyAnno = txtAnnoFatRif.Text
        End If

        ' When both dates are invalid, the document-date message overwrites the registration-date
        ' one and focus ends on mskDataDoc.
        If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then
            Dim AVVICL3 As New MessageDialog
            If Not IsDate(mskDataReg.Text) Then
                AVVICL3.lblTesto.Text = StringTable.GetString2(491850)
                mskDataReg.Focus()
            End If
            If Not IsDate(mskDataDoc.Text) Then
                AVVICL3.lblTesto.Text = StringTable.GetString2(491976)
                mskDataDoc.Focus()
            End If
            AVVICL3.ShowDialog()
            Return False
        End If

        ' These form fields are reused further down for the record dates and for the due-date
        ' forms.
        DocumentDate = mskDataDoc.Text
        RegistrationDate = mskDataReg.Text
        iDateCheck = 0
        ' iDateCheck is reset before this ByRef call. A result of 3 blocks the save unless the
        ' form is set to hide instead of close or has pending changes.
        DateChecks.CheckAgainstConfiguredDates(RegistrationDate, iDateCheck)

        If iDateCheck = 3 And Not HideInsteadOfClose And Not HasPendingChanges Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492098), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        ' The iDateCheck value is not reset before this call, so the rejection relies on the
        ' callee assigning it. A result of 1 rejects the dates.
        DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, iDateCheck)

        If iDateCheck = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(324182), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        ' A registration date that fails the check against the last document date needs
        ' confirmation rather than being rejected outright.
        If Trim(LastDocumentDate) <> "" Then
            DateChecks.IsSecondDateEarlier(LastDocumentDate, RegistrationDate, iDateCheck)
            If iDateCheck = 1 Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(492236) & RegistrationDate & StringTable.GetString2(492278) & LastDocumentDate & StringTable.GetString2(492344), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Return False
                End If
            End If
        End If

        ' The customer account must have at least seven characters after trimming, matching the
        ' seven-character account field in every line written below.
        If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(512370), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        If Trim(FlexConti.TextMatrix(0, 0)) = "" And Trim(FlexConti.TextMatrix(0, 3)).Length < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(512456), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        MyDataReg = mskDataReg.Text
        MyDataIVA = txtDataIVA.Text

        DateChecks.IsSecondDateEarlier(MyDataReg, MyDataIVA, iDateCheck)

        If iDateCheck = 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(492716), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        resultCode = 0
        MyCodConto2 = mskConto.Text
        MyCodContoCee = UCase(CeeMask.Text)
        MyCodContoOp = mskDeskOp.Text
        ' Copies grid rows 0 to 8 into elements 1 to 9. An empty row first gets string 480 in
        ' columns 0, 1, 3 and 5, so the fixed-width fields built from it have content. Part1 is
        ' then always taken from the grid, which replaces the empty value set just above.
        k = 1
        Do
            If FlexConti.TextMatrix(k - 1, 0).Trim = "" Then
                FlexConti.TextMatrix(k - 1, 0) = StringTable.GetString2(480)
                FlexConti.TextMatrix(k - 1, 1) = StringTable.GetString2(480)
                FlexConti.TextMatrix(k - 1, 3) = StringTable.GetString2(480)
                FlexConti.TextMatrix(k - 1, 5) = StringTable.GetString2(480)
                tArCod(k) = ""
                infArrayCont(k).Part1 = "".ToCharArray
            End If
            infArrayCont(k).Part1 = FlexConti.TextMatrix(k - 1, 0).ToCharArray()
            infArrayCont(k).Part2 = AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(k - 1, 2)).ToCharArray
            infArrayCont(k).Part3 = FlexConti.TextMatrix(k - 1, 3).ToCharArray
            tArCod(k) = FlexConti.TextMatrix(k - 1, 3)
            ' When the code in column 3 is non-zero, column 4 is decoded as an amount. Otherwise
            ' its raw text is kept, and the register row later writes it unformatted.
            If Val(tArCod(k)) = 0 Then
                infArrayCont(k).Part4 = FlexConti.TextMatrix(k - 1, 4).ToCharArray
            Else
                tArCod(k) = FlexConti.TextMatrix(k - 1, 3)
                infArrayCont(k).Part4 = AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(k - 1, 4)).ToCharArray
            End If
            ' Column 6 becomes a one-character flag in Part5: string 106 when it equals string
            ' 8578, otherwise string 360.
            If FlexConti.TextMatrix(k - 1, 6) = StringTable.GetString2(8578) Then
                infArrayCont(k).Part5 = StringTable.GetString2(106).ToCharArray
            Else
                infArrayCont(k).Part5 = StringTable.GetString2(360).ToCharArray
            End If
            infArrayCont(k).Part7 = FlexConti.TextMatrix(k - 1, 5).ToCharArray
            tArRatei(k) = FlexConti.TextMatrix(k - 1, 5)
            k = k + 1
        Loop Until k > 9

        ' IvaTot sums Part2 over all nine rows. ImpAttuale sums Part4 only for rows with a
        ' non-zero code. For example, row 1 with Part2 100 and Part4 22 and a non-zero code, plus
        ' row 2 with Part2 50 and a zero code, gives IvaTot 150 and ImpAttuale 22. Their sum, 172,
        ' must then match the invoice total.
        ImpAttuale = 0
        IvaTot = 0
        cCap = CDec(Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)))
        For i = 1 To 9
            ' Each row amount, and then the invoice total, is capped at AppState.Increment, and
            ' the message shows that limit.
            If Math.Round(Val(New String(infArrayCont(i).Part2)), 2) > AppState.Increment Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                Return False
            End If
            If Val(tArCod(i)) <> 0 Then
                xcr = CDec(Math.Round(Val(New String(infArrayCont(i).Part4)), 2))
                ImpAttuale = Math.Round(ImpAttuale + xcr, 2)
            End If
            IvaTot = IvaTot + Math.Round(Val(New String(infArrayCont(i).Part2)), 2)
        Next

        If cCap > AppState.Increment Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Return False
        End If

        ' A mismatch shows the difference, e.g. total 172.00 against rows 170.50 gives 1.50.
        ' CloseCode 27 offers to close every table and the whole form. Only CloseCode 118 lets the
        ' save continue; any other code aborts.
        If Math.Round(ImpAttuale + IvaTot, 2) <> Math.Round(cCap, 2) Then
            xcr1 = Math.Round(cCap - (ImpAttuale + IvaTot), 2)
            sObjXr = StringTable.GetString2(492830) & xcr1
            Dim AVVICL As New MessagePopupForm
            AVVICL.lblTesto.Text = StringTable.GetString2(324728) & sObjXr & StringTable.GetString2(324758)
            AVVICL.ShowDialog()
            wb = AVVICL.CloseCode
            AVVICL.Close()
            If wb = 27 Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    ClosedByEscape = True
                    Me.Close()
                    Return False
                End If
            End If
            If wb <> 118 Then
                Return False
            End If
        End If

        ' An existing attachment file reserves a progressive number now. That number is stored in
        ' the operation record, and the file is saved under it after all records are written.
        If System.IO.File.Exists(AttachmentName2) AndAlso Trim(AttachmentName2) <> "" Then
            cTestoRit = AppHelpers.NextProgressiveNumber()
        End If
        ' OperationNumber is emptied here and receives the real number only once one is assigned
        ' below.
        OperationNumber = sNumOp
        AppState.LastRunStamp = mskDataReg.Text

        ' When editing (IsDirty2), the number comes from mskProgress and a non-zero seek result
        ' aborts with a message. For a new entry, the last record's number is incremented, and the
        ' result string 30804 closes the form instead of saving.
        If BatchRunner.OpenMainTable(StringTable.GetString2(70), True) Then
            If IsDirty2 Then
                sNumOp = mskProgress.Text
                If Apollo.ApolloAPI.sx_Seek(AmountFormatter.FormatNumberText(sNumOp)) <> 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(327100) & sNumOp & StringTable.GetString2(327132), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    IsDirty2 = False
                    Return False
                End If
            Else
                Apollo.ApolloAPI.sx_GoBottom()
                sNumOp = AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854)))
                sNumOp = AmountFormatter.IncrementWithLimits(sNumOp)
                If sNumOp = StringTable.GetString2(30804) Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    ClosedByEscape = True
                    Me.Close()
                    Return False
                End If
            End If
            ' sFirstOp keeps this number so the withholding operation can point back to it after
            ' sNumOp is replaced.
            sFirstOp = sNumOp
            OperationNumber = sNumOp
            Apollo.ApolloAPI.sx_AppendBlank()
            ' Turns dd/mm/yyyy into ddmmyyyy by taking characters 1-2, 4-5 and 7-10, so
            ' "15/03/2024" becomes "15032024".
            sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(MyCodContoOp))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(DocumentType2))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(MyCodContoCee & Space(2)))
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(cTestoRit))
            ' The header line is a 17-character fixed layout: a 7-character account, a 9-character
            ' total (ImpAttuale + IvaTot) and a 1-character side. Each part is space-padded and
            ' cut with Mid.
            cDare = Mid(MyCodConto2 & Space(7), 1, 7)
            cImpon = Math.Round(ImpAttuale + IvaTot, 2)
            sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cImpon, 9)) & Space(9), 1, 9)
            cAvere = Mid(CheckDigit & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere))
            ' Only lines with a non-blank account code are added to ListConti, so empty grid rows
            ' and blank withholding lines never reach the balance update.
            xcVari = New classConti()
            With xcVari
                .sCodice = cDare
                .sDareAvere = cAvere
                .dImporto = cImpon
                If .sCodice.Trim <> "" Then
                    ListConti.Add(xcVari)
                End If
            End With
            ' Each row goes into a field named from string 113250 plus its index, 1 to 9. Its
            ' 32-character layout is account 7, amount 9, side 1, text 14 and flag 1. The accrual
            ' text goes into a separate indexed field.
            For i = 1 To 9
                cDare = Mid(New String(infArrayCont(i).Part1) & Space(7), 1, 7)
                sImp = Mid(Trim(AmountFormatter.FormatAmountText(New String(infArrayCont(i).Part2), 9)) & Space(9), 1, 9)
                cAvere = Mid(New String(infArrayCont(i).Part6) & Space(1), 1, 1)
                ss = Mid(New String(infArrayCont(i).Part7) & Space(14), 1, 14)
                MyMeseAnno = Mid(New String(infArrayCont(i).Part5) & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(tArRatei(i)))
                xcVari = New classConti()
                With xcVari
                    .sCodice = cDare
                    .sDareAvere = cAvere
                    .dImporto = CDec(Val(New String(infArrayCont(i).Part2)))
                    If .sCodice.Trim <> "" Then
                        ListConti.Add(xcVari)
                    End If
                End With
            Next
            ' The closing line posts ImpAttuale against Account, on the side given by
            ' AlternateMode, with the operation description as its text.
            cDare = Mid(Account & Space(7), 1, 7)
            sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpAttuale, 9)) & Space(9), 1, 9)
            cAvere = Mid(AlternateMode & Space(1), 1, 1)
            ss = Mid(MyCodContoOp & Space(14), 1, 14)
            MyMeseAnno = StringTable.GetString2(360)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _lineCount)
            xcVari = New classConti()
            With xcVari
                .sCodice = cDare
                .sDareAvere = cAvere
                .dImporto = ImpAttuale
                If .sCodice.Trim <> "" Then
                    ListConti.Add(xcVari)
                End If
            End With

            ' The LastIndexThird work area is selected before closing, so sx_Close acts on that
            ' area.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
        End If

        ' The row number is read from one of four integer fields chosen by LastRecordIndex 21 to
        ' 24, minus 1. Any other index leaves sNumRiga as the empty string set at declaration.
        If BatchRunner.RunUnorderedBatch("", True) Then
            Select Case LastRecordIndex
                Case 21
                    sNumRiga = Trim(CStr(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453662)) - 1))
                Case 22
                    sNumRiga = Trim(CStr(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453682)) - 1))
                Case 23
                    sNumRiga = Trim(CStr(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453702)) - 1))
                Case 24
                    sNumRiga = Trim(CStr(Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(453722)) - 1))
            End Select
            Apollo.ApolloAPI.sx_Close()
        End If

        ' When the VAT date falls in a later year than the registration date, 12 is added to its
        ' month. For example, VAT "10/01/2025" with registration "28/12/2024" gives 13.
        cMyMese = ""
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            cMyMese = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            cMyMese = Mid(txtDataIVA.Text, 4, 2)
        End If

        Dr = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtCompensoRitAccto.Text)), 2))
        Ac = CDec(Math.Round(Val(AmountFormatter.DecodeAmountText(txtRitAcconto.Text)), 2))
        nEsito = 0
        ' ApplyMode reports through nEsito, and a result of 3 closes all tables and aborts.
        ModeRouter.ApplyMode(LastRecordIndex, nEsito, StringTable.GetString2(70))
        If nEsito = 3 Then
            Apollo.ApolloAPI.sx_CloseAll()
            Return False
        End If

        ' The next register row number is the last row's number plus 1. On an empty table sNumRiga
        ' keeps its earlier value, and Val("") gives a first number of 1.
        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_GoBottom()
        If Apollo.ApolloAPI.sx_Eof() = 0 Then
            sNumRiga = AmountFormatter.NormalizeText(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
        End If
        sNumRiga = CStr(Val(sNumRiga) + 1)
        Apollo.ApolloAPI.sx_AppendBlank()
        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
        sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
        ' This row's second date comes from the VAT date, not the registration date used in the
        ' operation record.
        sDataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sNumRiga)))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(MyCodContoOp))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(cMyMese))
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(cMyAnno))
        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), CDbl(Ac))
        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(cCompensoRit))
        sTipoIva = ""
        ' Deferred VAT takes precedence over split payment. sTipoIva keeps the chosen value, and
        ' it decides the split-payment amounts passed to the due-date form below.
        If chkIVADifferita.Checked Then
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
            sTipoIva = StringTable.GetString2(64)
        ElseIf chkSplitPayment.CheckState = CheckState.Checked Then
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
            sTipoIva = StringTable.GetString2(106)
        Else
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        End If
        cDare = Mid(MyCodConto2 & Space(7), 1, 7)
        cImpon = Math.Round(ImpAttuale + IvaTot, 2)
        sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cImpon, 9)) & Space(9), 1, 9)
        cAvere = Mid(CheckDigit & Space(1), 1, 1)
        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere))
        ' Register lines use a 44-character layout: account 7, amount 9, code 3, amount or raw
        ' text 9, flag 1, side 1 and text 14. A separate indexed field holds the code padded to
        ' six characters.
        For i = 1 To 9
            cDare = Mid(New String(infArrayCont(i).Part1) & Space(7), 1, 7)
            sImp = Mid(Trim(AmountFormatter.FormatAmountText(New String(infArrayCont(i).Part2), 9)) & Space(9), 1, 9)
            cAvere = Mid(Trim(New String(infArrayCont(i).Part3)) & Space(3), 1, 3)
            If Val(tArCod(i)) = 0 And Val(New String(infArrayCont(i).Part4)) = 0 Then
                ss = Mid(Trim(New String(infArrayCont(i).Part4)) & Space(9), 1, 9)
            Else
                ss = Mid(Trim(AmountFormatter.FormatAmountText(New String(infArrayCont(i).Part4), 9)) & Space(9), 1, 9)
            End If
            MyMeseAnno = Mid(New String(infArrayCont(i).Part5) & Space(1), 1, 1)
            sObiettivo = Mid(New String(infArrayCont(i).Part6) & Space(1), 1, 1)
            sTesto = Mid(New String(infArrayCont(i).Part7) & Space(14), 1, 14)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno & sObiettivo & sTesto))
            sCod = Mid(Trim(tArCod(i)) & Space(6), 1, 6)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCod))
        Next
        ' Commits the register row, then selects its work area again so the close acts on it.
        Apollo.ApolloAPI.sx_Commit()
        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_Close()

        ' Deferred VAT adds one more record. Its operation number and row number fields are left
        ' blank. The full invoice amount goes into one numeric field and the other three are set
        ' to 0.
        If chkIVADifferita.Checked Then
            If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_AppendBlank()
                sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                sDataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135200), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                ' Stores LastRecordIndex minus HeaderRowHeight as text.
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135216), 1024, ByteConverter.ToDefaultBytes(CStr(LastRecordIndex - AppState.HeaderRowHeight)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(""))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(MyCodContoOp))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(cMyMese))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(cMyAnno))
                cDare = Mid(MyCodConto2 & Space(7), 1, 7)
                sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(IvaTot + ImpAttuale, 9)) & Space(9), 1, 9)
                cAvere = Mid(CheckDigit & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere))
                cDare = Mid(Account & Space(7), 1, 7)
                sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(ImpAttuale, 9)) & Space(9), 1, 9)
                cAvere = Mid(AlternateMode & Space(1), 1, 1)
                ss = Mid(MyCodContoOp & Space(14), 1, 14)
                MyMeseAnno = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                For i = 1 To 9
                    cDare = Mid(New String(infArrayCont(i).Part1) & Space(7), 1, 7)
                    sImp = Mid(Trim(AmountFormatter.FormatAmountText(New String(infArrayCont(i).Part2), 9)) & Space(9), 1, 9)
                    cAvere = Mid(Trim(New String(infArrayCont(i).Part3)) & Space(3), 1, 3)
                    If Val(tArCod(i)) = 0 And Val(New String(infArrayCont(i).Part4)) = 0 Then
                        ss = Mid(Trim(New String(infArrayCont(i).Part4)) & Space(9), 1, 9)
                    Else
                        ss = Mid(Trim(AmountFormatter.FormatAmountText(New String(infArrayCont(i).Part4), 9)) & Space(9), 1, 9)
                    End If
                    MyMeseAnno = Mid(New String(infArrayCont(i).Part5) & Space(1), 1, 1)
                    sObiettivo = Mid(New String(infArrayCont(i).Part6) & Space(1), 1, 1)
                    sTesto = Mid(New String(infArrayCont(i).Part7) & Space(14), 1, 14)
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno & sObiettivo & sTesto))
                    sCod = Mid(Trim(tArCod(i)) & Space(6), 1, 6)
                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(i)), 1024, ByteConverter.ToDefaultBytes(sCod))
                Next
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), 0)
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(IvaTot + ImpAttuale))
                Apollo.ApolloAPI.sx_Commit()
                Apollo.ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                Apollo.ApolloAPI.sx_Close()
            End If
        End If

        ' Accruals are saved under the formatted operation number, from the same row array used
        ' for the records above.
        If chkRatei.Checked Then
            SaveRecord(AmountFormatter.FormatNumberText(sNumOp), infArrayCont)
        End If

        ' recupero tipomov
        sTipoMov = ""
        ' Maps the first four characters of the document type to one of four movement types. Any
        ' other type leaves sTipoMov empty, and it is passed that way into the operation
        ' description.
        Select Case Mid(txtTypeDoc.Text & Space(4), 1, 4)
            Case StringTable.GetString2(318334)
                sTipoMov = StringTable.GetString2(318382)
            Case StringTable.GetString2(318346)
                sTipoMov = StringTable.GetString2(318390)
            Case StringTable.GetString2(318358)
                sTipoMov = StringTable.GetString2(318398)
            Case StringTable.GetString2(318370)
                sTipoMov = StringTable.GetString2(318406)
        End Select
        aVoActionRit = False
        sRifOp = Mid(AmountFormatter.FormatNumberText(sNumOp) & Space(7), 1, 7)
        sSecondOp = ""
        ' A second operation is written for the withholdings only when AlternateMode equals string
        ' 46, totals are visible and an amount on account or other withholding is positive. It
        ' takes the next number in the same sequence and refers back to the first through sFirstOp
        ' and sRifOp.
        If AlternateMode = StringTable.GetString2(46) And AppState.IsVisibleTotals And (cTotAcconto > 0 Or cTotAltreRitenute > 0) Then
            aVoActionRit = True
            sContoCli = MyCodConto2
            If BatchRunner.OpenMainTable(StringTable.GetString2(70), True) Then
                Apollo.ApolloAPI.sx_GoBottom()
                sNumOp = AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854)))
                sNumOp = AmountFormatter.IncrementWithLimits(sNumOp)
                If sNumOp = StringTable.GetString2(30804) Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    ClosedByEscape = True
                    Me.Close()
                    Return False
                End If
                sSecondOp = sNumOp
                cMyDat = Val(mskNumFT.Text).ToString(StringTable.GetString2(894))
                sDescOp = LedgerOperations.BuildPeriodTag(mskDeskConto.Text, cMyDat, sTipoMov, "")
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sFirstOp)))
                sDataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
                sDataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDoc))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataReg))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescOp))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(135234)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(sRifOp))
                ' This writes four lines. The client account and BackupPath carry the amount on
                ' account; the client account and LogPath carry the other withholdings. When there
                ' are no other withholdings, those two lines are spaces and are not added to
                ' ListConti because their code is blank.
                cDare = Mid(sContoCli & Space(7), 1, 7)
                sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cTotAcconto, 9)) & Space(9), 1, 9)
                cAvere = StringTable.GetString2(46)
                ss = Space(14)
                MyMeseAnno = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                xcRit = New classConti()
                With xcRit
                    .sCodice = cDare
                    .sDareAvere = cAvere
                    .dImporto = cTotAcconto
                    If .sCodice.Trim <> "" Then
                        ListConti.Add(xcRit)
                    End If
                End With
                cDare = Mid(AppState.BackupPath & Space(7), 1, 7)
                sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cTotAcconto, 9)) & Space(9), 1, 9)
                cAvere = StringTable.GetString2(64)
                ss = Space(14)
                MyMeseAnno = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                xcRit = New classConti()
                With xcRit
                    .sCodice = cDare
                    .sDareAvere = cAvere
                    .dImporto = cTotAcconto
                    If .sCodice.Trim <> "" Then
                        ListConti.Add(xcRit)
                    End If
                End With
                If cTotAltreRitenute > 0 Then
                    cDare = Mid(sContoCli & Space(7), 1, 7)
                    sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cTotAltreRitenute, 9)) & Space(9), 1, 9)
                Else
                    cDare = Space(7)
                    sImp = Space(9)
                End If
                cAvere = StringTable.GetString2(46)
                ss = Space(14)
                MyMeseAnno = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490806), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
                xcRit = New classConti()
                With xcRit
                    .sCodice = cDare
                    .sDareAvere = cAvere
                    .dImporto = cTotAltreRitenute
                    If .sCodice.Trim <> "" Then
                        ListConti.Add(xcRit)
                    End If
                End With
                If cTotAltreRitenute > 0 Then
                    cDare = AppState.LogPath
                    sImp = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cTotAltreRitenute, 9)) & Space(9), 1, 9)
                Else
                    cDare = Space(7)
                    sImp = Space(9)
                End If
                cAvere = StringTable.GetString2(64)
                ss = Space(14)
                MyMeseAnno = StringTable.GetString2(360)
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(493008), 1024, ByteConverter.ToDefaultBytes(cDare & sImp & cAvere & ss & MyMeseAnno))
                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                xcRit = New classConti()
                With xcRit
                    .sCodice = cDare
                    .sDareAvere = cAvere
                    .dImporto = cTotAltreRitenute
                    If .sCodice.Trim <> "" Then
                        ListConti.Add(xcRit)
                    End If
                End With
                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                Apollo.ApolloAPI.sx_Close()
            End If
            aVoActionRit = True
        End If

        ' The attachment is saved only after the records, under the number reserved earlier.
        If Trim(cTestoRit) <> "" Then
            AppHelpers.SaveDocument(AttachmentName2, cTestoRit)
        End If

        ' The posted net amount is the total minus all withholdings, e.g. 1000 - (200 + 0) = 800.
        ' The other withholding figures are passed separately.
        If AppState.CacheMinutes = 4 Then
            LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(OperationNumber), DocumentType2, MyCodConto2, CheckDigit, CDbl(cCap - (cTotAcconto + cTotAltreRitenute)), CDbl(ImpAttuale), CDbl(cTotAcconto + cTotAltreRitenute), CDbl(cCompensoRit), CDbl(cTotAltreRitenute), CDbl(cTotAcconto), 0)
        End If

        ' Updates balances from every non-blank line collected from the main and withholding
        ' operations. Register rows are not included.
        LedgerDatabase.UpdateAccountBalances(ListConti, False)

        ' The posting dialog hides its posting button for deferred VAT. The due date starts as the
        ' document date and switches to the registration date when checking it against
        ' AppState.CurrencyCode returns 1.
        If AppState.IsPaged Then
            Dim dlgPost As New PostingConfirmDialog
            With dlgPost
                If chkIVADifferita.Checked Then
                    .cmdContabilizza.Visible = False
                End If
                .ShowDialog()
                .Close()
            End With
            sDataScad = DocumentDate
            DateChecks.IsSecondDateEarlier(AppState.CurrencyCode, sDataScad, iDateCheck)
            If iDateCheck = 1 Then
                sDataScad = RegistrationDate
            End If
            ' Mode 1 opens the due-date form modally over this one, with accounting disabled, and
            ' shows this form again after it closes.
            If AppState.ProxyPort = 1 Then
                Me.Visible = False
                Dim frmScad As New Invoicing.InvoiceEntryForm
                With frmScad
                    .AccountingEnabled = False
                    .ForceTotalCalculation = False
                    .txtDatReg.Text = DocumentDate
                    .CompanyTypeCode = DocumentType2
                    .txtNumOp.Text = OperationNumber
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = MyCodConto2
                    .InvoiceDate = sDataScad
                    .TotalAmount = cCap - (cTotAcconto + cTotAltreRitenute)
                    .OperationDescription = MyCodContoOp
                    If CheckDigit = StringTable.GetString2(46) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .CompanyCode = SenderCode
                    .RefreshDueDates(OperationNumber)
                    .ShowDialog(Me)
                End With
                frmScad.Dispose()
                Me.Visible = True
            End If
            ' Mode 2 enables accounting. With split payment the VAT part is removed from the
            ' amount due: total 1220 with ImpAttuale 220 and no withholding gives TotalAmount 1000
            ' and DefaultAmount 220. The first due-date row gets the whole amount and rows 1 to 8
            ' get zero.
            If AppState.ProxyPort = 2 Then
                Me.Visible = False
                Dim frmScad2 As New Invoicing.InvoiceEntryForm
                With frmScad2
                    .AccountingEnabled = True
                    .ForceTotalCalculation = False
                    .txtDatReg.Text = RegistrationDate
                    .CompanyTypeCode = DocumentType2
                    .txtNumOp.Text = OperationNumber
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = MyCodConto2
                    .InvoiceDate = sDataScad
                    .TotalAmount = cCap - (cTotAcconto + cTotAltreRitenute)
                    If sTipoIva = StringTable.GetString2(106) Then
                        .TotalAmount = cCap - (cTotAcconto + cTotAltreRitenute) - ImpAttuale
                        .DefaultAmount = ImpAttuale
                        .CreditNote = True
                    End If
                    .OperationDescription = MyCodContoOp
                    .CompanyCode = SenderCode
                    If CheckDigit = StringTable.GetString2(46) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(OperationNumber)
                    .FlexScadenze.TextMatrix(0, 1) = AmountFormatter.FormatDecimal(.TotalAmount, 2)
                    For i = 1 To 8
                        .FlexScadenze.TextMatrix(i, 1) = AmountFormatter.FormatDecimal(0D, 2)
                    Next
                    .ShowDialog()
                End With
                frmScad2.Dispose()
                Me.Visible = True
            End If
        End If

        ' Closes every open table before the archive export and the success return.
        Apollo.ApolloAPI.sx_CloseAll()

        ' In read-only mode, the operation number is exported to a stamped archive file. When a
        ' withholding operation was written, its number is exported as well.
        If AppState.IsReadOnly Then
            Dim archiveName As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim records As New List(Of FileHelper.RecordEntry)
            Dim entry As New FileHelper.RecordEntry
            entry.Title = OperationNumber
            entry.Detail = StringTable.GetString2(46)
            entry.Note = AppState.ArchiveDocumentType
            records.Add(entry)
            If sSecondOp <> "" Then
                entry = New FileHelper.RecordEntry
                entry.Title = sSecondOp
                entry.Detail = StringTable.GetString2(46)
                entry.Note = AppState.ArchiveDocumentType
                records.Add(entry)
            End If
            FileHelper.ExportRecords(CStr(archiveName), records)
        End If
        ' This is reached only after all steps above have run.
        resultCode = 1
        Return True
    End Function

End Class
End Namespace
