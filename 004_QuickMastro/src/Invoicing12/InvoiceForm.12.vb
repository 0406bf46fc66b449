' Validates an invoice entry screen and, once every check passes, posts it through the Apollo
' table API as four linked operations and three VAT-register records. TryPostInvoices first checks
' the invoice number, the dates and the account codes. It then copies the FlexFA, FlexFA2 and
' FlexFV grids into fixed-layout arrays and tests their amounts against AppState.Increment, the
' entered totals and the FlexGC balance. It appends the FlexFA operation, the FlexFA2 operation
' and the FlexFV operation, each followed by a register record with a protocol number, and finally
' a FlexGC operation that stores all four operation numbers. Every written line with a non-blank
' account is queued in one list that updates account balances at the end.
Imports System.IO
Imports Apollo
Imports QuickMastro
Imports Resources2.StringTable
Imports ApolloFormatting.ByteConverter
Imports Formatting
Imports Data
Imports SessionState
Imports Calculations
Imports Dialogs
Imports MessageDialogs
Imports ModeRouting
Imports ClinicLedger
Imports DatabaseAccess
Imports AmountTools
Imports DataFileTools
Imports PostingDialogs
Imports Invoicing
Imports Accounting

Namespace Invoicing12
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Sets a to True only on its last line. Every validation failure, refused mismatch,
        ''' numbering sentinel or mode result of 3 returns with a still False, so the caller can
        ''' tell whether the whole sequence completed.
        ''' </summary>
        Private Sub TryPostInvoices(ByRef a As Boolean)
            a = False
            Dim c As String = GetString2(100)
            Dim d As String = ""
            Dim e, f, g, i As Decimal
            Dim o As String
            Dim p As Integer
            Dim s As String
            Dim x As String
            Dim y As String
            Dim z As String
            Dim [as] As String
            Dim segno As String
            Dim descrizione As String
            Dim totale As Decimal
            ' ctd receives one classConti for each written line whose 7-character code is not
            ' blank, across all four operations. It reaches LedgerDatabase.UpdateAccountBalances
            ' only after the last operation has been written.
            Dim ctd As New List(Of classConti)
            ' CodConto holds the FlexGC lines of the fourth operation. Like the other layout
            ' arrays it is sized 0 to 9, but only slots 1 to 9 are used, and slot r maps to grid
            ' row r - 1.
            Dim CodConto(9) As RecordExporter.FixedCharLayoutOne

            ' These keep the column-3 code of each row of FlexFA, FlexFA2 and FlexFV. A row whose
            ' code has Val 0 counts as having no code, so its column-4 text is kept raw and is
            ' left out of the column-4 totals.
            Dim CtoCodeBI(9) As String
            Dim CtoCodeSa(9) As String
            Dim CtoCodeVe(9) As String

            ' There is one layout array per grid: ColCharCod for FlexFA, ColCharCodFV for FlexFA2
            ' and ColCharCodSo for FlexFV. Part1 is the account, Part2 the amount, Part3 the
            ' column-3 code, Part4 the column-4 value, Part5 a flag derived from column 6 and
            ' Part7 the description.
            Dim ColCharCod(9) As RecordExporter.FixedCharLayoutOne
            Dim ColCharCodFV(9) As RecordExporter.FixedCharLayoutOne
            Dim ColCharCodSo(9) As RecordExporter.FixedCharLayoutOne

            ' infoConto and infoConto2 hold per-row description text for FlexFA and FlexFA2, which
            ' is written to separate per-row fields. FlexFV rows carry the same kind of text in
            ' Part7 itself.
            Dim infoConto(9) As Object
            Dim infoConto2(9) As Object
            ' This runs on the same three arrays before they are filled from the grids. This
            ' method never assigns Part6 of those arrays, yet Part6 is later written as each row's
            ' sign character.
            Call ApplyDelimitersToArrays(ColCharCod, ColCharCodSo, ColCharCodFV)

            Dim chkNumAuto As Boolean = False
            ' chkNumAuto changes only which FlexGC column feeds which total in the balance check.
            ' The same DotSeparator comparison later picks the StatusMessage of the follow-up
            ' form.
            If DotSeparator = GetString2(64) Then
                chkNumAuto = True
            End If
            Call FillRateGrid()

            ' _currentKey is cleared before any validation, so it stays cleared even when the
            ' method returns early.
            _currentKey = "" '230303
            Dim chk_ret As Short
            ' An empty invoice number stops the method before any date is reformatted or any grid
            ' is read.
            If mskNumFT.Text = "" Then
                MsgBoxOverrides.MsgBox(GetString2(491270), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If

            ' Any FlexFA row that has an account in column 0 but nothing in column 3 aborts
            ' posting. The message shows the zero-based row index through Str, which adds a
            ' leading space, so the third row appears as " 2".
            For w As Integer = 0 To FlexFA.RowCount - 1
                Dim n0 As String = FlexFA.TextMatrix(w, 0).Trim()
                Dim n3 As String = FlexFA.TextMatrix(w, 3).Trim()

                If n0 <> "" And n3 = "" Then '230118
                    MsgBoxOverrides.MsgBox(GetString2(491766) & Str(w) & GetString2(491818), MsgBoxStyle.Critical, GetString2(1720))
                    Exit Sub
                End If
            Next

            ' The three date texts are rewritten in the format from GetString2(1090) before IsDate
            ' tests them. Later code reads day, month and year from fixed positions 1-2, 4-5 and
            ' 7-10 of these texts.
            Dim bqs As New DateFormatter
            mskDataDoc.Text = bqs.Format(mskDataDoc.Text, GetString2(1090)) '20240520
            mskDataReg.Text = bqs.Format(mskDataReg.Text, GetString2(1090))
            txtDataIVA.Text = bqs.Format(txtDataIVA.Text, GetString2(1090))
            Dim annoIva As String
            If Not frameElenchi.Visible Then
                ' The VAT date is padded with seven spaces, so Mid never runs short and a short
                ' text gives a blank year instead of failing. When frameElenchi is visible,
                ' txtAnnoFatRif is used exactly as typed.
                annoIva = Mid(txtDataIVA.Text & Space(7), 7, 4)
            Else
                annoIva = txtAnnoFatRif.Text
            End If

            ' If both dates are invalid, the second If runs last. Its message replaces the first
            ' one and the focus ends on the document date.
            If Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text) Then 'blocco temporaneo a data errata
                Dim ddd As New MessageDialog
                If Not IsDate(mskDataReg.Text) Then
                    ddd.lblTesto.Text = GetString2(491850)
                    mskDataReg.Focus()
                End If
                If Not IsDate(mskDataDoc.Text) Then
                    ddd.lblTesto.Text = GetString2(491976)
                    mskDataDoc.Focus()
                End If
                ' Only one dialog is shown, whichever check failed, and posting stops.
                ddd.ShowDialog()
                Exit Sub
            End If

            ' Both fields are set only after both texts pass IsDate. All four operations take
            ' their dates from these two fields or from txtDataIVA.
            DocumentDate = mskDataDoc.Text
            RegistrationDate = mskDataReg.Text

            ' A result of 3 from the configured-date check aborts; any other result lets posting
            ' continue.
            Call DateChecks.CheckAgainstConfiguredDates(RegistrationDate, chk_ret)
            If chk_ret = 3 Then
                MsgBoxOverrides.MsgBox(GetString2(492098), MsgBoxStyle.Exclamation, GetString2(1720)) '20221107
                Exit Sub
            End If
            '20221107
            Call DateChecks.IsSecondDateEarlier(DocumentDate, RegistrationDate, chk_ret)
            ' IsSecondDateEarlier is called with the document date first and the registration date
            ' second; a result of 1 aborts.
            If chk_ret = 1 Then
                MsgBoxOverrides.MsgBox(GetString2(324182), MsgBoxStyle.Exclamation, GetString2(1720)) '20221107
                Exit Sub
            End If

            ' The main account must have at least 7 characters after trimming. Records store
            ' accounts as exactly 7 characters, so a longer code is cut when it is written.
            If Trim(mskConto.Text) = "" Or Len(Trim(mskConto.Text)) < 7 Then
                MsgBoxOverrides.MsgBox(GetString2(492538), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If

            ' Only the first FlexFA row gets this 7-character check; later rows are checked only
            ' for a column-3 code.
            Dim CodiceClienteFT As String = FlexFA.TextMatrix(0, 0).Trim()

            If CodiceClienteFT = "" Or Len(CodiceClienteFT) < 7 Then
                MsgBoxOverrides.MsgBox(GetString2(492628), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If

            ' This is the same comparison with the registration date first and the VAT date
            ' second; a result of 1 aborts.
            Dim data4IVA As String = mskDataReg.Text '230604
            Dim DataRegistraz0 As String = txtDataIVA.Text
            Call DateChecks.IsSecondDateEarlier(data4IVA, DataRegistraz0, chk_ret)
            If chk_ret = 1 Then
                MsgBoxOverrides.MsgBox(GetString2(497830), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If

            ' The three descriptions are captured once here. ContoDescrFA2 goes to the FlexFA
            ' operation, DescrOperazDarticolo to the FlexFA2 operation and DeskFatt3V to the
            ' FlexFV operation, together with their register records.
            Dim ContoDescrFA2 As String = mskDeskOp.Text '230110
            Dim DescrOperazDarticolo As String = txtDescrizioneFAI2.Text
            Dim DeskFatt3V As String = txtDeskFV.Text

            ' tot1 and tot2 split the FlexFA column-4 values by whether column 7 contains the
            ' marker string. Only tot2 is used later, in the ledger record posted when
            ' AppState.CacheMinutes is 4.
            Dim tot1 As Decimal = 0
            Dim tot2 As Decimal = 0

            Dim r As Integer
            ' Grid row indCol - 1 fills array slot indCol, so rows 0 to 8 land in slots 1 to 9.
            ' Amount columns pass through NormalizeDecimalText before anything reads them with
            ' Val.
            For indCol As Integer = 1 To 9 '230301
                ColCharCod(indCol).Part1 = FlexFA.TextMatrix(indCol - 1, 0)
                ColCharCod(indCol).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(indCol - 1, 2)) '20200326
                ColCharCod(indCol).Part3 = FlexFA.TextMatrix(indCol - 1, 3)
                CtoCodeBI(indCol) = FlexFA.TextMatrix(indCol - 1, 3)
                ' A row without a code keeps column 4 exactly as typed. Otherwise the normalized
                ' value is stored and added to tot1 or tot2. Example: two coded rows with column-4
                ' values 22 and 4.40, only the second marked in column 7, give tot1 = 4.40 and
                ' tot2 = 22.
                If Val(CtoCodeBI(indCol)) = 0 Then
                    ColCharCod(indCol).Part4 = FlexFA.TextMatrix(indCol - 1, 4)
                Else
                    Dim c4 As String = AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(indCol - 1, 4))
                    ColCharCod(indCol).Part4 = c4
                    If FlexFA.TextMatrix(indCol - 1, 7).Contains(GetString2(8578)) Then
                        tot1 += Val(c4)
                    Else
                        tot2 += Val(c4)
                    End If

                End If
                ' When column 6 contains the marker, Part5 gets one one-character flag; any other
                ' content, including an empty cell, gives the other.
                If FlexFA.TextMatrix(indCol - 1, 6).Contains(GetString2(8578)) Then
                    ColCharCod(indCol).Part5 = GetString2(106)
                Else
                    ColCharCod(indCol).Part5 = GetString2(360)
                End If
                ColCharCod(indCol).Part7 = FlexFA.TextMatrix(indCol - 1, 5)
                ' Rows with an account get the column-5 description prefixed with ContextCode and
                ' a separator. Blank rows keep the raw column-5 text, which may itself be empty.
                If Trim(ColCharCod(indCol).Part1) <> "" Then infoConto(indCol) = ContextCode & GetString2(501044) & FlexFA.TextMatrix(indCol - 1, 5) Else infoConto(indCol) = FlexFA.TextMatrix(indCol - 1, 5) '20230319
            Next indCol

            ' FlexFA2 is copied exactly like FlexFA, except that its column-4 values are not split
            ' into tot1 and tot2.
            For indCol As Integer = 1 To 9 '230301
                ColCharCodFV(indCol).Part1 = FlexFA2.TextMatrix(indCol - 1, 0)
                ColCharCodFV(indCol).Part2 = AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(indCol - 1, 2)) '20200326
                ColCharCodFV(indCol).Part3 = FlexFA2.TextMatrix(indCol - 1, 3)

                CtoCodeSa(indCol) = FlexFA2.TextMatrix(indCol - 1, 3)
                If Val(CtoCodeSa(indCol)) = 0 Then
                    ColCharCodFV(indCol).Part4 = FlexFA2.TextMatrix(indCol - 1, 4)

                Else '231218
                    Dim c4 As String = AmountFormatter.NormalizeDecimalText(FlexFA2.TextMatrix(indCol - 1, 4))
                    ColCharCodFV(indCol).Part4 = c4
                End If
                ' The same column-6 marker test sets the flag for FlexFA2 rows.
                If FlexFA2.TextMatrix(indCol - 1, 6).Contains(GetString2(8578)) Then
                    ColCharCodFV(indCol).Part5 = GetString2(106)
                Else
                    ColCharCodFV(indCol).Part5 = GetString2(360)
                End If
                ColCharCodFV(indCol).Part7 = FlexFA2.TextMatrix(indCol - 1, 5)

                If Trim(ColCharCodFV(indCol).Part1) <> "" Then
                    infoConto2(indCol) = ContextCode & GetString2(501044) & FlexFA2.TextMatrix(indCol - 1, 5)
                Else
                    infoConto2(indCol) = FlexFA2.TextMatrix(indCol - 1, 5) '20230319
                End If
            Next indCol

            ' FlexFV is copied into ColCharCodSo. Unlike the other two grids, the ContextCode
            ' prefix goes into Part7 itself, and the column-5 text is trimmed first.
            For indCol As Integer = 1 To 9 '230301
                ColCharCodSo(indCol).Part1 = FlexFV.TextMatrix(indCol - 1, 0)
                '20210929
                ColCharCodSo(indCol).Part2 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(indCol - 1, 2)) '20200326
                ColCharCodSo(indCol).Part3 = FlexFV.TextMatrix(indCol - 1, 3)
                CtoCodeVe(indCol) = FlexFV.TextMatrix(indCol - 1, 3)
                If Val(CtoCodeVe(indCol)) = 0 Then
                    ColCharCodSo(indCol).Part4 = FlexFV.TextMatrix(indCol - 1, 4)
                Else
                    ' Coded rows get a normalized column-4 value; rows without a code keep the
                    ' text as typed, which matters for how the register line formats it later.
                    ColCharCodSo(indCol).Part4 = AmountFormatter.NormalizeDecimalText(FlexFV.TextMatrix(indCol - 1, 4))
                End If
                If FlexFV.TextMatrix(indCol - 1, 6).Contains(GetString2(8578)) Then
                    ColCharCodSo(indCol).Part5 = GetString2(106)
                Else '20210809
                    ColCharCodSo(indCol).Part5 = GetString2(360)
                End If
                If Trim(ColCharCodSo(indCol).Part1) <> "" Then
                    ColCharCodSo(indCol).Part7 = ContextCode & GetString2(501044) & Trim(FlexFV.TextMatrix(indCol - 1, 5))
                Else
                    ColCharCodSo(indCol).Part7 = Trim(FlexFV.TextMatrix(indCol - 1, 5)) '20230319
                End If
            Next indCol

            ' These are the running totals. tqb and tcd belong to FlexFV (column 4 of coded rows,
            ' and the amounts), tde and tef to FlexFA, tij and tjk to FlexFA2, and tgh and thi to
            ' the FlexGC balance check.
            Dim tqb As Decimal = 0
            Dim tcd As Decimal = 0
            Dim tde As Decimal = 0
            Dim tef As Decimal = 0
            Dim tgh As Decimal = 0
            Dim thi As Decimal = 0
            Dim tij As Decimal = 0
            Dim tjk As Decimal = 0
            r = 1
            '
            Do While r <= 9 '240618
                ' Each FlexFV amount, rounded to cents, must not exceed AppState.Increment. The
                ' first offending row aborts, and the message appends the limit itself.
                If Math.Round(Val(ColCharCodSo(r).Part2), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, GetString2(1720))
                    Exit Sub '20240319
                End If
                ' tqb counts only rows whose Part3 has a nonzero Val, so a row without a code adds
                ' nothing even if column 4 holds a number. Each addition is rounded to two places.
                If Val(ColCharCodSo(r).Part3) <> 0 Then
                    Dim ValvsPar As Decimal = Math.Round(Val(ColCharCodSo(r).Part4), 2)
                    tqb = Math.Round(tqb + ValvsPar, 2)
                End If
                ' tcd adds every row's amount; blank rows read as 0 through Val.
                tcd += Math.Round(Val(ColCharCodSo(r).Part2), 2)

                r += 1
            Loop
            '20200526
            Dim QWX As Decimal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)), 2)
            '
            If QWX < 0 Then
                ' QWX, read from mskTotFattura, must not be negative. It must also stay within
                ' AppState.Increment, and a value exactly equal to the limit passes.
                MsgBoxOverrides.MsgBox(GetString2(491488), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If
            If QWX > AppState.Increment Then
                MsgBoxOverrides.MsgBox(GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, GetString2(1720))

                Exit Sub '20240520
            End If
            r = 1
            Do While r <= 9 '240618
                ' The same per-line limit applies to FlexFA. tde sums column 4 of coded rows and
                ' tef sums every amount.
                If Math.Round(Val(ColCharCod(r).Part2), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, GetString2(1720))
                    Exit Sub    '20240522
                End If
                If Val(CtoCodeBI(r)) <> 0 Then
                    Dim ValvsPar As Decimal = Math.Round(Val(ColCharCod(r).Part4), 2)
                    ' Each addition is rounded to cents, so tde is already a two-place value when
                    ' it is compared with QWX.
                    tde = Math.Round(tde + ValvsPar, 2)
                End If

                tef += Math.Round(Val(ColCharCod(r).Part2), 2)
                r += 1
            Loop
            '20200526
            Dim WXZ As Decimal = Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtTotFA2.Text)), 2)
            '

            If WXZ < 0 Then
                ' txtTotFA2 gets the same sign check and the same AppState.Increment check as the
                ' FlexFA total.
                MsgBoxOverrides.MsgBox(GetString2(491488), MsgBoxStyle.Exclamation, GetString2(1720))
                Exit Sub
            End If
            If WXZ > AppState.Increment Then
                MsgBoxOverrides.MsgBox(GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, GetString2(1720))

                Exit Sub '20240520
            End If
            r = 1
            Do While r <= 9 '240618
                ' The same per-line limit applies to FlexFA2, where tij accumulates column 4 of
                ' coded rows and tjk accumulates the amounts.
                If Math.Round(Val(ColCharCodFV(r).Part2), 2) > AppState.Increment Then
                    MsgBoxOverrides.MsgBox(GetString2(134112) & AppState.Increment, MsgBoxStyle.Exclamation, GetString2(1720))
                    Exit Sub '20240319
                End If
                If Val(CtoCodeSa(r)) <> 0 Then
                    Dim valdp As Decimal = Math.Round(Val(ColCharCodFV(r).Part4), 2)
                    tij = Math.Round(tij + valdp, 2)
                End If
                tjk += Math.Round(Val(ColCharCodFV(r).Part2), 2)
                r += 1
            Loop

            ' The FlexFA amounts plus their coded column-4 values must equal the entered total.
            ' Example: QWX 122.00 with tef 100.00 and tde 22.00 passes. With tde 21.00 the popup
            ' reports a difference of 1.00, computed as QWX minus the sum.
            If Math.Round(tde + tef, 2) <> Math.Round(QWX, 2) Then
                Dim diff As Decimal = Math.Round(QWX - (tde + tef), 2)
                Dim mff As String = GetString2(497956) & diff
                Dim mff2 As New MessagePopupForm
                mff2.lblTesto.Text = GetString2(324728) & mff & GetString2(498038)
                mff2.ShowDialog()
                ' The popup's close code decides what happens. 27 offers to close the whole form,
                ' 118 continues posting despite the difference, and any other code returns without
                ' writing anything.
                Dim esito As Integer = mff2.CloseCode
                mff2.Close()
                If esito = 27 Then '230120 possibilità di correggere...
                    If MsgBoxOverrides.MsgBox(GetString2(60628), MsgBoxStyle.YesNo, GetString2(324822)) = MsgBoxResult.Yes Then
                        ' All open tables are closed before the form is hidden and closed, and a
                        ' stays False.
                        Apollo.ApolloAPI.sx_CloseAll()
                        Visible = False
                        Me.Close()
                        Exit Sub
                    End If
                End If
                ' A close code of 27 whose question is answered No also ends here, because 27 is
                ' not 118.
                If esito <> 118 Then Exit Sub
            End If

            ' FlexGC rows 0 to 8 must balance, so the column-2 and column-3 totals are compared,
            ' each addition rounded to cents. With chkNumAuto the columns swap roles, which only
            ' flips the sign shown. Example: column 2 = 150 and column 3 = 140 reports 10, or -10
            ' when swapped.
            tgh = 0
            thi = 0
            r = 0
            Do While r <= 8
                Dim dfgsSo As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 2)))
                Dim dfgsV As Decimal = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 3)))
                If chkNumAuto Then
                    dfgsSo = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 3)))
                    dfgsV = Val(AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 2)))
                End If
                tgh = Math.Round(tgh + dfgsSo, 2)
                thi = Math.Round(thi + dfgsV, 2)
                r += 1
            Loop
            If tgh <> thi Then
                ' Str puts a leading space before a positive difference in the message.
                MsgBoxOverrides.MsgBox(GetString2(501082) & Str(tgh - thi) & GetString2(501164), MsgBoxStyle.Information, GetString2(1720))
                Exit Sub
            End If

            ' d gets a new progressive number only when TargetFile names an existing file. It is
            ' written into the FlexFA operation, and at the end it decides whether the document is
            ' saved.
            If File.Exists(TargetFile) AndAlso Trim(TargetFile) <> "" Then d = AppHelpers.NextProgressiveNumber()
            ' LastRunStamp is set before any table is opened, so it stays set even if opening
            ' fails.
            AppState.LastRunStamp = mskDataReg.Text
            ' If the table cannot be opened, every table is closed and the form closes, leaving a
            ' False.
            If Not BatchRunner.OpenTable(GetString2(70), True) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Visible = False
                Close()
                Exit Sub
            End If

            Dim conto As classConti
            Dim dataDoc As String
            Dim dataReg As String
            Dim numFormatted As String

            Apollo.ApolloAPI.sx_GoBottom()
            ' The new operation number is the last record's number plus one. It is read from the
            ' bottom of the table just opened and normalized before it is incremented.
            Dim ultimaOp As String = Apollo.ApolloAPI.sx_GetString(GetString2(134854))
            Dim numOp As String = AmountFormatter.NormalizeTextSafe(ultimaOp)
            numOp = AmountFormatter.IncrementWithLimits(numOp)
            ' A result equal to GetString2(30804) closes all tables and the form before anything
            ' is appended.
            If numOp = GetString2(30804) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Visible = False
                Close()
                Exit Sub
            End If

            ' numOpFA is reused by the register record, the ledger record, the cross-reference
            ' text, the row saving, the follow-up form and the archive export.
            Dim numOpFA As String = numOp
            numFormatted = AmountFormatter.FormatNumberText(numOpFA)
            Apollo.ApolloAPI.sx_AppendBlank()
            ' Dates are packed by dropping the characters at positions 3 and 6, so 20/05/2024
            ' becomes 20052024.
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFA)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            ' The operation and its register record carry the description from mskDeskOp captured
            ' before posting.
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(ContoDescrFA2))
            Apollo.ApolloAPI.sx_Replace(GetString2(134900), 1024, ToDefaultBytes(GetString2(276740)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134916), 1024, ToDefaultBytes(GetString2(360) & Space(2)))
            Apollo.ApolloAPI.sx_Replace(GetString2(320102), 1024, ToDefaultBytes(""))
            ' The attachment field is blank when there is no target file and the attachment was
            ' removed. Otherwise it gets d, which is itself empty when no progressive number was
            ' drawn.
            If Trim(TargetFile) = "" And _attachmentRemoved Then
                Apollo.ApolloAPI.sx_Replace(GetString2(94606), 1024, ToDefaultBytes(""))
            Else
                Apollo.ApolloAPI.sx_Replace(GetString2(94606), 1024, ToDefaultBytes(d))
            End If
            ' The header layout is a 7-character account, a 9-character amount and a 1-character
            ' sign. Each part is padded by appending spaces and then cut with Mid, so account 1234
            ' becomes "1234" followed by three spaces.
            s = Mid(mskConto.Text & Space(7), 1, 7)
            ' The header amount is tde + tef, the sum that was checked against QWX, not the typed
            ' total.
            totale = Math.Round(tde + tef, 2)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totale, 9)) & Space(9), 1, 9)
            y = Mid(DotSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            conto = New classConti
            With conto
                .sCodice = s
                .sDareAvere = y
                .dImporto = totale
                ' The header is queued for the balance update with the DotSeparator sign and the
                ' same rounded amount.
                If .sCodice.Trim() <> "" Then ctd.Add(conto)
            End With
            ' Rows 1 to 9 are written as 32 characters: a 7-character account, a 9-character
            ' amount, a 1-character sign from Part6, a 14-character description and a 1-character
            ' flag. Descriptions longer than 14 characters are cut here, but the per-row field
            ' below keeps the full text.
            For r = 1 To 9
                s = Mid(ColCharCod(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCod(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(ColCharCod(r).Part6 & Space(1), 1, 1)
                z = Mid(ColCharCod(r).Part7 & Space(14), 1, 14)
                [as] = Mid(ColCharCod(r).Part5 & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as]))
                Apollo.ApolloAPI.sx_Replace(GetString2(134940) & Trim(Str(r)), 1024, ToDefaultBytes(infoConto(r)))
                conto = New classConti
                With conto
                    .sCodice = s
                    .sDareAvere = y
                    ' The balance entry takes Val of the normalized amount, not the 9-character
                    ' formatted text.
                    .dImporto = Val(ColCharCod(r).Part2)
                    If .sCodice.Trim() <> "" Then ctd.Add(conto)
                End With
            Next r
            ' The closing line carries tde, the coded column-4 total, against PurchaseVatCode,
            ' with FirstColumnSeparator as its sign.
            s = Mid(PurchaseVatCode & Space(7), 1, 7)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(tde, 9)) & Space(9), 1, 9)
            y = Mid(FirstColumnSeparator & Space(1), 1, 1)
            z = Mid(ContoDescrFA2 & Space(14), 1, 14)
            [as] = GetString2(360)
            Apollo.ApolloAPI.sx_Replace(GetString2(134958), 1024, ToDefaultBytes(s & x & y & z & [as]))
            ' _pageIndex is stored in the numeric field named by GetString2(490636). The other
            ' three operations store _pageCount, _maxRowCount and 0 in the same field.
            Apollo.ApolloAPI.sx_PutDouble(GetString2(490636), _pageIndex)
            conto = New classConti
            With conto
                .sCodice = s
                .sDareAvere = y
                .dImporto = tde
                If .sCodice.Trim() <> "" Then ctd.Add(conto)
            End With
            ' p is reset to 0 before ModeRouter.ApplyMode. A result of 3 closes all tables and
            ' returns before the register record is written.
            p = 0
            ModeRouter.ApplyMode(ChoiceFv, p, GetString2(70))
            If p = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            Dim protFA As String = ""
            ' The protocol number comes from the BatchRunner.Setting144 table. If GoBottom reaches
            ' end of file, the table has no records, so RunUnorderedBatch runs, record 1 of the
            ' selected table is read, and the counter field chosen by ChoiceFv minus 1 is used.
            ' Otherwise the protocol of the last record is taken. Either way, 1 is added below.
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                ' A ChoiceFv outside 17 to 20 leaves protFA empty. Val then gives 0 and the
                ' protocol becomes 1. Example: a counter of 15 gives 14 here and 15 after the
                ' increment.
                Select Case ChoiceFv
                    Case 17
                        protFA = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453582)) - 1))
                    Case 18
                        protFA = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453602)) - 1))
                    Case 19
                        protFA = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453622)) - 1))
                    Case 20
                        protFA = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453642)) - 1))
                End Select
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Else
                ' The last record's protocol text is normalized so Val can read it.
                Dim ultimoProt As String = Apollo.ApolloAPI.sx_GetString(GetString2(135010))
                protFA = AmountFormatter.NormalizeText(ultimoProt)
            End If
            ' Str leaves a leading space in front of the positive result, which is then passed to
            ' FormatNumber.
            protFA = Str(Val(protFA) + 1)
            Dim meseIva As String = ""
            ' When the VAT date falls in a later year than the registration date, its month is
            ' shifted by 12. Example: VAT date 10/01/2025 with a 2024 registration gives 13,
            ' formatted with GetString2(498). In the other case the two month characters are
            ' copied as typed.
            If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
                meseIva = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(GetString2(498))
            Else
                meseIva = Mid(txtDataIVA.Text, 4, 2)
            End If
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            ' In the register record, the date field that held the registration date in the
            ' operation record receives the VAT date. The record links back through numOpFA and
            ' mskNumFT.
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ' The protocol number, operation number and invoice number are written before the
            ' dates.
            Apollo.ApolloAPI.sx_Replace(GetString2(135010), 1024, ToDefaultBytes(AmountFormatter.FormatNumber(protFA)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFA)))
            Apollo.ApolloAPI.sx_Replace(GetString2(135022), 1024, ToDefaultBytes(mskNumFT.Text))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(ContoDescrFA2))
            Apollo.ApolloAPI.sx_Replace(GetString2(135036), 1024, ToDefaultBytes(meseIva))
            Apollo.ApolloAPI.sx_Replace(GetString2(135108), 1024, ToDefaultBytes(annoIva))
            s = Mid(mskConto.Text & Space(7), 1, 7)
            totale = Math.Round(tde + tef, 2)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totale, 9)) & Space(9), 1, 9)
            y = Mid(DotSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            ' Register lines are 44 characters: a 7-character account, a 9-character amount, a
            ' 3-character code, a 9-character column-4 value, a 1-character flag, a 1-character
            ' sign and a 14-character description. The code is also written alone into a
            ' 6-character per-row field.
            For r = 1 To 9
                s = Mid(ColCharCod(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCod(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(Trim(ColCharCod(r).Part3) & Space(3), 1, 3)
                ' Column 4 is formatted as an amount unless both the code and the value read as 0.
                ' In that case the raw trimmed text is kept, so a blank row writes nine spaces.
                If Val(CtoCodeBI(r)) = 0 And Val(ColCharCod(r).Part4) = 0 Then
                    z = Mid(Trim(ColCharCod(r).Part4) & Space(9), 1, 9)
                Else
                    z = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCod(r).Part4, 9)) & Space(9), 1, 9)
                End If
                [as] = Mid(ColCharCod(r).Part5 & Space(1), 1, 1)
                segno = Mid(ColCharCod(r).Part6 & Space(1), 1, 1)
                descrizione = Mid(ColCharCod(r).Part7 & Space(14), 1, 14)
                o = Mid(Trim(CtoCodeBI(r)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as] & segno & descrizione))
                Apollo.ApolloAPI.sx_Replace(GetString2(30308) & Trim(Str(r)), 1024, ToDefaultBytes(o))
            Next r
            ' The appended register record is committed, and then the register table is reselected
            ' and closed.
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()
            ' When AppState.CacheMinutes is 4, a ledger record is posted with f = QWX - tde + tot2
            ' and g = tot2. Example: QWX 122, tde 22 and tot2 10 give f = 110 and g = 10.
            If AppState.CacheMinutes = 4 Then
                i = 0
                g = tot2
                f = QWX - tde + tot2
                LedgerOperations.PostRecord(GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(numOpFA), ContextCode, mskConto.Text, DotSeparator, f, g, 0, i, 0, 0, 0)
            End If
            AppState.LastRunStamp = mskDataReg.Text

            ' The FlexFA2 operation is numbered the same way, from the last record of
            ' BatchRunner.LastIndexThird, and the same sentinel closes the form.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_GoBottom()
            ultimaOp = Apollo.ApolloAPI.sx_GetString(GetString2(134854))
            numOp = AmountFormatter.NormalizeTextSafe(ultimaOp)
            numOp = AmountFormatter.IncrementWithLimits(numOp)
            If numOp = GetString2(30804) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Visible = False
                Close()
                Exit Sub
            End If

            Dim numOpFA2 As String = numOp
            numFormatted = AmountFormatter.FormatNumberText(numOpFA2)
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFA2)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            ' This operation uses DescrOperazDarticolo as its description and a different fixed
            ' type and flag from the first operation.
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(DescrOperazDarticolo))
            Apollo.ApolloAPI.sx_Replace(GetString2(134900), 1024, ToDefaultBytes(GetString2(276834)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134916), 1024, ToDefaultBytes(GetString2(58) & Space(2)))
            Apollo.ApolloAPI.sx_Replace(GetString2(320102), 1024, ToDefaultBytes(""))
            ' Its header is txtCodFA2 with SecondColumnSeparator as the sign, for tij + tjk.
            s = Mid(txtCodFA2.Text & Space(7), 1, 7)
            totale = Math.Round(tij + tjk, 2)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totale, 9)) & Space(9), 1, 9)
            y = Mid(SecondColumnSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            conto = New classConti
            With conto
                .sCodice = s
                .sDareAvere = y
                .dImporto = totale
                If .sCodice.Trim() <> "" Then ctd.Add(conto)
            End With
            For r = 1 To 9
                s = Mid(ColCharCodFV(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodFV(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(ColCharCodFV(r).Part6 & Space(1), 1, 1)
                z = Mid(ColCharCodFV(r).Part7 & Space(14), 1, 14)
                [as] = Mid(ColCharCodFV(r).Part5 & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as]))
                Apollo.ApolloAPI.sx_Replace(GetString2(134940) & Trim(Str(r)), 1024, ToDefaultBytes(infoConto2(r)))
                conto = New classConti
                With conto
                    .sCodice = s
                    .sDareAvere = y
                    .dImporto = Val(ColCharCodFV(r).Part2)
                    If .sCodice.Trim() <> "" Then ctd.Add(conto)
                End With
            Next r
            ' Its closing line uses SecondPurchaseVatCode, tij and ThirdColumnSeparator, and
            ' stores _pageCount in the numeric field.
            s = Mid(SecondPurchaseVatCode & Space(7), 1, 7)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(tij, 9)) & Space(9), 1, 9)
            y = Mid(ThirdColumnSeparator & Space(1), 1, 1)
            z = Mid(DescrOperazDarticolo & Space(14), 1, 14)
            [as] = GetString2(360)
            Apollo.ApolloAPI.sx_Replace(GetString2(134958), 1024, ToDefaultBytes(s & x & y & z & [as]))
            Apollo.ApolloAPI.sx_PutDouble(GetString2(490636), _pageCount)
            conto = New classConti
            With conto
                .sCodice = s
                .sDareAvere = y
                .dImporto = tij
                If .sCodice.Trim() <> "" Then ctd.Add(conto)
            End With
            ' ChoiceGc selects the mode for this operation. It also selects the protocol counter,
            ' reading from the same four fields as the first register record.
            p = 0
            ModeRouter.ApplyMode(ChoiceGc, p, GetString2(70))
            If p = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            Dim protFA2 As String = ""
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            ' An empty register table again falls back to the counter row, this time chosen by
            ' ChoiceGc.
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                Select Case ChoiceGc
                    Case 17
                        protFA2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453582)) - 1))
                    Case 18
                        protFA2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453602)) - 1))
                    Case 19
                        protFA2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453622)) - 1))
                    Case 20
                        protFA2 = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453642)) - 1))
                End Select
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Else
                Dim ultimoProt As String = Apollo.ApolloAPI.sx_GetString(GetString2(135010))
                protFA2 = AmountFormatter.NormalizeText(ultimoProt)
            End If
            ' Trim removes the leading space that Str adds, so " 15" becomes "15".
            protFA2 = Str(Val(protFA2) + 1).Trim()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ' The register fields are filled in the same order as the first register record, but
            ' with numOpFA2 and DescrOperazDarticolo.
            Apollo.ApolloAPI.sx_Replace(GetString2(135010), 1024, ToDefaultBytes(AmountFormatter.FormatNumber(protFA2)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFA2)))
            Apollo.ApolloAPI.sx_Replace(GetString2(135022), 1024, ToDefaultBytes(mskNumFT.Text))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(DescrOperazDarticolo))
            Apollo.ApolloAPI.sx_Replace(GetString2(135036), 1024, ToDefaultBytes(meseIva))
            Apollo.ApolloAPI.sx_Replace(GetString2(135108), 1024, ToDefaultBytes(annoIva))
            s = Mid(txtCodFA2.Text & Space(7), 1, 7)
            totale = Math.Round(tij + tjk, 2)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(totale, 9)) & Space(9), 1, 9)
            y = Mid(SecondColumnSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            ' The lines are built exactly as for the first register record, from ColCharCodFV and
            ' CtoCodeSa.
            For r = 1 To 9
                s = Mid(ColCharCodFV(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodFV(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(Trim(ColCharCodFV(r).Part3) & Space(3), 1, 3)
                If Val(CtoCodeSa(r)) = 0 And Val(ColCharCodFV(r).Part4) = 0 Then
                    z = Mid(Trim(ColCharCodFV(r).Part4) & Space(9), 1, 9)
                Else
                    z = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodFV(r).Part4, 9)) & Space(9), 1, 9)
                End If
                [as] = Mid(ColCharCodFV(r).Part5 & Space(1), 1, 1)
                segno = Mid(ColCharCodFV(r).Part6 & Space(1), 1, 1)
                descrizione = Mid(ColCharCodFV(r).Part7 & Space(14), 1, 14)
                o = Mid(Trim(CtoCodeSa(r)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as] & segno & descrizione))
                Apollo.ApolloAPI.sx_Replace(GetString2(30308) & Trim(Str(r)), 1024, ToDefaultBytes(o))
            Next r
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            ' The FlexFV operation is numbered the same way from BatchRunner.LastIndexThird.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_GoBottom()
            ultimaOp = Apollo.ApolloAPI.sx_GetString(GetString2(134854))
            numOp = AmountFormatter.NormalizeTextSafe(ultimaOp)
            numOp = AmountFormatter.IncrementWithLimits(numOp)
            If numOp = GetString2(30804) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Visible = False
                Close()
                Exit Sub
            End If

            Dim numOpFV As String = numOp
            Dim protFV As String = ""
            ' When DeskFatt3V is not empty, the Mid statement overwrites its leading characters in
            ' place with the first three of mskDeskOp. The length does not change, so a
            ' two-character text takes only two.
            If DeskFatt3V <> "" Then Mid(DeskFatt3V, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFV)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(DeskFatt3V))
            Apollo.ApolloAPI.sx_Replace(GetString2(134900), 1024, ToDefaultBytes(GetString2(278786)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134916), 1024, ToDefaultBytes(GetString2(100) & Space(2)))
            ' e = tqb + tcd heads this operation against txtCodCliente with FourthColumnSeparator,
            ' and the register header reuses e.
            e = Math.Round(tqb + tcd, 2)
            s = Mid(txtCodCliente.Text & Space(7), 1, 7)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(e, 9)) & Space(9), 1, 9)
            y = Mid(FourthColumnSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            conto = New classConti
            With conto
                .sCodice = s
                .sDareAvere = y
                .dImporto = e
                If .sCodice.Trim() <> "" Then ctd.Add(conto)
            End With
            For r = 1 To 9
                s = Mid(ColCharCodSo(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodSo(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(ColCharCodSo(r).Part6 & Space(1), 1, 1)
                z = Mid(ColCharCodSo(r).Part7 & Space(14), 1, 14)
                [as] = Mid(ColCharCodSo(r).Part5 & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as]))
                ' Part7 already carries the ContextCode prefix for rows with an account. The same
                ' text therefore fills the per-row field, while the line keeps only 14 characters
                ' of it.
                Apollo.ApolloAPI.sx_Replace(GetString2(134940) & Trim(Str(r)), 1024, ToDefaultBytes(ColCharCodSo(r).Part7))
                conto = New classConti
                With conto
                    .sCodice = s
                    .sDareAvere = y
                    .dImporto = Val(ColCharCodSo(r).Part2)
                    If .sCodice.Trim() <> "" Then ctd.Add(conto)
                End With
            Next r
            ' The closing line uses SalesVatCode, tqb and FifthColumnSeparator. It is written to
            ' the field named by GetString2(489920) rather than the one used by the first two
            ' operations.
            s = Mid(SalesVatCode & Space(7), 1, 7)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(tqb, 9)) & Space(9), 1, 9)
            y = FifthColumnSeparator
            z = Mid(DeskFatt3V & Space(14), 1, 14)
            [as] = GetString2(360)
            Apollo.ApolloAPI.sx_Replace(GetString2(489920), 1024, ToDefaultBytes(s & x & y & z & [as]))
            Apollo.ApolloAPI.sx_PutDouble(GetString2(490636), _maxRowCount)
            p = 0
            ' ChoiceFa selects the mode for this operation and, in the register step, the counter
            ' field for the values 21 to 24.
            ModeRouter.ApplyMode(ChoiceFa, p, GetString2(70))
            If p = 3 Then
                Apollo.ApolloAPI.sx_CloseAll()
                Exit Sub
            End If

            ' This is the same empty-table fallback as before, using the counters that ChoiceFa
            ' selects.
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                Select Case ChoiceFa
                    Case 21
                        protFV = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453662)) - 1))
                    Case 22
                        protFV = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453682)) - 1))
                    Case 23
                        protFV = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453702)) - 1))
                    Case 24
                        protFV = Trim(Str(Apollo.ApolloAPI.sx_GetInteger(GetString2(453722)) - 1))
                End Select
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Else
                Dim ultimoProt As String = Apollo.ApolloAPI.sx_GetString(GetString2(135010))
                protFV = AmountFormatter.NormalizeText(ultimoProt)
            End If
            protFV = Str(Val(protFV) + 1).Trim()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
            ' The register record uses protFV, numOpFV, the VAT date and DeskFatt3V.
            Apollo.ApolloAPI.sx_Replace(GetString2(135010), 1024, ToDefaultBytes(AmountFormatter.FormatNumber(protFV)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpFV)))
            Apollo.ApolloAPI.sx_Replace(GetString2(135022), 1024, ToDefaultBytes(mskNumFT.Text))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(DeskFatt3V))
            Apollo.ApolloAPI.sx_Replace(GetString2(135036), 1024, ToDefaultBytes(meseIva))
            Apollo.ApolloAPI.sx_Replace(GetString2(135108), 1024, ToDefaultBytes(annoIva))
            s = Mid(txtCodCliente.Text & Space(7), 1, 7)
            x = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(e, 9)) & Space(9), 1, 9)
            y = Mid(FourthColumnSeparator & Space(1), 1, 1)
            Apollo.ApolloAPI.sx_Replace(GetString2(318612), 1024, ToDefaultBytes(s & x & y))
            ' The lines come from ColCharCodSo, with CtoCodeVe deciding whether column 4 is
            ' formatted as an amount.
            For r = 1 To 9
                s = Mid(ColCharCodSo(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodSo(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(Trim(ColCharCodSo(r).Part3) & Space(3), 1, 3)
                If Val(CtoCodeVe(r)) = 0 And Val(ColCharCodSo(r).Part4) = 0 Then
                    z = Mid(Trim(ColCharCodSo(r).Part4) & Space(9), 1, 9)
                Else
                    z = Mid(Trim(AmountFormatter.FormatAmountText(ColCharCodSo(r).Part4, 9)) & Space(9), 1, 9)
                End If
                [as] = Mid(ColCharCodSo(r).Part5 & Space(1), 1, 1)
                segno = Mid(ColCharCodSo(r).Part6 & Space(1), 1, 1)
                descrizione = Mid(ColCharCodSo(r).Part7 & Space(14), 1, 14)
                o = Mid(Trim(CtoCodeVe(r)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(r)), 1024, ToDefaultBytes(s & x & y & z & [as] & segno & descrizione))
                Apollo.ApolloAPI.sx_Replace(GetString2(30308) & Trim(Str(r)), 1024, ToDefaultBytes(o))
            Next r
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()

            ' The FlexGC operation is numbered the same way. On the sentinel, the tables and the
            ' form are closed directly.
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_GoBottom()
            Dim ultimaOpGC As String = Apollo.ApolloAPI.sx_GetString(GetString2(134854))
            numOp = AmountFormatter.NormalizeTextSafe(ultimaOpGC)
            numOp = AmountFormatter.IncrementWithLimits(numOp)
            If numOp = GetString2(30804) Then
                Apollo.ApolloAPI.sx_CloseAll()
                Close()
                Exit Sub
            End If

            Dim numOpGC As String = numOp
            ' Its description is a fixed prefix followed by mskDeskOp.
            Dim descrGC As String = GetString2(501214) & mskDeskOp.Text
            ' Each FlexGC row becomes one line. A nonzero column 3 wins and takes the sign
            ' GetString2(46); otherwise column 2 is used with GetString2(64). A row with both
            ' columns filled therefore posts only column 3.
            r = 0
            Do While r <= 8
                Dim importoDare As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 2))
                Dim importoAvere As String = AmountFormatter.NormalizeDecimalText(FlexGC.TextMatrix(r, 3))
                CodConto(r + 1).Part1 = FlexGC.TextMatrix(r, 0)
                CodConto(r + 1).Part7 = FlexGC.TextMatrix(r, 4)
                If Val(importoAvere) <> 0 Then
                    CodConto(r + 1).Part2 = importoAvere
                    CodConto(r + 1).Part6 = GetString2(46)
                Else
                    CodConto(r + 1).Part2 = importoDare
                    CodConto(r + 1).Part6 = GetString2(64)
                End If
                r += 1
            Loop
            Apollo.ApolloAPI.sx_AppendBlank()
            dataDoc = Mid(DocumentDate, 1, 2) & Mid(DocumentDate, 4, 2) & Mid(DocumentDate, 7, 4)
            dataReg = Mid(RegistrationDate, 1, 2) & Mid(RegistrationDate, 4, 2) & Mid(RegistrationDate, 7, 4)
            Apollo.ApolloAPI.sx_Replace(GetString2(134854), 1024, ToDefaultBytes(AmountFormatter.FormatNumberText(numOpGC)))
            Apollo.ApolloAPI.sx_Replace(GetString2(134866), 1024, ToDefaultBytes(dataDoc))
            Apollo.ApolloAPI.sx_Replace(GetString2(134882), 1024, ToDefaultBytes(dataReg))
            Apollo.ApolloAPI.sx_Replace(GetString2(132866), 1024, ToDefaultBytes(descrGC))
            ' The type field here receives ContextCode, and no register record is written for this
            ' operation.
            Apollo.ApolloAPI.sx_Replace(GetString2(134900), 1024, ToDefaultBytes(ContextCode))
            Apollo.ApolloAPI.sx_Replace(GetString2(134916), 1024, ToDefaultBytes(GetString2(360)))
            ' In this operation the per-row field names end in 0 to 8 (riga = r - 1), while the
            ' other operations use 1 to 9. This method never assigns Part5 of CodConto.
            For r = 1 To 9
                Dim riga As Object = r - 1
                s = Mid(CodConto(r).Part1 & Space(7), 1, 7)
                x = Mid(Trim(AmountFormatter.FormatAmountText(CodConto(r).Part2, 9)) & Space(9), 1, 9)
                y = Mid(CodConto(r).Part6 & Space(1), 1, 1)
                z = Mid(CodConto(r).Part7 & Space(14), 1, 14)
                [as] = Mid(CodConto(r).Part5 & Space(1), 1, 1)
                Apollo.ApolloAPI.sx_Replace(GetString2(113250) & Trim(Str(riga)), 1024, ToDefaultBytes(s & x & y & z & [as]))
                Apollo.ApolloAPI.sx_Replace(GetString2(134940) & Trim(Str(riga)), 1024, ToDefaultBytes(CodConto(r).Part7))
                conto = New classConti
                With conto
                    .sCodice = s
                    .sDareAvere = y
                    .dImporto = Val(CodConto(r).Part2)
                    ' The FlexGC lines join ctd with the sign chosen above and Val of the chosen
                    ' amount.
                    If .sCodice.Trim() <> "" Then ctd.Add(conto)
                End With
            Next r
            ' The cross-reference text joins the four operation numbers in posting order with
            ' GetString2(1474) and ends with GetString2(501256). It is stored in the fourth
            ' operation.
            Dim rifOperazioni As String = AmountFormatter.FormatNumberText(numOpFA) & GetString2(1474) & AmountFormatter.FormatNumberText(numOpFA2) & GetString2(1474) & AmountFormatter.FormatNumberText(numOpFV) & GetString2(1474) & AmountFormatter.FormatNumberText(numOpGC) & GetString2(501256)
            Apollo.ApolloAPI.sx_Replace(GetString2(135248), 1024, ToDefaultBytes(rifOperazioni))
            Apollo.ApolloAPI.sx_PutDouble(GetString2(490636), 0)
            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
            ' All lines queued in ctd across the four operations update account balances in one
            ' call, after every table write.
            LedgerDatabase.UpdateAccountBalances(ctd, False)
            ' The rows of the FlexFA operation are saved under its number only when chkRatei is
            ' checked.
            If chkRatei.Checked Then SaveInvoiceRows(AmountFormatter.FormatNumberText(numOpFA), ColCharCod)
            ' The document is saved to TargetFile only when a progressive number was drawn
            ' earlier.
            If Trim(d) <> "" Then AppHelpers.SaveDocument(TargetFile, d)

            ' All tables are closed before _isConfirmed is set and before any follow-up dialog
            ' opens.
            Apollo.ApolloAPI.sx_CloseAll()
            _isConfirmed = True '20241121 fondamentale per ricerca collegamento
            ' With AppState.IsPaged, a confirmation dialog is shown first, and then
            ' AppState.ProxyPort picks the follow-up. Any value other than 1 or 2 opens nothing.
            If AppState.IsPaged Then
                Dim conferma As New PostingConfirmDialog
                conferma.ShowDialog()
                ' Value 1 opens InvoiceEntryForm for the FlexFA operation with accounting off,
                ' prefilled with its number, accounts, date, total and description.
                If AppState.ProxyPort = 1 Then
                    Dim frmPag As New InvoiceEntryForm
                    With frmPag
                        .txtDatReg.Text = RegistrationDate
                        .CompanyTypeCode = ContextCode
                        .txtNumOp.Text = numOpFA
                        .CustomerCode = mskNumFT.Text
                        .ClientCode = mskConto.Text
                        .InvoiceDate = DocumentDate
                        .TotalAmount = QWX
                        .OperationDescription = ContoDescrFA2
                        .AccountingEnabled = False
                        .ForceTotalCalculation = False
                        ' StatusMessage depends on the same DotSeparator comparison that set
                        ' chkNumAuto.
                        If DotSeparator = GetString2(64) Then
                            .StatusMessage = GetString2(110500)
                        Else
                            .StatusMessage = GetString2(54278)
                        End If
                        .RefreshDueDates(numOpFA)
                        .ShowDialog()
                    End With
                End If
                ' Value 2 opens the same form with accounting on and _currencySymbol as the
                ' company code.
                If AppState.ProxyPort = 2 Then
                    Dim frmInc As New InvoiceEntryForm
                    With frmInc
                        .CompanyTypeCode = ContextCode
                        .txtNumOp.Text = numOpFA
                        .CustomerCode = mskNumFT.Text
                        .ClientCode = mskConto.Text
                        .InvoiceDate = DocumentDate
                        .TotalAmount = QWX
                        .OperationDescription = ContoDescrFA2
                        .CompanyCode = _currencySymbol
                        .AccountingEnabled = True
                        .txtDatReg.Text = RegistrationDate
                        .ForceTotalCalculation = False
                        If DotSeparator = GetString2(64) Then
                            .StatusMessage = GetString2(110500)
                        Else
                            .StatusMessage = GetString2(54278)
                        End If
                        .RefreshDueDates(numOpFA)
                        .ShowDialog()
                    End With
                End If
            End If
            If AppState.IsReadOnly Then
                ' With AppState.IsReadOnly, the four operation numbers are exported as entries
                ' under a stamped name built from AppState.ArchiveKey. Each entry has the same
                ' detail and document type.
                Dim archivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
                Dim documenti As New List(Of FileHelper.RecordEntry)
                Dim documento As New FileHelper.RecordEntry
                documento.Title = numOpFA
                documento.Detail = GetString2(46)
                documento.Note = AppState.ArchiveDocumentType
                documenti.Add(documento)
                documento = New FileHelper.RecordEntry
                documento.Title = numOpFA2
                documento.Detail = GetString2(46)
                documento.Note = AppState.ArchiveDocumentType
                documenti.Add(documento)
                documento = New FileHelper.RecordEntry
                documento.Title = numOpFV
                documento.Detail = GetString2(46)
                documento.Note = AppState.ArchiveDocumentType
                documenti.Add(documento)
                documento = New FileHelper.RecordEntry
                documento.Title = numOpGC
                documento.Detail = GetString2(46)
                documento.Note = AppState.ArchiveDocumentType
                documenti.Add(documento)
                ' The entries are exported in posting order: FlexFA, FlexFA2, FlexFV, then FlexGC.
                FileHelper.ExportRecords(archivio, documenti)
            End If

            ' This line is reached only after every write and every follow-up dialog; any earlier
            ' Exit Sub leaves a False.
            a = True

        End Sub
    End Class
End Namespace
