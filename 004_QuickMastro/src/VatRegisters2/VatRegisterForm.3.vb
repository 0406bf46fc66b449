' Builds one register listing in gridRegIVA from up to four kinds of monthly document files, each
' switched on by its own check box and read in the fixed order goods-in, orders, DDT, invoices.
' Every source follows the same path: open each indexed file that exists, walk its records with
' the Apollo cursor, keep documents that pass the date, customer and source tests, unpack the
' fixed-width line fields into the shared _entries array, and turn each line that passes the
' group, lot, search and article tests into one delimited string. Field reads act on the currently
' selected area, so each source reselects its own area after every lookup on another one. All kept
' lines feed one set of local totals and running differences, are added to the grid in a single
' call, and are then optionally sorted, merged per article and closed by a totals row. In
' all-registers mode the five double fields of the form carry totals from one call to the next, so
' callers must run registers 1 to 4 in that order.
Imports Apollo
Imports Resources2
Imports Data
Imports AmountTools
Imports Formatting
Imports SessionState
Imports CodeValues

Namespace VatRegisters2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the listing for the selected register. It reads the register's header record, then
    ''' opens the monthly files of each checked source for the index range taken from the two masked
    ''' dates. Documents are filtered by date, customer and source-specific flags. Lines are
    ''' filtered by group, lot, search text and article, and each kept line becomes one grid row
    ''' with running quantity and value differences. The rows can then be sorted by date and merged
    ''' per article, and a totals row is appended. docMode sets the title text and decides which
    ''' goods-in kind counts as inbound.
    ''' </summary>
    Public Sub LoadRegister(Optional ByVal docMode As String = "BC")
        ' Most of these locals are shared by all four source blocks below. Each block reassigns
        ' the ones it uses for every record or line, so a value is only meaningful inside the
        ' block and the record that last set it, not across blocks.
        Dim fatPrefix As String
        Dim ddtPrefix As String
        Dim ordPrefix As String
        Dim strPrz1 As String
        ' scor holds the current line's unit price as a number, read back with Val from the Str
        ' text kept in Field6. It feeds the gross value, the discount amount, the net value and
        ' the formatted price text.
        Dim scor As Double
        Dim triga As String
        Dim stValZP As String
        Dim stTot2 As String
        Dim stTot As String
        Dim s4 As String
        Dim s5 As String
        Dim col As Integer
        Dim keyCode As String
        Dim IDKEY10 As String
        Dim IDKEY As String
        Dim k As Integer
        Dim i As Integer
        Dim kindText As String
        Dim qtyVal As Double
        Dim netValue As Double
        Dim scAmount As Double
        Dim scPerc As Double
        Dim isKind As Boolean
        Dim convStr As String
        Dim qtyText As String
        Dim searchPos As Integer
        Dim lotPosNext As Integer
        Dim lotPos As Integer
        Dim intDir As Integer
        Dim totRigaText As String
        Dim ArtBrutto As Double
        Dim seekKey As String
        Dim qtyObj As Object
        Dim sign As Object
        Dim conValue As Double
        Dim isOutbound As Boolean
        Dim isInbound As Boolean
        Dim docKind As String
        Dim ok As Integer
        Dim docType As String
        Dim docDate As String
        Dim docNumber As String
        Dim numField As String
        Dim lastDoc As String
        Dim tmpdata As String
        Dim intpd As Integer
        Dim dataFine As String
        Dim dataInizio As String
        Dim totNet As Double
        Dim headerValue1 As String
        Dim headerValue2 As String
        Dim headerValue3 As String
        Dim headerValue4 As String
        Dim headerValue5 As String
        Dim headerValue6 As String
        Dim headerValue7 As String
        Dim headerValue8 As String
        Dim groupKey As String
        Dim cnttx As String
        Dim anagforn As String
        Dim cli As String
        Dim firstDoc As String
        ' ISloted is True when the group combo holds anything other than its fixed default entry.
        ' It switches on the group seek for every line in all four sources, and groupKey is only
        ' filled when it is True.
        Dim ISloted As Boolean
        Dim ch2 As Boolean
        Dim stDiffVal As String
        Dim stDiffQty As String
        Dim showAccount As Boolean = False


        ' showAccount affects only the goods-in block, where it triggers a seek on the tertiary
        ' table for each kept document. The order, DDT and invoice blocks read the account field
        ' from their own records whether or not this box is checked.
        If chkShowCodConto.Checked Then
            showAccount = True

        End If


        ' Kept before docMode is reused as a scratch variable in the merging step.
        _textField = docMode
        gridRegIVA.Visible = False
        cli = ""
        anagforn = ""


        ' cnttx is the trimmed customer filter. Each source compares it with its own customer
        ' field, which is also trimmed before the comparison, so leading or trailing spaces on
        ' either side do not affect the match.
        cnttx = Trim(txtCliente.Text)
        ' docMode selects one of two pairs of title texts. In all-registers mode the title leaves
        ' out the register number, because the same window is refilled once per register. The
        ' goods-in block compares docKind with this same fixed text, not with the docMode argument
        ' itself.
        If docMode = StringTable.GetString2(61156) Then
            Me.Text = StringTable.GetString2(926150) & _registerNumber
            If chkTuttiRegistri.Checked Then
                Me.Text = StringTable.GetString2(926236)
            End If
        Else
            Me.Text = StringTable.GetString2(926336) & _registerNumber
            If chkTuttiRegistri.Checked Then
                Me.Text = StringTable.GetString2(926424)
            End If
        End If

        ' This runs after the window title is built, so the title shows the register number held
        ' on entry.
        If _OptRegNum_0.Checked Then _registerNumber = 1
        If _OptRegNum_1.Checked Then _registerNumber = 2
        If _OptRegNum_2.Checked Then _registerNumber = 3
        If _OptRegNum_3.Checked Then _registerNumber = 4
        ' The combo's default entry, the fixed text compared here, means no group is chosen. Any
        ' other text, including a group name typed by hand, turns on the group filter with that
        ' trimmed text as the key prefix.
        If Not cmbGruppo.Text = StringTable.GetString2(115770) Then
            ISloted = True
            ' Padded or cut to exactly 15 characters, so in every seek key the article code starts
            ' at character 16. Example: "AB" becomes "AB" plus 13 spaces.
            groupKey = Mid(Trim(cmbGruppo.Text) & Space(15), 1, 15)
        Else
            ISloted = False
            groupKey = ""
        End If

        ' Opens the table that holds one header record per register. The record jump and all eight
        ' field reads below act on it, and it is closed again before any document file is opened,
        ' so it never competes with the scan areas.
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' The extra parentheses pass a copy, so this call cannot change _registerNumber. The
        ' header record number equals the register number, 1 to 4.
        ApolloAPI.sx_Go((_registerNumber))
        headerValue1 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117822)))
        headerValue2 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117842)))
        headerValue3 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117862)))
        headerValue4 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117882)))
        headerValue5 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117902)))
        headerValue6 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117922)))
        headerValue7 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117942)))
        headerValue8 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117960)))

        ' _thirdShortField keeps an integer from the header record in a form field, so the value
        ' survives this call. sx_Close then releases the header table; the eight header texts
        ' above stay in locals only.
        _thirdShortField = ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
        ApolloAPI.sx_Close()

        Dim tt As Integer
        Dim mRow As Integer
        Dim j As Integer
        Dim stRiga As String
        Dim totVal1 As Double
        Dim totVal2 As Double
        ' totQty1/totVal1 and totQty2/totVal2 are shared by every source in this call. A single
        ' listing therefore mixes goods-in, order, DDT and invoice lines into the same two
        ' quantity columns and the same running differences, computed in read order. totNet starts
        ' at 0 and only the invoice block changes it.
        Dim totQty1 As Double = 0
        Dim totQty2 As Double = 0
        totVal2 = 0
        totVal1 = 0
        totNet = 0
        ' qtySign multiplies each order, DDT and invoice quantity while the line fields are
        ' unpacked. Every branch that sets it below uses 1, so unpacked quantities keep the sign
        ' stored in the file.
        Dim qtySign As Short = 1
        Dim fileName As String
        Dim discountText As Object
        Dim netText As String

        ' An empty article code means no article filter. Otherwise a line's trimmed code must
        ' equal this text exactly, or the line must be a lot line sitting directly under a line
        ' with this code.
        Dim strCodArti As String = Trim(txtCodArticolo.Text)

        ' The two masked dates only decide which file indices are scanned. The per-document date
        ' test further down uses DateFrom and DateTo, so the two pairs must describe the same
        ' period for the listing to be complete.
        dataInizio = mskData1.Text
        dataFine = mskData2.Text

        Dim isLotRow As Boolean
        ' Characters 9-10 of each masked date give the first and last file index. CInt and CShort
        ' throw if those characters are not numeric.
        Dim iniziomese As Integer = CInt(Mid(dataInizio, 9, 2))
        Dim finemese As Short = CShort(Mid(dataFine, 9, 2))


        ' An end index below the start collapses to the start alone. Example: 12 and 03 scan only
        ' file 12.
        If finemese < iniziomese Then
            finemese = iniziomese
        End If

        Dim rnrg As Short

        ' Every kept line becomes one delimited string in this list. The whole list goes to the
        ' grid in a single AddItems call after all four sources are read, so the grid gets no rows
        ' while the files are being scanned.
        Dim gridLines As New List(Of String)

        ' ordArea, ddtArea and invArea each hold the handle of the file open in their own block.
        ' The scan code reselects the handle after every group or account seek, because those
        ' seeks make another area current.
        Dim ordArea As Short, ddtArea As Short, invArea As Short
        Dim convertedFlag As Integer


        ' Goods-in block. Besides the monthly files it opens the tertiary table, used for the
        ' account lookup, and the AO table. Both stay open for every file index in this block and
        ' are released together by sx_CloseAll at its end.
        If chkBolleCarico.Checked Then
            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.OpenReportExtraColumnAOTable("", True)
            ' intpd walks every index from start to end, both included. With start 3 and end 5 it
            ' tries the files for 3, 4 and 5, each name carrying the same formatted index. A
            ' missing index is simply skipped.
            For intpd = iniziomese To finemese
                tmpdata = Format(intpd, StringTable.GetString2(498))
                ' The file name is client code, region, spacer, source prefix, formatted index and
                ' a fixed suffix, giving one file per index.
                fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonFollowingText & tmpdata & StringTable.GetString2(177556)

                ' Dir returns an empty string for a missing file, so absent indices are skipped
                ' without error.
                If Dir(fileName) <> "" Then
                    ' The handle returned for the opened file is stored in
                    ' BatchRunner.ScanCursorOne, and the scan reselects that shared field on every
                    ' pass and after every lookup, rather than a local variable as the other
                    ' blocks do.
                    BatchRunner.ScanCursorOne = BatchRunner.TryOpenUniqueFile(fileName, "", StringTable.GetString2(396))
                    ApolloAPI.sx_GoTop()
                    ' An empty file is closed at once and adds nothing.
                    If ApolloAPI.sx_Eof() <> 0 Then
                        ApolloAPI.sx_Close()
                    Else

                        lastDoc = ""

                        ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                        firstDoc = ApolloAPI.sx_GetString(StringTable.GetString2(60826))

                        mRow = 1

                        Do ' (ok legge intera data)
                            ' Reselected on every pass because the account and group lookups
                            ' switch the current area, and field reads act on the selected area.
                            ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If


                            ' rnrg is the register number stored on the record. Val turns a blank
                            ' or non-numeric field into 0, which matches none of the four options,
                            ' so such a record is dropped whenever one of the options is checked.
                            rnrg = CShort(Val(ApolloAPI.sx_GetString(StringTable.GetString2(59744))))
                            numField = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                            docNumber = ApolloAPI.sx_GetString(StringTable.GetString2(60826))
                            docDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                            ' docType is trimmed here. It drives the two document-type exclusion
                            ' boxes below and is also the text shown in the type column of every
                            ' goods-in row.
                            docType = ApolloAPI.sx_GetString(StringTable.GetString2(61082)).Trim
                            ok = 0

                            ' The range is inclusive at both ends. It uses DateFrom and DateTo,
                            ' not the masked fields that choose which files are opened.
                            If DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateFrom, False)) >= 0 And DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateTo, False)) <= 0 Then
                                ok = 1
                            End If

                            ' A goods-in file holds records of every register. The register number
                            ' on each record must match the selected option.
                            If _OptRegNum_0.Checked And rnrg <> 1 Then ok = 0
                            If _OptRegNum_1.Checked And rnrg <> 2 Then ok = 0
                            If _OptRegNum_2.Checked And rnrg <> 3 Then ok = 0
                            If _OptRegNum_3.Checked And rnrg <> 4 Then ok = 0

                            cli = ApolloAPI.sx_GetString(StringTable.GetString2(59760)).Trim
                            ' Exact, case-sensitive match after trimming. An empty filter accepts
                            ' every customer.
                            If cnttx <> "" Then
                                If cli <> cnttx Then ok = 0
                            End If

                            ' Each of these two boxes drops goods-in documents of one fixed type.
                            ' They act independently, so with both checked both types are left
                            ' out, and they have no effect on orders, DDT or invoices.
                            If chkBolleNO_DS.Checked Then

                                If Trim(docType) = StringTable.GetString2(60808) Then ok = 0

                            End If
                            If chkBolleNO_ADD.Checked Then

                                If Trim(docType) = StringTable.GetString2(60816) Then ok = 0

                            End If

                            ' ok starts at 0, only the date check sets it to 1, and every later
                            ' filter can only clear it.
                            If ok = 1 Then

                                lastDoc = docNumber
                                ' docKind is trimmed before it is compared, so padding in the
                                ' field does not stop a match with the fixed inbound text.
                                docKind = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim
                                cli = ApolloAPI.sx_GetString(StringTable.GetString2(59760)).Trim
                                anagforn = ""
                                ' The account code is looked up only when chkShowCodConto is
                                ' checked. It stays empty when the seek finds nothing. The other
                                ' sources read it straight from the document record.
                                If showAccount Then
                                    ' The seek key is the trimmed customer code. The scan area is
                                    ' reselected straight after, because the loop reads the
                                    ' remaining document and line fields from whichever area is
                                    ' current.
                                    ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    If ApolloAPI.sx_Seek(cli) <> 0 Then
                                        anagforn = ApolloAPI.sx_GetString(StringTable.GetString2(46662)).Trim

                                    End If
                                    ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                                End If
                                ' A docKind equal to the docMode text marks the line inbound. Any
                                ' other value, blank included, marks it outbound.
                                If docKind = StringTable.GetString2(61156) Then
                                    isInbound = True
                                    isOutbound = False
                                Else
                                    isInbound = False
                                    isOutbound = True

                                End If

                                conValue = ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))

                                sign = 1
                                If isOutbound Then
                                    sign = -1
                                End If

                                ' Goods-in records carry 15 line fields. Each is padded with 164
                                ' spaces so every fixed-width slice yields blanks instead of a
                                ' short string. Layout: 1-13 code, 14-83 description, 84-99 list
                                ' price, 100-109 number, 115-119 unit, 121-136 price, 137-152
                                ' amount, 153-159 VAT code, 161-167 quantity.
                                For j = 1 To 15
                                    ' In this block tt always equals j. It only supplies the
                                    ' number appended, through the format string, to the line
                                    ' field name.
                                    tt = 1 + (j - 1)
                                    stRiga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Format(tt, StringTable.GetString2(498))) & Space(164)

                                    qtyObj = 0

                                    ' A line with the marker code has every numeric field cleared
                                    ' but keeps its description. It never reaches the grid,
                                    ' because the final test rejects the marker code.
                                    If Trim(Mid(stRiga, 1, 13)) = Trim(StringTable.GetString2(30530)) Then
                                        _entries(j).Field1 = StringTable.GetString2(30530)
                                        _entries(j).Field2 = ""
                                        _entries(j).Field3 = ""
                                        _entries(j).Field4 = ""
                                        _entries(j).Field5 = ""
                                        _entries(j).Field6 = ""
                                        qtyObj = 0
                                    Else
                                        ' Field1 is the trimmed 13-character code. Field2 turns
                                        ' the list price slice into Str text, and Field3 keeps the
                                        ' number slice as trimmed text for the Amount test below.
                                        _entries(j).Field1 = Trim(Mid(stRiga, 1, 13))
                                        _entries(j).Field2 = Str(Val(Trim(Mid(stRiga, 84, 16))))
                                        _entries(j).Field3 = Trim(Mid(stRiga, 100, 10))
                                        ' Str writes "." as the decimal separator and a leading
                                        ' space for positive values, e.g. Str(2.5) = " 2.5".
                                        ' Quantities and prices are kept in this text form and
                                        ' read back with Val, which also expects ".".
                                        qtyObj = Str(Math.Round(Val(Mid(stRiga, 161, 7)), 2))
                                        _entries(j).Field4 = qtyObj
                                        _entries(j).Field5 = Trim(Mid(stRiga, 115, 5))
                                        ' Price is rounded to the number of decimals given by
                                        ' AppState.PaymentTermsDays. The same value picks the
                                        ' display format further down.
                                        _entries(j).Field6 = Str(Math.Round(Val(Mid(stRiga, 121, 16)), AppState.PaymentTermsDays))
                                    End If

                                    ' The description is set for every line, marker lines
                                    ' included. The lot and search tests read Field7 of the
                                    ' current, previous and next line, so it must be filled before
                                    ' the second pass starts.
                                    _entries(j).Field7 = Trim(Mid(stRiga, 14, 70))

                                    ' Amount becomes a number only when Number is positive or
                                    ' starts with the given character. Otherwise the raw slice
                                    ' text is kept.
                                    If Val(_entries(j).Field3) > 0 Or Mid(_entries(j).Field3 & Space(1), 1, 1) = StringTable.GetString2(46) Then
                                        _entries(j).Field8 = Str(Val(Trim(Mid(stRiga, 137, 16))))
                                    Else
                                        _entries(j).Field8 = Trim(Mid(stRiga, 137, 16))
                                    End If

                                    ' Field9 keeps the trimmed VAT code slice. Goods-in lines
                                    ' never set Field10 or Field11, so those keep whatever the
                                    ' array held before.
                                    _entries(j).Field9 = Trim(Mid(stRiga, 153, 7))

                                Next
                                ' The filtering pass runs only after all 15 lines are unpacked,
                                ' because the lot test for line j reads the description of line j
                                ' + 1 and the code of line j - 1.
                                For j = 1 To 15

                                    ' Lines with a blank code are skipped entirely. They add no
                                    ' grid row and do not change any total or running difference.
                                    If Trim(_entries(j).Field1) <> "" Then
                                        ch2 = True

                                        ' Group filter. Code found under the group with chkEsclude
                                        ' off: kept. Found with chkEsclude on: dropped. Not found
                                        ' with chkEsclude off: dropped. Not found with chkEsclude
                                        ' on: kept.
                                        If ISloted Then

                                            ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                                            seekKey = groupKey & _entries(j).Field1
                                            If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                                                If chkEsclude.Checked = False Then
                                                    ch2 = True
                                                Else
                                                    ch2 = False
                                                End If
                                            Else
                                                If chkEsclude.Checked = False Then
                                                    ch2 = False
                                                Else
                                                    ch2 = True
                                                End If

                                            End If

                                            ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                                        End If
                                        ' Gross is 0 when either quantity or price is blank.
                                        If Trim(_entries(j).Field4) = "" Or Trim(_entries(j).Field6) = "" Then
                                            ArtBrutto = 0
                                            If Trim(_entries(j).Field6) = "" Then scor = 0
                                        Else

                                            ' scor takes the rounded price back from its Str text.
                                            ' The gross value is quantity times this price, so a
                                            ' quantity of 4 at 2.50 gives 10.
                                            scor = Val(_entries(j).Field6)

                                            ArtBrutto = Val(_entries(j).Field4) * scor

                                        End If

                                        ' totRigaText always uses one fixed format. Only the price
                                        ' text strPrz1 follows the decimal count chosen in the
                                        ' Select Case below.
                                        totRigaText = Format(ArtBrutto, StringTable.GetString2(60400))
                                        strPrz1 = Format(scor, StringTable.GetString2(60400))

                                        ' The display format depends on the decimal count 0 to 4.
                                        ' Any other count keeps the format set just above.
                                        Select Case AppState.PaymentTermsDays
                                            ' In goods-in, decimal counts 3 and 4 share one price
                                            ' format. The order, DDT and invoice blocks give count
                                            ' 4 its own price format.
                                            Case 0
                                                strPrz1 = Format(scor, StringTable.GetString2(60344))
                                            Case 1
                                                strPrz1 = Format(scor, StringTable.GetString2(60370))
                                            Case 2
                                                strPrz1 = Format(scor, StringTable.GetString2(60400))
                                            Case 3
                                                strPrz1 = Format(scor, StringTable.GetString2(60432))
                                            Case 4
                                                strPrz1 = Format(scor, StringTable.GetString2(60432))
                                        End Select
                                        ' Goods-in lines carry no discount, so the discount and
                                        ' net columns stay empty.
                                        discountText = ""
                                        netText = ""
                                        ' intDir stays -1 unless lot mode finds a lot marker on
                                        ' the next line. A value of -1 or 0 means the next line
                                        ' gives no search match.
                                        intDir = -1

                                        isLotRow = False
                                        ' In lot mode a line is kept only if it or the next line
                                        ' contains the lot marker. When the next line is a lot
                                        ' line, a search match in its description also counts for
                                        ' this line (intDir). A lot line directly below the
                                        ' requested article passes the article filter through
                                        ' isLotRow.
                                        If chkLotti.Checked Then
                                            lotPos = InStr(1, _entries(j).Field7, StringTable.GetString2(59996))
                                            lotPosNext = InStr(1, _entries(j + 1).Field7, StringTable.GetString2(59996))

                                            If lotPos <= 0 And lotPosNext <= 0 Then ch2 = False
                                            ' Goods-in search ignores case because both sides are
                                            ' upper-cased. The order, DDT and invoice blocks
                                            ' compare the text as typed, under the module's Option
                                            ' Compare setting.
                                            If lotPosNext > 0 Then intDir = InStr(1, _entries(j + 1).Field7.ToString.Trim.ToUpper, txtRicerca.Text.Trim.ToUpper)
                                            If lotPos > 0 Then
                                                If Trim(_entries(j - 1).Field1) = strCodArti And strCodArti <> "" Then isLotRow = True
                                            End If
                                        End If
                                        ' Empty search text disables this filter. intDir starts at
                                        ' -1, so without lot mode only this line's own description
                                        ' is searched.
                                        If Trim(txtRicerca.Text) <> "" Then
                                            searchPos = InStr(1, _entries(j).Field7.ToString.Trim.ToUpper, txtRicerca.Text.Trim.ToUpper)
                                            If searchPos <= 0 And intDir <= 0 Then

                                                ch2 = False

                                            End If
                                        End If

                                        ' All three conditions must hold: the code is not the
                                        ' marker code, the code is not empty, and ch2 is still
                                        ' True after the group, lot and search filters.
                                        If Trim(_entries(j).Field1) <> Trim(StringTable.GetString2(30530)) And _entries(j).Field1 <> "" And ch2 Then


                                            If Trim(_entries(j).Field1) = strCodArti Or strCodArti = "" Or isLotRow Then

                                                ' Field4 is never blank here, because only marker
                                                ' lines get a blank quantity and they were rejected
                                                ' just above. The quantity text uses the format
                                                ' shared by every quantity cell.
                                                qtyText = Format(Math.Round(CDbl(Trim(_entries(j).Field4)), 2), StringTable.GetString2(118088))
                                                ' Inbound lines feed totQty1/totVal1 and put the
                                                ' quantity in the first quantity column. Outbound
                                                ' lines feed totQty2/totVal2 and the second column.
                                                ' The running quantity difference is first minus
                                                ' second; the value difference is second minus
                                                ' first. Example: in 10 at 2.00 (20.00), then out 4
                                                ' at 3.00 (12.00), gives a quantity difference of 6
                                                ' and a value difference of -8.
                                                If isInbound Then

                                                    totQty1 = totQty1 + Val(_entries(j).Field4)
                                                    totVal1 = totVal1 + ArtBrutto

                                                    stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                    stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))
                                                    ' Fields in order: a fixed leading text, date, code,
                                                    ' description, number, price, unit, the quantity in
                                                    ' the first quantity slot, gross, document type,
                                                    ' running quantity and value differences, the empty
                                                    ' discount and net, register number, customer and
                                                    ' account.
                                                    gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(j).Field1 +
                                                        StringTable.GetString2(11550) + _entries(j).Field7 + StringTable.GetString2(11550) + docNumber +
                                                        StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(j).Field5 +
                                                        StringTable.GetString2(11550) + qtyText + StringTable.GetString2(11550) + StringTable.GetString2(11550) + totRigaText +
                                                        StringTable.GetString2(386766) + docType + StringTable.GetString2(11550) + stDiffQty +
                                                        StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                        StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                        StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))
                                                Else
                                                    ' The outbound row puts an empty slot before the
                                                    ' quantity so the value lands in the second quantity
                                                    ' column. Otherwise the field order matches the
                                                    ' inbound row.
                                                    totQty2 = totQty2 + Val(_entries(j).Field4)
                                                    totVal2 = totVal2 + ArtBrutto

                                                    stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                    stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                    gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(j).Field1 +
                                                        StringTable.GetString2(11550) + _entries(j).Field7 + StringTable.GetString2(11550) + docNumber +
                                                        StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(j).Field5 +
                                                        StringTable.GetString2(11550) + StringTable.GetString2(11550) + qtyText + StringTable.GetString2(11550) +
                                                        StringTable.GetString2(11550) + totRigaText + StringTable.GetString2(11550) + docType +
                                                        StringTable.GetString2(11550) + stDiffQty + StringTable.GetString2(11550) + stDiffVal +
                                                        StringTable.GetString2(11550) + discountText + StringTable.GetString2(11550) + netText +
                                                        StringTable.GetString2(11550) + CStr(_registerNumber) + StringTable.GetString2(11550) + cli +
                                                        StringTable.GetString2(11550) + Trim(anagforn))
                                                End If


                                            End If
                                        End If
                                    End If
                                Next j
                                ' After a kept document the scan area is reselected, since a group
                                ' seek may have left BatchRunner.PrimaryCursor current, and only
                                ' then advanced by one record.
                                ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                            Else
                                ' A rejected document just advances. Both branches stop on Eof
                                ' right after the skip, so the Eof test at the top of the loop
                                ' only matters when a pass starts at the end of the file.
                                ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                                ApolloAPI.sx_Skip(1)
                                If ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If

                            End If

                        Loop

                        ' Each monthly file is closed before the next index is tried. The tertiary
                        ' and AO tables stay open until the sx_CloseAll below.
                        ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                        ApolloAPI.sx_Close()

                    End If
                End If

            Next


            ' Closes every area, lookup areas included. Each following block starts by calling
            ' OpenReportExtraColumnAOTable before its group seeks on BatchRunner.PrimaryCursor.
            ApolloAPI.sx_CloseAll()

        End If


        ' Orders block. Its file prefix depends on _registerNumber, so each register has its own
        ' order files and, unlike goods-in, no register number is tested per record.
        If chkOrdini.Checked Then

            BatchRunner.OpenReportExtraColumnAOTable("", True)

            ' A _registerNumber outside 1 to 4 matches no case, which leaves ordPrefix unset for
            ' the file names below.
            Select Case _registerNumber
                Case 1
                    ordArea = BatchRunner.ScanCursorFive
                    ordPrefix = AppState.ButtonLinkText
                Case 2
                    ordArea = BatchRunner.ReportExtraColumnBBArea
                    ordPrefix = AppState.ButtonSplitText
                Case 3
                    ordArea = BatchRunner.ReportExtraColumnBFArea
                    ordPrefix = AppState.ButtonUnlinkText
                Case 4
                    ordArea = BatchRunner.ReportExtraColumnBGArea
                    ordPrefix = AppState.OrderFilePrefix4
            End Select

            For intpd = iniziomese To finemese
                tmpdata = Format(intpd, StringTable.GetString2(498))
                fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & ordPrefix & tmpdata & StringTable.GetString2(177556)

                If Dir(fileName) <> "" Then
                    ' The area value picked in the Select Case above is replaced by the handle
                    ' returned here.
                    ordArea = BatchRunner.TryOpenUniqueFile(fileName, "", StringTable.GetString2(396))
                    ApolloAPI.sx_GoTop()
                    mRow = 1
                    firstDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    lastDoc = ""

                    Do ' (ok legge intera data)
                        ApolloAPI.sx_Select(ordArea)
                        If ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        docNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        docDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))

                        ' The conversion field is trimmed and upper-cased before Val. Any positive
                        ' number in it marks the order as converted, and only converted orders are
                        ' affected by the check box below.
                        convStr = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim)

                        ok = 0

                        If DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateFrom, False)) >= 0 And DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateTo, False)) <= 0 Then
                            ok = 1
                        End If
                        ' Val of a blank or non-numeric field is 0, so such orders count as not
                        ' converted and stay in the listing.
                        If Val(convStr) > 0 And chkOrdiniConv.Checked Then
                            ok = 0
                        End If

                        ' Orders, DDT and invoices read the customer from a different field than
                        ' goods-in. The value is trimmed before the customer filter and again when
                        ' the row is built.
                        cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                        If cnttx <> "" Then
                            If cli <> cnttx Then ok = 0
                        End If

                        If ok = 1 Then
                            lastDoc = docNumber
                            docKind = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                            cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                            ' The account comes straight from the order record, not from a lookup.
                            ' It is kept untrimmed here and only trimmed when the grid line is
                            ' built.
                            anagforn = ApolloAPI.sx_GetString(StringTable.GetString2(29926))

                            ' docKind is compared as read, without trimming, so the field must
                            ' match the fixed kind text exactly, including any padding.
                            If docKind = StringTable.GetString2(50548) Then
                                isKind = True
                                qtySign = 1
                            Else
                                isKind = False
                                qtySign = 1
                            End If

                            ' Orders read 16 line fields, one more than goods-in, because mRow is
                            ' always 1 and tt runs from 1 to 16. The slices match goods-in, plus a
                            ' unit flag at 120 and a VAT flag at 160.
                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                ' The discount field name appends tt as plain digits, while the
                                ' line field name passes tt through the format string. Each must
                                ' match the field names in the file.
                                _rowAmounts(tt) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & tt)
                                ' Unlike goods-in, the line text is not padded. Mid returns a
                                ' shorter or empty string past the end, and Val of an empty slice
                                ' gives 0, so short fields read as zero or blank.
                                stRiga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Format(tt, StringTable.GetString2(498)))
                                _entries(tt).Field1 = Trim(Mid(stRiga, 1, 13))
                                _entries(tt).Field7 = Trim(Mid(stRiga, 14, 70))

                                ' A line with no code still gets its description in Field7. The
                                ' flags take the same text a line gets when its flag character
                                ' matches, and all numeric fields are blank, so the Field1 test in
                                ' the next pass skips the line.
                                If Trim(_entries(tt).Field1) = "" Then
                                    _entries(tt).Field2 = ""
                                    _entries(tt).Field3 = ""
                                    _entries(tt).Field4 = ""
                                    _entries(tt).Field5 = ""
                                    _entries(tt).Field10 = StringTable.GetString2(1580)
                                    _entries(tt).Field6 = ""
                                    _entries(tt).Field8 = ""
                                    _entries(tt).Field9 = ""
                                    _entries(tt).Field11 = StringTable.GetString2(1580)
                                Else
                                    ' FormatDecimal gives the list price two decimals here. The
                                    ' invoice block uses Str with Math.Round for the same field.
                                    _entries(tt).Field2 = AmountFormatter.FormatDecimal(CDec(Val(Mid(stRiga, 84, 16))), 2)

                                    ' When the number slice reads as 0, Number and Amount keep
                                    ' their raw text, and Amount is not even trimmed. Otherwise
                                    ' Number keeps only its integer part, so 12.7 becomes " 12".
                                    If Not Val(Mid(stRiga, 100, 10)) = 0 Then
                                        _entries(tt).Field3 = Str(Int(Val(Mid(stRiga, 100, 10))))
                                        _entries(tt).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(stRiga, 137, 16))), 2)
                                    Else
                                        _entries(tt).Field3 = Trim(Mid(stRiga, 100, 10))
                                        _entries(tt).Field8 = Mid(stRiga, 137, 16)
                                    End If

                                    ' Quantity is rounded to two decimals after qtySign is
                                    ' applied. A slice of 3.456 gives " 3.46", and the leading
                                    ' space is later removed by Trim or ignored by Val.
                                    _entries(tt).Field4 = Str(Math.Round(Val(Mid(stRiga, 161, 7)) * qtySign, 2))
                                    _entries(tt).Field5 = Trim(Mid(stRiga, 115, 5))
                                    ' Field10 takes one of two fixed texts depending on character
                                    ' 120, and Field11 does the same for character 160.
                                    If Mid(stRiga, 120, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field10 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field10 = StringTable.GetString2(16796)
                                    End If

                                    ' Price is rounded to AppState.PaymentTermsDays decimals. With
                                    ' 2, a slice of 12.3456 becomes " 12.35".
                                    _entries(tt).Field6 = Str(Math.Round(Val(Mid(stRiga, 121, 16)), AppState.PaymentTermsDays))
                                    _entries(tt).Field9 = Trim(Mid(stRiga, 153, 7))
                                    If Mid(stRiga, 160, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field11 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field11 = StringTable.GetString2(16796)
                                    End If
                                End If

                            Next j

                            ' Filtering starts only after all 16 lines are unpacked, because the
                            ' lot test reads the description of line tt + 1 and the code of line
                            ' tt - 1.
                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                If Trim(_entries(tt).Field1) <> "" Then

                                    ch2 = True

                                    If ISloted Then

                                        ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                                        seekKey = groupKey & _entries(tt).Field1
                                        If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                                            If chkEsclude.Checked = False Then
                                                ch2 = True
                                            Else
                                                ch2 = False
                                            End If
                                        Else
                                            If chkEsclude.Checked = False Then
                                                ch2 = False
                                            Else
                                                ch2 = True
                                            End If
                                        End If

                                        ApolloAPI.sx_Select(ordArea)
                                    End If

                                    ' scPerc is the raw discount stored for this line number. A
                                    ' stored 0 leaves the net value equal to price times quantity.
                                    scor = Val(_entries(tt).Field6)
                                    scPerc = _rowAmounts(tt)
                                    ' Discounts above 500 are stored with 500 added, and removing
                                    ' it gives the percentage. Example: 510 means 10%. Net is
                                    ' (price - price * percent / 100) * quantity, so price 20, 10%
                                    ' and quantity 3 give (20 - 2) * 3 = 54.
                                    If scPerc > 500 Then
                                        scPerc = _rowAmounts(tt) - 500
                                    End If
                                    discountText = Format(scPerc, StringTable.GetString2(60400))
                                    ' scAmount is the discount per unit. With price 20 and 10
                                    ' percent it is 2, and the net value then multiplies the
                                    ' remaining 18 by the quantity.
                                    scAmount = scor * (scPerc / 100)
                                    netValue = (scor - scAmount) * Val(_entries(tt).Field4)
                                    netText = Format(netValue, StringTable.GetString2(60400))

                                    ' Decimal counts without a case here keep the discount and net
                                    ' formats set just above.
                                    Select Case AppState.PaymentTermsDays
                                        Case 0
                                            strPrz1 = Format(scor, StringTable.GetString2(60344))
                                            discountText = Format(scPerc, StringTable.GetString2(60344))
                                            netText = Format(netValue, StringTable.GetString2(60344))
                                        Case 1
                                            strPrz1 = Format(scor, StringTable.GetString2(60370))
                                            discountText = Format(scPerc, StringTable.GetString2(60370))
                                            netText = Format(netValue, StringTable.GetString2(60370))
                                        Case 3
                                            strPrz1 = Format(scor, StringTable.GetString2(60432))
                                            discountText = Format(scPerc, StringTable.GetString2(60432))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                        Case 4
                                            ' For count 4 the price and discount use their own
                                            ' format, but the net value reuses the format of count
                                            ' 3.
                                            strPrz1 = Format(scor, StringTable.GetString2(60466))
                                            discountText = Format(scPerc, StringTable.GetString2(60466))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                    End Select

                                    ' Gross uses the undiscounted price and is what feeds the
                                    ' totals and running differences. The discounted net is only
                                    ' shown in its own column.
                                    ArtBrutto = Val(_entries(tt).Field4) * Val(_entries(tt).Field6)
                                    totRigaText = Format(ArtBrutto, StringTable.GetString2(60400))

                                    ' Both lot flags are reset for each line, so a match on one
                                    ' line never carries over to the next.
                                    intDir = -1
                                    isLotRow = False
                                    If chkLotti.Checked Then

                                        lotPos = InStr(1, _entries(tt).Field7, StringTable.GetString2(59996))
                                        lotPosNext = InStr(1, _entries(tt + 1).Field7, StringTable.GetString2(59996))
                                        If lotPos <= 0 And lotPosNext <= 0 Then ch2 = False

                                        If lotPosNext > 0 Then intDir = InStr(1, _entries(tt + 1).Field7, txtRicerca.Text)

                                        If lotPos > 0 Then
                                            If Trim(_entries(tt - 1).Field1) = strCodArti And strCodArti <> "" Then isLotRow = True

                                        End If

                                    End If

                                    If Trim(txtRicerca.Text) <> "" Then

                                        searchPos = InStr(1, _entries(tt).Field7, txtRicerca.Text)

                                        If searchPos <= 0 And intDir <= 0 Then ch2 = False

                                    End If

                                    If Trim(_entries(tt).Field1) <> Trim(StringTable.GetString2(30530)) And Trim(_entries(tt).Field1) <> "" And ch2 Then

                                        If Trim(_entries(tt).Field1) = strCodArti Or strCodArti = "" Or isLotRow Then

                                            ' Field4 always holds Str text for a line with a code,
                                            ' so CDbl has a number to parse. The DDT and invoice
                                            ' blocks use Val for the same step.
                                            qtyText = Format(Math.Round(CDbl(Trim(_entries(tt).Field4)), 2), StringTable.GetString2(118088))

                                            ' Lines of the matched kind go to totQty2/totVal2 and
                                            ' the second quantity column, and show docKind. All
                                            ' other lines go to totQty1/totVal1 and the first
                                            ' column, with the fixed kindText label. qtySign is 1
                                            ' in both branches, so no quantity is negated.
                                            If isKind Then

                                                qtyVal = Val(_entries(tt).Field4)
                                                totQty2 = totQty2 + Val(_entries(tt).Field4)
                                                totVal2 = totVal2 + ArtBrutto

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + StringTable.GetString2(11550) + qtyText + StringTable.GetString2(386766) +
                                                    totRigaText + StringTable.GetString2(11550) + docKind + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))

                                            Else
                                                ' Lines of any other kind show this fixed label in
                                                ' the type column instead of their own docKind.
                                                kindText = StringTable.GetString2(926526)
                                                qtyVal = Val(_entries(tt).Field4)
                                                totQty1 = totQty1 + Val(_entries(tt).Field4)
                                                totVal1 = totVal1 + ArtBrutto

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + qtyText + StringTable.GetString2(11550) + StringTable.GetString2(11550) +
                                                    totRigaText + StringTable.GetString2(386766) + kindText + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))

                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                            ' No Eof test after this skip. The check at the top of the loop ends
                            ' it on the next pass.
                            ApolloAPI.sx_Select(ordArea)
                            ApolloAPI.sx_Skip(1)

                        Else
                            ' A rejected order advances and stops on Eof. A kept order only
                            ' advances, and the Eof test at the top of the loop then ends the
                            ' scan.
                            ApolloAPI.sx_Select(ordArea)
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If

                        End If

                    Loop

                    ApolloAPI.sx_Select(ordArea)
                    ApolloAPI.sx_Close()

                End If

            Next


            ' Closes every area, including the AO table opened at the start of this block, so the
            ' DDT block has to reopen it before its group seeks.
            ApolloAPI.sx_CloseAll()
        End If 'ordini

        ' The DDT block follows the orders block step by step. Only the file prefixes and areas
        ' per register, the matched kind text and the converted-document check box differ.
        If chkDDT.Checked Then 'ddt

            BatchRunner.OpenReportExtraColumnAOTable("", True)

            Select Case _registerNumber
                Case 1
                    ddtArea = BatchRunner.ReportExtraColumnADArea
                    ddtPrefix = AppState.ButtonAllText
                Case 2
                    ddtArea = BatchRunner.Setting68
                    ddtPrefix = AppState.ButtonChartText
                Case 3
                    ddtArea = BatchRunner.TertiaryBatchIndex
                    ddtPrefix = AppState.ButtonYesterdayText
                Case 4
                    ddtArea = BatchRunner.ScanCursor
                    ddtPrefix = AppState.DdtFilePrefix4
            End Select

            For intpd = iniziomese To finemese
                tmpdata = Format(intpd, StringTable.GetString2(498))
                fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & ddtPrefix & tmpdata & StringTable.GetString2(177556)

                If Dir(fileName) <> "" Then
                    ' The area chosen by register above is replaced by the handle of the file just
                    ' opened, and every later reselect in this block uses that handle.
                    ddtArea = BatchRunner.TryOpenUniqueFile(fileName, "", StringTable.GetString2(396))
                    ApolloAPI.sx_GoTop()
                    mRow = 1
                    firstDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    lastDoc = ""

                    Do ' (ok legge intera data)
                        ApolloAPI.sx_Select(ddtArea)
                        If ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        docNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        docDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                        ' As with orders, the conversion field is trimmed and upper-cased before
                        ' Val reads it as a number.
                        convStr = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim)

                        ok = 0

                        If DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateFrom, False)) >= 0 And DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateTo, False)) <= 0 Then
                            ok = 1
                        End If
                        ' As with orders: a blank or non-numeric field reads as 0, so the note
                        ' stays in.
                        If Val(convStr) > 0 And chkConvertiti.Checked Then
                            ok = 0
                        End If

                        cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                        If cnttx <> "" Then
                            If cli <> cnttx Then ok = 0
                        End If

                        If ok = 1 Then
                            lastDoc = docNumber
                            anagforn = ApolloAPI.sx_GetString(StringTable.GetString2(29926))
                            cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                            docKind = ApolloAPI.sx_GetString(StringTable.GetString2(61138))

                            ' The kind field is compared without trimming. A match sends the line
                            ' to the second quantity column and shows docKind itself in the type
                            ' column.
                            If docKind = StringTable.GetString2(54286) Then
                                isKind = True
                                qtySign = 1
                            Else
                                isKind = False
                                qtySign = 1
                            End If

                            ' Same 16-line unpack as orders: the discount for each line number
                            ' goes to _rowAmounts, and the fixed-width slices go to _entries.
                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                _rowAmounts(tt) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & tt)
                                stRiga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Format(tt, StringTable.GetString2(498)))
                                _entries(tt).Field1 = Trim(Mid(stRiga, 1, 13))
                                _entries(tt).Field7 = Trim(Mid(stRiga, 14, 70))

                                If Trim(_entries(tt).Field1) = "" Then
                                    _entries(tt).Field2 = ""
                                    _entries(tt).Field3 = ""
                                    _entries(tt).Field4 = ""
                                    _entries(tt).Field5 = ""
                                    _entries(tt).Field10 = StringTable.GetString2(1580)
                                    _entries(tt).Field6 = ""
                                    _entries(tt).Field8 = ""
                                    _entries(tt).Field9 = ""
                                    _entries(tt).Field11 = StringTable.GetString2(1580)
                                Else
                                    _entries(tt).Field2 = AmountFormatter.FormatDecimal(CDec(Val(Mid(stRiga, 84, 16))), 2)

                                    If Not Val(Mid(stRiga, 100, 10)) = 0 Then
                                        _entries(tt).Field3 = Str(Int(Val(Mid(stRiga, 100, 10))))
                                        _entries(tt).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(stRiga, 137, 16))), 2)
                                    Else
                                        _entries(tt).Field3 = Trim(Mid(stRiga, 100, 10))
                                        _entries(tt).Field8 = Mid(stRiga, 137, 16)
                                    End If

                                    _entries(tt).Field4 = Str(Math.Round(Val(Mid(stRiga, 161, 7)) * qtySign, 2))
                                    _entries(tt).Field5 = Trim(Mid(stRiga, 115, 5))
                                    If Mid(stRiga, 120, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field10 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field10 = StringTable.GetString2(16796)
                                    End If

                                    _entries(tt).Field6 = Str(Math.Round(Val(Mid(stRiga, 121, 16)), AppState.PaymentTermsDays))
                                    _entries(tt).Field9 = Trim(Mid(stRiga, 153, 7))
                                    If Mid(stRiga, 160, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field11 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field11 = StringTable.GetString2(16796)
                                    End If
                                End If

                            Next j

                            ' Same filtering pass as orders: group seek, discount and net, lot and
                            ' search tests, then the code and article tests.
                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                If Trim(_entries(tt).Field1) <> "" Then

                                    ch2 = True

                                    If ISloted Then

                                        ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                                        seekKey = groupKey & _entries(tt).Field1
                                        If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                                            If chkEsclude.Checked = False Then
                                                ch2 = True
                                            Else
                                                ch2 = False
                                            End If
                                        Else
                                            If chkEsclude.Checked = False Then
                                                ch2 = False
                                            Else
                                                ch2 = True
                                            End If
                                        End If

                                        ApolloAPI.sx_Select(ddtArea)
                                    End If

                                    ' Discounts above 500 are decoded as in the orders block, so
                                    ' 525 gives 25 percent. At price 8 and quantity 2 the net is
                                    ' (8 - 2) * 2 = 12.
                                    scor = Val(_entries(tt).Field6)
                                    scPerc = _rowAmounts(tt)
                                    If scPerc > 500 Then
                                        scPerc = _rowAmounts(tt) - 500
                                    End If
                                    discountText = Format(scPerc, StringTable.GetString2(60400))
                                    scAmount = scor * (scPerc / 100)
                                    netValue = (scor - scAmount) * Val(_entries(tt).Field4)
                                    netText = Format(netValue, StringTable.GetString2(60400))

                                    Select Case AppState.PaymentTermsDays
                                        Case 0
                                            strPrz1 = Format(scor, StringTable.GetString2(60344))
                                            discountText = Format(scPerc, StringTable.GetString2(60344))
                                            netText = Format(netValue, StringTable.GetString2(60344))
                                        Case 1
                                            strPrz1 = Format(scor, StringTable.GetString2(60370))
                                            discountText = Format(scPerc, StringTable.GetString2(60370))
                                            netText = Format(netValue, StringTable.GetString2(60370))
                                        Case 3
                                            strPrz1 = Format(scor, StringTable.GetString2(60432))
                                            discountText = Format(scPerc, StringTable.GetString2(60432))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                        Case 4
                                            strPrz1 = Format(scor, StringTable.GetString2(60466))
                                            discountText = Format(scPerc, StringTable.GetString2(60466))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                    End Select

                                    ' Gross uses the undiscounted price, so the 12 net above still
                                    ' adds a gross of 16 to the totals.
                                    ArtBrutto = Val(_entries(tt).Field4) * Val(_entries(tt).Field6)
                                    totRigaText = Format(ArtBrutto, StringTable.GetString2(60400))

                                    intDir = -1
                                    isLotRow = False
                                    If chkLotti.Checked Then

                                        lotPos = InStr(1, _entries(tt).Field7, StringTable.GetString2(59996))
                                        lotPosNext = InStr(1, _entries(tt + 1).Field7, StringTable.GetString2(59996))
                                        If lotPos <= 0 And lotPosNext <= 0 Then ch2 = False

                                        If lotPosNext > 0 Then intDir = InStr(1, _entries(tt + 1).Field7, txtRicerca.Text)

                                        If lotPos > 0 Then
                                            If Trim(_entries(tt - 1).Field1) = strCodArti And strCodArti <> "" Then isLotRow = True

                                        End If

                                    End If

                                    If Trim(txtRicerca.Text) <> "" Then

                                        searchPos = InStr(1, _entries(tt).Field7, txtRicerca.Text)

                                        If searchPos <= 0 And intDir <= 0 Then ch2 = False

                                    End If

                                    If Trim(_entries(tt).Field1) <> Trim(StringTable.GetString2(30530)) And Trim(_entries(tt).Field1) <> "" And ch2 Then

                                        If Trim(_entries(tt).Field1) = strCodArti Or strCodArti = "" Or isLotRow Then

                                            ' Val is used here, so a blank quantity reads as 0
                                            ' instead of raising an error.
                                            qtyText = Format(Math.Round(Val(Trim(_entries(tt).Field4)), 2), StringTable.GetString2(118088))

                                            If isKind Then

                                                qtyVal = Val(_entries(tt).Field4)
                                                totQty2 = totQty2 + Val(_entries(tt).Field4)
                                                totVal2 = totVal2 + ArtBrutto

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + StringTable.GetString2(11550) + qtyText + StringTable.GetString2(386766) +
                                                    totRigaText + StringTable.GetString2(11550) + docKind + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))

                                            Else
                                                ' Non-matching DDT lines get the same fixed label as
                                                ' orders and add to the first quantity and value
                                                ' totals.
                                                kindText = StringTable.GetString2(926526)
                                                qtyVal = Val(_entries(tt).Field4)
                                                totQty1 = totQty1 + Val(_entries(tt).Field4)
                                                totVal1 = totVal1 + ArtBrutto

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + qtyText + StringTable.GetString2(11550) + StringTable.GetString2(11550) +
                                                    totRigaText + StringTable.GetString2(386766) + kindText + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))
                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                            ApolloAPI.sx_Select(ddtArea)
                            ApolloAPI.sx_Skip(1)

                        Else
                            ApolloAPI.sx_Select(ddtArea)
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If

                        End If

                    Loop

                    ApolloAPI.sx_Select(ddtArea)
                    ApolloAPI.sx_Close()

                End If

            Next


            ' Closes all areas, the AO table included, before the invoice block reopens it.
            ApolloAPI.sx_CloseAll()
        End If 'solo ddt

        ' Invoice block. It picks only a file prefix per register, with no area preset, and has no
        ' converted-document check box.
        If ChkFatture.Checked Then

            BatchRunner.OpenReportExtraColumnAOTable("", True)

            Select Case _registerNumber
                Case 1
                    fatPrefix = AppState.ButtonIgnoreText
                Case 2
                    fatPrefix = AppState.ButtonGridText
                Case 3
                    fatPrefix = AppState.ButtonTodayText
                Case 4
                    fatPrefix = AppState.ButtonWeekText
            End Select

            For intpd = iniziomese To finemese
                tmpdata = Format(intpd, StringTable.GetString2(498))
                fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & fatPrefix & tmpdata & StringTable.GetString2(177556)

                If Dir(fileName) <> "" Then
                    ' invArea takes the handle returned for the opened file. The scan below
                    ' reselects it after every group seek.
                    invArea = BatchRunner.TryOpenUniqueFile(fileName, "", StringTable.GetString2(396))
                    ApolloAPI.sx_GoTop()
                    mRow = 1
                    firstDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    lastDoc = ""

                    Do ' (ok legge intera data)
                        ApolloAPI.sx_Select(invArea)
                        If ApolloAPI.sx_Eof() <> 0 Then
                            Exit Do
                        End If
                        docNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        docDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
                        convertedFlag = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim))

                        ok = 0

                        If DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateFrom, False)) >= 0 And DateTime.Compare(AppHelpers.ParseDate(docDate, False), AppHelpers.ParseDate(DateTo, False)) <= 0 Then
                            ok = 1
                        End If

                        cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                        If cnttx <> "" Then
                            If cli <> cnttx Then ok = 0
                        End If

                        If ok = 1 Then
                            lastDoc = docNumber
                            docKind = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                            cli = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
                            anagforn = ApolloAPI.sx_GetString(StringTable.GetString2(29926))

                            ' A kind match sends the line to the second quantity column and adds
                            ' its net to totNet. Any other kind subtracts its net.
                            If docKind = StringTable.GetString2(54278) Then
                                isKind = True
                                qtySign = 1
                            Else
                                isKind = False
                                qtySign = 1
                            End If

                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                _rowAmounts(tt) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & tt)
                                stRiga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Format(tt, StringTable.GetString2(498)))
                                _entries(tt).Field1 = Trim(Mid(stRiga, 1, 13))
                                _entries(tt).Field7 = Trim(Mid(stRiga, 14, 70))

                                If Trim(_entries(tt).Field1) = "" Then
                                    _entries(tt).Field2 = ""
                                    _entries(tt).Field3 = ""
                                    _entries(tt).Field4 = ""
                                    _entries(tt).Field5 = ""
                                    _entries(tt).Field10 = StringTable.GetString2(1580)
                                    _entries(tt).Field6 = ""
                                    _entries(tt).Field8 = ""
                                    _entries(tt).Field9 = ""
                                    _entries(tt).Field11 = StringTable.GetString2(1580)
                                Else
                                    ' Invoices round the list price and the amount with Math.Round
                                    ' and Str, so these fields keep Str's leading space and "."
                                    ' separator.
                                    _entries(tt).Field2 = Str(Math.Round(Val(Mid(stRiga, 84, 16)), 2))

                                    If Not Val(Mid(stRiga, 100, 10)) = 0 Then
                                        _entries(tt).Field3 = Str(Int(Val(Mid(stRiga, 100, 10))))
                                        _entries(tt).Field8 = Str(Math.Round(Val(Mid(stRiga, 137, 16)), 2))
                                    Else
                                        _entries(tt).Field3 = Trim(Mid(stRiga, 100, 10))
                                        _entries(tt).Field8 = Mid(stRiga, 137, 16)
                                    End If

                                    _entries(tt).Field4 = Str(Math.Round(Val(Mid(stRiga, 161, 7)) * qtySign, 2))
                                    _entries(tt).Field5 = Trim(Mid(stRiga, 115, 5))
                                    If Mid(stRiga, 120, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field10 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field10 = StringTable.GetString2(16796)
                                    End If

                                    _entries(tt).Field6 = Str(Math.Round(Val(Mid(stRiga, 121, 16)), AppState.PaymentTermsDays))
                                    _entries(tt).Field9 = Trim(Mid(stRiga, 153, 7))
                                    If Mid(stRiga, 160, 1) = StringTable.GetString2(1580) Then
                                        _entries(tt).Field11 = StringTable.GetString2(1580)
                                    Else
                                        _entries(tt).Field11 = StringTable.GetString2(16796)
                                    End If
                                End If

                            Next j


                            For j = mRow To mRow + 15

                                tt = 1 + (j - mRow)
                                If Trim(_entries(tt).Field1) <> "" Then
                                    ch2 = True
                                    If ISloted Then

                                        ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                                        seekKey = groupKey & _entries(tt).Field1
                                        If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                                            If chkEsclude.Checked = False Then
                                                ch2 = True
                                            Else
                                                ch2 = False
                                            End If
                                        Else
                                            If chkEsclude.Checked = False Then
                                                ch2 = False
                                            Else
                                                ch2 = True
                                            End If
                                        End If

                                        ApolloAPI.sx_Select(invArea)
                                    End If
                                    scor = Val(_entries(tt).Field6)
                                    ' Here the price text gets a default format before the Select
                                    ' Case, so decimal count 2 or any count without a case keeps
                                    ' this format.
                                    strPrz1 = Format(scor, StringTable.GetString2(60400))
                                    scPerc = _rowAmounts(tt)
                                    If scPerc > 500 Then
                                        scPerc = _rowAmounts(tt) - 500
                                    End If
                                    discountText = Format(scPerc, StringTable.GetString2(60400))
                                    scAmount = scor * (scPerc / 100)
                                    netValue = (scor - scAmount) * Val(_entries(tt).Field4)
                                    netText = Format(netValue, StringTable.GetString2(60400))

                                    Select Case AppState.PaymentTermsDays
                                        Case 0
                                            strPrz1 = Format(scor, StringTable.GetString2(60344))
                                            discountText = Format(scPerc, StringTable.GetString2(60344))
                                            netText = Format(netValue, StringTable.GetString2(60344))
                                        Case 1
                                            strPrz1 = Format(scor, StringTable.GetString2(60370))
                                            discountText = Format(scPerc, StringTable.GetString2(60370))
                                            netText = Format(netValue, StringTable.GetString2(60370))
                                        Case 3
                                            strPrz1 = Format(scor, StringTable.GetString2(60432))
                                            discountText = Format(scPerc, StringTable.GetString2(60432))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                        Case 4
                                            strPrz1 = Format(scor, StringTable.GetString2(60466))
                                            discountText = Format(scPerc, StringTable.GetString2(60466))
                                            netText = Format(netValue, StringTable.GetString2(60432))
                                    End Select

                                    ArtBrutto = Val(_entries(tt).Field4) * Val(_entries(tt).Field6)
                                    totRigaText = Format(ArtBrutto, StringTable.GetString2(60400))

                                    intDir = -1
                                    isLotRow = False
                                    If chkLotti.Checked Then

                                        lotPos = InStr(1, _entries(tt).Field7, StringTable.GetString2(59996))
                                        lotPosNext = InStr(1, _entries(tt + 1).Field7, StringTable.GetString2(59996))
                                        If lotPos <= 0 And lotPosNext <= 0 Then ch2 = False

                                        If lotPosNext > 0 Then intDir = InStr(1, _entries(tt + 1).Field7, txtRicerca.Text)

                                        If lotPos > 0 Then
                                            If Trim(_entries(tt - 1).Field1) = strCodArti And strCodArti <> "" Then isLotRow = True

                                        End If

                                    End If

                                    If Trim(txtRicerca.Text) <> "" Then

                                        searchPos = InStr(1, _entries(tt).Field7, txtRicerca.Text)

                                        If searchPos <= 0 And intDir <= 0 Then ch2 = False

                                    End If

                                    If Trim(_entries(tt).Field1) <> Trim(StringTable.GetString2(30530)) And Trim(_entries(tt).Field1) <> "" And ch2 Then

                                        ' Same article test as the other blocks: an exact code
                                        ' match, an empty filter, or a lot line directly under the
                                        ' requested article.
                                        If Trim(_entries(tt).Field1) = strCodArti Or strCodArti = "" Or isLotRow Then

                                            qtyText = Format(Math.Round(Val(Trim(_entries(tt).Field4)), 2), StringTable.GetString2(118088))

                                            ' Only invoice lines change totNet. Matched-kind lines
                                            ' add their net value and all others subtract it.
                                            ' Example: a matched-kind line with net 54 and another
                                            ' line with net 20 leave totNet at 34.
                                            If isKind Then

                                                totQty2 = totQty2 + Val(_entries(tt).Field4)
                                                totVal2 = totVal2 + ArtBrutto
                                                totNet = totNet + netValue

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + StringTable.GetString2(11550) + qtyText + StringTable.GetString2(386766) +
                                                    totRigaText + StringTable.GetString2(11550) + docKind + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))

                                            Else
                                                totQty1 = totQty1 + Val(_entries(tt).Field4)
                                                totVal1 = totVal1 + ArtBrutto
                                                totNet = totNet - netValue

                                                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                                                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                                                ' Non-matching invoice lines show docKind itself in
                                                ' the type column, not the fixed label that orders
                                                ' and DDT use.
                                                gridLines.Add(StringTable.GetString2(1580) & StringTable.GetString2(11550) + docDate + StringTable.GetString2(11550) + _entries(tt).Field1 +
                                                    StringTable.GetString2(11550) + _entries(tt).Field7 + StringTable.GetString2(11550) + docNumber +
                                                    StringTable.GetString2(11550) + strPrz1 + StringTable.GetString2(11550) + _entries(tt).Field5 +
                                                    StringTable.GetString2(11550) + qtyText + StringTable.GetString2(11550) + StringTable.GetString2(386766) +
                                                    totRigaText + StringTable.GetString2(11550) + docKind + StringTable.GetString2(11550) + stDiffQty +
                                                    StringTable.GetString2(11550) + stDiffVal + StringTable.GetString2(11550) + discountText +
                                                    StringTable.GetString2(11550) + netText + StringTable.GetString2(11550) + CStr(_registerNumber) +
                                                    StringTable.GetString2(11550) + cli + StringTable.GetString2(11550) + Trim(anagforn))

                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                            ' Reselects the invoice area after a possible group seek, then
                            ' advances. The Eof test at the top of the loop ends the scan.
                            ApolloAPI.sx_Select(invArea)
                            ApolloAPI.sx_Skip(1)

                        Else
                            ApolloAPI.sx_Select(invArea)
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If

                        End If

                    Loop

                    ApolloAPI.sx_Select(invArea)
                    ApolloAPI.sx_Close()

                End If

            Next


            ' Releases every area. From here on the method only works on grid rows and totals, not
            ' on files.
            ApolloAPI.sx_CloseAll()
        End If 'fatture

        ' Autosizing is off for the single bulk add. Rows arrive in read order (goods-in, orders,
        ' DDT, invoices) until sorted below.
        gridRegIVA.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        gridRegIVA.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        ' Each string in gridLines becomes one grid row in read order: goods-in first, then
        ' orders, DDT and invoices, each in file index and record order.
        gridRegIVA.AddItems(gridLines, -1)
        ' The sort compares the cell text of column 1, so the date text format decides the order.
        ' RecalculateVatTotals runs only after this sort, not after the merge sort below.
        If chkOrdinaData.Checked Then
            With gridRegIVA
                .Sort(.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

            End With
            RecalculateVatTotals()
        End If

        ' All-registers mode expects one call per register, in the order 1, 2, 3, 4. The
        ' accumulator fields are cleared only on register 1 and copied back into the local totals
        ' only on register 4. Example: totQty1 values of 5, 3, 0 and 2 over the four calls give 10
        ' on the totals row written by the fourth call.
        If chkTuttiRegistri.Checked Then

            If _registerNumber = 1 Then
                _secondDoubleValue = 0
                _thirdDoubleValue = 0
                _firstDoubleValue = 0
                _fourthDoubleValue = 0
                _fifthDoubleValue = 0

            End If
            ' Each call adds its own totals to the five form fields. Only the call for register 1
            ' clears them, so a run that skips register 1 keeps sums left by an earlier run.
            _secondDoubleValue = _secondDoubleValue + totQty1
            _thirdDoubleValue = _thirdDoubleValue + totQty2
            _firstDoubleValue = _firstDoubleValue + totVal1
            _fourthDoubleValue = _fourthDoubleValue + totVal2
            _fifthDoubleValue = _fifthDoubleValue + totNet


            If _registerNumber = 4 Then
                ' From here the local totals hold the sums of all four calls, so the totals row
                ' and its differences cover every register.
                totQty1 = _secondDoubleValue
                totQty2 = _thirdDoubleValue
                totVal1 = _firstDoubleValue
                totVal2 = _fourthDoubleValue
                totNet = _fifthDoubleValue
            End If

        End If

        ' Merges lines per article. The grid is sorted by code (column 2), then each row k walks
        ' the rows below it while the code stays the same. A row whose column 11 text equals row
        ' k's is added into row k (columns 7 to 15, except 11 and 14) and then removed. A row with
        ' different column 11 text is stepped over and left for its own pass. Example: A/x qty 2,
        ' A/y qty 1, A/x qty 3 become A/x qty 5 and A/y qty 1.
        If chkRaggruppaArt.Checked And gridRegIVA.RowCount - 1 >= 0 Then
            With gridRegIVA
                .Sort(.Columns(2), System.ComponentModel.ListSortDirection.Ascending)
                i = 0
                k = 0
                ' RowCount is read again for every test, because RemoveItem shrinks the grid while
                ' both loops are running.
                Do While k <= .RowCount - 1
                    ' IDKEY is the code and IDKEY10 the column 11 text of the row that collects
                    ' the merge.
                    IDKEY = .TextMatrix(k, 2)
                    IDKEY10 = .TextMatrix(k, 11)
                    ' i starts at k, so the first inner pass meets row k itself and simply steps
                    ' past it.
                    i = k
                    ' A merged row stands for several documents. Column 16 is cleared, column 4
                    ' gets a fixed text, and column 1 takes DateTo, so every grouped row sorts on
                    ' the end date in the final sort.
                    .TextMatrix(k, 16) = ""
                    .TextMatrix(k, 4) = StringTable.GetString2(514)
                    .TextMatrix(k, 1) = DateTo

                    Do While i <= .RowCount - 1

                        keyCode = .TextMatrix(i, 2)
                        ' This overwrites the docMode parameter with the column 11 text of row i.
                        ' From here on, docMode no longer holds the caller's value.
                        docMode = .TextMatrix(i, 11)

                        If keyCode = IDKEY Then

                            If i <> k Then
                                If docMode = IDKEY10 Then
                                    For col = 7 To 15
                                        If col <> 11 And col <> 14 Then
                                            ' Sums are parsed with ParseAmount and written back
                                            ' with Str. Str always uses "." as the decimal
                                            ' separator and puts a leading space before positive
                                            ' values. The pass below reformats every row
                                            ' afterwards.
                                            .TextMatrix(k, col) = Str(Formatting.AmountFormatter.ParseAmount((.TextMatrix(k, col))) + Formatting.AmountFormatter.ParseAmount((.TextMatrix(i, col))))
                                        End If
                                    Next col
                                    ' There is no increment after RemoveItem because the next row
                                    ' moves up into index i. Incrementing here would skip that
                                    ' row.
                                    .RemoveItem(i)

                                Else
                                    i = i + 1

                                End If

                            Else
                                i = i + 1

                            End If
                        Else
                            ' This relies on the sort by column 2 above. Once a different code
                            ' appears, no later row can share row k's code.
                            Exit Do

                        End If

                    Loop

                    ' k moves down by one. Rows merged into k are already removed, so row k + 1 is
                    ' either a new code or the same code with a different column 11 text.
                    k = k + 1
                Loop

                ' Every row, merged or not, is rounded to two decimals in columns 7 to 15 (except
                ' 11 and 14) and given the same format string as the running differences. This
                ' makes merged rows look like the others.
                For i = 0 To .RowCount - 1
                    For col = 7 To 15
                        If col <> 11 And col <> 14 Then
                            .TextMatrix(i, col) = Format(Math.Round(Formatting.AmountFormatter.ParseAmount((.TextMatrix(i, col))), 2), StringTable.GetString2(60400))

                        End If
                    Next
                Next
                ' Restores date order after the code sort used for merging.
                .Sort(.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

            End With


        End If


        ' The totals row is written in single-register mode, or in all-registers mode only on the
        ' register 4 call. Earlier calls in that mode add no totals row. An empty grid gets no
        ' totals row either.
        If Not chkTuttiRegistri.Checked Or (chkTuttiRegistri.Checked And _registerNumber = 4) Then
            If gridRegIVA.RowCount - 1 >= 0 Then
                ' s5 and s4 are the first and second quantity totals, and stTot and stTot2 the
                ' first and second value totals. With quantities 7 and 2 and values 35 and 10, the
                ' differences read 5 and -25.
                s5 = Format(Math.Round(totQty1, 2), StringTable.GetString2(60400))

                s4 = Format(Math.Round(totQty2, 2), StringTable.GetString2(60400))

                stTot = Format(Math.Round(totVal1, 2), StringTable.GetString2(60400))

                stTot2 = Format(Math.Round(totVal2, 2), StringTable.GetString2(60400))

                stDiffVal = Format(Math.Round(totVal2 - totVal1, 2), StringTable.GetString2(60400))
                stDiffQty = Format(Math.Round(totQty1 - totQty2, 2), StringTable.GetString2(60400))

                ' The net total comes only from invoice lines, so a listing without invoices shows
                ' 0 in this field.
                stValZP = Format(Math.Round(totNet, 2), StringTable.GetString2(60400))

                ' Counted before the totals lines are added and after any merging. It is the
                ' number of listed rows, with merged lines counted once.
                triga = Format(gridRegIVA.RowCount, StringTable.GetString2(54004))

                ' gridLines is reused for the two totals lines. The data lines have already been
                ' handed to the grid.
                gridLines.Clear()
                ' The first added line is a fixed text on its own. The second carries a label, the
                ' row count, the two quantity totals, the two value totals, both differences and
                ' the net total.
                gridLines.Add(StringTable.GetString2(926536))

                gridLines.Add(StringTable.GetString2(926702) & StringTable.GetString2(11550) & triga & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                    StringTable.GetString2(11550) & s5 & StringTable.GetString2(11550) & s4 & StringTable.GetString2(11550) & stTot &
                    StringTable.GetString2(11550) & stTot2 & StringTable.GetString2(386766) & stDiffQty & StringTable.GetString2(11550) & stDiffVal &
                    StringTable.GetString2(11550) & StringTable.GetString2(11550) & stValZP & StringTable.GetString2(11550))

                ' The totals lines are added after all sorting and merging, so they stay at the
                ' bottom of the grid.
                gridRegIVA.AddItems(gridLines, -1)

            End If

        End If

        ' The grid stays hidden from the start of the method until this line.
        gridRegIVA.Visible = True
        ' Exit Sub ends a normal run here, so it never falls into the error block below.
        Exit Sub

labErr:
        ' Shows the error text in a critical message box with a fixed title. Resume Next then
        ' continues with the statement after the one that raised the error.
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Resume Next
    End Sub

End Class
End Namespace
