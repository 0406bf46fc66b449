' Helpers for importing electronic invoice files: some check and parse invoice files as plain
' text, others walk and repair the ledger tables through ApolloAPI sx_ calls. The table routines
' share the work areas opened by BatchRunner (MainUseStatus, AltUseStatus, ThirdCursor2,
' ReportTertiaryTableArea, PrimaryResult). Each sx_ call acts on the area selected last, so every
' routine reselects an area before it reads, seeks or writes. Closing or reopening an area changes
' what later calls see. PurgeDuplicateRecords, NormalizeFiveDigitCodes, SynchronizeDirectoryFiles
' and CleanUpDatabase open their own areas and close them again, while BuildCodeInfo,
' FillCustomerRecord, TryGetNextNumber, TryGetDocumentNumber and ReadInvoiceLines select areas
' that the caller must already have opened.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Apollo
Imports Data
Imports AmountTools
Imports Connections
Imports SessionState
Imports ApolloFormatting
Imports Ledger.Numbering
Imports Resources2

Namespace ElectronicInvoiceImport

    Module InvoiceUtilities

        ''' <summary>
        ''' Reads the whole file as text and reports True when its first character has a code point
        ''' from 1 to 31 or from 129 to 255. Any other first character gives False, and so does an
        ''' empty file. The whole file is loaded even though only its first character is tested.
        ''' </summary>
        Public Function FileStartsWithControlChar(ByVal sFileName As String) As Boolean

            Dim bEstrai_File_XML As Boolean = False

            ' File.ReadAllText decodes the file using any byte-order mark it finds, so the tests
            ' below see the first decoded character, which need not be the first raw byte.
            Dim strBuffer As String = File.ReadAllText(sFileName)
            'cercare un carattere da chr(1) a chr(31)
            For i = 1 To 31
                Dim sLettera As String = ChrW(i)
                If strBuffer.StartsWith(sLettera) Then
                    bEstrai_File_XML = True
                    Exit For
                End If
            Next i

            'cercare un carattere da chr(129) a chr(255)
            If Not bEstrai_File_XML Then
                ' The range 32–128 is not checked, so a file starting with an ordinary printable
                ' character, or with code 128, returns False.
                For i = 129 To 255
                    Dim sLettera As String = ChrW(i)
                    If strBuffer.StartsWith(sLettera) Then
                        bEstrai_File_XML = True
                        Exit For
                    End If
                Next i
            End If

            Return bEstrai_File_XML

        End Function

        ''' <summary>
        ''' Replaces the combo's items with five fixed groups of localized labels, appended in the
        ''' order cesTipoDoc, crmTipoDoc, reaTipoDoc, scoTipoDoc, carTipoDoc. The groups hold 45,
        ''' 47, 54, 35 and 2 labels, so they occupy indexes 0–44, 45–91, 92–145, 146–180 and
        ''' 181–182. Anything that reads the selected index back relies on this order and these
        ''' counts, so adding a label shifts every later index.
        ''' </summary>
        Public Sub LoadComboItems(ByRef cmbTipoDoc As ComboBox)

            Dim cesTipoDoc() As String = {StringTable.GetString2(30486), StringTable.GetString2(1213290), StringTable.GetString2(1213308), StringTable.GetString2(1213326), StringTable.GetString2(1213344),
                StringTable.GetString2(1213362), StringTable.GetString2(1213380), StringTable.GetString2(1213398), StringTable.GetString2(1213416), StringTable.GetString2(1213434),
                StringTable.GetString2(1213452), StringTable.GetString2(1213470), StringTable.GetString2(1213488), StringTable.GetString2(1213506), StringTable.GetString2(1213524),
                StringTable.GetString2(1213542), StringTable.GetString2(1213560), StringTable.GetString2(1213578), StringTable.GetString2(1213596), StringTable.GetString2(1213614),
                StringTable.GetString2(1213632), StringTable.GetString2(1213650), StringTable.GetString2(1213668), StringTable.GetString2(1213686), StringTable.GetString2(1213704),
                StringTable.GetString2(1213722), StringTable.GetString2(1213740), StringTable.GetString2(1213758), StringTable.GetString2(1213776), StringTable.GetString2(1213794),
                StringTable.GetString2(1213812), StringTable.GetString2(1213830), StringTable.GetString2(1213848), StringTable.GetString2(1213866), StringTable.GetString2(1213884),
                StringTable.GetString2(1213902), StringTable.GetString2(1213920), StringTable.GetString2(1213938), StringTable.GetString2(1213956), StringTable.GetString2(1213974),
                StringTable.GetString2(1213992), StringTable.GetString2(1214010), StringTable.GetString2(1214028), StringTable.GetString2(1214046), StringTable.GetString2(1214064)}
            Dim crmTipoDoc() As String = {StringTable.GetString2(1214082), StringTable.GetString2(1214100), StringTable.GetString2(1214118), StringTable.GetString2(1214136), StringTable.GetString2(1214154),
                StringTable.GetString2(1214172), StringTable.GetString2(1214190), StringTable.GetString2(1214208), StringTable.GetString2(1214226), StringTable.GetString2(1214244),
                StringTable.GetString2(1214262), StringTable.GetString2(1214280), StringTable.GetString2(1214298), StringTable.GetString2(1214316), StringTable.GetString2(1214334),
                StringTable.GetString2(1214352), StringTable.GetString2(1214370), StringTable.GetString2(1214388), StringTable.GetString2(1214406), StringTable.GetString2(1214424),
                StringTable.GetString2(1214442), StringTable.GetString2(1214460), StringTable.GetString2(1214478), StringTable.GetString2(1214496), StringTable.GetString2(1214514),
                StringTable.GetString2(1214532), StringTable.GetString2(1214550), StringTable.GetString2(1214568), StringTable.GetString2(1214586), StringTable.GetString2(1214604),
                StringTable.GetString2(1214622), StringTable.GetString2(1029648), StringTable.GetString2(1214640), StringTable.GetString2(1214658), StringTable.GetString2(1214676),
                StringTable.GetString2(1214694), StringTable.GetString2(1214712), StringTable.GetString2(1214730), StringTable.GetString2(1214748), StringTable.GetString2(1214766),
                StringTable.GetString2(1214784), StringTable.GetString2(1214802), StringTable.GetString2(1214820), StringTable.GetString2(1214838), StringTable.GetString2(1214856),
                StringTable.GetString2(1214874), StringTable.GetString2(1214892)}
            Dim reaTipoDoc() As String = {StringTable.GetString2(1214910), StringTable.GetString2(1214928), StringTable.GetString2(1214946), StringTable.GetString2(1214964), StringTable.GetString2(1214982),
                StringTable.GetString2(1215000), StringTable.GetString2(1215018), StringTable.GetString2(1215036), StringTable.GetString2(1215054), StringTable.GetString2(1215072),
                StringTable.GetString2(1215090), StringTable.GetString2(1215108), StringTable.GetString2(1215126), StringTable.GetString2(1215144), StringTable.GetString2(1215162),
                StringTable.GetString2(1215180), StringTable.GetString2(1215198), StringTable.GetString2(1215216), StringTable.GetString2(1215234), StringTable.GetString2(1215252),
                StringTable.GetString2(1215270), StringTable.GetString2(1215288), StringTable.GetString2(1215306), StringTable.GetString2(1215324), StringTable.GetString2(1215342),
                StringTable.GetString2(1215360), StringTable.GetString2(1215378), StringTable.GetString2(1215396), StringTable.GetString2(1215414), StringTable.GetString2(1215432),
                StringTable.GetString2(1215450), StringTable.GetString2(1215468), StringTable.GetString2(1215486), StringTable.GetString2(1215504), StringTable.GetString2(1215522),
                StringTable.GetString2(1215540), StringTable.GetString2(1215558), StringTable.GetString2(1215576), StringTable.GetString2(1215594), StringTable.GetString2(1215612),
                StringTable.GetString2(1215630), StringTable.GetString2(1215648), StringTable.GetString2(1215666), StringTable.GetString2(1215684), StringTable.GetString2(1215702),
                StringTable.GetString2(1215720), StringTable.GetString2(1215738), StringTable.GetString2(1215756), StringTable.GetString2(1215774), StringTable.GetString2(1215792),
                StringTable.GetString2(1215810), StringTable.GetString2(1215828), StringTable.GetString2(1215846), StringTable.GetString2(1215864)}
            Dim scoTipoDoc() As String = {StringTable.GetString2(1215882), StringTable.GetString2(1215900), StringTable.GetString2(1215918), StringTable.GetString2(1215936), StringTable.GetString2(1215954),
                StringTable.GetString2(1215972), StringTable.GetString2(1215990), StringTable.GetString2(1216008), StringTable.GetString2(1216026), StringTable.GetString2(1216044),
                StringTable.GetString2(1216062), StringTable.GetString2(1216080), StringTable.GetString2(1216098), StringTable.GetString2(1216116), StringTable.GetString2(1216134),
                StringTable.GetString2(1216152), StringTable.GetString2(1216170), StringTable.GetString2(1216188), StringTable.GetString2(1216206), StringTable.GetString2(1216224),
                StringTable.GetString2(1216242), StringTable.GetString2(1216260), StringTable.GetString2(1216278), StringTable.GetString2(1216296), StringTable.GetString2(1216314),
                StringTable.GetString2(1216332), StringTable.GetString2(1216350), StringTable.GetString2(1216368), StringTable.GetString2(1216386), StringTable.GetString2(1216404),
                StringTable.GetString2(1216422), StringTable.GetString2(1216440), StringTable.GetString2(1216458), StringTable.GetString2(1216476), StringTable.GetString2(1216494)}
            Dim carTipoDoc() As String = {StringTable.GetString2(1216512), StringTable.GetString2(1216530)}

            With cmbTipoDoc
                ' Clearing first means a repeated call does not append a second copy of every
                ' label.
                .Items.Clear()
                For Each drtipodoc In cesTipoDoc : .Items.Add(drtipodoc) : Next
                For Each drtipodoc In crmTipoDoc : .Items.Add(drtipodoc) : Next
                For Each drtipodoc In reaTipoDoc : .Items.Add(drtipodoc) : Next
                For Each drtipodoc In scoTipoDoc : .Items.Add(drtipodoc) : Next
                For Each drTipoDoc In carTipoDoc : .Items.Add(drTipoDoc) : Next
            End With

        End Sub

        ''' <summary>
        ''' Works on an upper-cased, trimmed copy. When the second marker is found after the first,
        ''' the result is the text before the second marker with its first nine characters dropped.
        ''' Example: a second marker at 1-based position 20 keeps characters 1–19, then Mid$ from 10
        ''' with length 10 keeps characters 10–19. On every other path the input comes back
        ''' unchanged, with its case and spaces intact.
        ''' </summary>
        Public Function ExtractMarkedValue(ByVal strPEC As String) As String

            Dim strResult As String = strPEC

            Dim strBuffer As String = UCase(Trim(strPEC))
            If strBuffer <> "" Then
                Dim p1 As Integer = InStr(1, strBuffer, StringTable.GetString2(905350), CompareMethod.Binary)
                Dim p2 As Integer = InStr(1, strBuffer, StringTable.GetString2(1896), CompareMethod.Binary)
                ' A missing second marker gives p2 = 0, which fails p2 > p1, and the input is
                ' returned as is. A missing first marker leaves p1 at 0, so any occurrence of the
                ' second marker is enough to take this branch.
                If p1 >= 0 And p2 > p1 Then
                    Dim sInd1 As String = Mid$(strBuffer, 1, p2 - 1)
                    Dim len1 As Integer
                    ' When p2 is 10 the kept text is nine characters long and the result is empty.
                    ' A smaller p2 gives a negative length, which Mid$ rejects with an exception
                    ' that is not caught here.
                    len1 = Len(sInd1) - 9
                    sInd1 = Mid$(sInd1, 10, len1)
                    strResult = sInd1
                End If
            End If

            Return strResult

        End Function

        ''' <summary>
        ''' Opens the report table and the ThirdCursor2 table, then filters ThirdCursor2 with a
        ''' query built around strCodice. It deletes each record in that set whose looked-up field
        ''' value has no match in the report table's current index. The final sx_Pack removes the
        ''' deleted records physically, and all areas are then closed. The function returns False on
        ''' every path, whatever was deleted.
        ''' </summary>
        Public Function PurgeDuplicateRecords(ByVal strCodice As String) As Boolean

            ' When the report table cannot be opened nothing is queried, deleted or closed.
            If BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
                If BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True) Then
                    Dim buffer As String = StringTable.GetString2(1216548) & strCodice & StringTable.GetString2(151490)
                    Dim intA As Int32 = ApolloAPI.sx_Query(buffer)
                    Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
                    ' With an empty result the loop and the pack are skipped, but the areas are
                    ' still closed below.
                    If intK > 0 Then
                        Do While True
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            Dim sFile As String = ApolloAPI.sx_GetString(StringTable.GetString2(103644))
                            ' The seek runs in the report area and moves only that area's pointer.
                            ' ThirdCursor2 is reselected before the delete and again before the
                            ' skip, so both act on the cursor record.
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            ' sx_Seek returns 0 when the key is not found, so this branch handles
                            ' rows whose key is absent from the report table.
                            If ApolloAPI.sx_Seek(sFile) = 0 Then
                                ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                ApolloAPI.sx_Delete()
                            End If
                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                            ApolloAPI.sx_Skip(1)
                        Loop
                        ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                        ' sx_Delete only marks records. sx_Pack, run once after the walk, removes
                        ' every marked record from the file.
                        ApolloAPI.sx_Pack()
                    End If
                End If
                ApolloAPI.sx_CloseAll()
            End If

            Return False

        End Function

        ''' <summary>
        ''' Checks the name's shape by positions on an upper-cased, trimmed copy. The name needs at
        ''' least 20 characters and the last extension marker at 1-based position 13 or later.
        ''' Searching back from that marker, a separator must sit at position 14 or later, with at
        ''' least one character between the two. That middle part must match the string-table
        ''' pattern. Any failed step returns False, and Nothing as input throws on ToUpper.
        ''' </summary>
        Public Function IsValidInvoiceFileName(ByVal fileName As String) As Boolean

            Dim result As Boolean = True

            fileName = fileName.ToUpper.Trim
            If fileName.Length < 20 Then
                result = False
            Else
                Dim extPos As Integer = InStrRev(fileName, StringTable.GetString2(246452), -1, CompareMethod.Binary)
                If extPos < 13 Then
                    result = False
                Else
                    ' InStrRev starting at extPos searches backward from the marker, so the
                    ' separator must lie at or before it. A missing separator gives 0 and fails
                    ' the test.
                    Dim sepPos As Integer = InStrRev(fileName, StringTable.GetString2(1308), extPos, CompareMethod.Binary)
                    If sepPos < 14 Then
                        result = False
                    Else
                        Dim partLength As Integer = extPos - sepPos - 1
                        If partLength < 1 Then
                            result = False
                        Else
                            ' Substring takes the 1-based sepPos as a 0-based start, so the part
                            ' begins just after the separator's first character. Example: a
                            ' separator at 1-based 14 and a marker at 20 give Substring(14, 5),
                            ' the characters at 1-based positions 15–19.
                            Dim part As String = fileName.Substring(sepPos, extPos - sepPos - 1)
                            If Not Regex.IsMatch(part, StringTable.GetString2(1216592)) Then
                                result = False
                            End If
                        End If
                    End If
                End If
            End If

            Return result

        End Function

        ''' <summary>
        ''' Unwraps text that starts with the opening marker and contains the closing marker after
        ''' index 0 by dropping its first eight and last two characters. Example: a 20-character
        ''' text yields the 10 characters at 0-based indexes 8–17. Any other text comes back
        ''' unchanged.
        ''' </summary>
        Public Function UnwrapValue(ByVal text As String) As String

            Dim result As String = text

            Try
                If text.StartsWith(StringTable.GetString2(1216632)) Then
                    Dim pos As Integer = text.IndexOf(StringTable.GetString2(1216652))
                    If pos > 0 Then
                        ' The fixed cut of 8 and 2 does not depend on where the closing marker was
                        ' found; pos only decides whether to unwrap at all.
                        Dim inner As String = text.Substring(8)
                        result = inner.Substring(0, inner.Length - 2)
                    End If
                End If
            Catch ex As Exception
                ' Any exception is shown in a message box and the function then returns the text
                ' it received. This covers a text too short for the cut and Nothing as input.
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1216660))
            End Try

            Return result

        End Function

        ''' <summary>
        ''' Reads pDate's members by late binding through CallByName, so pDate can be any object
        ''' that exposes the named members. When the first member is non-empty, the value from the
        ''' second member, read with arguments 0 and 10, goes to AppHelpers.ParseDate. The parsed
        ''' date is rebuilt as day, separator, month, separator, year. Nothing, or an empty first
        ''' member, gives an empty string.
        ''' </summary>
        Public Function FormatDateString(ByVal pDate As Object) As String

            Dim functionReturnValue As String = ""
            If pDate IsNot Nothing Then
                If CallByName(pDate, StringTable.GetString2(1216690), CallType.Get) <> "" Then
                    Try
                        ' If this member call fails, the message box shows the error and pDate
                        ' keeps the value it had, which then goes to ParseDate.
                        pDate = CallByName(pDate, StringTable.GetString2(1216702), CallType.Get, 0, 10)
                    Catch ex As Exception
                        QuickMastro.MsgBoxOverrides.MsgBox(CStr(ex.Message + StringTable.GetString2(1866) + pDate), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    End Try
                    Dim dte As Date = AppHelpers.ParseDate(CStr(pDate), False)
                    ' Day and month share one string-table format and the year uses another; both
                    ' separators are the same string-table value.
                    functionReturnValue = dte.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dte.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & dte.Year.ToString(StringTable.GetString2(486))
                End If
            End If

            Return functionReturnValue

        End Function

        ''' <summary>
        ''' Rewrites every main-file code whose trimmed length is not 5 into five characters, and
        ''' copies the new value into the alternate-file record found by the old code. Short codes
        ''' are left-padded with zeros and long ones are cut to their first five characters, so "42"
        ''' becomes "00042" and "1234567" becomes "12345". After closing all areas it calls
        ''' LicenseVerifier.RunProcess for two AppState values. None of this runs when the main file
        ''' fails to open.
        ''' </summary>
        Public Sub NormalizeFiveDigitCodes()

            Dim nextRec As Int64
            Dim codice As String
            Dim firstFive As String

            If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                If BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                    ' Records are visited by physical record number through sx_Go, not by index
                    ' order, so rewriting the code field cannot change which record comes next.
                    ' The loop ends when sx_Go moves past the last record and sx_Eof reports it.
                    nextRec = 1
                    Do While True
                        ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                        ApolloAPI.sx_Go(CInt(nextRec))
                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        codice = ApolloAPI.sx_GetString(StringTable.GetString2(870062)).Trim
                        If codice.Length <> 5 Then
                            firstFive = Mid(codice.PadLeft(5, "0"c), 1, 5)
                            ApolloAPI.sx_Replace(StringTable.GetString2(870062), 1024, ByteConverter.ToDefaultBytes(firstFive))
                            ApolloAPI.sx_Commit()
                            ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                            ' The alternate file is searched by the old code in its current index.
                            ' When no record matches, only the main file changes.
                            If ApolloAPI.sx_Seek(codice) <> 0 Then
                                ApolloAPI.sx_Replace(StringTable.GetString2(870062), 1024, ByteConverter.ToDefaultBytes(firstFive))
                                ApolloAPI.sx_Commit()
                            End If
                            ' Reselecting the main area is needed because the next sx_Go must move
                            ' the main cursor, not the alternate one.
                            ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                        End If
                        nextRec += 1
                    Loop
                End If
                ApolloAPI.sx_CloseAll()
                LicenseVerifier.RunProcess(AppState.ItemCategory, False, False, False)
                LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)
            End If

        End Sub

        ''' <summary>
        ''' Produces the next five-character key and packs it with the two AppState path parts. With
        ''' keepCode True and a non-empty startCode, that code is used as given. Otherwise an empty
        ''' startCode is replaced by the last code in the main file's index order, and
        ''' PromptForKeyCode derives the next key from it. The main area must already be open,
        ''' because it is selected here without being opened.
        ''' </summary>
        Public Function BuildCodeInfo(Optional ByVal startCode As String = "", Optional ByVal keepCode As Boolean = False) As CodeInfo

            Dim info As New CodeInfo
            Dim code As String = ""

            If keepCode And startCode <> "" Then
                code = startCode
            Else
                If startCode = "" Then
                    ' Start value used when the main file has no records, so sx_GoBottom leaves
                    ' the cursor at end of file.
                    Dim lastCode As String = StringTable.GetString2(894)
                    ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    ApolloAPI.sx_GoBottom()
                    If ApolloAPI.sx_Eof() = 0 Then
                        lastCode = ApolloAPI.sx_GetString(StringTable.GetString2(870062)).Trim
                        ' Normalizes to exactly five characters taken from the right: "123"
                        ' becomes "00123" and "1234567" becomes "34567". NormalizeFiveDigitCodes,
                        ' by contrast, keeps the first five.
                        lastCode = lastCode.PadLeft(5, "0"c)
                        lastCode = lastCode.Substring(lastCode.Length - 5, 5)
                    End If
                    startCode = lastCode
                End If
                ' PromptForKeyCode can return an empty string after an error or a cancelled
                ' prompt. That empty code is stored as is, and FullCode then ends with the
                ' separator.
                code = PromptForKeyCode(startCode)
            End If

            ' Only FullCode is upper-cased; FirstPart and SecondPart keep AppState's case
            ' unchanged.
            info.FullCode = (AppState.ArchivePath & AppState.ImportNote).ToUpper & StringTable.GetString2(1308) & code
            info.FirstPart = AppState.ArchivePath
            info.SecondPart = AppState.ImportNote
            info.KeyCode = code

            Return info

        End Function

        ''' <summary>
        ''' Asks clsNumToAlpha, with a required length of 5, for the key that follows startCode. On
        ''' an OverflowException from that call, it reports the error with the required length and
        ''' asks the user to type a key. The prompt repeats until the entry is exactly five
        ''' characters or empty, and the accepted entry is upper-cased. Any other exception is
        ''' reported and an empty string is returned.
        ''' </summary>
        Public Function PromptForKeyCode(ByVal startCode As String) As String

            Dim out As String = ""
            Dim numToAlpha As New QuickMastro.clsNumToAlpha

            Try
                numToAlpha.RequiredLength = 5
                out = numToAlpha.NextKeyCode(startCode, QuickMastro.clsNumToAlpha.SequenceType.NumericToAlpha)
            Catch exBase As OverflowException
                QuickMastro.MsgBoxOverrides.MsgBox(exBase.Message & StringTable.GetString2(1216724) & numToAlpha.RequiredLength.ToString & StringTable.GetString2(1216816), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                While True
                    ' verifica che la lunghezza sia corretta oppure se hanno premuto annulla
                    Dim buf_T As String = InputBox(StringTable.GetString2(1216842), StringTable.GetString2(1217012), "", -1, -1).Trim
                    ' An empty entry, which is also what InputBox returns on Cancel, leaves the
                    ' loop and the function returns an empty string. An entry of any other length
                    ' brings an error box and the prompt again.
                    If buf_T.Length <> numToAlpha.RequiredLength And buf_T <> "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217076), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Else
                        out = buf_T.ToUpper
                        Exit While
                    End If
                End While
            Catch ex As Exception
                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            End Try

            Return out

        End Function

        ''' <summary>
        ''' Normalizes a key to five characters and returns ClassNumToAlpha's next NumericToAlpha
        ''' key after it. A value whose Val is 0, or which AppHelpers.IsFormattedCode rejects, is
        ''' handled first. If that value is blank or not five characters long, it is replaced by
        ''' AppState.ClientNote plus a fixed suffix. If it is exactly five characters, it goes
        ''' straight to NextKeyCode without padding.
        ''' </summary>
        Public Function ConvertToKeyCode(ByVal strKeyToAlpha As String) As String

            ' Or does not short-circuit, so IsFormattedCode is called even when Val already gave
            ' 0. Val("") is 0, so a blank input always enters this branch.
            If Val(strKeyToAlpha) = 0 Or Not AppHelpers.IsFormattedCode(strKeyToAlpha) Then
                If Trim(strKeyToAlpha) = "" Or Len(Trim(strKeyToAlpha)) <> 5 Then
                    strKeyToAlpha = AppState.ClientNote & StringTable.GetString2(36966)
                Else
                    Dim numToAlpha_ As New QuickMastro.ClassNumToAlpha()
                    Return numToAlpha_.NextKeyCode(strKeyToAlpha, QuickMastro.ClassNumToAlpha.SequenceType.NumericToAlpha)
                End If
            End If

            ' Longer values keep their last five characters and shorter ones are left-padded with
            ' zeros, so "1234567" becomes "34567" and "42" becomes "00042".
            Dim Buffer As String = Trim(strKeyToAlpha)
            If Len(Buffer) > 5 Then
                Buffer = Buffer.Substring(Buffer.Length - 5, 5)
            End If
            If Len(Buffer) < 5 Then
                Dim intMissing As Integer = 5 - Len(Buffer)
                Buffer = New String("0"c, intMissing) + Buffer
            End If
            ' ClassNumToAlpha is a different class from the clsNumToAlpha used in
            ' PromptForKeyCode, and no RequiredLength is set on it here.
            Dim numToAlpha As New QuickMastro.ClassNumToAlpha()
            Return numToAlpha.NextKeyCode(Buffer, QuickMastro.ClassNumToAlpha.SequenceType.NumericToAlpha)

        End Function

        ''' <summary>
        ''' Validates a file name by counting and placing its markers. Every failed rule shows the
        ''' same OK/Cancel error box, and choosing Cancel sets Cancelled. The hard rules (exactly
        ''' one underscore, marker order, allowed extension) return False whatever the answer. The
        ''' two soft rules (a gap over 5 between markers, a length over 34) default to Cancel and
        ''' return False only on Cancel; otherwise checking continues. All checks apply to the whole
        ''' string passed in, directory part included.
        ''' </summary>
        Public Function ValidateFileNameParts(ByVal Percorso_FileName As String, ByRef Cancelled As Boolean) As Boolean

            ' Splitting on '_' gives one more piece than there are underscores, so NumSlash is the
            ' underscore count; zero, or two or more, fails.
            Dim NumSlash As Integer = Percorso_FileName.Split("_"c).Length - 1

            Cancelled = False

            If NumSlash <> 1 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Cancelled = True
                Return False
            End If

            ' PntSlash is the 0-based position just before the first occurrence of the
            ' string-table marker. A missing marker gives -2, and a marker at index 0 or 1 gives a
            ' value below 1; all of these fail the next test.
            Dim PntSlash As Integer = Percorso_FileName.IndexOf(StringTable.GetString2(584)) - 1
            Dim PntUnder As Integer = Percorso_FileName.IndexOf(StringTable.GetString2(1308))
            If PntSlash < 1 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Cancelled = True
                Return False
            ElseIf PntUnder > PntSlash Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Cancelled = True
                Return False
            ElseIf PntSlash - PntUnder > 5 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    Cancelled = True
                    Return False
                End If
            End If

            ' Either of two extensions is accepted, compared on an upper-cased copy.
            If Not Percorso_FileName.ToUpper.EndsWith(StringTable.GetString2(246452)) And Not Percorso_FileName.ToUpper.EndsWith(StringTable.GetString2(2000)) Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Cancelled = True
                Return False
            End If

            If Percorso_FileName.Length > 34 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217148) & Percorso_FileName & StringTable.GetString2(1217212) _
                              , MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    Cancelled = True
                    Return False
                End If
            End If

            Return True

        End Function

        ''' <summary>
        ''' Pulls four identity values out of an invoice file by plain text search, with no XML
        ''' parser. A file ending with the string-table extension is first turned into XML text by
        ''' clsFTE_XML.ConvertP7MtoXML_CryptoSysPKI; any other file is read as is. Each value is
        ''' found by locating an opening text, then the next delimiter after it. The value is the
        ''' trimmed text from one character past that delimiter up to the closing text. True is
        ''' returned only when the first two values were both found.
        ''' </summary>
        Public Function ReadInvoiceIdentity(ByVal FileNameToImport As String _
                                          , ByRef DteTipoCli As String _
                                          , ByRef DteIDfis As String _
                                          , ByRef DteCodFis As String _
                                          , ByRef DtePIVA As String) As Boolean

            DteTipoCli = ""
            DteIDfis = ""
            DteCodFis = ""
            DtePIVA = ""

            Dim xtmpDTE As String = ""
            Dim intA As Integer

            If FileNameToImport.ToUpper.EndsWith(StringTable.GetString2(2000)) Then
                Dim objCryptoSys As New QuickMastro.clsFTE_XML
                xtmpDTE = objCryptoSys.ConvertP7MtoXML_CryptoSysPKI(FileNameToImport)
            Else
                xtmpDTE = File.ReadAllText(FileNameToImport)
            End If

            ' intA starts at 0, so the first search covers the whole text. A match at index 0
            ' counts as not found, because the tests require intA > 0.
            intA = xtmpDTE.IndexOf(StringTable.GetString2(1012018), intA)
            If intA > 0 Then
                intA = xtmpDTE.IndexOf(StringTable.GetString2(1938), intA)
                If intA > 0 Then
                    intA += 1
                    Dim X As Integer = xtmpDTE.IndexOf(StringTable.GetString2(1217340), intA)
                    Dim Y As Integer = X - intA
                    ' A missing closing text makes X equal to -1 and Y negative, so Substring
                    ' throws, and the exception reaches the caller.
                    DteTipoCli = xtmpDTE.Substring(intA, Y).Trim
                End If
            End If
            ' After a failed search intA is -1, and resetting it to 0 lets the second value be
            ' searched from the start. After a success, the search continues past the first value,
            ' so the second value is found only if it appears later in the text.
            If intA < 0 Then intA = 0
            intA = xtmpDTE.IndexOf(StringTable.GetString2(1217382), intA)
            If intA > 0 Then
                intA = xtmpDTE.IndexOf(StringTable.GetString2(1938), intA)
                If intA > 0 Then
                    intA += 1
                    Dim X As Integer = xtmpDTE.IndexOf(StringTable.GetString2(1217404), intA)
                    Dim Y As Integer = X - intA
                    DteIDfis = xtmpDTE.Substring(intA, Y).Trim
                End If
            End If

            ' The last two values are searched only from this section's start onward, so they come
            ' from that point on even when the same tags appear earlier. The first two have no
            ' such limit and take the first occurrences in the text.
            Dim sectionStart As Integer = xtmpDTE.IndexOf(StringTable.GetString2(1012058))
            intA = sectionStart
            If intA > 0 Then
                intA = xtmpDTE.IndexOf(StringTable.GetString2(1012018), intA)
                If intA > 0 Then
                    intA = xtmpDTE.IndexOf(StringTable.GetString2(1938), intA)
                    If intA > 0 Then
                        intA += 1
                        Dim X As Integer = xtmpDTE.IndexOf(StringTable.GetString2(1217340), intA)
                        Dim Y As Integer = X - intA
                        DteCodFis = xtmpDTE.Substring(intA, Y).Trim
                    End If
                End If
                ' A miss inside the section resets the start to the section start, not to 0, so
                ' the second search still begins at the section.
                If intA < 0 Then intA = sectionStart
                intA = xtmpDTE.IndexOf(StringTable.GetString2(1217382), intA)
                If intA > 0 Then
                    intA = xtmpDTE.IndexOf(StringTable.GetString2(1938), intA)
                    If intA > 0 Then
                        intA += 1
                        Dim X As Integer = xtmpDTE.IndexOf(StringTable.GetString2(1217404), intA)
                        Dim Y As Integer = X - intA
                        DtePIVA = xtmpDTE.Substring(intA, Y).Trim
                    End If
                End If
            End If

            ' DteCodFis and DtePIVA do not affect the result; they stay empty when the section or
            ' its tags are missing.
            If DteIDfis <> "" And DteTipoCli <> "" Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Reconciles alternate-file records with the identities found in every file of a folder
        ''' under AppState.ShipToAddress. The scan reads each file with ReadInvoiceIdentity and
        ''' looks its values up in the main and alternate files, but only queues RecordRef entries
        ''' holding a record number and a new value. After all areas close, the apply phase reopens
        ''' the alternate file with indexes closed and writes each queued value by record number.
        ''' Entries are applied in queue order, so when a record is queued twice the later value
        ''' wins.
        ''' </summary>
        Public Sub SynchronizeDirectoryFiles(ByVal folderName As String)

            Dim basePath As String = AppState.ShipToAddress
            Dim l As New List(Of RecordRef)

            If BatchRunner.OpenFileWithRetry("") <> 0 Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                If BatchRunner.OpenAltFileWithRetry("") <> 0 Then
                    ' The folder path is plain concatenation, so folderName must supply any
                    ' separator the base path lacks. A missing folder skips the scan, but the
                    ' areas are still closed below.
                    Dim folderPath As String = basePath & folderName & StringTable.GetString2(37208)
                    If Directory.Exists(folderPath) Then
                        Dim dtaGetList() As String = Directory.GetFiles(folderPath)
                        For Each fileXMLName In dtaGetList
                            Dim id1 As String = ""
                            Dim code1 As String = ""
                            Dim id2 As String = ""
                            Dim code2 As String = ""
                            ' ReadInvoiceIdentity fills these in order: id1/code1 get its first
                            ' pair and id2/code2 the pair read from the later section. A file
                            ' whose first pair is incomplete is skipped entirely.
                            If ReadInvoiceIdentity(fileXMLName, id1, code1, id2, code2) Then
                                ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                                ' First case: id1 already has an alternate record. If that
                                ' record's stored code differs from code1, ignoring case, the
                                ' record is queued to receive a fixed string-table value. The
                                ' record reached through the main file's prefix plus code1 is then
                                ' queued to receive id1.
                                If ApolloAPI.sx_Seek(id1) <> 0 Then
                                    Dim storedCode As String = ApolloAPI.sx_GetString(StringTable.GetString2(949428)).Trim
                                    If UCase(storedCode) <> UCase(code1) Then
                                        Dim selez As New RecordRef
                                        selez.RecordNumber = ApolloAPI.sx_RecNo()
                                        selez.Code = storedCode
                                        selez.NewCode = StringTable.GetString2(480)
                                        l.Add(selez)
                                        ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                                        Dim key As String = UCase(code1)
                                        If ApolloAPI.sx_Seek(key) <> 0 Then
                                            Dim prefix As String = ApolloAPI.sx_GetString(StringTable.GetString2(490636)).Trim
                                            ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(190076)))
                                            ' The alternate index is switched before this seek,
                                            ' and the key is the prefix read from the main record
                                            ' followed by the upper-cased code1. A miss is
                                            ' reported in a message box and nothing is queued for
                                            ' it.
                                            If ApolloAPI.sx_Seek(prefix & UCase(code1)) <> 0 Then
                                                Dim selez2 As New RecordRef
                                                selez2.RecordNumber = ApolloAPI.sx_RecNo()
                                                selez2.Code = code1
                                                selez2.NewCode = id1
                                                l.Add(selez2)
                                            Else
                                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217428) & code1, MsgBoxStyle.OkOnly, "")
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Second case: id1 is unknown, so the record is found through
                                    ' code1 instead. code1 must first exist in the main file; it
                                    ' is then sought under another alternate index, and the record
                                    ' found is queued to receive id1.
                                    ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                                    Dim key As String = UCase(code1)
                                    If ApolloAPI.sx_Seek(key) <> 0 Then
                                        ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
                                        If ApolloAPI.sx_Seek(code1) <> 0 Then
                                            Dim selez As New RecordRef
                                            selez.RecordNumber = ApolloAPI.sx_RecNo()
                                            selez.Code = code1
                                            selez.NewCode = id1
                                            l.Add(selez)
                                        Else
                                            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217428) & code1, MsgBoxStyle.OkOnly, "")
                                        End If
                                    Else
                                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217428) & code1, MsgBoxStyle.OkOnly, "")
                                    End If
                                End If
                                ' The second pair is processed only when both values are present.
                                ' Unlike the first pair, a differing stored code queues the record
                                ' to be cleared with an empty string. The main-file lookup puts a
                                ' fixed string-table prefix before the upper-cased code2.
                                If id2 <> "" And code2 <> "" Then
                                    ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(92264)))
                                    If ApolloAPI.sx_Seek(id2) <> 0 Then
                                        Dim storedCode2 As String = ApolloAPI.sx_GetString(StringTable.GetString2(949428)).Trim
                                        If UCase(storedCode2) <> UCase(code2) Then
                                            Dim selez3 As New RecordRef
                                            selez3.RecordNumber = ApolloAPI.sx_RecNo()
                                            selez3.Code = code2
                                            selez3.NewCode = ""
                                            l.Add(selez3)
                                            ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                                            Dim key2 As String = StringTable.GetString2(949530) & UCase(code2)
                                            If ApolloAPI.sx_Seek(key2) <> 0 Then
                                                ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
                                                If ApolloAPI.sx_Seek(code2) <> 0 Then
                                                    Dim selez4 As New RecordRef
                                                    selez4.RecordNumber = ApolloAPI.sx_RecNo()
                                                    selez4.Code = code2
                                                    selez4.NewCode = id2
                                                    l.Add(selez4)
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' A missing id2 is only reported; unlike id1 above, there
                                        ' is no lookup through the code.
                                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1217486) & id2, MsgBoxStyle.OkOnly, "")
                                    End If
                                End If
                            End If
                        Next
                        ' All lookups end before any write, so no seek in the scan runs against a
                        ' key this routine has already changed.
                        ApolloAPI.sx_CloseAll()
                        If BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                            ' With indexes closed, sx_Go below positions by the record numbers
                            ' saved during the scan, and the rewritten field updates no index
                            ' while the list is applied.
                            ApolloAPI.sx_CloseIndexes()
                            For Each r In l
                                ApolloAPI.sx_Go(CInt(r.RecordNumber))
                                ' A saved record number past the end of the file is skipped rather
                                ' than written.
                                If ApolloAPI.sx_Eof() = 0 Then
                                    ApolloAPI.sx_Replace(StringTable.GetString2(113442), 1024, ByteConverter.ToDefaultBytes(r.NewCode))
                                    ApolloAPI.sx_Commit()
                                End If
                            Next
                        End If
                    End If
                End If
                ApolloAPI.sx_CloseAll()
                ' Runs only when the main file opened, after every area is closed, even when the
                ' alternate file could not be opened.
                LicenseVerifier.RunProcess(AppState.SupplierName, False, False, False)
            End If

        End Sub

        ''' <summary>
        ''' Runs three independent passes, each opening and closing its own areas. The first deletes
        ''' alternate-file records whose value in one field is blank. The second visits main records
        ''' of one type: it deletes those with no alternate match and rebuilds keys shorter than 15
        ''' characters. The third walks the main file in index order and removes records of that
        ''' type that share an account with the neighbouring record. Deleted records are removed by
        ''' sx_Pack within each pass.
        ''' </summary>
        Public Sub CleanUpDatabase()

            If BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                ApolloAPI.sx_GoTop()
                Do While True
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    Dim ID As String = ApolloAPI.sx_GetString(StringTable.GetString2(113442)).Trim
                    ' sx_Delete only marks the record, so sx_Skip still moves on to the next one,
                    ' and the pack after the loop removes every marked record at once.
                    If ID = "" Then ApolloAPI.sx_Delete()
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Close()
            End If

            If BatchRunner.OpenAltFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                ' Second pass: the alternate file is opened with one index tag set, so the seeks
                ' by account number below use that order. The main file is then walked record by
                ' record.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                    ApolloAPI.sx_GoTop()
                    Do While True
                        ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        Dim tipo As String = ApolloAPI.sx_GetString(StringTable.GetString2(849686)).Trim
                        Dim numConto As String = ApolloAPI.sx_GetString(StringTable.GetString2(870062)).Trim
                        Dim chiave As String = ApolloAPI.sx_GetString(StringTable.GetString2(113260)).Trim
                        ' Only main records of this one type are checked; all others fall through
                        ' to the reselect and skip at the bottom of the loop.
                        If tipo = StringTable.GetString2(558242) Then
                            ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                            ' When the account has no alternate record, both areas get sx_Delete
                            ' and sx_Pack right away, inside the loop.
                            If ApolloAPI.sx_Seek(numConto) = 0 Then
                                ApolloAPI.sx_Delete()
                                ApolloAPI.sx_Pack()
                                ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                                ApolloAPI.sx_Delete()
                                ApolloAPI.sx_Pack()
                            ElseIf chiave.Length < 15 Then
                                Try
                                    ApolloAPI.sx_Select(BatchRunner.AltUseStatus)
                                    Dim contatore As String = ApolloAPI.sx_GetString(StringTable.GetString2(949466)).Trim
                                    Dim stato As String = ApolloAPI.sx_GetString(StringTable.GetString2(921698)).Trim
                                    Dim codice As String = ApolloAPI.sx_GetString(StringTable.GetString2(949428)).Trim
                                    ' CDbl throws when the stored code is not numeric. The catch
                                    ' shows the message, this record stays unchanged, and the loop
                                    ' goes on to the next one.
                                    If CDbl(codice) > 11 Then
                                        Dim sepPos As Integer = codice.IndexOf(StringTable.GetString2(1308))
                                        ' The new key is the stored code's text before the
                                        ' separator followed by the account number. A fixed suffix
                                        ' is added when the counter is above 1 or the status
                                        ' equals the string-table value. In all other cases the
                                        ' whole stored code is kept. A fixed prefix is put in
                                        ' front of the key before it is written to the main
                                        ' record.
                                        Dim nuovaChiave As String = codice.Substring(0, sepPos) & numConto
                                        Dim prefisso As String = StringTable.GetString2(949530)
                                        Dim slashPos As Integer = codice.IndexOf(StringTable.GetString2(584))
                                        Dim suffisso As String = codice.Substring(slashPos)
                                        If Val(contatore) > 1 Or stato = StringTable.GetString2(903598) Then
                                            nuovaChiave &= StringTable.GetString2(567072)
                                        Else
                                            nuovaChiave = codice
                                        End If
                                        ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                                        ApolloAPI.sx_Replace(StringTable.GetString2(113260), 1024, ByteConverter.ToDefaultBytes(prefisso & nuovaChiave))
                                    End If
                                Catch ex As Exception
                                    QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                End Try
                            End If
                        End If
                        ApolloAPI.sx_Select(BatchRunner.MainUseStatus)
                        ApolloAPI.sx_Skip(1)
                    Loop
                End If
                ApolloAPI.sx_CloseAll()
            End If

            ' Third pass: with the main file in index order, each record is compared with the one
            ' before it. When both have the same account, each record of the checked type is
            ' deleted, whether it is the current one or the previous one. Example: account A of
            ' the checked type followed by account A of another type marks only the first; two
            ' checked-type records for A mark both.
            If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                ApolloAPI.sx_GoTop()
                ' prevConto starts from a string-table value, so the first record is a repeat only
                ' if its account equals that value. prevRec starts at -1, which keeps the
                ' previous-record delete from running before any record has been seen.
                Dim prevConto As String = StringTable.GetString2(1217546)
                Dim prevTipo As String = ""
                Dim prevRec As Long = -1
                Do While True
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    Dim numConto As String = ApolloAPI.sx_GetString(StringTable.GetString2(870062)).Trim
                    Dim tipo As String = ApolloAPI.sx_GetString(StringTable.GetString2(849686)).Trim
                    Dim currRec As Long = ApolloAPI.sx_RecNo()
                    If numConto = prevConto Then
                        If tipo = StringTable.GetString2(558242) Then ApolloAPI.sx_Delete()
                        If prevTipo = StringTable.GetString2(558242) And prevRec > 0 Then
                            ' The cursor returns to the current record after marking the previous
                            ' one, so the sx_Skip below continues from the right place.
                            ApolloAPI.sx_Go(CInt(prevRec))
                            ApolloAPI.sx_Delete()
                            ApolloAPI.sx_Go(CInt(currRec))
                        End If
                    End If
                    prevConto = numConto
                    prevTipo = tipo
                    prevRec = currRec
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Pack()
                ApolloAPI.sx_Close()
            End If

        End Sub

        ''' <summary>
        ''' Finds or creates the customer described by an invoice's CessionarioCommittente block and
        ''' writes it into two tables. Fields come from the ordinary or the simplified invoice
        ''' structure, and missing ones become empty strings. The account is looked up by acquired
        ''' code, VAT number, tax code or company name; failing those,
        ''' DocumentNumbering.GetNextDocumentNumber gives a new number. The report table record is
        ''' written first, then the ThirdCursor2 record, and PROG.Prefix returns the account code.
        ''' Both areas must be open on entry, and they are reopened here wherever indexes were
        ''' closed.
        ''' </summary>
        Public Function FillCustomerRecord(ByRef PROG As DocumentNumbering.NumberingKey _
                                           , ByVal Prefisso As String _
                                           , ByVal NomeDitta As String _
                                           , ByVal objFE_XML As QuickMastro.clsFTE_XML) As String

            PROG.Prefix = Prefisso

            Dim datiAnagr As New CustomerData

            With objFE_XML

                ' The two flags are tested separately. If both were True, the simplified values
                ' would overwrite the ordinary ones; if neither is, every field stays Nothing and
                ' becomes empty below.
                If .IsFatturaOrdinaria Then
                    datiAnagr.FirstName = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome
                    datiAnagr.LastName = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome
                    datiAnagr.CompanyName = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione
                    datiAnagr.TaxCode = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
                    datiAnagr.VatNumber = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    datiAnagr.VatCountry = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    datiAnagr.PostalCode = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.Sede.CAP
                    datiAnagr.City = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.Sede.Comune
                    datiAnagr.Province = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.Sede.Provincia
                    datiAnagr.Address = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.Sede.Indirizzo
                    datiAnagr.StreetNumber = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.Sede.NumeroCivico
                    datiAnagr.LinkedAccount = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxContoAbbinato
                    datiAnagr.AccountCode = .FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxCodiceConto
                    ' The withholding code defaults to one string-table value. It switches to
                    ' another only when the first body's first withholding entry has a positive
                    ' amount, read with Val.
                    datiAnagr.WithholdingCode = StringTable.GetString2(360)
                    If .FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiRitenuta IsNot Nothing AndAlso .FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Count > 0 Then
                        If Val(.FTE_ORD.FatturaElettronicaBody(0).DatiGenerali.DatiGeneraliDocumento.DatiRitenuta(0).ImportoRitenuta) > 0 Then datiAnagr.WithholdingCode = StringTable.GetString2(106)
                    End If
                    datiAnagr.CertifiedEmail = .FTE_ORD.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario
                End If

                If .IsFatturaSemplificata Then
                    datiAnagr.FirstName = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Nome
                    datiAnagr.LastName = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Cognome
                    datiAnagr.CompanyName = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Denominazione
                    datiAnagr.TaxCode = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
                    datiAnagr.VatNumber = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                    datiAnagr.VatCountry = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese
                    datiAnagr.PostalCode = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.CAP
                    datiAnagr.City = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Comune
                    datiAnagr.Province = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Provincia
                    datiAnagr.Address = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Indirizzo
                    datiAnagr.StreetNumber = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.NumeroCivico
                    datiAnagr.AccountCode = .FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxCodiceConto
                    ' The simplified form supplies no linked account, so it is cleared here and
                    ' takes NomeDitta below.
                    datiAnagr.LinkedAccount = ""
                    datiAnagr.WithholdingCode = StringTable.GetString2(360)
                    datiAnagr.CertifiedEmail = .FTE_SEMP.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario
                End If

            End With

            ' Every field is turned into an empty string so that the Trim, Len and concatenations
            ' below never meet Nothing.
            If datiAnagr.FirstName Is Nothing Then datiAnagr.FirstName = ""
            If datiAnagr.LastName Is Nothing Then datiAnagr.LastName = ""
            If datiAnagr.TaxCode Is Nothing Then datiAnagr.TaxCode = ""
            If datiAnagr.VatNumber Is Nothing Then datiAnagr.VatNumber = ""
            If datiAnagr.CompanyName Is Nothing Then datiAnagr.CompanyName = ""
            If datiAnagr.Address Is Nothing Then datiAnagr.Address = ""
            If datiAnagr.City Is Nothing Then datiAnagr.City = ""
            If datiAnagr.PostalCode Is Nothing Then datiAnagr.PostalCode = ""
            If datiAnagr.Province Is Nothing Then datiAnagr.Province = ""
            If datiAnagr.StreetNumber Is Nothing Then datiAnagr.StreetNumber = ""
            If datiAnagr.VatCountry Is Nothing Then datiAnagr.VatCountry = ""
            If datiAnagr.LinkedAccount Is Nothing Then datiAnagr.LinkedAccount = ""
            If datiAnagr.AccountCode Is Nothing Then datiAnagr.AccountCode = ""
            If datiAnagr.WebSite Is Nothing Then datiAnagr.WebSite = ""
            If datiAnagr.CertifiedEmail Is Nothing Then datiAnagr.CertifiedEmail = ""

            ' A person without a company name gets LastName, a separator and FirstName,
            ' upper-cased, as the name used for the lookups and writes.
            If datiAnagr.CompanyName = "" Then datiAnagr.CompanyName = datiAnagr.LastName.TrimEnd.ToUpper & StringTable.GetString2(17202) & datiAnagr.FirstName.TrimEnd.ToUpper

            Dim TIPO_DOC As String = NomeDitta
            If datiAnagr.LinkedAccount.Trim = "" Then datiAnagr.LinkedAccount = TIPO_DOC
            Dim xxxCodice As String = ""
            Dim PC_NumConto_Acquisito As String = datiAnagr.AccountCode
            Dim Maxrec As String = ""

            ' ThirdCursor2 and its index tags are selected here without being opened, which is why
            ' both areas must already be open.
            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            Dim trovato As Boolean = False
            ' trovato becomes True only when the acquired account code is missing from
            ' ThirdCursor2 and either the prefix plus VAT number is missing too or the VAT number
            ' is blank. Only then is the report table searched for a company-name match.
            If PC_NumConto_Acquisito <> "" AndAlso PC_NumConto_Acquisito IsNot Nothing Then
                If ApolloAPI.sx_Seek(PC_NumConto_Acquisito) = 0 Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(596268)))

                    If ApolloAPI.sx_Seek(PROG.Prefix & datiAnagr.VatNumber.Trim) = 0 _
                       Or datiAnagr.VatNumber.Trim = "" Then
                        trovato = True
                    End If
                End If
            End If

            If trovato Then
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                Dim qbuffer As String
                Dim wbuffer As String = UCase(Trim(datiAnagr.CompanyName))
                qbuffer = StringTable.GetString2(784280) & PROG.Prefix & StringTable.GetString2(151490)
                qbuffer = qbuffer & StringTable.GetString2(151536) & AppHelpers.EscapeQueryValue(wbuffer) & StringTable.GetString2(151490)

                ' The query filters the report area by prefix and upper-cased company name, and
                ' the first match's account field is taken. The area is then queried again with an
                ' empty string before moving on.
                Dim intA As Int32 = ApolloAPI.sx_Query(qbuffer)
                Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
                If intK > 0 Then
                    Maxrec = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                End If
                qbuffer = ""
                intA = ApolloAPI.sx_Query(qbuffer)
            End If

            Dim idCodice As String = Trim(datiAnagr.VatNumber)
            Dim codFiscale As String = Trim(datiAnagr.TaxCode)
            Dim prefissoDitta As String = PROG.Prefix
            Dim firstLetter As String = StringTable.GetString2(16796)
            If prefissoDitta <> "" Then firstLetter = prefissoDitta.Substring(0, 1)

            Dim accountFound As Boolean = False
            ' The identity lookup runs only while no account has been found and there is either a
            ' tax code or a VAT number without the string-table marker. Otherwise, including when
            ' Maxrec was already set above, the company-name query runs again, and a hit from it
            ' alone sets accountFound.
            If Maxrec = "" And (idCodice <> "" And Not idCodice.Contains(StringTable.GetString2(951260)) Or codFiscale <> "") Then
                ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                If idCodice <> "" And Not idCodice.Contains(StringTable.GetString2(951260)) Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(596268)))
                    If ApolloAPI.sx_Seek(prefissoDitta & idCodice) <> 0 Then
                        accountFound = True
                        Maxrec = ApolloAPI.sx_GetString(StringTable.GetString2(103644))
                    End If
                End If
                If codFiscale <> "" And Not accountFound Then
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                    ' Tax-code matches are walked in index order, starting from firstLetter plus
                    ' the code. The walk stops at the first record with a different tax code. It
                    ' also stops at the first record whose account starts with prefissoDitta, and
                    ' takes that account.
                    If ApolloAPI.sx_Seek(firstLetter & codFiscale) <> 0 Then
                        Do While True
                            Dim numConto As String = ApolloAPI.sx_GetString(StringTable.GetString2(103644))
                            Dim codFisRec As String = ApolloAPI.sx_GetString(StringTable.GetString2(31600)).Trim
                            If codFisRec <> codFiscale Then Exit Do
                            If Mid(numConto, 1, 3) = prefissoDitta Then
                                If codFisRec = codFiscale Then
                                    accountFound = True
                                    Maxrec = numConto
                                End If
                                Exit Do
                            End If
                            ApolloAPI.sx_Skip(1)
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        Loop
                    End If
                End If
            Else
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                Dim qbuffer As String
                Dim wbuffer As String = UCase(Trim(datiAnagr.CompanyName))
                qbuffer = StringTable.GetString2(784280) & prefissoDitta & StringTable.GetString2(151490)
                qbuffer = qbuffer & StringTable.GetString2(151536) & AppHelpers.EscapeQueryValue(wbuffer) & StringTable.GetString2(151490)

                Dim intA As Int32 = ApolloAPI.sx_Query(qbuffer)
                Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
                If intK > 0 Then
                    accountFound = True
                    Maxrec = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                End If
                qbuffer = ""
                intA = ApolloAPI.sx_Query(qbuffer)
            End If

            If Not accountFound Then
                Dim newFound As Boolean = False
                ' With no match at all, a new account number comes from the numbering sequence for
                ' PROG. accountFound takes the flag returned with it, so it can still be False,
                ' which sends control down the append path below.
                Maxrec = DocumentNumbering.GetNextDocumentNumber(PROG, newFound, False)
                accountFound = newFound
            End If

            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            Dim indexesClosed As Boolean = False
            ' When no account was found, a blank record is appended and filled. When one was
            ' found, it must exist in the report table; if the seek misses, the function returns a
            ' string-table prefix followed by the account and writes nothing else.
            If Not accountFound Then
                ApolloAPI.sx_AppendBlank()
            Else
                If ApolloAPI.sx_Seek(Maxrec) = 0 Then
                    xxxCodice = StringTable.GetString2(784340) & Maxrec
                    Return xxxCodice
                End If
                ' The found record is rewritten with its indexes closed. indexesClosed makes the
                ' code below close this area and reopen it through OpenReportTertiaryTable after the
                ' write.
                ApolloAPI.sx_CloseIndexes()
                indexesClosed = True
            End If

            Dim denominazione As String = datiAnagr.CompanyName.ToUpper
            ' These writes go to the appended record or to the record the seek found, together
            ' with PROG's location codes.
            ApolloAPI.sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(Maxrec))
            ApolloAPI.sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(denominazione))
            ApolloAPI.sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(PROG.StationCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(131688), 1024, ByteConverter.ToDefaultBytes(PROG.OwnerCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(131700), 1024, ByteConverter.ToDefaultBytes(PROG.RegionCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(254324), 1024, ByteConverter.ToDefaultBytes(PROG.BranchCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(254346), 1024, ByteConverter.ToDefaultBytes(PROG.DepartmentCode))
            ApolloAPI.sx_Commit()

            If indexesClosed Then
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Close()
                LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
                BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
            End If

            ' No VAT number gives the default type, or a second value when the tax code is shorter
            ' than 16. A VAT number gives a third value, replaced when the tax code has 11
            ' characters or is empty. Any of six string-table words in the name then overrides
            ' that choice. Example: with a VAT number and an 11-character tax code, the type
            ' equals the one the word match gives.
            Dim partyType As String = StringTable.GetString2(16796)
            If datiAnagr.VatNumber = "" Then
                partyType = StringTable.GetString2(16796)
                If Len(datiAnagr.TaxCode) < 16 Then partyType = StringTable.GetString2(46104)
            Else
                partyType = StringTable.GetString2(44972)
                If Len(datiAnagr.TaxCode) = 11 Then partyType = StringTable.GetString2(46092)
                If datiAnagr.TaxCode = "" Then partyType = StringTable.GetString2(16802)
                If denominazione.Contains(StringTable.GetString2(155290)) Or denominazione.Contains(StringTable.GetString2(155304)) _
                    Or denominazione.Contains(StringTable.GetString2(155314)) Or denominazione.Contains(StringTable.GetString2(155324)) _
                    Or denominazione.Contains(StringTable.GetString2(155338)) Or denominazione.Contains(StringTable.GetString2(155352)) Then
                    partyType = StringTable.GetString2(46092)
                End If
            End If

            Dim appended As Boolean = False
            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            ' A ThirdCursor2 record is appended when no account was found or the account is
            ' missing there. Otherwise the found record is updated in place with its indexes
            ' closed, and the area is reopened after the commit.
            If Not accountFound Then
                ApolloAPI.sx_AppendBlank()
                appended = True
            ElseIf ApolloAPI.sx_Seek(Maxrec) = 0 Then
                ApolloAPI.sx_AppendBlank()
                appended = True
            End If
            If Not appended Then ApolloAPI.sx_CloseIndexes()

            Dim recordValue As String = AppHelpers.FindRecordValue(False, datiAnagr.Province, datiAnagr.City)
            ' The existing type is read before any write. It is blank on a newly appended record,
            ' so the type and three default fields are set only on new or unclassified records,
            ' and an existing classification is kept.
            Dim currentType As String = ApolloAPI.sx_GetString(StringTable.GetString2(772350)).TrimEnd
            ApolloAPI.sx_Replace(StringTable.GetString2(190678), 1024, ByteConverter.ToDefaultBytes(Maxrec))
            ApolloAPI.sx_Replace(StringTable.GetString2(104746), 1024, ByteConverter.ToDefaultBytes(denominazione))
            ' VAT number, certified email and web site are written only when non-empty, so an
            ' update never blanks a stored value with an empty one; the tax code write is guarded
            ' by the company name instead.
            If datiAnagr.VatNumber <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(131222), 1024, ByteConverter.ToDefaultBytes(datiAnagr.VatNumber))
            If datiAnagr.CompanyName <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(131230), 1024, ByteConverter.ToDefaultBytes(datiAnagr.TaxCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(772318), 1024, ByteConverter.ToDefaultBytes(datiAnagr.Address))
            ApolloAPI.sx_Replace(StringTable.GetString2(151604), 1024, ByteConverter.ToDefaultBytes(datiAnagr.StreetNumber))
            ApolloAPI.sx_Replace(StringTable.GetString2(772326), 1024, ByteConverter.ToDefaultBytes(datiAnagr.City))
            ApolloAPI.sx_Replace(StringTable.GetString2(772334), 1024, ByteConverter.ToDefaultBytes(datiAnagr.Province))
            ApolloAPI.sx_Replace(StringTable.GetString2(772342), 1024, ByteConverter.ToDefaultBytes(datiAnagr.PostalCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(1003184), 1024, ByteConverter.ToDefaultBytes(datiAnagr.WithholdingCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(1002692), 1024, ByteConverter.ToDefaultBytes(datiAnagr.LinkedAccount))
            ' recordValue is the result AppHelpers.FindRecordValue returns for the province and
            ' city.
            ApolloAPI.sx_Replace(StringTable.GetString2(299586), 1024, ByteConverter.ToDefaultBytes(recordValue))
            If datiAnagr.CertifiedEmail.Trim <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(132338), 1024, ByteConverter.ToDefaultBytes(datiAnagr.CertifiedEmail))
            If datiAnagr.WebSite.Trim <> "" Then ApolloAPI.sx_Replace(StringTable.GetString2(132118), 1024, ByteConverter.ToDefaultBytes(datiAnagr.WebSite))
            If currentType = "" Then
                ApolloAPI.sx_Replace(StringTable.GetString2(772350), 1024, ByteConverter.ToDefaultBytes(partyType))
                ApolloAPI.sx_Replace(StringTable.GetString2(426134), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                ApolloAPI.sx_Replace(StringTable.GetString2(1003192), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                ApolloAPI.sx_Replace(StringTable.GetString2(1003210), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(772358), 1024, ByteConverter.ToDefaultBytes(datiAnagr.VatCountry))
            ApolloAPI.sx_Commit()

            datiAnagr.AccountCode = Maxrec

            ' The updated area is closed and reopened through RunOrderedPageBatch, the same call
            ' PurgeDuplicateRecords uses to open it, so it is open again for the caller.
            If Not appended Then
                ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                ApolloAPI.sx_Close()
                BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            End If

            ' PROG is ByRef. After this block its Prefix holds the resolved account code instead
            ' of the input prefix, and its other members carry the name, VAT number, tax code,
            ' country and email back to the caller.
            PROG.Label = denominazione
            PROG.Prefix = Maxrec
            PROG.Remarks = datiAnagr.VatNumber
            PROG.Notes = datiAnagr.TaxCode
            PROG.StatusText = datiAnagr.VatCountry
            PROG.CommentText = datiAnagr.CertifiedEmail

            ' Empty on this path; only the early return above gives a non-empty value.
            Return xxxCodice

        End Function

        ''' <summary>
        ''' Looks up a code for strClientePEC in the PrimaryResult area, which must already be open.
        ''' If an exact-match query returns a record, its code is returned with True. Otherwise a
        ''' second, upper-cased query counts k existing records, and candidates k+1, k+2 and onward,
        ''' formatted with a string-table format, are probed. Probing stops at the first candidate
        ''' with no record or after 91 tries. The function then returns False with Codice holding
        ''' the last candidate, or empty when the second query found nothing.
        ''' </summary>
        Public Function TryGetNextNumber(ByVal strClientePEC As String _
                                         , ByRef Codice As String) As Boolean

            ApolloAPI.sx_Select(BatchRunner.PrimaryResult)

            Codice = ""
            Dim buffer As String = StringTable.GetString2(1217560) & AppHelpers.EscapeQueryValue(strClientePEC) & StringTable.GetString2(151490)
            Dim intA As Int32 = ApolloAPI.sx_Query(buffer)
            Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
            If intK > 0 Then
                Codice = ApolloAPI.sx_GetString(StringTable.GetString2(850224)).Trim
                Return True
            End If

            buffer = StringTable.GetString2(1037542) & AppHelpers.EscapeQueryValue(strClientePEC.ToUpper) & StringTable.GetString2(151490)
            intA = ApolloAPI.sx_Query(buffer)
            intK = ApolloAPI.sx_QueryRecCount()
            If intK > 0 Then
                Dim b As Integer = 0
                Do While True
                    b += 1
                    ' Example: with 3 matching records the first candidate is 4; if 4 is already
                    ' used, 5 is tried, and so on.
                    Codice = (intK + b).ToString(StringTable.GetString2(498))
                    buffer = StringTable.GetString2(1037542) & AppHelpers.EscapeQueryValue(strClientePEC.ToUpper) & StringTable.GetString2(1217610) & Codice & StringTable.GetString2(616866)
                    Dim intA2 As Int32 = ApolloAPI.sx_Query(buffer)
                    Dim intK2 As Int32 = ApolloAPI.sx_QueryRecCount()
                    ' The cap ends the loop even when every candidate is taken, leaving Codice at
                    ' k+91.
                    If intK2 = 0 Or b > 90 Then
                        Exit Do
                    End If
                Loop
            End If
            Return False

        End Function

        ''' <summary>
        ''' Same lookup as TryGetNextNumber, but on the MainUseStatus area with its own query texts.
        ''' An exact match also returns the record's prefix field through xxxID. On every other path
        ''' xxxID keeps whatever value the caller passed in.
        ''' </summary>
        Public Function TryGetDocumentNumber(ByVal strClientePEC As String _
                                             , ByRef Codice As String _
                                             , Optional ByRef xxxID As String = "") As Boolean

            ApolloAPI.sx_Select(BatchRunner.MainUseStatus)

            Codice = ""
            Dim buffer As String = StringTable.GetString2(1217660) & AppHelpers.EscapeQueryValue(strClientePEC) & StringTable.GetString2(151490)
            Dim intA As Int32 = ApolloAPI.sx_Query(buffer)
            Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
            If intK > 0 Then
                Codice = ApolloAPI.sx_GetString(StringTable.GetString2(850224)).Trim
                xxxID = ApolloAPI.sx_GetString(StringTable.GetString2(490636)).Trim
                Return True
            End If

            buffer = StringTable.GetString2(1217708) & AppHelpers.EscapeQueryValue(strClientePEC.ToUpper) & StringTable.GetString2(151490)
            intA = ApolloAPI.sx_Query(buffer)
            intK = ApolloAPI.sx_QueryRecCount()
            If intK > 0 Then
                Dim b As Integer = 0
                Do While True
                    b += 1
                    ' Candidates follow the k+1, k+2 rule of TryGetNextNumber, with the same cap
                    ' of 91 tries.
                    Codice = (intK + b).ToString(StringTable.GetString2(498))
                    buffer = StringTable.GetString2(1217708) & AppHelpers.EscapeQueryValue(strClientePEC.ToUpper) & StringTable.GetString2(1217610) & Codice & StringTable.GetString2(616866)
                    Dim intA2 As Int32 = ApolloAPI.sx_Query(buffer)
                    Dim intK2 As Int32 = ApolloAPI.sx_QueryRecCount()
                    If intK2 = 0 Or b > 90 Then
                        Exit Do
                    End If
                Loop
            End If
            Return False

        End Function

        ''' <summary>
        ''' Finds the PrimaryResult record (area already open) for a document number and code, then
        ''' loads the XML file it names from AppState.ShipToAddress. The file is read into a
        ''' frm_FT_CREA_XML_15 instance that is never shown here. For each grid row where column 7,
        ''' 8 or 9 holds something, the text of column 13 is returned, followed by a string-table
        ''' separator. The result is empty when no record matches or the file is missing.
        ''' </summary>
        Public Function ReadInvoiceLines(ByVal numeroDoc As String, ByVal codice As String) As String

            Dim strResult As String = ""

            ApolloAPI.sx_Select(BatchRunner.PrimaryResult)
            Dim buffer As String = StringTable.GetString2(997486) & codice & StringTable.GetString2(1217770) & numeroDoc & StringTable.GetString2(490070)
            Dim intA As Int32 = ApolloAPI.sx_Query(buffer)
            Dim intK As Int32 = ApolloAPI.sx_QueryRecCount()
            If intK > 0 Then
                Dim xmlFileName As String = ApolloAPI.sx_GetString(StringTable.GetString2(949428)).TrimEnd
                Dim frmXml As New QuickMastro.frm_FT_CREA_XML_15
                With frmXml
                    .ResetForm()
                    Dim filePath As String = AppState.ShipToAddress & StringTable.GetString2(1035796) & xmlFileName
                    If File.Exists(filePath) Then
                        Dim xmlText As String = File.ReadAllText(filePath)
                        ' A text that contains both string-table markers is read with the
                        ' simplified reader and pubIsSemplificata set; any other text goes through
                        ' the ordinary reader.
                        If xmlText.Contains(StringTable.GetString2(14006)) AndAlso xmlText.Contains(StringTable.GetString2(11282)) Then
                            .pubIsSemplificata = True
                            .ReadXML_SEMP(filePath)
                        Else
                            .pubIsSemplificata = False
                            .ReadXML(filePath)
                        End If
                        Dim lines As String = ""
                        For r As Integer = 0 To .flexLinee.RowCount - 1
                            Dim col7 As String = .flexLinee.TextMatrix(r, 7).Trim
                            Dim col8 As String = .flexLinee.TextMatrix(r, 8).Trim
                            Dim col9 As String = .flexLinee.TextMatrix(r, 9).Trim
                            If col7 <> "" Or col8 <> "" Or col9 <> "" Then
                                Dim line As String = .flexLinee.TextMatrix(r, 13).Trim & StringTable.GetString2(480)
                                lines &= line
                            End If
                        Next
                        strResult = lines
                    End If
                End With
            End If

            Return strResult

        End Function

        ''' <summary>
        ''' Result of BuildCodeInfo: FullCode is FirstPart plus SecondPart, upper-cased, then a
        ''' separator and KeyCode. FirstPart and SecondPart themselves keep their case unchanged.
        ''' </summary>
        Public Class CodeInfo
            Public FullCode As String = ""
            Public KeyCode As String = ""
            Public SecondPart As String = ""
            Public FirstPart As String = ""
        End Class

        ''' <summary>
        ''' Queued change used by SynchronizeDirectoryFiles: the apply phase goes to RecordNumber
        ''' and writes NewCode, while Code keeps the code involved when the entry was queued.
        ''' </summary>
        Public Class RecordRef
            ''' <summary>
            ''' Holds sx_RecNo's value and is converted with CInt when passed to sx_Go, so it must
            ''' fit in an Int32.
            ''' </summary>
            Public RecordNumber As Long
            Public NewCode As String
            Public Code As String
            Public Description As String
            Public Status As String
            Public Comment As String
        End Class

        ''' <summary>
        ''' Customer fields that FillCustomerRecord reads from the invoice. As a Structure it is
        ''' copied on assignment, and its strings start as Nothing until FillCustomerRecord
        ''' normalizes them.
        ''' </summary>
        Public Structure CustomerData
            Public AccountCode As String
            Public CompanyName As String
            Public LastName As String
            Public FirstName As String
            Public VatNumber As String
            Public VatCountry As String
            Public TaxCode As String
            Public Address As String
            Public StreetNumber As String
            Public City As String
            Public Province As String
            Public PostalCode As String
            Public LinkedAccount As String
            Public WithholdingCode As String
            Public WebSite As String
            Public CertifiedEmail As String
        End Structure

    End Module

End Namespace
