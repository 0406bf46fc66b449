' Builds the VAT register grid from per-day table files in two passes over the same day range. An
' optional receipts pass scans records whose date and register type match the filters and upserts,
' keyed by row code, an amount, a total and a reference date into _printRows. An optional invoice
' pass then scans invoice and credit-note records, looks up each line's code in _printRows to get
' the stored amount, and builds delimited row strings in _SSconto. Both passes parse each record's
' fixed-width text fields into the shared _registerLines buffer, and each day's file is opened,
' read to end of file and closed before the next day. The rows are then added to gridRegIVA and,
' when requested, sorted, subtotalled and shown.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports CodeValues
Imports Data
Imports Resources2
Imports SessionState

Namespace VatRegisterReports
    Partial Friend Class VatRegisterForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The a flag decides whether _printRows is emptied first, and the c flag decides whether
        ''' the grid is sorted, subtotalled and made visible again at the end. An invoice line finds
        ''' a stored amount only if the receipts pass ran in this call, or if a was False and
        ''' matching rows survive from an earlier call.
        ''' </summary>
        Public Sub RebuildRegister(Optional a As Boolean = True, Optional c As Boolean = True)
            ' With a=False, earlier rows stay and any receipt record with the same code overwrites
            ' that row's fields instead of adding a duplicate.
            If a Then
                ' rigenero la tabella
                Call Me._printRows.Clear()
            End If

            ' The grid stays hidden while rows are rebuilt and is made visible only in the c block
            ' at the end, so a call with c=False leaves it hidden. Refresh repaints the form at
            ' once with the grid gone.
            gridRegIVA.Visible = False
            Me.Refresh()

            Dim NumReg As String
            Dim ImpTot As Double, Prz_Mezzo As Double, Qta As Double
            Dim IsFattura As Boolean
            Dim TmpQta As String
            Dim ii2 As Integer, ii1 As Integer, j As Integer
            Dim TmpPrezzo As String, TmpImport As String
            Dim PrezzoDoc As Double, Prezzo As Double
            Dim oQta As Object, Segno As Object
            Dim ModDet As Double
            Dim PrezzoNetto As Boolean, _Car As Boolean
            Dim TipoDoc As String
            Dim PROTOCOLLO As Integer
            Dim IvaInclusa As String, DataRif As String, DataDoc As String, DataCar As String, RS As String, SerieNum As String
            Dim SerNum As Integer
            Dim DataA As String, DataDa As String
            Dim TmpTotRighe As Decimal
            Dim LogoNomeTot As String, KEY_RESID As String, SplitIndir2 As String, SplitIndir1 As String
            Dim ModNoIVA As String, ModSIVA As String, NMagCom As String, IsFISCALE As String
            Dim DesArt As String, UMComo As String

            Dim supporto As String = ""
            UMComo = ""

            ' DesArt filters the invoice pass by exact match against a record field. When it is
            ' empty, no such filter is applied.
            DesArt = Trim(txtCliente.Text)

            ' FromYear is 1 to 4 from whichever register option is checked. If none is checked it
            ' keeps its previous value, which then drives both sx_Go below and the NumReg choice
            ' in the invoice pass.
            If Me._OptRegNum_0.Checked = True Then FromYear = 1
            If Me._OptRegNum_1.Checked = True Then FromYear = 2
            If Me._OptRegNum_2.Checked = True Then FromYear = 3
            If Me._OptRegNum_3.Checked = True Then FromYear = 4

            ' The extra column table is opened, positioned with sx_Go(FromYear), read for eight
            ' settings and closed again before any day file is opened. The receipts pass therefore
            ' starts with no cursor left open from this block.
            Call BatchRunner.OpenReportExtraColumnAGTable("", True)
            sx_Go(FromYear)
            ' Each setting is read by a field name from StringTable and passed through
            ' DataHelper.DecodeField before it is stored.
            IsFISCALE = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117822)))
            NMagCom = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117842)))
            ModSIVA = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117862)))
            ModNoIVA = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117882)))
            SplitIndir1 = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117902)))
            SplitIndir2 = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117922)))
            KEY_RESID = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117942)))
            LogoNomeTot = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(117960)))
            sx_Close()

            Dim DocIniziale As String
            Dim MovCarico As Boolean, NC As Boolean
            Dim IL As Integer
            Dim cTmp As String
            Dim TotImport As Double, TotIva As Double
            Dim TotaleRigheNotaCredito As Double = 0
            Dim TmpTot0 As Double = 0
            TotIva = 0
            TotImport = 0
            TmpTotRighe = 0
            Dim Tpd As Short = 1
            Dim NomeTab As String, cTmp3 As String, cTmp4 As String

            ' Article code filter for both passes. An empty text box lets every code through.
            Dim StringaDaControllare As String = Trim(txtCodArticolo.Text)

            DataDa = Me.mskData1.Text
            DataA = Me.mskData2.Text

            Dim lControlloLotto As Boolean

            Dim GiornoDa As Integer
            Dim GiornoA As Short

            ' The day numbers come from characters 9 and 10 of each masked date text and are
            ' converted implicitly to integers. For example, "05" in those positions gives 5, and
            ' text that can't be converted makes the conversion throw.
            GiornoDa = Mid(DataDa, 9, 2)
            GiornoA = Mid(DataA, 9, 2)

            ' An end day before the start day collapses the range to the start day alone. For
            ' example, days 12 and 7 scan only day 12.
            If GiornoA < GiornoDa Then GiornoA = GiornoDa

            Dim Listino As Short
            Dim _SSconto As New List(Of String)
            Dim isMovIva As Short
            Dim F As Integer
            Dim iFetta As Integer, ix As Integer

            ' Receipts pass: it fills _printRows with per-code values that the invoice pass reads
            ' back later.
            If Me.chkBolleCarico.Checked = True Then

                ' The tertiary table stays open for the whole pass and is released only by
                ' sx_CloseAll after the last day.
                Call BatchRunner.OpenReportTertiaryTable("", True)
                ' For each day, the file name is built from client settings, a fixed part, the day
                ' number with no padding and a suffix. Dir returns empty for missing files, so
                ' days without a file are skipped.
                For SerNum = GiornoDa To GiornoA
                    SerieNum = SerNum.ToString("0")
                    NomeTab = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonFollowingText & SerieNum & StringTable.GetString2(177556)
                    If Dir(NomeTab) <> "" Then
                        ' The handle is kept in the shared BatchRunner.ScanCursorOne. Every later
                        ' read reselects it, so reads come from this file even after the tertiary
                        ' area has been selected.
                        BatchRunner.ScanCursorOne = BatchRunner.TryOpenUniqueFile(NomeTab, "", StringTable.GetString2(396))

                        Call sx_GoTop()
                        ' A file with no records is closed at once and its loop is never entered.
                        If sx_Eof() <> 0 Then
                            sx_Close()
                        Else
                            RS = ""

                            Call sx_Select(BatchRunner.ScanCursorOne)
                            DocIniziale = sx_GetString(StringTable.GetString2(60826))
                            IL = 1

                            ' Each turn checks for end of file first, reads the header fields,
                            ' then sets PROTOCOLLO to 1 (include) or 0 (skip). Both branches
                            ' advance one record with sx_Skip(1), so the loop always ends on end
                            ' of file.
                            Do
                                Call sx_Select(BatchRunner.ScanCursorOne)
                                If sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                                Listino = Val(sx_GetString(StringTable.GetString2(59744)))
                                DataCar = sx_GetString(StringTable.GetString2(29616))
                                DataDoc = sx_GetString(StringTable.GetString2(60826))
                                DataRif = sx_GetString(StringTable.GetString2(29676))

                                IvaInclusa = sx_GetString(StringTable.GetString2(61082)).Trim()

                                PROTOCOLLO = 0

                                ' A record is included only when DataRif falls inclusively between
                                ' CustomerFilter and ArticleFilter, compared as parsed dates
                                ' rather than as text.
                                If AppHelpers.ParseDate(DataRif, False) >= AppHelpers.ParseDate(CustomerFilter, False) And AppHelpers.ParseDate(DataRif, False) <= AppHelpers.ParseDate(ArticleFilter, False) Then PROTOCOLLO = 1

                                ' The record's Listino must equal the number of the checked
                                ' register option. For example, with option 2 checked, a record
                                ' with Listino 3 is excluded even though its date is in range.
                                If _OptRegNum_0.Checked = True And Listino <> 1 Then PROTOCOLLO = 0
                                If _OptRegNum_1.Checked = True And Listino <> 2 Then PROTOCOLLO = 0
                                If _OptRegNum_2.Checked = True And Listino <> 3 Then PROTOCOLLO = 0
                                If _OptRegNum_3.Checked = True And Listino <> 4 Then PROTOCOLLO = 0

                                supporto = sx_GetString(StringTable.GetString2(59760)).Trim()

                                ' The two checkboxes each exclude records whose trimmed IvaInclusa
                                ' equals one particular fixed string.
                                If chkBolleNO_DS.Checked = True Then
                                    If Trim(IvaInclusa) = StringTable.GetString2(60808) Then PROTOCOLLO = 0
                                End If
                                If chkBolleNO_ADD.Checked = True Then
                                    If Trim(IvaInclusa) = StringTable.GetString2(60816) Then PROTOCOLLO = 0
                                End If

                                If PROTOCOLLO = 1 Then
                                    'scrivi
                                    RS = DataDoc
                                    TipoDoc = sx_GetString(StringTable.GetString2(61138)).Trim()
                                    supporto = sx_GetString(StringTable.GetString2(59760)).Trim()
                                    UMComo = ""
                                    ' When NC is set, the code is looked up by seek in the
                                    ' tertiary area to fill UMComo. The scan cursor is then
                                    ' reselected so the following reads stay on the day file.
                                    If NC Then
                                        Call sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        If sx_Seek(supporto) <> 0 Then UMComo = sx_GetString(StringTable.GetString2(46662)).Trim()
                                        Call sx_Select(BatchRunner.ScanCursorOne)
                                    End If

                                    ' One particular TipoDoc value sets _Car, and every other
                                    ' value sets PrezzoNetto instead. Only records with _Car set
                                    ' write to _printRows further down.
                                    If TipoDoc = StringTable.GetString2(61156) Then
                                        _Car = True
                                        PrezzoNetto = False
                                    Else
                                        _Car = False
                                        PrezzoNetto = True
                                    End If

                                    ModDet = sx_GetDouble(StringTable.GetString2(30056))
                                    Segno = 1
                                    If PrezzoNetto Then Segno = -1

                                    ' Each of the 15 row fields is fixed-width text padded with
                                    ' 164 spaces, so Mid at positions up to 168 never runs short.
                                    ' Characters 1-13 are the code, 14-83 the description, 84-99
                                    ' Field2, 100-109 Field3, 115-119 Field5, 121-136 Field6
                                    ' (rounded to PaymentTermsDays decimals), 137-152 Field8,
                                    ' 153-159 Field9 and 161-167 Field4 (rounded to 2 decimals).
                                    For iFetta = 1 To 15
                                        ix = 1 + (iFetta - 1)

                                        cTmp = sx_GetString(StringTable.GetString2(29806) & ix.ToString("0")) & Space(164)

                                        oQta = 0
                                        ' A slot whose code equals the marker string keeps only
                                        ' the marker and its description, with every other field
                                        ' blanked. The filter at the matching step below then
                                        ' skips it.
                                        If Trim(Mid(cTmp, 1, 13)) = Trim(StringTable.GetString2(30530)) Then
                                            _registerLines(iFetta).Field1 = StringTable.GetString2(30530)
                                            _registerLines(iFetta).Field2 = ""
                                            _registerLines(iFetta).Field3 = ""
                                            _registerLines(iFetta).Field4 = ""
                                            _registerLines(iFetta).Field5 = ""
                                            _registerLines(iFetta).Field6 = ""
                                            oQta = 0
                                        Else
                                            _registerLines(iFetta).Field1 = Trim(Mid(cTmp, 1, 13))
                                            _registerLines(iFetta).Field2 = Str(Val(Trim(Mid(cTmp, 84, 16))))
                                            _registerLines(iFetta).Field3 = Trim(Mid(cTmp, 100, 10))
                                            oQta = Str(Math.Round(Val(Mid(cTmp, 161, 7)), 2))
                                            _registerLines(iFetta).Field4 = oQta
                                            _registerLines(iFetta).Field5 = Trim(Mid(cTmp, 115, 5))
                                            _registerLines(iFetta).Field6 = Str(Math.Round(Val(Mid(cTmp, 121, 16)), AppState.PaymentTermsDays))
                                        End If

                                        _registerLines(iFetta).Field7 = Trim(Mid(cTmp, 14, 70))

                                        ' Field8 is normalised through Val and Str only when
                                        ' Field3 is a positive number or starts with one
                                        ' particular character. Otherwise the raw trimmed text is
                                        ' kept.
                                        If Val(_registerLines(iFetta).Field3) > 0 Or Mid(_registerLines(iFetta).Field3 & Space(1), 1, 1) = StringTable.GetString2(46) Then
                                            _registerLines(iFetta).Field8 = Str(Val(Trim(Mid(cTmp, 137, 16))))
                                        Else
                                            _registerLines(iFetta).Field8 = Trim(Mid(cTmp, 137, 16))
                                        End If

                                        _registerLines(iFetta).Field9 = Trim(Mid(cTmp, 153, 7))
                                    Next

                                    ' The second loop walks the parsed slots and acts only on
                                    ' those whose code is not blank.
                                    For iFetta = 1 To 15

                                        If Trim(_registerLines(iFetta).Field1) <> "" Then

                                            MovCarico = True

                                            ' Prezzo is Field4 times Field6 and is 0 if either is
                                            ' blank, but PrezzoDoc is reset only when Field6 is
                                            ' blank. For example, Field4 "2" and Field6 "3.5" give
                                            ' Prezzo 7 and TmpImport "7.00".
                                            If Trim(_registerLines(iFetta).Field4) = "" Or Trim(_registerLines(iFetta).Field6) = "" Then
                                                Prezzo = 0
                                                If Trim(_registerLines(iFetta).Field6) = "" Then PrezzoDoc = 0
                                            Else
                                                PrezzoDoc = Val(_registerLines(iFetta).Field6)
                                                Prezzo = Val(_registerLines(iFetta).Field4) * PrezzoDoc
                                            End If

                                            TmpImport = Prezzo.ToString("0.00")
                                            TmpPrezzo = PrezzoDoc.ToString("0.00")

                                            ' Each case formats PrezzoDoc with two decimals, which
                                            ' gives the same text whatever the PaymentTermsDays
                                            ' value.
                                            Select Case AppState.PaymentTermsDays

                                                Case 0

                                                    TmpPrezzo = PrezzoDoc.ToString("0.00")

                                                Case 1

                                                    TmpPrezzo = PrezzoDoc.ToString("0.00")

                                                Case 2

                                                    TmpPrezzo = PrezzoDoc.ToString("0.00")

                                                Case 3

                                                    TmpPrezzo = PrezzoDoc.ToString("0.00")

                                                Case 4

                                                    TmpPrezzo = PrezzoDoc.ToString("0.00")

                                            End Select

                                            cTmp3 = ""
                                            cTmp4 = ""

                                            j = -1

                                            ' Marker and empty codes are skipped. The remaining
                                            ' codes must equal the article filter, or the filter
                                            ' must be empty.
                                            If Trim(_registerLines(iFetta).Field1) <> Trim(StringTable.GetString2(30530)) And _registerLines(iFetta).Field1 <> "" And MovCarico Then
                                                If Trim(_registerLines(iFetta).Field1) = StringaDaControllare Or StringaDaControllare = "" Then
                                                    TmpQta = Math.Round(CType(Trim(_registerLines(iFetta).Field4), Double), 2).ToString("0.00")
                                                    If _Car Then
                                                        ' This is an upsert by Key. FindIndex returns the
                                                        ' first match, so an existing row is read, given
                                                        ' this record's Amount (Field6), Total (Field4) and
                                                        ' Date, and stored back at the same index. Later
                                                        ' records for the same code overwrite earlier ones
                                                        ' in scan order.
                                                        Dim ivaExc = Me._printRows.FindIndex(Function(r) r.Key = _registerLines(iFetta).Field1)
                                                        Dim ivaE As New RegisterRow
                                                        If ivaExc >= 0 Then

                                                            ivaE = Me._printRows(ivaExc)

                                                            ivaE.Amount = Val(_registerLines(iFetta).Field6)
                                                            ivaE.Total = Val(_registerLines(iFetta).Field4)
                                                            ' The date is built day-first from DataRif: the year
                                                            ' from characters 7-10, the month from 4-5 and the
                                                            ' day from 1-2. Text that is not in that layout
                                                            ' throws during conversion or in the Date
                                                            ' constructor.
                                                            ivaE.Date = New Date(DataRif.Substring(6, 4), DataRif.Substring(3, 2), DataRif.Substring(0, 2))

                                                            Me._printRows(ivaExc) = ivaE

                                                        Else

                                                            ivaE.Key = _registerLines(iFetta).Field1
                                                            ivaE.Amount = Val(_registerLines(iFetta).Field6)
                                                            ivaE.Total = Val(_registerLines(iFetta).Field4)
                                                            ivaE.Date = New Date(DataRif.Substring(6, 4), DataRif.Substring(3, 2), DataRif.Substring(0, 2))

                                                            Me._printRows.Add(ivaE)

                                                        End If
                                                    Else

                                                    End If
                                                End If
                                            End If

                                        End If

                                    Next

                                    ' The cursor is reselected before skipping because the
                                    ' included branch may have left the tertiary area selected.
                                    Call sx_Select(BatchRunner.ScanCursorOne)
                                    sx_Skip(1)
                                    If sx_Eof() <> 0 Then
                                        Exit Do
                                    End If

                                Else

                                    Call sx_Select(BatchRunner.ScanCursorOne)
                                    sx_Skip(1)
                                    If sx_Eof() <> 0 Then
                                        Exit Do
                                    End If

                                End If

                            Loop

                            ' The day file is closed before the next day's name is built, so only
                            ' one scan cursor is open at a time.
                            Call sx_Select(BatchRunner.ScanCursorOne)
                            Call sx_Close()

                        End If

                    End If

                Next
                ' This closes every open area, including the tertiary table opened at the start of
                ' the pass.
                sx_CloseAll()
            End If

            Dim PrezzoTMP As Double, PrezzoConSconto As Double, ImportoSconto As Double

            ' Invoice pass: it reads invoice and credit-note records and appends one delimited
            ' string to _SSconto per matching line.
            If ChkFatture.Checked Then
                ' The file name part is chosen from FromYear. A value outside 1-4 leaves NumReg as
                ' Nothing, which concatenates as empty text.
                Select Case FromYear
                    Case 1
                        NumReg = AppState.ButtonIgnoreText
                    Case 2
                        NumReg = AppState.ButtonGridText
                    Case 3
                        NumReg = AppState.ButtonTodayText
                    Case 4
                        NumReg = AppState.ButtonWeekText
                End Select

                For SerNum = GiornoDa To GiornoA
                    SerieNum = SerNum.ToString("0")

                    ' The name is built the same way as in the receipts pass, except that NumReg
                    ' replaces the fixed part.
                    NomeTab = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & NumReg & SerieNum & StringTable.GetString2(177556)
                    If Dir(NomeTab) <> "" Then

                        ' No empty-file check is made here. An empty file simply exits at the
                        ' end-of-file test at the top of the loop.
                        isMovIva = BatchRunner.TryOpenUniqueFile(NomeTab, "", StringTable.GetString2(396))
                        Call sx_GoTop()

                        IL = 1
                        DocIniziale = sx_GetString(StringTable.GetString2(29616))
                        RS = ""

                        Do
                            Call sx_Select(isMovIva)
                            If sx_Eof() <> 0 Then
                                Exit Do
                            End If

                            DataDoc = sx_GetString(StringTable.GetString2(29616))
                            DataRif = sx_GetString(StringTable.GetString2(29676))
                            F = Val(sx_GetString(StringTable.GetString2(97938)).Trim())

                            PROTOCOLLO = 0

                            ' The same inclusive date window as the receipts pass applies, and
                            ' then the optional DesArt match against the supporto field is
                            ' checked.
                            If AppHelpers.ParseDate(DataRif, False) >= AppHelpers.ParseDate(CustomerFilter, False) And AppHelpers.ParseDate(DataRif, False) <= AppHelpers.ParseDate(ArticleFilter, False) Then PROTOCOLLO = 1

                            supporto = sx_GetString(StringTable.GetString2(29648)).Trim()
                            If DesArt <> "" Then
                                If supporto <> DesArt Then PROTOCOLLO = 0
                            End If

                            If PROTOCOLLO = 1 Then
                                'scrivi
                                RS = DataDoc
                                TipoDoc = sx_GetString(StringTable.GetString2(61138))
                                supporto = sx_GetString(StringTable.GetString2(29648)).Trim()
                                UMComo = sx_GetString(StringTable.GetString2(29926))

                                ' IsFattura separates invoices from credit notes. Tpd is 1 in both
                                ' branches, so the Field4 scaling further down leaves the value
                                ' unchanged.
                                If TipoDoc = StringTable.GetString2(54278) Then
                                    IsFattura = True
                                    Tpd = 1
                                Else
                                    IsFattura = False
                                    Tpd = 1
                                End If

                                ' IL is 1, so ix runs from 1 to 16, one more slot than the
                                ' receipts pass reads. The numeric field for each slot goes into
                                ' _amountTotals. This text is not padded, so Mid returns short or
                                ' empty pieces when a stored field is short.
                                For iFetta = IL To IL + 15
                                    ix = 1 + (iFetta - IL)

                                    _amountTotals(ix) = sx_GetDouble(StringTable.GetString2(29994) & ix)

                                    cTmp = sx_GetString(StringTable.GetString2(29806) & ix.ToString("0"))

                                    _registerLines(ix).Field1 = Trim(Mid(cTmp, 1, 13))
                                    _registerLines(ix).Field7 = Trim(Mid(cTmp, 14, 70))

                                    ' Empty slots are blanked, and their Field10 and Field11 flags
                                    ' are set to one fixed string. Filled slots set each flag to
                                    ' that string when the character at position 120 or 160 equals
                                    ' it, and to "X" otherwise.
                                    If Trim(_registerLines(ix).Field1) = "" Then

                                        _registerLines(ix).Field2 = ""
                                        _registerLines(ix).Field3 = ""
                                        _registerLines(ix).Field4 = ""
                                        _registerLines(ix).Field5 = ""
                                        _registerLines(ix).Field10 = StringTable.GetString2(1580)
                                        _registerLines(ix).Field6 = ""
                                        _registerLines(ix).Field8 = ""
                                        _registerLines(ix).Field9 = ""
                                        _registerLines(ix).Field11 = StringTable.GetString2(1580)
                                    Else
                                        _registerLines(ix).Field2 = Str(Math.Round(Val(Mid(cTmp, 84, 16)), 2))
                                        ' A non-zero numeric Field3 is reduced to its integer part
                                        ' and Field8 is rounded to 2 decimals. Otherwise both are
                                        ' kept as raw text.
                                        If Val(Mid(cTmp, 100, 10)) <> 0 Then
                                            _registerLines(ix).Field3 = Str(Int(Val(Mid(cTmp, 100, 10))))
                                            _registerLines(ix).Field8 = Str(Math.Round(Val(Mid(cTmp, 137, 16)), 2))
                                        Else
                                            _registerLines(ix).Field3 = Trim(Mid(cTmp, 100, 10))
                                            _registerLines(ix).Field8 = Mid(cTmp, 137, 16)
                                        End If

                                        _registerLines(ix).Field4 = Str(Math.Round(Val(Mid(cTmp, 161, 7)) * Tpd, 2))

                                        _registerLines(ix).Field5 = Trim(Mid(cTmp, 115, 5))

                                        If Mid(cTmp, 120, 1) = StringTable.GetString2(1580) Then _registerLines(ix).Field10 = StringTable.GetString2(1580) Else _registerLines(ix).Field10 = "X"

                                        _registerLines(ix).Field6 = Str(Math.Round(Val(Mid(cTmp, 121, 16)), AppState.PaymentTermsDays))
                                        _registerLines(ix).Field9 = Trim(Mid(cTmp, 153, 7))

                                        If Mid(cTmp, 160, 1) = StringTable.GetString2(1580) Then _registerLines(ix).Field11 = StringTable.GetString2(1580) Else _registerLines(ix).Field11 = "X"

                                    End If

                                Next

                                For iFetta = IL To IL + 15
                                    ix = 1 + (iFetta - IL)

                                    If Trim(_registerLines(ix).Field1) <> "" Then

                                        MovCarico = True

                                        ' PrezzoDoc comes from the line's Field6 text as parsed
                                        ' into _registerLines above.
                                        PrezzoDoc = Val(_registerLines(ix).Field6)
                                        TmpPrezzo = PrezzoDoc.ToString("0.00")

                                        ' A stored value above 500 has 500 removed, and the result
                                        ' is used as a percentage cut on the price. For example,
                                        ' PrezzoDoc 20 and a stored 510 give Qta 10 and Prz_Mezzo
                                        ' 2. With Field4 at 3, ImpTot is (20-2)*3 = 54, cTmp3 is
                                        ' "10.00" and cTmp4 is "54.00".
                                        Qta = _amountTotals(ix)

                                        ' nota di credito
                                        If Qta > 500 Then Qta = _amountTotals(ix) - 500

                                        cTmp3 = Qta.ToString("0.00")
                                        Prz_Mezzo = PrezzoDoc * (Qta / 100)
                                        ImpTot = (PrezzoDoc - Prz_Mezzo) * Val(_registerLines(ix).Field4)
                                        cTmp4 = ImpTot.ToString("0.00")

                                        ' Each listed case formats the same three values with two
                                        ' decimals, the same way the lines before it already did.
                                        Select Case AppState.PaymentTermsDays

                                            Case 0

                                                TmpPrezzo = PrezzoDoc.ToString("0.00")
                                                cTmp3 = Qta.ToString("0.00")
                                                cTmp4 = ImpTot.ToString("0.00")

                                            Case 1

                                                TmpPrezzo = PrezzoDoc.ToString("0.00")
                                                cTmp3 = Qta.ToString("0.00")
                                                cTmp4 = ImpTot.ToString("0.00")

                                            Case 3

                                                TmpPrezzo = PrezzoDoc.ToString("0.00")
                                                cTmp3 = Qta.ToString("0.00")
                                                cTmp4 = ImpTot.ToString("0.00")

                                            Case 4

                                                TmpPrezzo = PrezzoDoc.ToString("0.00")
                                                cTmp3 = Qta.ToString("0.00")
                                                cTmp4 = ImpTot.ToString("0.00")

                                        End Select

                                        ' TmpImport is the gross Field4 times Field6 with no
                                        ' percentage cut. For example, 3 times 20 gives "60.00".
                                        Prezzo = Val(_registerLines(ix).Field4) * Val(_registerLines(ix).Field6)
                                        TmpImport = Prezzo.ToString("0.00")

                                        j = -1
                                        lControlloLotto = False

                                        ' With lots on, a line is kept only if its own description
                                        ' or the next slot's description contains "LOTTO", matched
                                        ' case-sensitively. A line whose own description contains
                                        ' it is also accepted when the previous slot's code equals
                                        ' a non-empty article filter, so lot lines pass even
                                        ' though their own code differs.
                                        If chkLotti.Checked Then
                                            ii1 = InStr(1, _registerLines(ix).Field7, "LOTTO", vbBinaryCompare)
                                            ii2 = InStr(1, _registerLines(ix + 1).Field7, "LOTTO", vbBinaryCompare)
                                            If ii1 <= 0 And ii2 <= 0 Then MovCarico = False
                                            If ii1 > 0 Then
                                                If Trim(_registerLines(ix - 1).Field1) = StringaDaControllare And StringaDaControllare <> "" Then lControlloLotto = True
                                            End If
                                        End If

                                        ' una nota di credito non ha il prezzo
                                        If Trim(_registerLines(ix).Field1) <> Trim(StringTable.GetString2(30530)) And Trim(_registerLines(ix).Field1) <> "" And MovCarico Then
                                            If Trim(_registerLines(ix).Field1) = StringaDaControllare Or StringaDaControllare = "" Or lControlloLotto Then

                                                PrezzoTMP = Math.Round(Val(Trim(_registerLines(ix).Field4)), 2)

                                                TmpQta = Math.Round(Val(Trim(_registerLines(ix).Field4)), 2).ToString("0.00")

                                                PrezzoConSconto = 0
                                                ImportoSconto = 0

                                                ' This looks up the amount the receipts pass stored
                                                ' for the same code. With no match, PrezzoConSconto
                                                ' stays 0 and so does ImportoSconto.
                                                Dim productid = Me._printRows.FindIndex(Function(r) r.Key = _registerLines(ix).Field1)
                                                Dim ivaE As New RegisterRow
                                                If productid >= 0 Then

                                                    ivaE = Me._printRows(productid)
                                                    PrezzoConSconto = ivaE.Amount
                                                End If

                                                ' ImportoSconto is the stored amount times the
                                                ' rounded Field4. For example, a stored 12.5 and
                                                ' Field4 3 give 37.5, and with ImpTot 54 PcSconto
                                                ' becomes "16.50".
                                                ImportoSconto = PrezzoConSconto * PrezzoTMP

                                                ' Invoice row: a fixed prefix, then fields joined by
                                                ' one separator string. The fields are DataRif,
                                                ' code, description, DataDoc, stored amount,
                                                ' quantity, ImportoSconto, gross amount, percentage,
                                                ' ImpTot, supporto, UMComo, ImpTot again,
                                                ' ImportoSconto again and the difference.
                                                ' TmpTotRighe adds ImpTot.
                                                If IsFattura Then

                                                    Dim QuantitaRG As String = Math.Round(ImportoSconto, 2).ToString("0.00")
                                                    Dim PcSconto As String = Math.Round(ImpTot - ImportoSconto, 2).ToString("0.00")

                                                    TmpTotRighe = TmpTotRighe + ImpTot

                                                    Dim Moltipl As String = Math.Round(PrezzoConSconto, 2).ToString("0.00")

                                                    _SSconto.Add(StringTable.GetString2(48970) & DataRif & StringTable.GetString2(11550) &
                                                        _registerLines(ix).Field1 & StringTable.GetString2(11550) &
                                                        _registerLines(ix).Field7 & StringTable.GetString2(11550) &
                                                        DataDoc & StringTable.GetString2(11550) &
                                                        Moltipl & StringTable.GetString2(11550) &
                                                        TmpQta & StringTable.GetString2(11550) &
                                                        QuantitaRG & StringTable.GetString2(11550) &
                                                        TmpImport & StringTable.GetString2(11550) &
                                                        cTmp3 & StringTable.GetString2(11550) &
                                                        cTmp4 & StringTable.GetString2(11550) &
                                                        supporto & StringTable.GetString2(11550) &
                                                        Trim(UMComo) & StringTable.GetString2(11550) &
                                                        cTmp4 & StringTable.GetString2(11550) &
                                                        QuantitaRG & StringTable.GetString2(11550) &
                                                        PcSconto)

                                                Else

                                                    ' With the exclusion checkbox ticked, credit-note
                                                    ' lines add no row and change no totals.
                                                    If chkEscludiNoteCredito.Checked Then

                                                    Else

                                                        ' Credit-note rows negate the computed values, so
                                                        ' ImpTot 54 is written as "-54.00". The fifth field
                                                        ' holds TmpPrezzo instead of the stored amount, and
                                                        ' the seventh field repeats the gross TmpImport.
                                                        ' TmpTotRighe is reduced by ImpTot.
                                                        Dim QuantitaNC As String = Math.Round(ImportoSconto * -1, 2).ToString("0.00")
                                                        Dim PcScontoNC As String = Math.Round((ImpTot - ImportoSconto) * -1, 2).ToString("0.00")

                                                        cTmp4 = Math.Round(ImpTot * -1, 2).ToString("0.00")

                                                        ' This running sum counts credit-note Field4 values
                                                        ' separately from the row strings.
                                                        TotaleRigheNotaCredito += Val(_registerLines(ix).Field4)

                                                        TmpTotRighe = TmpTotRighe - ImpTot

                                                        _SSconto.Add(StringTable.GetString2(48970) & DataRif & StringTable.GetString2(11550) &
                                                            _registerLines(ix).Field1 & StringTable.GetString2(11550) &
                                                            _registerLines(ix).Field7 & StringTable.GetString2(11550) &
                                                            DataDoc & StringTable.GetString2(11550) &
                                                            TmpPrezzo & StringTable.GetString2(11550) &
                                                            TmpQta & StringTable.GetString2(11550) &
                                                            TmpImport & StringTable.GetString2(11550) &
                                                            TmpImport & StringTable.GetString2(11550) &
                                                            cTmp3 & StringTable.GetString2(11550) &
                                                            cTmp4 & StringTable.GetString2(11550) &
                                                            supporto & StringTable.GetString2(11550) &
                                                            Trim(UMComo) & StringTable.GetString2(11550) &
                                                            cTmp4 & StringTable.GetString2(11550) &
                                                            QuantitaNC & StringTable.GetString2(11550) &
                                                            PcScontoNC)

                                                    End If

                                                End If

                                            End If
                                        End If

                                    End If

                                Next

                                ' There is no end-of-file test after this skip. The test at the
                                ' top of the loop ends the scan on the next turn.
                                Call sx_Select(isMovIva)
                                sx_Skip(1)

                            Else

                                Call sx_Select(isMovIva)
                                sx_Skip(1)
                                If sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                            End If

                        Loop

                        ' The cursor is reselected and the file closed before moving to the next
                        ' day.
                        Call sx_Select(isMovIva)
                        Call sx_Close()

                    End If

                Next
                sx_CloseAll()
            End If

            ' Auto-sizing is turned off before the bulk AddItems so that the grid does not
            ' re-measure columns and rows while every collected string is added.
            gridRegIVA.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            gridRegIVA.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            gridRegIVA.AddItems(_SSconto, -1)

            ' Sorting on column 12 comes first, so AddGroupSubtotals works on rows already in that
            ' order. Its returned count is kept in nSubTotali.
            If c Then
                Dim nSubTotali As Long = 0
                With gridRegIVA
                    .Sort(.Columns(12), System.ComponentModel.ListSortDirection.Ascending)
                    nSubTotali = AddGroupSubtotals()
                    ' Without the detail checkbox, only columns 1 to 10 are hidden. Column 0 and
                    ' columns from 11 up stay as they are.
                    If Not chkMostraDettaglio.Checked Then
                        .ColHidden(1) = True
                        .ColHidden(2) = True
                        .ColHidden(3) = True
                        .ColHidden(4) = True
                        .ColHidden(5) = True
                        .ColHidden(6) = True
                        .ColHidden(7) = True
                        .ColHidden(8) = True
                        .ColHidden(9) = True
                        .ColHidden(10) = True
                    Else
                        .ColHidden(1) = False
                        .ColHidden(2) = False
                        .ColHidden(3) = False
                        .ColHidden(4) = False
                        .ColHidden(5) = False
                        .ColHidden(6) = False
                        .ColHidden(7) = False
                        .ColHidden(8) = False
                        .ColHidden(9) = False
                        .ColHidden(10) = False
                    End If
                End With

                ' The grid is shown again with no selection, and the current row and bottom row
                ' are moved to the last row, bringing column 12 of that row into view.
                gridRegIVA.Visible = True
                gridRegIVA.ClearSelection()
                gridRegIVA.Row = gridRegIVA.RowCount - 1
                gridRegIVA.ShowCell(gridRegIVA.RowCount - 1, 12)
                gridRegIVA.BottomRow = gridRegIVA.RowCount - 1
                gridRegIVA.ResumeLayout()
            End If

        End Sub

    End Class
End Namespace
