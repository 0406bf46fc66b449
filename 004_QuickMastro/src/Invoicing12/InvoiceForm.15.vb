' Loads four linked stored documents into this invoice form, one per key passed in: Parco fills
' FlexFA, ParAddebito fills FlexFA2, ParAccredito fills FlexFV and ParRA fills FlexGC. The work
' runs in two passes over ApolloAPI work areas. The first pass reads each document's header
' values, mode numbers and line notes from one table. The second pass calls ModeRouter.ApplyMode
' for a document and then seeks that key again in the Setting144 area to fill the header boxes and
' grid lines. RecordLookup then replaces codes with their descriptions, and an optional rate table
' fills FlexRatei before FillRateGrid runs. A failed seek or a mode result of 3 closes every area
' and the form, so each later step can assume the earlier records were found.
Imports Apollo
Imports CodeUtils
Imports Data
Imports Dialogs
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace Invoicing12
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Expects codes to hold at least four keys, in the order Parco, ParAddebito, ParAccredito,
        ''' ParRA; fewer raises an index error before anything is read. Stored lines are
        ''' fixed-position text: characters 1–7 hold a code, 8–16 an encoded amount, 17 a
        ''' one-character marker, 20–28 a second amount and 29 a flag, all cut out with Mid. Every
        ''' early exit sets _isConfirmed, and those caused by a missing record also set Aborted.
        ''' </summary>
        Private Sub ImportInvoiceBatch(ByVal codes() As String)
            Dim PIva As String = ""
            Dim CodFiscale As String = ""
            Dim DeskConto As String, ImpostaTxt As String, CodIVA As String, ImponTxt As String, CodArt As String, DataIVA As String, DataIVATxt As String
            Dim provv As Integer
            Dim DataFine As String, DataInizio As String, RawFine As String, RawInizio As String
            Dim ConAcc As Integer
            Dim im1 As Decimal
            Dim Flag As String = ""
            Dim Ris As String
            Dim DataRegTxt As String = ""
            Dim DataDocTxt As String = ""
            ClearFormFields()
            Dim Codice As String, Conto As String, desk1 As String, t8 As String
            Dim Parco As String = codes(0)
            Dim ParAddebito As String = codes(1)
            Dim ParAccredito As String = codes(2)
            Dim ParRA As String = codes(3)
            ' The four keys stay in DocumentKeys in the same order after this method returns.
            DocumentKeys(0) = Parco
            DocumentKeys(1) = ParAddebito
            DocumentKeys(2) = ParAccredito
            DocumentKeys(3) = ParRA
            RegistrationDate = Space(10)
            DocumentDate = Space(10)
            ' t8, desk1 and Codice start as fixed-width blank strings; desk1 and Codice are passed
            ' by position to RecordLookup.FindRecord below at these widths on its first call.
            t8 = Space(15)
            desk1 = Space(15)
            Codice = Space(7)

            Dim PIVA2 As String = ""
            Dim PIVAC2 As String = ""

            ' Both dates start from AppState.LastRunStamp and are replaced only when the first
            ' record is found; they are written to the date boxes again near the end.
            RegistrationDate = AppState.LastRunStamp
            DocumentDate = AppState.LastRunStamp
            ' Cleared before reading, so the rate section near the end runs only when the first
            ' record supplies a non-blank key.
            _currentKey = ""

            ' Everything below depends on this open; if it fails, the method ends with only the
            ' cleared form and the default dates.
            If BatchRunner.OpenReportTertiaryTable("", True) Then
                Dim ProtRaw As String, MeseTxt As String, AnnoTxt As String, ProtRaw2 As String, CodForn_1 As String, ProtRaw3 As String, TotFV As String, CodTmp As String, NumDocFA As String, NumDocFA2 As String, Flag2 As String
                Dim im2 As Decimal
                Dim NumDocFV As String, Flag3 As String, CodIVA_2 As String, Segno3 As String, NumDocGC As String, Flag4 As String, Nota As String
                Dim RigaFA As Integer
                Dim RigaFA2 As Integer
                Dim CodGC As String, SegnoGC As String
                Dim ImportoGC As Decimal

                ' If this open fails, the first pass is skipped and ChoiceFv, ChoiceGc, ChoiceFa,
                ' the VAT code fields and the separators keep whatever they held, yet the second
                ' pass still runs on them.
                If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                    ' sx_Seek returns zero when the key is not found. The reaction closes every
                    ' work area, reports the key in a message box, marks the form aborted and
                    ' confirmed, and leaves. The same pattern guards each of the other three keys.
                    If ApolloAPI.sx_Seek(Parco) = 0 Then
                        ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(Parco), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Aborted = True
                        _isConfirmed = True
                        Me.Close()
                        Exit Sub
                    End If
                    NumDocFA = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    DataDocTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    DataRegTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    Flag = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    ' The integer read here, plus AppState.HeaderRowHeight, becomes ChoiceFv,
                    ' which ApplyMode receives before the second pass. The label later subtracts
                    ' the offset again: a stored 5 with an offset of 2 gives ChoiceFv 7, and the
                    ' label shows 5.
                    _pageIndex = ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
                    PIVA2 = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    ' Trimmed, so an all-space value counts as no attachment in the button check
                    ' near the end.
                    SourceFile = ApolloAPI.sx_GetString(StringTable.GetString2(97532)).Trim()
                    _currentKey = ApolloAPI.sx_GetString(StringTable.GetString2(320102)).Trim()
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(489920))
                    ' The stored date texts are split into their first two, next two and last four
                    ' characters and joined with string-table text 666. DocumentDate and
                    ' RegistrationDate keep these first-record values even though later reads
                    ' reuse DataDocTxt and DataRegTxt.
                    DocumentDate = Mid(DataDocTxt, 1, 2) & StringTable.GetString2(666) & Mid(DataDocTxt, 3, 2) & StringTable.GetString2(666) & Mid(DataDocTxt, 5, 4)
                    RegistrationDate = Mid(DataRegTxt, 1, 2) & StringTable.GetString2(666) & Mid(DataRegTxt, 3, 2) & StringTable.GetString2(666) & Mid(DataRegTxt, 5, 4)
                    ChoiceFv = _pageIndex + AppState.HeaderRowHeight
                    Flag = Mid(Flag, 1, 1)
                    PurchaseVatCode = Mid(Ris, 1, 7)
                    FirstColumnSeparator = Mid(Ris, 17, 1)
                    ' Amounts are decoded in three steps: DecodeAmountText on characters 8–16,
                    ' then Val, which yields 0 for blank or non-numeric text, then CDec.
                    im1 = CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))))
                    ' Field names are built by appending the index digit. Trim(Str(n)) drops the
                    ' leading space that Str gives non-negative numbers, matching ToString in the
                    ' next line. A note for index n lands in grid row n-1, so index 0 is read but
                    ' not shown, and indexes 1 to 9 fill rows 0 to 8.
                    For ConAcc = 0 To 9
                        Nota = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(ConAcc)))
                        Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ConAcc.ToString().Trim())
                        If ConAcc > 0 Then
                            RigaFA = ConAcc - 1
                            ' Column 5 has to be filled in this first pass, because the second
                            ' pass reads it back to choose column 7 of FlexFA.
                            FlexFA.TextMatrix(RigaFA, 5) = Nota
                        End If
                    Next

                    ' This seek and the one for Parco run in whichever work area is selected after
                    ' OpenReportQuantityColumnTable. From the third key on, LastIndexThird is
                    ' selected explicitly before seeking.
                    If ApolloAPI.sx_Seek(ParAddebito) = 0 Then
                        ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(ParAddebito), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Aborted = True
                        _isConfirmed = True
                        Me.Close()
                        Exit Sub
                    End If
                    ' The second document is read the same way as the first, filling ChoiceGc,
                    ' SecondPurchaseVatCode, ThirdColumnSeparator and the notes of FlexFA2.
                    NumDocFA2 = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    ProgressLabel2.Text = AmountFormatter.NormalizeTextSafe(ParAddebito)
                    DataDocTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    DataRegTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    Flag2 = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    Flag2 = Mid(Flag2, 1, 1)
                    _pageCount = ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
                    PIVAC2 = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(489920))
                    ' Uses the same offset as ChoiceFv. ChoiceGc is passed to ApplyMode before
                    ' ParAddebito is read again in the second pass.
                    ChoiceGc = _pageCount + AppState.HeaderRowHeight
                    SecondPurchaseVatCode = Mid(Ris, 1, 7)
                    ThirdColumnSeparator = Mid(Ris, 17, 1)
                    im2 = CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))))
                    For ConAcc = 0 To 9
                        Nota = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(ConAcc)))
                        Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ConAcc.ToString().Trim())
                        If ConAcc > 0 Then
                            RigaFA2 = ConAcc - 1
                            FlexFA2.TextMatrix(RigaFA2, 5) = Nota
                        End If
                    Next

                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If ApolloAPI.sx_Seek(ParAccredito) = 0 Then
                        ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(ParAccredito), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Aborted = True
                        _isConfirmed = True
                        Me.Close()
                        Exit Sub
                    End If
                    ProgressLabel3.Text = AmountFormatter.NormalizeTextSafe(ParAccredito)
                    NumDocFV = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    DataDocTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    DataRegTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    Flag3 = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    _maxRowCount = ApolloAPI.sx_GetInteger(StringTable.GetString2(490636))
                    Flag3 = Mid(Flag3, 1, 1)
                    ' ChoiceFa comes from the ParAccredito record and drives the third ApplyMode
                    ' call.
                    ChoiceFa = _maxRowCount + AppState.HeaderRowHeight
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(489920))
                    SalesVatCode = Mid(Ris, 1, 7)
                    FifthColumnSeparator = Mid(Ris, 17, 1)
                    CodIVA_2 = Mid(Ris, 1, 7)
                    im1 = CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))))
                    Segno3 = Mid(Ris, 17, 1)
                    For ConAcc = 0 To 9
                        Nota = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(ConAcc)))
                        Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ConAcc.ToString().Trim())
                        ' Uses the same row shift as the earlier grids: index 0 is skipped and
                        ' index n goes to row n-1 of FlexFV.
                        If ConAcc > 0 Then FlexFV.TextMatrix(ConAcc - 1, 5) = Nota
                    Next

                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If ApolloAPI.sx_Seek(ParRA) = 0 Then
                        ApolloAPI.sx_CloseAll()
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(251568) & AmountFormatter.NormalizeTextSafe(ParRA), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Aborted = True
                        _isConfirmed = True
                        Me.Close()
                        Exit Sub
                    End If
                    ProgressLabel4.Text = AmountFormatter.NormalizeTextSafe(ParRA)
                    NumDocGC = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    DataDocTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    DataRegTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    Flag4 = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    Flag4 = Mid(Flag4, 1, 1)
                    ' FlexGC is filled only here, in the first pass. Unlike the other grids, index
                    ' n goes to row n, so indexes 0 to 9 fill rows 0 to 9. A blank code leaves its
                    ' row untouched, note included.
                    With FlexGC
                        For ConAcc = 0 To 9
                            Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & ConAcc.ToString().Trim())
                            Nota = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(ConAcc)))
                            CodGC = Mid(Ris, 1, 7)
                            If CodGC.Trim() <> "" Then
                                .TextMatrix(ConAcc, 0) = CodGC
                                SegnoGC = Mid(Ris, 17, 1)
                                ImportoGC = CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))))
                                ' The marker at position 17 chooses the column. The amount goes to
                                ' column 2 when the marker equals string-table text 64 and to
                                ' column 3 otherwise, with two decimals in both cases.
                                If SegnoGC = StringTable.GetString2(64) Then
                                    .TextMatrix(ConAcc, 2) = AmountFormatter.FormatDecimal(ImportoGC, 2)
                                Else
                                    .TextMatrix(ConAcc, 3) = AmountFormatter.FormatDecimal(ImportoGC, 2)
                                End If
                                .TextMatrix(ConAcc, 5) = Nota
                            End If
                        Next
                    End With
                    ' This area is closed before the second pass, which works in Setting144.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_Close()
                End If

                ' provv is reset because ApplyMode's result is read from it. A result of 3 ends
                ' the import with _isConfirmed set but Aborted left as it was.
                provv = 0
                ModeRouter.ApplyMode(ChoiceFv, provv, StringTable.GetString2(480))
                If provv = 3 Then
                    ApolloAPI.sx_CloseAll()
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ' Each second-pass seek uses Setting144 ordered by the tag named by string-table
                ' text 30080. A failure here shows a MessageDialog instead of a message box, and
                ' the dialog is disposed as soon as it closes.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                Dim dlg As MessageDialog
                If ApolloAPI.sx_Seek(Parco) = 0 Then
                    ApolloAPI.sx_CloseAll()
                    dlg = New MessageDialog()
                    dlg.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(Parco)
                    dlg.ShowDialog()
                    dlg.Dispose()
                    Aborted = True
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                txtAnnoFatRif.Text = ApolloAPI.sx_GetString(StringTable.GetString2(135108))
                ProtRaw = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                ' The normalized text of this field is kept in CustomerName and shown in
                ' LabelVatProtocol.
                CustomerName = AmountFormatter.NormalizeText(ProtRaw)
                LabelVatProtocol.Text = CustomerName
                LabelVatRegister.Text = CStr(ChoiceFv - AppState.HeaderRowHeight)
                mskProgress_1.Text = AmountFormatter.NormalizeTextSafe(Parco)
                ExitStatus = AmountFormatter.NormalizeTextSafe(ApolloAPI.sx_GetString(StringTable.GetString2(134854)))
                DataDocTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                DataRegTxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                mskNumFT.Text = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(135022)))
                DataIVATxt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                mskDeskOp.Text = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                MeseTxt = ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                ' DataIVA is built from the registration field of this Setting144 record, read
                ' again into DataIVATxt, using the same 2-2-4 split.
                DataIVA = Mid(DataIVATxt, 1, 2) & StringTable.GetString2(666) & Mid(DataIVATxt, 3, 2) & StringTable.GetString2(666) & Mid(DataIVATxt, 5, 4)
                AnnoTxt = ""
                ' A month value above 12 rolls into the next year: 14 becomes 2, formatted with
                ' string-table text 498, and the four year characters of DataIVA are increased by
                ' one. A blank month, or one of 12 or less, keeps the year as written.
                If Val(MeseTxt) > 12 Then
                    AnnoTxt = Trim(Str(Val(Mid(DataIVA, 7, 4)) + 1))
                    MeseTxt = (Val(MeseTxt) - 12).ToString(StringTable.GetString2(498))
                Else
                    AnnoTxt = Trim(Mid(DataIVA, 7, 4))
                End If
                mskDataDoc.Text = DocumentDate
                mskDataReg.Text = RegistrationDate
                txtDataIVA.Text = DataIVA
                ' The header line has the same fixed layout as the grid lines. Characters 1–7 give
                ' the account code, 17 gives the marker kept in DotSeparator, and 8–16 give the
                ' total, shown with two decimals.
                Ris = ApolloAPI.sx_GetString(StringTable.GetString2(318612))
                Conto = Mid(Ris, 1, 7)
                mskConto.Text = Conto
                DotSeparator = Mid(Ris, 17, 1)
                mskTotFattura.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9)))), 2)
                ' The button text wraps the formatted total in two string-table texts, so it must
                ' be set after mskTotFattura.
                btnTotaleDinamico.Text = StringTable.GetString2(672) & mskTotFattura.Text & StringTable.GetString2(678)

                Dim num As Short
                Dim Toh4 As String, t5 As String, ImpostaRaw As String
                ' Indexes 1 to 9 fill rows 0 to 8. Setting144 is selected again on each pass, so
                ' each read targets it whatever the previous pass's lookup call left selected.
                For ConAcc = 1 To 9
                    num = CShort(ConAcc - 1)
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(ConAcc)))
                    CodArt = Mid(Ris, 1, 7)
                    With FlexFA
                        If CodArt.Trim() <> "" Then
                            .TextMatrix(num, 0) = Mid(Ris, 1, 7)
                            ImponTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))
                            .TextMatrix(num, 2) = AmountFormatter.FormatDecimal(CDec(Val(ImponTxt)), 2)
                            CodIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str(ConAcc))).Trim()
                            ' When Val of the VAT code is non-zero, for example "22", characters
                            ' 20–28 are decoded and formatted as an amount. A zero, blank or
                            ' non-numeric code copies those nine characters unchanged into column
                            ' 4.
                            If Val(CodIVA) <> 0 Then
                                ImpostaTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 20, 9))
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = AmountFormatter.FormatDecimal(CDec(Val(ImpostaTxt)), 2)
                            Else
                                ImpostaRaw = Mid(Ris, 20, 9)
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = ImpostaRaw
                            End If
                            Toh4 = Mid(Ris, 29, 1)
                            ' The flag at position 29 picks one of two string-table texts for
                            ' column 6.
                            If Toh4 = StringTable.GetString2(106) Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                            ' Column 5 holds the note written in the first pass. If it contains
                            ' string-table text 318524 or 318494, column 7 gets text 1580;
                            ' otherwise it gets text 8578.
                            t5 = .TextMatrix(num, 5)
                            If t5.Contains(StringTable.GetString2(318524)) Or t5.Contains(StringTable.GetString2(318494)) Then
                                .TextMatrix(num, 7) = StringTable.GetString2(1580)
                            Else
                                .TextMatrix(num, 7) = StringTable.GetString2(8578)
                            End If
                            provv = 0
                            ' DeskConto is seeded with the code and passed to LoadRecordBatch,
                            ' with provv reset to 0. Whatever DeskConto holds afterwards becomes
                            ' column 1, though the description pass near the end rewrites column 1
                            ' for every non-blank code.
                            DeskConto = CodArt
                            RecordLookup.LoadRecordBatch(CodArt, DeskConto, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), provv, "", True)
                            .TextMatrix(num, 1) = DeskConto
                        Else
                            ' A blank code fills columns 0 to 5 with string-table text 480. Column
                            ' 6 then follows AppState.IsAutoSave rather than the record.
                            .TextMatrix(num, 0) = StringTable.GetString2(480)
                            .TextMatrix(num, 1) = StringTable.GetString2(480)
                            .TextMatrix(num, 2) = StringTable.GetString2(480)
                            .TextMatrix(num, 3) = StringTable.GetString2(480)
                            .TextMatrix(num, 4) = StringTable.GetString2(480)
                            .TextMatrix(num, 5) = StringTable.GetString2(480)
                            .TextMatrix(num, 7) = StringTable.GetString2(8578)
                            If AppState.IsAutoSave Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                Next
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()
                ' The header marker decides whether frameElenchi is shown. When it matches text
                ' 64, the document-type label is also set.
                If DotSeparator = StringTable.GetString2(64) Then
                    frameElenchi.Visible = True
                    lblTipoDoc.Text = StringTable.GetString2(106494)
                Else
                    frameElenchi.Visible = False
                End If

                ' ChoiceGc drives this call, and a result of 3 ends the import the same way as for
                ' the first document.
                ModeRouter.ApplyMode(ChoiceGc, provv, StringTable.GetString2(480))
                If provv = 3 Then
                    ApolloAPI.sx_CloseAll()
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                Dim dlg2 As MessageDialog
                If ApolloAPI.sx_Seek(ParAddebito) = 0 Then
                    ApolloAPI.sx_CloseAll()
                    dlg2 = New MessageDialog()
                    dlg2.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(ParAddebito)
                    dlg2.ShowDialog()
                    dlg2.Dispose()
                    Aborted = True
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ' The second document's value of this field goes into CustomerAddress, and its
                ' header code goes into txtCodFA2.
                ProtRaw2 = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                CustomerAddress = AmountFormatter.NormalizeText(ProtRaw2)
                ProgressLabel2.Text = AmountFormatter.NormalizeTextSafe(ParAddebito)
                Ris = ApolloAPI.sx_GetString(StringTable.GetString2(318612))
                CodForn_1 = Mid(Ris, 1, 7)
                txtCodFA2.Text = CodForn_1
                SecondColumnSeparator = Mid(Ris, 17, 1)
                ' When position 17 is blank, the marker is taken from position 30 instead.
                If Trim(SecondColumnSeparator) = "" Then SecondColumnSeparator = Mid(Ris, 30, 1)
                txtTotFA2.Text = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9)))), 2)

                ' Decodes each line the same way as for FlexFA, but column 7 is neither computed
                ' nor cleared here.
                For ConAcc = 1 To 9
                    num = CShort(ConAcc - 1)
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(ConAcc)))
                    CodArt = Mid(Ris, 1, 7)
                    With FlexFA2
                        If CodArt.Trim() <> "" Then
                            .TextMatrix(num, 0) = Mid(Ris, 1, 7)
                            ImponTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))
                            .TextMatrix(num, 2) = AmountFormatter.FormatDecimal(CDec(Val(ImponTxt)), 2)
                            CodIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str(ConAcc))).Trim()
                            If Val(CodIVA) <> 0 Then
                                ImpostaTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 20, 9))
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = AmountFormatter.FormatDecimal(CDec(Val(ImpostaTxt)), 2)
                            Else
                                ImpostaRaw = Mid(Ris, 20, 9)
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = ImpostaRaw
                            End If
                            Toh4 = Mid(Ris, 29, 1)
                            If Toh4 = StringTable.GetString2(106) Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                            t5 = .TextMatrix(num, 5)
                            provv = 0
                            DeskConto = CodArt
                            RecordLookup.LoadRecordBatch(CodArt, DeskConto, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), provv, "", True)
                            .TextMatrix(num, 1) = DeskConto
                        Else
                            .TextMatrix(num, 0) = StringTable.GetString2(480)
                            .TextMatrix(num, 1) = StringTable.GetString2(480)
                            .TextMatrix(num, 2) = StringTable.GetString2(480)
                            .TextMatrix(num, 3) = StringTable.GetString2(480)
                            .TextMatrix(num, 4) = StringTable.GetString2(480)
                            .TextMatrix(num, 5) = StringTable.GetString2(480)
                            If AppState.IsAutoSave Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                Next
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()

                provv = 0
                ' The third ApplyMode call is driven by ChoiceFa from the ParAccredito record.
                ModeRouter.ApplyMode(ChoiceFa, provv, StringTable.GetString2(480))
                If provv = 3 Then
                    ApolloAPI.sx_CloseAll()
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                Dim dlg3 As MessageDialog
                If ApolloAPI.sx_Seek(ParAccredito) = 0 Then
                    ApolloAPI.sx_CloseAll()
                    dlg3 = New MessageDialog()
                    dlg3.lblTesto.Text = StringTable.GetString2(498508) & AmountFormatter.NormalizeTextSafe(ParAccredito)
                    dlg3.ShowDialog()
                    dlg3.Dispose()
                    Aborted = True
                    _isConfirmed = True
                    Me.Close()
                    Exit Sub
                End If
                ProtRaw3 = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                ' For the third document this value becomes CustomerVatCode. The header code goes
                ' to txtCodCliente and is later resolved into txtDeskCliente.
                CustomerVatCode = AmountFormatter.NormalizeText(ProtRaw3)
                ProgressLabel3.Text = AmountFormatter.NormalizeTextSafe(ParAccredito)
                txtDeskFV.Text = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).TrimEnd()
                Ris = ApolloAPI.sx_GetString(StringTable.GetString2(318612))
                txtCodCliente.Text = Mid(Ris, 1, 7)
                ' The total is held in TotFV and shown only after the line loop finishes.
                TotFV = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9)))), 2)

                For ConAcc = 1 To 9
                    num = CShort(ConAcc - 1)
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Ris = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(ConAcc)))
                    CodArt = Mid(Ris, 1, 7)
                    With FlexFV
                        If CodArt.Trim() <> "" Then
                            .TextMatrix(num, 0) = Mid(Ris, 1, 7)
                            ImponTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 8, 9))
                            .TextMatrix(num, 2) = AmountFormatter.FormatDecimal(CDec(Val(ImponTxt)), 2)
                            CodIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135162) & Trim(Str(ConAcc))).Trim()
                            If Val(CodIVA) <> 0 Then
                                ImpostaTxt = AmountFormatter.DecodeAmountText(Mid(Ris, 20, 9))
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = AmountFormatter.FormatDecimal(CDec(Val(ImpostaTxt)), 2)
                            Else
                                ImpostaRaw = Mid(Ris, 20, 9)
                                .TextMatrix(num, 3) = CodIVA
                                .TextMatrix(num, 4) = ImpostaRaw
                            End If
                            Toh4 = Mid(Ris, 29, 1)
                            If Toh4 = StringTable.GetString2(106) Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                            provv = 0
                            DeskConto = CodArt
                            RecordLookup.LoadRecordBatch(CodArt, DeskConto, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), provv, "", True)
                            .TextMatrix(num, 1) = DeskConto
                        Else
                            .TextMatrix(num, 0) = StringTable.GetString2(480)
                            .TextMatrix(num, 1) = StringTable.GetString2(480)
                            .TextMatrix(num, 2) = StringTable.GetString2(480)
                            .TextMatrix(num, 3) = StringTable.GetString2(480)
                            .TextMatrix(num, 4) = StringTable.GetString2(480)
                            .TextMatrix(num, 5) = StringTable.GetString2(480)
                            If AppState.IsAutoSave Then
                                .TextMatrix(num, 6) = StringTable.GetString2(8578)
                            Else
                                .TextMatrix(num, 6) = StringTable.GetString2(1580)
                            End If
                        End If
                    End With
                Next
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()
                txtTotFV.Text = TotFV

                ' Resolves the header account. Conto is written back after the call, so any value
                ' FindRecord returns through it reaches the box, and that Conto is then sought in
                ' the table opened by RunOrderedPageBatch.
                RecordLookup.FindRecord(Conto, Codice, desk1, True)
                mskConto.Text = Conto
                mskDeskConto.Text = desk1
                ' When the account is found, the two fields named by texts 31592 and 31600 are
                ' read; otherwise both stay blank. The label is built in either case.
                If BatchRunner.RunOrderedPageBatch("", True) Then
                    If ApolloAPI.sx_Seek(Conto) <> 0 Then
                        CodFiscale = ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                        PIva = ApolloAPI.sx_GetString(StringTable.GetString2(31600))
                    Else
                        PIva = ""
                        CodFiscale = ""
                    End If
                    ApolloAPI.sx_Close()
                End If
                lblPartitaIVA.Text = StringTable.GetString2(485872) & PIva & StringTable.GetString2(498572) & CodFiscale
                RecordLookup.FindRecord(CodForn_1, Codice, desk1, True)
                txtCodFA2.Text = CodForn_1
                txtDeskFA2.Text = desk1
                CodTmp = txtCodCliente.Text
                RecordLookup.FindRecord(CodTmp, Codice, desk1, True)
                txtCodCliente.Text = CodTmp
                txtDeskCliente.Text = desk1

                ' Every row with a non-blank code in each of the four grids gets column 1 replaced
                ' by the FindRecord description. For FlexGC this is the only place its
                ' descriptions are set.
                With FlexFA
                    For Riga As Integer = 0 To .RowCount - 1
                        CodTmp = .TextMatrix(Riga, 0).Trim()
                        If CodTmp <> "" Then
                            RecordLookup.FindRecord(CodTmp, Codice, desk1, True)
                            .TextMatrix(Riga, 1) = desk1
                        End If
                    Next
                End With
                With FlexFA2
                    For Riga As Integer = 0 To .RowCount - 1
                        CodTmp = .TextMatrix(Riga, 0).Trim()
                        If CodTmp <> "" Then
                            RecordLookup.FindRecord(CodTmp, Codice, desk1, True)
                            .TextMatrix(Riga, 1) = desk1
                        End If
                    Next
                End With
                With FlexFV
                    For Riga As Integer = 0 To .RowCount - 1
                        CodTmp = .TextMatrix(Riga, 0).Trim()
                        If CodTmp <> "" Then
                            RecordLookup.FindRecord(CodTmp, Codice, desk1, True)
                            .TextMatrix(Riga, 1) = desk1
                        End If
                    Next
                End With
                With FlexGC
                    For Riga As Integer = 0 To .RowCount - 1
                        CodTmp = .TextMatrix(Riga, 0).Trim()
                        If CodTmp <> "" Then
                            RecordLookup.FindRecord(CodTmp, Codice, desk1, True)
                            .TextMatrix(Riga, 1) = desk1
                        End If
                    Next
                End With

                ' Resolves the VAT codes read in the first pass. If that pass was skipped, they
                ' hold earlier values.
                RecordLookup.FindRecord(PurchaseVatCode, Codice, desk1, True)
                txtCodIVAACQ.Text = PurchaseVatCode
                txtDeskIVAACQ.Text = desk1
                RecordLookup.FindRecord(SecondPurchaseVatCode, Codice, desk1, True)
                txtCodIVAACQ2.Text = SecondPurchaseVatCode
                txtDeskIVAACQ2.Text = desk1
                RecordLookup.FindRecord(SalesVatCode, Codice, desk1, True)
                txtCodIVAVEN.Text = SalesVatCode
                txtDeskIVAVEN.Text = desk1
                ' Closes the area named ReportTertiaryTableArea. The dates are then written again,
                ' so the boxes show the first-pass values after all lookups.
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()
                mskDataReg.Text = RegistrationDate
                mskDataDoc.Text = DocumentDate
                ' TargetFile is cleared, and the attachment buttons show only when SourceFile is
                ' non-blank after trimming.
                TargetFile = ""
                If Trim(SourceFile) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If

                ' Runs only when the first record gave a non-blank key. If the table opens,
                ' chkRatei is checked even when the key is not found; in that case a message is
                ' shown and FlexRatei is left as it was.
                If _currentKey <> "" Then
                    If BatchRunner.OpenReportExtraColumnXTable("", True) Then
                        If ApolloAPI.sx_Seek(_currentKey) <> 0 Then
                            For ConAcc = 1 To 9
                                ' Slot n fills row n-1 of FlexRatei. A blank start falls back to
                                ' DataRegTxt, which at this point holds the registration field of
                                ' the Parco record in Setting144, split 2-2-4. A blank end gets
                                ' AppState.CurrencySymbol.
                                RawInizio = ApolloAPI.sx_GetString(StringTable.GetString2(322452) & Trim(Str(ConAcc)))
                                RawFine = ApolloAPI.sx_GetString(StringTable.GetString2(322466) & Trim(Str(ConAcc)))
                                If Trim(RawInizio) <> "" Then
                                    DataInizio = Mid(RawInizio, 1, 2) & StringTable.GetString2(666) & Mid(RawInizio, 3, 2) & StringTable.GetString2(666) & Mid(RawInizio, 5, 4)
                                Else
                                    DataInizio = Mid(DataRegTxt, 1, 2) & StringTable.GetString2(666) & Mid(DataRegTxt, 3, 2) & StringTable.GetString2(666) & Mid(DataRegTxt, 5, 4)
                                End If
                                If Trim(RawFine) <> "" Then
                                    DataFine = Mid(RawFine, 1, 2) & StringTable.GetString2(666) & Mid(RawFine, 3, 2) & StringTable.GetString2(666) & Mid(RawFine, 5, 4)
                                Else
                                    DataFine = AppState.CurrencySymbol
                                End If
                                FlexRatei.TextMatrix(ConAcc - 1, 3) = DataInizio
                                FlexRatei.TextMatrix(ConAcc - 1, 4) = DataFine
                            Next
                        Else
                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(490718), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        End If
                        ApolloAPI.sx_Close()
                        chkRatei.Checked = True
                    End If
                Else
                    chkRatei.Checked = False
                End If
                ' Runs whenever the first table opened, whether or not any rates were loaded.
                FillRateGrid()
            End If
        End Sub

    End Class
End Namespace
