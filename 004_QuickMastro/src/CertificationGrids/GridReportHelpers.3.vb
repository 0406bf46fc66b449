' Builds rows of a certification grid for one model. The model is found on the secondary table by
' ModelCode, and its reference is taken from that record. The whole secondary table is then
' scanned for records with that reference, and each component is looked up by a numeric key in
' FifthFolderPathArea. Records whose component matches ReferenceSearch are merged into a slot
' array, where a main row per group collects summed values and sub-rows hold quantities under
' separate codes. After the scan each filled slot becomes one grid row. Every sx_ call acts on the
' work area last picked with sx_Select, which is why the code reselects areas before reading,
' seeking or skipping.
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting

Namespace CertificationGrids
    Partial Module GridReportHelpers

        ''' <summary>
        ''' Collects the components whose FifthFolderPathArea reference equals ReferenceSearch under the part
        ''' list of ModelCode and adds one grid row per collected slot. It returns the number of
        ''' main rows, -1 if ModelCode is blank, the model is not found or no main row was built,
        ''' and -5 if a FifthFolderPathArea lookup fails. No grid row is added before the scan ends, so on
        ''' every early exit fg keeps its rows, though its column count may already be widened.
        ''' CurrentRowPos is changed in place and ends as the last position given inside the last
        ''' group.
        ''' </summary>
        Public Function FillGridMatches(ByRef fg As UC_FLEXGRID.UC_DataGridView, ByVal ReferenceSearch As String, ByVal ModelCode As String, ByRef CurrentRowPos As Short) As Short

            Dim posRela As String
            Dim strBom As String
            Dim strReferenceSearch As String
            Dim searchKey As String
            ' mmReference holds the model's reference from the secondary record first. It then
            ' holds the SecondFolderPathArea reference when that seek succeeds, and inside the
            ' scan it holds each record's upper-cased reference.
            Dim mmReference As Object
            Dim unitmis As Object
            Dim diLocal As Object
            Dim myqty As String
            Dim lineNumber As Decimal
            Dim lineNumberStr As String
            Dim myNoOption As String
            Dim myCodeOption As String
            Dim myPlusMinus As String
            Dim myrowOrg As Integer

            ' Slots are indexed (field, slot). Field 1 is the group, 3 the quantity, 15 the duTI
            ' text, 18 the code that tells sub-rows apart, and 19 the position inside the group.
            ' Slots are used from 1 upward.
            Dim myrowCompReplacement(,) As Object
            Dim myrowCompReplacementBak(,) As Object

            Dim duTI As String
            Dim duCd As String
            Dim duMA As String
            Dim dumf As String
            Dim duDsmf As String

            'Preso in input un codice padre, otteniamo tutti i figli di primo livello
            '--------------------------------------------------------------------------
            Dim RowNumBOM As Integer
            Dim QUAL1 As String
            Dim QUAL2 As String
            Dim QUAL3 As String
            Dim QUAL4 As String
            Dim QUAL5 As String
            Dim numdize As Integer
            Dim positionBOM As Integer
            Dim UCD As String
            Dim ULD As String
            Dim UPD As String
            Dim diInutile9 As String
            Dim diInutile11 As String
            Dim diInutile12 As String
            Dim diInutile13 As String
            Dim diInutile14 As String
            Dim diInutile15 As String
            Dim diInutile16 As String
            Dim diInutile17 As String
            Dim UBA As String
            Dim FXWD As String
            Dim UCO As String
            Dim UTW As String
            Dim diLact1 As String
            Dim diLact2 As String
            Dim diLact3 As String
            Dim diLact4 As String
            Dim diLact5 As String
            Dim UMO As String
            Dim UMA As String
            Dim IMES As Integer
            Dim UAPT As String
            Dim UBLL As String
            Dim UPHD As String
            Dim UPBH As String
            Dim UA3B As String
            Dim UA3C As String
            Dim UD24 As String
            Dim UCDS As String
            Dim UA3D As String
            Dim UPH As String
            Dim UPO As String
            Dim Qt1 As String
            Dim Qt2 As String
            Dim Qt3 As String
            Dim itemReference As String
            Dim matched As Integer
            Dim col2Value As String
            Dim col4Value As String
            Dim col6Value As String

            Dim i As Integer ' riga di griglia
            Dim RowLine As String
            Dim pos As String
            Dim AlternativeNumber, AlternativeTemp As String
            Dim altCode As String
            Dim lineNo As Integer
            Dim foundRow As Integer
            Dim emptyRow As Integer
            Dim j As Integer
            Dim MoltConv As Decimal
            Dim MoltConv2 As Decimal
            Dim MoltConv3 As Decimal
            Dim MyCounter As Integer
            Dim CounterComponent As Integer
            Dim GroupCounter As Integer
            Dim RowNumComponents As Integer
            Dim positionComponents As Integer
            Dim Countert As Integer
            Dim RowAlreadyInAlternativesCounter As Integer
            Dim lastComponent As Integer
            Dim componentCount As Integer
            Dim rowComp As Integer
            Dim posText As String
            Dim iiLine As Short

            Dim numCol3, numCol4, numCol5, numCol10, numCol11, numCol12, numCol13, numCol14 As Decimal
            Dim numCol16, numCol17, numCol20, numCol21, numCol22, numCol23, numCol24 As Decimal
            Dim numExtra1, numExtra2, numExtra3, numExtra4, numExtra5, numExtra6, numExtra7 As Decimal
            Dim txtCol4, txtCol12, txtCol14, txtCol16, txtCol17 As String
            Dim txtCol20, txtCol21, txtCol22, txtCol23, txtCol24 As String
            Dim txtExtra1, txtExtra2, txtExtra3, txtExtra4, txtExtra5, txtExtra6, txtExtra7 As String
            Dim groupText As String
            Dim quantityText As String
            Dim refText As String
    #Disable Warning BC42105 ' Funzione la quale non restituisce un valore per tutti i percorsi di codice
    #Disable Warning BC42105 ' Funzione la quale non restituisce un valore per tutti i percorsi di codice
            ' ModelCode must not be Nothing, because .Trim is called on it directly. Blank or
            ' all-space text returns -1 before any table is opened.
            If ModelCode.Trim = "" Then
                FillGridMatches = -1
                Exit Function
            End If

            Dim RowComponentReplacement As Integer
            Dim LastRowCompReplacement As Integer

            ' funzione sbagliata; non deve piu' restituire null
            FillGridMatches = 0

            ' blankField fills the seventh field of every row built at the end.
            Dim blankField As String = ""
            iiLine = 0

            With fg ' fg is the grid
                ' This only widens the grid, so a grid that already has 43 or more columns keeps
                ' its count. The rows built later write to columns up to 38, which this guarantees
                ' exist.
                If .Cols < 43 Then .Cols = 43
            End With
            ' ReDim gives bounds 0..43 and 0..200, so UBound of dimension 2 is 200 and every
            ' free-slot search covers slots 1 to 200.
            ReDim myrowCompReplacement(43, 200)
            ReDim myrowCompReplacementBak(43, 200)
            RowComponentReplacement = 0
            LastRowCompReplacement = 1
            RowAlreadyInAlternativesCounter = 0

            ' These opens come before every sx_Select on BatchRunner's work areas below. Each exit
            ' after this point calls sx_CloseAll.
            BatchRunner.OpenSecondFolderPathTable("", True)
            BatchRunner.OpenSecondaryTablePathTable("", True)
            BatchRunner.OpenFifthFolderPathTable("", True)

            sx_Select(BatchRunner.SecondaryCursor)
            sx_SetOrder(sx_TagArea(StringTable.GetString2(46454))) '		PDM_PN+CPL_CODE
            ' With soft seek off, sx_Seek succeeds only on an exact key match. A ModelCode that is
            ' not in the index returns -1 at once instead of landing on the next key.
            sx_SetSoftSeek(0)

            If sx_Seek(ModelCode) = 0 Then
                sx_CloseAll()
                FillGridMatches = -1
                Exit Function
            End If

            sx_Select(BatchRunner.SecondFolderPathArea)
            RowNumBOM = sx_RecCount()
            MyCounter = 0
            CounterComponent = 0
            GroupCounter = 0
            positionBOM = 0
            diLocal = ""

            ' The secondary record found by the ModelCode seek supplies the reference. No
            ' sx_SetOrder is issued here for SecondFolderPathArea, so the reference is sought in
            ' whatever order that area currently has.
            sx_Select(BatchRunner.SecondaryCursor)
            mmReference = sx_GetString(StringTable.GetString2(463068)).Trim ' reference
            sx_Select(BatchRunner.SecondFolderPathArea)

            ' On a hit, header fields are read from the SecondFolderPathArea record, and
            ' mmReference is replaced by that record's own trimmed reference.
            If sx_Seek(mmReference) <> 0 Then

                mmReference = sx_GetString(StringTable.GetString2(31548)).Trim ' reference
                unitmis = sx_GetString(StringTable.GetString2(31592)) ' unit_measure
                lineNumberStr = sx_GetString(StringTable.GetString2(31608)) ' line_number
                myPlusMinus = sx_GetString(StringTable.GetString2(31624)) ' plusminus_fl
                myNoOption = sx_GetString(StringTable.GetString2(31632)) ' no_option
                myCodeOption = sx_GetString(StringTable.GetString2(31616)) ' code_option
                duDsmf = sx_GetString(StringTable.GetString2(94174)) ' Description
                duMA = sx_GetString(StringTable.GetString2(31600)) 'comments
                duTI = sx_GetString(StringTable.GetString2(94182)) 'quantity_
                duCd = sx_GetString(StringTable.GetString2(31582))
                dumf = sx_GetString(StringTable.GetString2(299542)) 'Doc_path
                diLocal = sx_GetString(StringTable.GetString2(299586)) 'verso_locpartcode
            Else
                ' On a miss, fixed-width space strings and two table defaults keep every header
                ' variable assigned. The scan below still uses the reference taken from the
                ' secondary record.
                dumf = Space$(10) 'Doc_path
                duCd = Space$(20) 'progressivo_riga
                unitmis = Space$(11) 'unit_measure
                duTI = Space$(16) 'quantity
                lineNumberStr = Space$(30) 'line_number
                myPlusMinus = Space$(15) 'plusminus_fl
                myNoOption = StringTable.GetString2(45662) 'no_option
                myCodeOption = Space$(5) 'code_option
                duDsmf = StringTable.GetString2(480) 'Description
                duMA = StringTable.GetString2(480) 'comments
                diLocal = "" 'verso_locpartcode
            End If

            ' strBom becomes the second field of every grid row. The trimmed, upper-cased form of
            ' the same value is the key that every scanned record is compared with.
            strReferenceSearch = mmReference
            strBom = mmReference
            lineNumber = 0

            ' Fields 1 to 43 of slots 0 to 200 are cleared in both arrays, so a blank field 1
            ' reliably marks a free slot. Field index 0 is left as ReDim set it.
            For RowNumComponents = 0 To 200
                For Countert = 1 To 43
                    myrowCompReplacement(Countert, RowNumComponents) = ""
                    myrowCompReplacementBak(Countert, RowNumComponents) = ""
                Next
            Next
            ' positionComponents is the slot of the current group's main row. A value of 0 means
            ' no main row exists yet.
            RowNumComponents = 0
            positionComponents = 0

            sx_Select(BatchRunner.SecondaryCursor)
            ' The secondary cursor switches to another index order and goes to its top. The scan
            ' therefore visits every record of the table, not only those near the ModelCode key.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(265860)))
            sx_GoTop()
            searchKey = Trim(UCase(strReferenceSearch))

            ' Each pass reads one secondary record, may merge it into the slots, and then skips
            ' one record. The loop ends at end of file or, earlier, on a failed
            ' FifthFolderPathArea lookup.
            Do
                sx_Select(BatchRunner.SecondaryCursor)
                If sx_Eof() <> 0 Then Exit Do

                pos = sx_GetString(StringTable.GetString2(463048))
                posRela = sx_GetString(StringTable.GetString2(463058))
                mmReference = UCase(sx_GetString(StringTable.GetString2(463068)).Trim)

                ' Both sides are trimmed and upper-cased, so differences in case or padding of the
                ' reference do not stop a match.
                If searchKey = mmReference Then
                    ' The group key is the first two characters, trimmed. For example, a stored
                    ' value of "07A" gives the group "07".
                    AlternativeNumber = Trim(Mid(sx_GetString(StringTable.GetString2(463078)), 1, 2))
                    UCD = sx_GetString(StringTable.GetString2(463088))
                    ULD = sx_GetString(StringTable.GetString2(463098))
                    ' These values are later summed or formatted through Val, which reads only a
                    ' period as decimal point. Each numeric field read here is therefore passed
                    ' through the normalising call before it is stored.
                    UPD = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463108)))
                    UBA = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463118)))
                    FXWD = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463128)))
                    UCO = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463138)))
                    UTW = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463148)))
                    Qt1 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463160)))
                    Qt2 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(675266)))
                    Qt3 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(675280)))
                    diInutile9 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463172)))
                    UPH = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463196)))
                    UPO = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463208)))
                    diLact1 = sx_GetString(StringTable.GetString2(593296))
                    diLact2 = sx_GetString(StringTable.GetString2(593308))
                    diLact3 = sx_GetString(StringTable.GetString2(593320))
                    diLact4 = sx_GetString(StringTable.GetString2(593332))
                    diLact5 = sx_GetString(StringTable.GetString2(593344))
                    ' IMES is read as an integer and later turned into text to serve as the
                    ' FifthFolderPathArea seek key.
                    IMES = sx_GetInteger(StringTable.GetString2(463608))
                    UMO = sx_GetString(StringTable.GetString2(463656))
                    UMA = sx_GetString(StringTable.GetString2(463680))
                    UAPT = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463696)))
                    UBLL = sx_GetString(StringTable.GetString2(463720))
                    UPHD = sx_GetString(StringTable.GetString2(463744))
                    UA3B = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463220)))
                    UPBH = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463244)))
                    ' UD24, UCDS and UA3D are trimmed on read. They are the codes that split one
                    ' group into several slots, and they are stored and compared in this trimmed
                    ' form.
                    UD24 = sx_GetString(StringTable.GetString2(463268)).Trim
                    UCDS = sx_GetString(StringTable.GetString2(720258)).Trim
                    UA3D = sx_GetString(StringTable.GetString2(720280)).Trim
                    QUAL1 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463288)))
                    QUAL2 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463310)))
                    QUAL3 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463332)))
                    QUAL4 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463354)))
                    QUAL5 = AmountFormatter.NormalizeDecimalText(sx_GetString(StringTable.GetString2(463376)))

                    ' Only records whose position field starts with the character held in table
                    ' entry 384 go on to the FifthFolderPathArea lookup.
                    If Mid(pos, 1, 1) = StringTable.GetString2(384) And searchKey = mmReference Then
                        ' Selecting FifthFolderPathArea moves every following sx_ call to that
                        ' area until the secondary cursor is selected again at the end of the
                        ' pass.
                        sx_Select(BatchRunner.FifthFolderPathArea)
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                        ' Str puts a leading space before a non-negative number, so Trim is needed
                        ' for the key to match. For example, IMES 125 gives " 125", which is
                        ' sought as "125". A missing key ends the call with -5 and adds no grid
                        ' rows.
                        If sx_Seek(Str(IMES).Trim) = 0 Then
                            sx_CloseAll()
                            FillGridMatches = -5
                            Exit Function
                        End If

                        diInutile11 = sx_GetString(StringTable.GetString2(538074))
                        itemReference = sx_GetString(StringTable.GetString2(538084))
                        MoltConv = Val(sx_GetString(StringTable.GetString2(538094)))
                        MoltConv2 = Val(sx_GetString(StringTable.GetString2(538104)))
                        ' UCD and UA3B read from the secondary record are replaced here. The UA3B
                        ' stored in field 16 therefore comes from the FifthFolderPathArea record.
                        UCD = sx_GetString(StringTable.GetString2(538114))
                        diInutile12 = sx_GetString(StringTable.GetString2(538124))
                        diInutile13 = sx_GetString(StringTable.GetString2(538134))
                        diInutile14 = sx_GetString(StringTable.GetString2(538144))
                        MoltConv3 = Val(sx_GetString(StringTable.GetString2(538154)))
                        diInutile15 = sx_GetString(StringTable.GetString2(538164))
                        diInutile16 = sx_GetString(StringTable.GetString2(538176))
                        diInutile17 = sx_GetString(StringTable.GetString2(538188))
                        numdize = sx_GetInteger(StringTable.GetString2(538200))
                        UA3B = sx_GetString(StringTable.GetString2(538212))
                        UA3C = sx_GetString(StringTable.GetString2(538236))

                        matched = 0
                        ' This is plain equality: ReferenceSearch is neither trimmed nor
                        ' upper-cased, so it must match the stored item reference exactly, padding
                        ' included. Records that fail the test are read but leave the slots
                        ' untouched.
                        If ReferenceSearch = itemReference Then
                            lineNumber = lineNumber + Val(myqty)
                            RowNumComponents = RowNumComponents + 1
                            matched = 1
                        End If

                        If matched = 1 Then
                            ' Fields 4 and 6 both take UPH, and field 2 takes UPD. These values
                            ' either fill a new slot or are added to the current one.
                            col6Value = UPH
                            col4Value = UPH
                            col2Value = UPD

                            ' A blank slot 1 means nothing has been collected yet. Otherwise the
                            ' record's group is compared only with the current main slot, so a
                            ' group that reappears after another group starts a fresh main row
                            ' instead of joining its earlier one.
                            If Trim(myrowCompReplacement(1, 1)) = "" Or AlternativeNumber = myrowCompReplacement(1, positionComponents) Then
                                ' On the first match overall, slot 1 becomes the main row and
                                ' CurrentRowPos restarts at 1. Position 1 is the value the final
                                ' pass counts as a main row.
                                If positionComponents = 0 Then
                                    positionComponents = 1
                                    CurrentRowPos = 1
                                    myrowCompReplacement(1, positionComponents) = AlternativeNumber
                                    myrowCompReplacement(2, positionComponents) = col2Value
                                    myrowCompReplacement(3, positionComponents) = Qt1
                                    myrowCompReplacement(4, positionComponents) = col4Value
                                    myrowCompReplacement(5, positionComponents) = UPO
                                    myrowCompReplacement(6, positionComponents) = col6Value
                                    myrowCompReplacement(7, positionComponents) = UBA
                                    myrowCompReplacement(8, positionComponents) = ULD
                                    myrowCompReplacement(9, positionComponents) = posRela
                                    myrowCompReplacement(12, positionComponents) = UAPT
                                    myrowCompReplacement(10, positionComponents) = UMO
                                    myrowCompReplacement(11, positionComponents) = UMA
                                    myrowCompReplacement(13, positionComponents) = UBLL
                                    myrowCompReplacement(14, positionComponents) = UPHD
                                    myrowCompReplacement(15, positionComponents) = duTI
                                    myrowCompReplacement(16, positionComponents) = UA3B
                                    myrowCompReplacement(17, positionComponents) = UA3C
                                    myrowCompReplacement(18, positionComponents) = UD24
                                    myrowCompReplacement(19, positionComponents) = Str(CurrentRowPos)
                                    myrowCompReplacement(20, positionComponents) = QUAL1
                                    myrowCompReplacement(21, positionComponents) = QUAL2
                                    myrowCompReplacement(22, positionComponents) = QUAL3
                                    myrowCompReplacement(23, positionComponents) = QUAL4
                                    myrowCompReplacement(24, positionComponents) = QUAL5
                                Else
                                    ' For the same group, numeric fields are summed as text. Str
                                    ' adds a leading space, so "5" plus "3" is stored as " 8",
                                    ' which Val reads back as 8. Fields 1, 8, 9, 15, 18 and 19
                                    ' keep the first record's values.
                                    myrowCompReplacement(2, positionComponents) = Str(Val(myrowCompReplacement(2, positionComponents)) + Val(col2Value))
                                    myrowCompReplacement(4, positionComponents) = Str(Val(myrowCompReplacement(4, positionComponents)) + Val(col4Value))
                                    myrowCompReplacement(5, positionComponents) = Str(Val(myrowCompReplacement(5, positionComponents)) + Val(UPO))
                                    myrowCompReplacement(6, positionComponents) = Str(Val(myrowCompReplacement(6, positionComponents)) + Val(col6Value))
                                    myrowCompReplacement(7, positionComponents) = Str(Val(myrowCompReplacement(7, positionComponents)) + Val(UBA))
                                    myrowCompReplacement(10, positionComponents) = Str(Val(myrowCompReplacement(10, positionComponents)) + Val(UMO))
                                    myrowCompReplacement(11, positionComponents) = Str(Val(myrowCompReplacement(11, positionComponents)) + Val(UMA))
                                    myrowCompReplacement(12, positionComponents) = Str(Val(myrowCompReplacement(12, positionComponents)) + Val(UAPT))
                                    myrowCompReplacement(13, positionComponents) = Str(Val(myrowCompReplacement(13, positionComponents)) + Val(UBLL))
                                    myrowCompReplacement(14, positionComponents) = Str(Val(myrowCompReplacement(14, positionComponents)) + Val(UPHD))
                                    myrowCompReplacement(16, positionComponents) = Str(Val(myrowCompReplacement(16, positionComponents)) + Val(UA3B))
                                    myrowCompReplacement(17, positionComponents) = Str(Val(myrowCompReplacement(17, positionComponents)) + Val(UA3C))
                                    myrowCompReplacement(20, positionComponents) = Str(Val(myrowCompReplacement(20, positionComponents)) + Val(QUAL1))
                                    myrowCompReplacement(21, positionComponents) = Str(Val(myrowCompReplacement(21, positionComponents)) + Val(QUAL2))
                                    myrowCompReplacement(22, positionComponents) = Str(Val(myrowCompReplacement(22, positionComponents)) + Val(QUAL3))
                                    myrowCompReplacement(23, positionComponents) = Str(Val(myrowCompReplacement(23, positionComponents)) + Val(QUAL4))
                                    myrowCompReplacement(24, positionComponents) = Str(Val(myrowCompReplacement(24, positionComponents)) + Val(QUAL5))

                                    ' Qt1 goes to the main slot only when the record's UD24 equals
                                    ' the main slot's code or the main slot has no code. A blank
                                    ' stored code therefore absorbs any UD24.
                                    If Trim(myrowCompReplacement(18, positionComponents)) = Trim(UD24) Or Trim(myrowCompReplacement(18, positionComponents)) = "" Then
                                        myrowCompReplacement(3, positionComponents) = Str(Val(myrowCompReplacement(3, positionComponents)) + Val(Qt1))
                                    Else
                                        ' A different, non-blank UD24 opens a sub-row. A blank
                                        ' UD24 meeting a different stored code adds its Qt1 to no
                                        ' slot.
                                        If Trim(UD24) <> "" Then
                                            ' Free-slot searches run from 1 to UBound of the second
                                            ' dimension, which is 200, so at most 200 slots are
                                            ' looked at.
                                            For j = 1 To UBound(myrowCompReplacement, 2)
                                                If Trim(myrowCompReplacement(1, j)) = "" Then
                                                    emptyRow = j
                                                    Exit For
                                                End If
                                            Next
                                            ' Sub-row positions continue from CurrentRowPos,
                                            ' giving main row 1, then 2, 3 and so on, so only the
                                            ' main row carries position 1. The comparison is made
                                            ' with the main slot alone, so each record with a
                                            ' differing UD24 adds a new sub-row, even when an
                                            ' earlier sub-row holds the same code.
                                            CurrentRowPos = CurrentRowPos + 1
                                            ' The sub-row copies the group and duTI from the main
                                            ' slot and takes only this record's Qt1. Its other
                                            ' numeric fields stay blank and print as empty cells.
                                            myrowCompReplacement(1, emptyRow) = myrowCompReplacement(1, positionComponents)
                                            myrowCompReplacement(3, emptyRow) = Qt1
                                            myrowCompReplacement(15, emptyRow) = myrowCompReplacement(15, positionComponents)
                                            myrowCompReplacement(18, emptyRow) = UD24
                                            myrowCompReplacement(19, emptyRow) = Str(CurrentRowPos)
                                        End If
                                    End If
                                End If
                            Else
                                myrowOrg = positionComponents
                                ' For a new group, positions restart at 1 and positionComponents
                                ' moves to the first free slot, which becomes this group's main
                                ' row. All fields come from the record, as for the very first
                                ' match.
                                CurrentRowPos = 1
                                For j = 1 To UBound(myrowCompReplacement, 2)
                                    If Trim(myrowCompReplacement(1, j)) = "" Then
                                        positionComponents = j
                                        Exit For
                                    End If
                                Next
                                myrowCompReplacement(1, positionComponents) = AlternativeNumber
                                myrowCompReplacement(2, positionComponents) = col2Value
                                myrowCompReplacement(3, positionComponents) = Qt1
                                myrowCompReplacement(4, positionComponents) = col4Value
                                myrowCompReplacement(5, positionComponents) = UPO
                                myrowCompReplacement(6, positionComponents) = col6Value
                                myrowCompReplacement(7, positionComponents) = UBA
                                myrowCompReplacement(8, positionComponents) = ULD
                                myrowCompReplacement(9, positionComponents) = posRela
                                myrowCompReplacement(10, positionComponents) = UMO
                                myrowCompReplacement(11, positionComponents) = UMA
                                myrowCompReplacement(12, positionComponents) = UAPT
                                myrowCompReplacement(13, positionComponents) = UBLL
                                myrowCompReplacement(14, positionComponents) = UPHD
                                myrowCompReplacement(15, positionComponents) = duTI
                                myrowCompReplacement(16, positionComponents) = UA3B
                                myrowCompReplacement(17, positionComponents) = UA3C
                                myrowCompReplacement(18, positionComponents) = UD24
                                myrowCompReplacement(19, positionComponents) = Str(CurrentRowPos)
                                myrowCompReplacement(20, positionComponents) = QUAL1
                                myrowCompReplacement(21, positionComponents) = QUAL2
                                myrowCompReplacement(22, positionComponents) = QUAL3
                                myrowCompReplacement(23, positionComponents) = QUAL4
                                myrowCompReplacement(24, positionComponents) = QUAL5
                            End If

                            ' UCDS files Qt2 under its own code. The search stops at the first
                            ' free slot, because slots fill from 1 without gaps, and looks for a
                            ' slot of the same group that carries that code.
                            If Trim(UCDS) <> "" Then
                                foundRow = -1
                                For j = 1 To UBound(myrowCompReplacement, 2)
                                    AlternativeTemp = Trim(myrowCompReplacement(1, j))
                                    lineNo = CInt(Val(myrowCompReplacement(19, j)))
                                    altCode = myrowCompReplacement(18, j)
                                    If AlternativeTemp = "" Then
                                        emptyRow = j
                                        Exit For
                                    End If
                                    ' The search covers main rows and sub-rows alike. The main
                                    ' slot itself is reused when its stored UD24 equals UCDS.
                                    If AlternativeTemp = AlternativeNumber And altCode = UCDS Then
                                        foundRow = j
                                        Exit For
                                    End If
                                Next
                                ' An existing slot gets Qt2 added to its quantity. Otherwise a
                                ' sub-row is added at the free slot found, with the next position.
                                If foundRow > 0 Then
                                    myrowCompReplacement(3, foundRow) = Str(Val(myrowCompReplacement(3, foundRow)) + Val(Qt2))
                                Else
                                    CurrentRowPos = CurrentRowPos + 1
                                    myrowCompReplacement(1, emptyRow) = AlternativeNumber
                                    myrowCompReplacement(3, emptyRow) = Qt2
                                    myrowCompReplacement(15, emptyRow) = myrowCompReplacement(15, positionComponents)
                                    myrowCompReplacement(18, emptyRow) = UCDS
                                    myrowCompReplacement(19, emptyRow) = Str(CurrentRowPos)
                                End If
                            End If

                            ' This works like the UCDS step, with UA3D as the code and Qt3 as the
                            ' quantity. When UCDS equals UA3D, this search finds the row the UCDS
                            ' step just made and adds Qt3 to it.
                            If Trim(UA3D) <> "" Then
                                foundRow = -1
                                For j = 1 To UBound(myrowCompReplacement, 2)
                                    AlternativeTemp = Trim(myrowCompReplacement(1, j))
                                    lineNo = CInt(Val(myrowCompReplacement(19, j)))
                                    altCode = myrowCompReplacement(18, j)
                                    If AlternativeTemp = "" Then
                                        emptyRow = j
                                        Exit For
                                    End If
                                    If AlternativeTemp = AlternativeNumber And altCode = UA3D Then
                                        foundRow = j
                                        Exit For
                                    End If
                                Next
                                If foundRow > 0 Then
                                    myrowCompReplacement(3, foundRow) = Str(Val(myrowCompReplacement(3, foundRow)) + Val(Qt3))
                                Else
                                    CurrentRowPos = CurrentRowPos + 1
                                    myrowCompReplacement(1, emptyRow) = AlternativeNumber
                                    myrowCompReplacement(3, emptyRow) = Qt3
                                    myrowCompReplacement(15, emptyRow) = myrowCompReplacement(15, positionComponents)
                                    myrowCompReplacement(18, emptyRow) = UA3D
                                    myrowCompReplacement(19, emptyRow) = Str(CurrentRowPos)
                                End If
                            End If
                        End If
                    End If
                End If

                ' The body may have left FifthFolderPathArea selected, so the secondary work area must be
                ' selected again before skipping.
                sx_Select(BatchRunner.SecondaryCursor)
                ' This advances one record in the secondary cursor's current order. sx_Eof at the
                ' top of the next pass then ends the scan.
                sx_Skip(1)
            Loop

            ' lastComponent is the slot before the first blank group, or 200 when every slot is
            ' used. For example, slots 1 to 3 filled gives 3.
            lastComponent = UBound(myrowCompReplacement, 2)
            For j = 1 To UBound(myrowCompReplacement, 2)
                If Trim(myrowCompReplacement(1, j)) = "" Then
                    lastComponent = j - 1
                    Exit For
                End If
            Next
            componentCount = lastComponent
            iiLine = 0

            ' Slots are written in the order they were created, so each sub-row follows the main
            ' row that was current when it was made.
            For rowComp = 1 To lastComponent
                posText = myrowCompReplacement(19, rowComp)
                ' Only slots with position 1 are main rows, so iiLine counts group rows. For
                ' example, slots with positions 1, 2, 1 give 2, which becomes the return value.
                If Val(posText) = 1 Then iiLine = iiLine + 1

                ' Every numeric holder is reset before each slot. numExtra1 to numExtra7 are never
                ' given another value, so their text fields come out empty.
                numCol10 = 0
                numCol11 = 0
                numCol12 = 0
                numCol13 = 0
                numCol3 = 0
                numCol4 = 0
                numCol5 = 0
                numCol14 = 0
                numExtra1 = 0
                numExtra2 = 0
                numExtra3 = 0
                numExtra4 = 0
                numCol16 = 0
                numCol17 = 0
                numExtra5 = 0
                numExtra6 = 0

                ' Val reads the stored text, including the leading-space form that Str produced.
                ' It gives 0 for blank fields, such as most fields of a sub-row.
                numCol10 = Val(myrowCompReplacement(10, rowComp))
                numCol11 = Val(myrowCompReplacement(11, rowComp))
                numCol12 = Val(myrowCompReplacement(12, rowComp))
                numCol13 = Val(myrowCompReplacement(13, rowComp))
                numCol3 = Val(myrowCompReplacement(3, rowComp))
                numCol4 = Val(myrowCompReplacement(4, rowComp))
                numCol5 = Val(myrowCompReplacement(5, rowComp))
                numCol14 = Val(myrowCompReplacement(14, rowComp))
                numCol16 = Val(myrowCompReplacement(16, rowComp))
                numCol17 = Val(myrowCompReplacement(17, rowComp))
                numCol20 = Val(myrowCompReplacement(20, rowComp))
                numCol21 = Val(myrowCompReplacement(21, rowComp))
                numCol22 = Val(myrowCompReplacement(22, rowComp))
                numCol23 = Val(myrowCompReplacement(23, rowComp))
                numCol24 = Val(myrowCompReplacement(24, rowComp))
                numExtra7 = 0

                txtCol4 = ""
                ' Zero values become empty cells rather than a formatted zero. Any other value is
                ' formatted with 2 decimal places. UPO and Qt1 are reused here as output text.
                If numCol4 <> 0 Then txtCol4 = AmountFormatter.FormatDecimalPlaces(numCol4, 2)
                UPO = ""
                If numCol5 <> 0 Then UPO = AmountFormatter.FormatDecimalPlaces(numCol5, 2)
                txtCol12 = ""
                If numCol12 <> 0 Then txtCol12 = AmountFormatter.FormatDecimalPlaces(numCol12, 2)
                txtCol14 = ""
                If numCol14 <> 0 Then txtCol14 = AmountFormatter.FormatDecimalPlaces(numCol14, 2)
                txtExtra1 = ""
                If numExtra1 <> 0 Then txtExtra1 = AmountFormatter.FormatDecimalPlaces(numExtra1, 2)
                txtExtra2 = ""
                If numExtra2 <> 0 Then txtExtra2 = AmountFormatter.FormatDecimalPlaces(numExtra2, 2)
                txtCol20 = ""
                If numCol20 <> 0 Then txtCol20 = AmountFormatter.FormatDecimalPlaces(numCol20, 2)
                txtCol21 = ""
                If numCol21 <> 0 Then txtCol21 = AmountFormatter.FormatDecimalPlaces(numCol21, 2)
                txtCol22 = ""
                If numCol22 <> 0 Then txtCol22 = AmountFormatter.FormatDecimalPlaces(numCol22, 2)
                txtCol23 = ""
                If numCol23 <> 0 Then txtCol23 = AmountFormatter.FormatDecimalPlaces(numCol23, 2)
                txtCol24 = ""
                If numCol24 <> 0 Then txtCol24 = AmountFormatter.FormatDecimalPlaces(numCol24, 2)
                txtExtra7 = ""
                If numExtra7 <> 0 Then txtExtra7 = AmountFormatter.FormatDecimalPlaces(numExtra7, 2)
                txtCol16 = ""
                If numCol16 <> 0 Then txtCol16 = AmountFormatter.FormatDecimalPlaces(numCol16, 2)
                txtCol17 = ""
                If numCol17 <> 0 Then txtCol17 = AmountFormatter.FormatDecimalPlaces(numCol17, 2)
                txtExtra5 = ""
                If numExtra5 <> 0 Then txtExtra5 = AmountFormatter.FormatDecimalPlaces(numExtra5, 2)
                txtExtra6 = ""
                If numExtra6 <> 0 Then txtExtra6 = AmountFormatter.FormatDecimalPlaces(numExtra6, 2)
                Qt1 = ""
                If numCol3 <> 0 Then Qt1 = AmountFormatter.FormatDecimalPlaces(numCol3, 2)
                txtExtra3 = ""
                If numExtra3 <> 0 Then txtExtra3 = AmountFormatter.FormatDecimalPlaces(numExtra3, 2)
                txtExtra4 = ""
                If numExtra4 <> 0 Then txtExtra4 = AmountFormatter.FormatDecimalPlaces(numExtra4, 2)

                ' The group, duTI, code and position are written as stored, without numeric
                ' formatting.
                groupText = myrowCompReplacement(1, rowComp)
                quantityText = myrowCompReplacement(15, rowComp)
                UD24 = myrowCompReplacement(18, rowComp)
                posText = myrowCompReplacement(19, rowComp)
                refText = ReferenceSearch

                ' The row text joins 23 fields with the separator from table entry 11550. The
                ' order is position, BOM reference, duTI, ReferenceSearch, group, ReferenceSearch
                ' again and a blank, followed by the formatted numbers with the code and quantity
                ' among them.
                RowLine = posText & StringTable.GetString2(11550) & strBom & StringTable.GetString2(11550) &
                    quantityText & StringTable.GetString2(11550) & refText & StringTable.GetString2(11550) &
                    groupText & StringTable.GetString2(11550) & refText & StringTable.GetString2(11550) &
                    blankField & StringTable.GetString2(11550) & txtCol14 & StringTable.GetString2(11550) &
                    txtExtra1 & StringTable.GetString2(11550) & UD24 & StringTable.GetString2(11550) &
                    Qt1 & StringTable.GetString2(11550) & txtCol4 & StringTable.GetString2(11550) &
                    UPO & StringTable.GetString2(11550) & txtCol12 & StringTable.GetString2(11550) &
                    txtExtra2 & StringTable.GetString2(11550) & txtCol20 & StringTable.GetString2(11550) &
                    txtCol21 & StringTable.GetString2(11550) & txtCol22 & StringTable.GetString2(11550) &
                    txtCol23 & StringTable.GetString2(11550) & txtCol24 & StringTable.GetString2(11550) &
                    txtExtra7 & StringTable.GetString2(11550) & txtExtra3 & StringTable.GetString2(11550) &
                    txtExtra4

                ' The row is appended, and its index is taken as RowCount - 1 so that the extra
                ' cells below go to that same row.
                fg.AddItem(RowLine, -1)
                i = fg.RowCount - 1
                ' Slot fields 16 and 17 go to columns 37 and 38, which the widening to 43 columns
                ' keeps in range. Columns 23 and 24 receive the extra texts, which are always
                ' empty.
                fg.TextMatrix(i, 23) = txtExtra5
                fg.TextMatrix(i, 24) = txtExtra6
                fg.TextMatrix(i, 37) = txtCol16
                fg.TextMatrix(i, 38) = txtCol17
            Next

            sx_CloseAll()
            ' A scan that matched nothing leaves iiLine at 0 and returns -1. Otherwise the result
            ' is the number of main rows written.
            If iiLine = 0 Then
                FillGridMatches = -1
            Else
                FillGridMatches = iiLine
            End If

    #Enable Warning BC42105 ' Funzione la quale non restituisce un valore per tutti i percorsi di codice
    #Enable Warning BC42105 ' Funzione la quale non restituisce un valore per tutti i percorsi di codice
        End Function

    End Module
End Namespace
