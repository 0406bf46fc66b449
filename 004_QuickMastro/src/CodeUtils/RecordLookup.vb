' Looks up chart-of-accounts records (PIACON fields) by code and returns the code, description and
' related values through ByRef arguments. FindRecord, LoadRecordBatch, LoadRecordDetails and
' LoadRecordAmount share one sequence: open the output-text table through BatchRunner, select the
' tertiary area, choose one of two orders from Val of the key, seek the trimmed key, then seek the
' group (first three characters of the found code) in the output-text area and close it. Most
' paths end with the tertiary area selected again so callers find it current. QueryEntries runs
' SQL against PIACON and splits a '#'-separated memo into a parameter array. ReadContiEntries
' gathers up to ten account lines per matching MOV row into a list, deleting the rows it reads.
' PromptForCode passes a value to a lookup form and reads its answer back through
' AppState.CurrentCode.
Option Explicit On
Imports System.Data.OleDb
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Formatting
Imports SessionState
Imports AccountLookup
Imports AmountTools
Imports Resources2

Namespace CodeUtils
Module RecordLookup

    ''' <summary>
    ''' Returns the found PIACONM in mcodice and the trimmed PIACONRAGSOC in mragsoc, or 7 and 30
    ''' blanks when the cursor ends at end of file. With qOpen False the caller must already have
    ''' the output-text table open, and this routine will not close it. When the group is missing, a
    ''' message is shown and the routine exits with mcodice unchanged and mragsoc empty.
    ''' </summary>
    Public Sub FindRecord(ByVal num As String, ByRef mcodice As String, ByRef mragsoc As String, Optional ByVal qOpen As Boolean = True)

        Dim mnumconto As String
        Dim mdescconto As String = ""
        Dim mtipcontabile As String
        Dim mserialefiscale As String
        Dim mcontoiva As String
        Dim mtipodescrizione As String
        Dim mcausalecontrpart As String
        '-------------------- Se il codice è zero salta altrimenti cerca il codice del cliente ------------------
        mragsoc = ""
        ' The Nothing test must come before the Trim test, because calling Trim on Nothing would
        ' throw.
        If num Is Nothing Then mcodice = "" : mragsoc = "" : Exit Sub
        If num.Trim = "" Then mcodice = "" : mragsoc = "" : Exit Sub

        '------------------ Si posiziona sull'archivio sul primo discrimine ogni volta che entra

        If qOpen = True Then BatchRunner.OpenReportOutputTextTable("", True)
        ' The tertiary area is selected first so that the order and the seek below apply to it.
        sx_Select(BatchRunner.ReportTertiaryTableArea)

        ' Stays three blanks unless a record is read.
        Dim mmastro As String = Space(3)

        ' Val picks the order: "0", "" or a code with no leading digits gives 0 (tag 2018), while
        ' "701" or "12A" gives a non-zero value (tag 2047).
        Select Case Val(num)

            Case 0 'entra seceliendolo una sola volta
                sx_SetOrder(sx_TagArea(2018))
            Case Else
                sx_SetOrder(sx_TagArea(2047))

        End Select

        '------------------------ Ricerca il codice e se lo trova salva il tipo ---------------------------
        If sx_Seek(Trim(num)) Then
            ' At most one pass runs: Exit While follows the group lookup, so only the first record
            ' at the seek position is read.
            While Not sx_Eof()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                mmastro = sx_GetString(PIACONM)
                mdescconto = sx_GetString(PIACONRAGSOC).Trim
                mtipcontabile = sx_GetString(PIACONTIP)
                mcontoiva = sx_GetString(PIACONIVA)
                mtipodescrizione = sx_GetString(PIACONTIPODESCRIZIONE)
                mcausalecontrpart = sx_GetString(PIACONCAUSALECONTR)
                mserialefiscale = sx_GetString(StringTable.GetString2(127584))

                'cerca il s/conto 
                sx_Select(BatchRunner.ReportOutputTextArea)
                ' The group key is the first three characters, e.g. "7015200" gives "701".
                If sx_Seek(Mid(mmastro, 1, 3)) Then
                    mnumconto = sx_GetString(MASNUM)

                Else
                    MsgBoxOverrides.MsgBox("Attenzione Mastro " & Mid(mmastro, 1, 3) & " inesistente", MsgBoxStyle.Exclamation, "Errore")
                    ' The output-text area is closed only if this routine opened it. The tertiary
                    ' area is then reselected so the caller's current area is consistent.
                    If qOpen = True Then sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Exit Sub
                End If

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                Exit While
            End While
        Else
            If Trim(mmastro) <> "" Then
                MsgBoxOverrides.MsgBox("Attenzione Mastro " & mmastro & " inesistente", MsgBoxStyle.Exclamation, "Errore")
            End If
            ' Fixed-width blanks, 7 for the code and 30 for the description, are the "not found"
            ' result.
            mmastro = Space(7)
            mdescconto = Space(30)

        End If

        ' Whether or not the seek succeeded, a cursor at end of file replaces both results with
        ' blanks.
        If Not sx_Eof() Then
        Else
            mmastro = Space(7)
            mdescconto = Space(30)

        End If
        mcodice = mmastro
        mragsoc = mdescconto

        ' Mirrors the open above: close only what was opened here.
        If qOpen = True Then sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
        sx_Select(BatchRunner.ReportTertiaryTableArea)

    End Sub

    ''' <summary>
    ''' Searches by mcodice, not num. It writes the found PIACONM into num, the description into
    ''' mcodice and PIACONTIP into mclintra. The output-text table is opened and closed here
    ''' whatever qOpen is; qOpen only controls whether the "inesistente" messages are shown. mErrori
    ''' becomes 3 when the found group is not among the allowed group codes.
    ''' </summary>
    Public Sub LoadRecordBatch(ByRef num As String, ByRef mcodice As String, ByRef mcodiva As String, ByRef mcodcos As String, ByRef mcodrit As String, ByRef mcodinc As String, ByRef mcodcas As String, ByRef mcodfid As String, ByRef mcodcom As String, ByRef mErrori As Integer, Optional ByRef mclintra As String = "", Optional ByVal qOpen As Boolean = True)

        Dim mnumconto As String
        Dim mdescconto As String = ""
        Dim mtipodescrizione As String
        Dim mcausalecontrpart As String
        Dim mIvaContoCli As String
        Dim mserialefiscale As String


        '-------------------- Se il codice è zero salta altrimenti cerca il codice del cliente ------------------

        If num Is Nothing Then Exit Sub
        ' A blank num clears num and mcodice and exits before mErrori is reset. A Nothing num
        ' exits with every argument untouched.
        If num.Trim = "" Then num = "" : mcodice = "" : Exit Sub
        mErrori = 0

        AppState.gDivisaAcq = ""
        If Mid(num, 1, 1) <> "6" And Mid(num, 1, 1) <> "3" Then AppState.gDivisaAcq = "E"


        BatchRunner.OpenReportOutputTextTable("", True)
        sx_Select(BatchRunner.ReportTertiaryTableArea)

        sx_Select(BatchRunner.ReportTertiaryTableArea)

        ' The order is chosen from mcodice because mcodice, not num, is the search key in this
        ' routine.
        Select Case Val(mcodice)

            Case 0 'entra seceliendolo una sola volta

                sx_SetOrder(sx_TagArea(2018))

            Case Else

                sx_SetOrder(sx_TagArea(2047))

        End Select

        '------------------------ Ricerca il codice e se lo trova salva il tipo ---------------------------

        If sx_Seek(Trim(mcodice)) Then
            While Not sx_Eof()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' num is overwritten here, before the compatibility check. An incompatible group
                ' therefore still leaves num holding the found code.
                num = sx_GetString(PIACONM)
                mdescconto = sx_GetString(PIACONRAGSOC).Trim
                mclintra = sx_GetString(PIACONTIP)


                Dim mmastro As String = Mid(num, 1, 3)

                ' The group must equal one of the seven passed codes, unless mcodiva equals the
                ' StringTable value, which admits any group. For example, mcodcos "701" and found
                ' code "7015200" give mmastro "701" and pass.
                If mcodiva = StringTable.GetString2(36966) Or mmastro = mcodiva Or mmastro = mcodcos Or mmastro = mcodrit Or mmastro = mcodinc Or mmastro = mcodcas Or mmastro = mcodfid Or mmastro = mcodcom Then

                    ' A blank group is refused even when it matched, as when one of the allowed
                    ' codes is itself three blanks.
                    If mmastro = Space(3) Then
                        MsgBoxOverrides.MsgBox("Attenzione Mastro " & mmastro & " non compatibile", MsgBoxStyle.Exclamation, "Errore")
                        sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        Exit Sub

                    End If

                    mIvaContoCli = sx_GetString(PIACONIVA)
                    mtipodescrizione = sx_GetString(PIACONTIPODESCRIZIONE)
                    mcausalecontrpart = sx_GetString(PIACONCAUSALECONTR)
                    mserialefiscale = sx_GetString(StringTable.GetString2(127584))
                    ' Here num holds the found code, so the currency comes from PIACONDIVISA for
                    ' groups starting with "6" or "3".
                    If Mid(num, 1, 1) = "6" Or Mid(num, 1, 1) = "3" Then AppState.gDivisaAcq = sx_GetString(PIACONDIVISA).Trim

                    'cerca il s/conto 
                    sx_Select(BatchRunner.ReportOutputTextArea)
                    sx_Seek(Mid(num, 1, 3))
                    If Not sx_Found() Then
                        If qOpen = True Then
                            ' Style 16 is MsgBoxStyle.Critical.
                            MsgBoxOverrides.MsgBox("Attenzione Mastro " & Mid(num, 1, 3) & " inesistente", 16, "Errore")
                        End If

                        sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        Exit Sub
                    Else
                        mnumconto = sx_GetString(MASNUM).Trim
                    End If

                    sx_Select(BatchRunner.ReportTertiaryTableArea)

                Else

                    ' Exits with the output-text area closed but without reselecting the tertiary
                    ' area, and with mcodice still holding the search key.
                    mErrori = 3
                    sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                    Exit Sub

                End If


                Exit While


            End While

        End If

        sx_Select(BatchRunner.ReportTertiaryTableArea)
        ' At end of file num becomes seven blanks and the description 30 blanks. The message is
        ' shown only when qOpen is True.
        If Not sx_Eof() Then
        Else
            If qOpen = True Then MsgBoxOverrides.MsgBox("Attenzione Vocazione " & Trim(mcodice) & " inesistente", 16, "Errore")
            num = Space(7)
            mdescconto = Space(30)
        End If

        ' mcodice returns the description: the trimmed PIACONRAGSOC, 30 blanks at end of file, or
        ' an empty string when the seek failed away from end of file.
        mcodice = mdescconto

        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_Close()


        sx_Select(BatchRunner.ReportTertiaryTableArea)

    End Sub


    ''' <summary>
    ''' Works like FindRecord but opens and closes the output-text table unconditionally. It also
    ''' returns PIACONCODIVA in mcodiva, which is written only when a record is read. The code goes
    ''' to mcodice and the description to rdescconto; num is not written back.
    ''' </summary>
    Public Sub LoadRecordDetails(ByRef num As String, ByRef mcodice As String, ByRef rdescconto As String, ByRef mcodiva As String)


        Dim mnumconto As String
        Dim mdescconto As String
        Dim mtipcontabile As String
        Dim mcontoiva As String
        Dim mtipodescrizione As String
        Dim mcausalecontrpart As String
        Dim mserialefiscale As String

        rdescconto = ""
        BatchRunner.OpenReportOutputTextTable("", True)
        sx_Select(BatchRunner.ReportTertiaryTableArea)

        Dim mmastro As String = Space(3)

        Select Case Val(num)

            Case 0
                sx_SetOrder(sx_TagArea(2018))
            Case Else
                sx_SetOrder(sx_TagArea(2047))

        End Select

        ' Success is read from sx_Found rather than from the seek's return value.
        sx_Seek(Trim(num))


        If sx_Found() Then
            While Not sx_Eof()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                mmastro = sx_GetString(PIACONM)
                mdescconto = sx_GetString(PIACONRAGSOC).Trim
                mtipcontabile = sx_GetString(PIACONTIP)
                mcontoiva = sx_GetString(PIACONIVA)
                mtipodescrizione = sx_GetString(PIACONTIPODESCRIZIONE)
                mcausalecontrpart = sx_GetString(PIACONCAUSALECONTR)
                mserialefiscale = sx_GetString(StringTable.GetString2(127584))
                mcodiva = sx_GetString(PIACONCODIVA)

                ' A group starting with "1" whose VAT code is "6" or blank gets "6". For example,
                ' code "1020000" with an empty PIACONCODIVA returns mcodiva "6".
                If Mid(mmastro, 1, 1) = "1" And (mcodiva = "6" Or Trim(mcodiva) = "") Then mcodiva = "6"

                'cerca il s/conto 
                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_Seek(Mid(mmastro, 1, 3))

                If Not sx_Found() Then
                    MsgBoxOverrides.MsgBox("Attenzione Mastro " & Mid(mmastro, 1, 3) & " inesistente", MsgBoxStyle.Exclamation, "Errore")
                    sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Exit Sub
                Else
                    mnumconto = sx_GetString(MASNUM)
                End If

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                Exit While
            End While

        Else

            If Trim(mmastro) <> "" Then
                MsgBoxOverrides.MsgBox("Attenzione la vocazione " & mmastro & " non è utilizzabile", MsgBoxStyle.Exclamation, "Errore")
            End If
            mmastro = Space(7)
            mdescconto = Space(30)

        End If


        ' Same end-of-file blanking as in FindRecord.
        If Not sx_Eof() Then
        Else
            mmastro = Space(7)
            mdescconto = Space(30)

        End If

        mcodice = mmastro
        rdescconto = mdescconto

        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_Close()

        sx_Select(BatchRunner.ReportTertiaryTableArea)

    End Sub


    ''' <summary>
    ''' Returns the found code in num, the description in rdescconto, and the group record's
    ''' MASNUMMAX in rnumeroconto, converted to Decimal. rnumeroconto is 0 when no group record was
    ''' read.
    ''' </summary>
    Public Sub LoadRecordAmount(ByRef num As String, ByRef rdescconto As String, ByRef rnumeroconto As Decimal)

        Dim mnumconto As String
        Dim rcodice As String
        Dim mdescconto As String
        Dim mnumeroconto As Decimal
        Dim mtipcontabile As String
        Dim mcontoiva As String
        Dim mtipodescrizione As String
        Dim mcausalecontrpart As String
        Dim mserialefiscale As String

        BatchRunner.OpenReportOutputTextTable("", True)
        sx_Select(BatchRunner.ReportTertiaryTableArea)

        Dim mmastro As String = Space(3)
        ' The key is copied so that num can be replaced with the found code at the end.
        rcodice = num

        Select Case Val(rcodice)

            Case 0
                sx_SetOrder(sx_TagArea(2018))
            Case Else
                sx_SetOrder(sx_TagArea(2047))

        End Select

        sx_Seek(Trim(rcodice))
        If sx_Found() Then
            While Not sx_Eof()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                mmastro = sx_GetString(PIACONM)
                mdescconto = sx_GetString(PIACONRAGSOC).Trim
                mtipcontabile = sx_GetString(PIACONTIP)
                mcontoiva = sx_GetString(PIACONIVA)
                mtipodescrizione = sx_GetString(PIACONTIPODESCRIZIONE)
                mcausalecontrpart = sx_GetString(PIACONCAUSALECONTR)
                mserialefiscale = sx_GetString(StringTable.GetString2(127584))

                sx_Select(BatchRunner.ReportOutputTextArea)
                sx_Seek(Mid(mmastro, 1, 3))
                If Not sx_Found() Then
                    ' Unlike the other lookups, the message does not include the group code.
                    MsgBoxOverrides.MsgBox("Attenzione Mastro inesistente", MsgBoxStyle.Exclamation, "Errore")
                    sx_Select(BatchRunner.ReportOutputTextArea) : sx_Close()
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    Exit Sub
                Else
                    mnumconto = sx_GetString(MASNUM).Trim
                    ' Read from the group record while the secondary area is selected.
                    mnumeroconto = sx_GetDouble(MASNUMMAX)
                End If

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                Exit While
            End While
        End If


        ' When the seek fails away from end of file, num comes back as three blanks, the initial
        ' mmastro.
        If Not sx_Eof() Then
        Else
            mmastro = Space(7)
            mdescconto = Space(30)

        End If

        ' The found code replaces the key the caller passed in.
        num = mmastro
        rdescconto = mdescconto
        rnumeroconto = mnumeroconto

        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_Close()

        sx_Select(BatchRunner.ReportTertiaryTableArea)

    End Sub


    ''' <summary>
    ''' key must not be Nothing, since its Length is read. Only keys starting with "701.52." open
    ''' the form; other keys leave valore unchanged.
    ''' </summary>
    Public Sub PromptForCode(ByVal key As String, ByRef valore As String)

        If key.Length < 3 Then Return

        If key.StartsWith("701.52.") = True Then
            ' The form is handed "R43" through shared AppState before it is shown, and its choice
            ' is read back from the same field after it closes.
            AppState.CurrentCode = "R43"
            Dim myOtherForm As New AccountLookupForm

            myOtherForm.Text = "Reparto"
            myOtherForm.ShowDialog()

            ' A three-character answer is wrapped, e.g. "ABC" gives "(ABC)". Any other length
            ' clears valore.
            If Len(Trim(AppState.CurrentCode)) = 3 Then
                valore = "(" & AppState.CurrentCode & ")"
            Else
                valore = ""
            End If

            Return

        End If

    End Sub

    ''' <summary>
    ''' Returns the row count of the PIACON query for the formatted code, or 0 when the tables do
    ''' not open or nothing matches. It also fills mragsoc and nCode, and fills aParam from the
    ''' '#'-separated PIACONMARCODEG memo.
    ''' </summary>
    Public Function QueryEntries(ByRef mCodice As String, ByRef mragsoc As String, ByRef nCode As Short, ByRef aParam() As String) As Integer

        mragsoc = ""
        nCode = 0
        Dim mCodice9 As String = AmountFormatter.FormatNumberText(mCodice)
        Dim rRecord As Integer
        Dim rRecCount As Integer = 0
        Dim qRetCodice As Integer = 0
        Dim rsSQL As String

        ' aParam must not be Nothing here, because Initialize is called on it.
        aParam.Initialize()

        ' Single quotes are doubled so the code stays inside the SQL literal, e.g. O'1 becomes
        ' 'O''1'.
        rsSQL = "SELECT PIACON.PIACONM, PIACONCODTEC, PIACONTIP, PIACONRAGSOC, PIACONNCODE, PIACONMARCODEG, PIACONSERIALEFISCALE FROM PIACON WHERE PIACONM = '" & Replace(mCodice9, "'", "''") & "'"

        ' The close further down runs only when the open succeeded here.
        If BatchRunner.OpenTables("", True) = True Then

            sx_SetOrder(sx_TagArea(2047))
            rRecord = sx_Query(rsSQL)

            Dim qRecCount As Integer = sx_QueryRecCount()

            If rRecord > 0 Then

                qRetCodice = qRecCount
                rRecCount = sx_QueryRecCount()

                Dim mmagaz As String = sx_GetString(PIACONM)
                mragsoc = sx_GetString(PIACONRAGSOC)
                Dim mserialefiscale As String = sx_GetString(PIACONSERIALEFISCALE).Trim
                nCode = sx_GetInteger(PIACONNCODE)

                Dim rsMemoField = sx_GetString(PIACONMARCODEG)

                Dim mparamListCritSearch As String = sx_GetString(PIACONCODTEC)

                ' For example, "A#B#C#D" splits into four parts and "A#B" into two.
                Dim arstr() As String = rsMemoField.Split("#"c)

                '----------- controlla se sono array di 5 elementi


                If (arstr.Length = 4 Or arstr.Length = 5) And rRecCount = 1 Then
                    ' Five slots; the fifth is filled only when the memo has five parts.
                    ReDim aParam(4)
                    ' This branch needs four or five parts and exactly one matching row. For
                    ' example, a memo of "A#B#C#D" fills slots 0 to 3 and leaves slot 4 as
                    ' Nothing.
                    If arstr.Length = 5 Then aParam(4) = arstr(4).Trim
                    aParam(0) = arstr(0).Trim
                    aParam(1) = arstr(1).Trim
                    aParam(2) = arstr(2).Trim
                    ' The trailing space makes the prefix tests below whole-word matches: "INPS"
                    ' becomes "INPS " and matches, while "INPSX" becomes "INPSX " and does not.
                    aParam(3) = arstr(3).Trim & Space(1)

                    ' Each of these four tests is independent. Any listed prefix replaces the
                    ' description with the whole fourth part, trailing space included.
                    If aParam(3).StartsWith("INPS ") = True Or aParam(3).StartsWith("INAIL ") = True Or aParam(3).StartsWith("INAIL-INDU ") = True Or aParam(3).StartsWith("INAIL-AGRIC ") = True Then mragsoc = aParam(3)
                    If aParam(3).StartsWith("CPDAI ") = True Or aParam(3).StartsWith("FASI ") = True Or aParam(3).StartsWith("FASDAC ") = True Or aParam(3).StartsWith("FONTER ") = True Then mragsoc = aParam(3)
                    If aParam(3).StartsWith("CASSA EDILE ") = True Or aParam(3).StartsWith("CASSA GEIRFAP ") = True Or aParam(3).StartsWith("CASSA DIRIGENTE ") = True Or aParam(3).StartsWith("CASSA QUADRI ") = True Then mragsoc = aParam(3)
                    If aParam(3).StartsWith("CASSA ARTIGIANI ") = True Or aParam(3).StartsWith("CASSA ARTIGI. BUSTE-PAGA ") = True Or aParam(3).StartsWith("CASSA COMMER. OLD ") = True Or aParam(3).StartsWith("CESVOP ") = True Then mragsoc = aParam(3)

                    ' For four-part memos aParam(4) is Nothing, so only a five-part memo whose
                    ' fifth part is exactly "CODEG" and whose fourth part passes IsFormattedCode
                    ' sets "CODEG".
                    If AppHelpers.IsFormattedCode(aParam(3)) And aParam(4) IsNot Nothing AndAlso aParam(4) = "CODEG" Then mragsoc = "CODEG"

                Else

                    ' Reached when there are not four or five parts, or not exactly one row. INAIL
                    ' records with an empty memo trigger a second query for type-18 records whose
                    ' code begins with the found code.
                    If mparamListCritSearch.StartsWith("INAIL") And rsMemoField.Trim = "" Then
                        rsSQL = "SELECT PIACONM, PIACONTIP, PIACONRAGSOC, PIACONSERIALEFISCALE FROM PIACON WHERE PIACONTIP = 18 and PIACONM LIKE '" & Replace(mmagaz, "'", "''") & "%'"

                        rRecord = sx_Query(rsSQL)
                        Dim qCount As Integer = (sx_QueryRecCount())

                        If qCount > 0 Then
                            mmagaz = sx_GetString(PIACONM)
                            mragsoc = sx_GetString(PIACONRAGSOC)
                            Dim rsMemoField1 As String = sx_GetString(PIACONMARCODEG)

                            arstr = rsMemoField1.Split("#"c)

                            '----------- controlla se sono array di 4 elementi
                            If arstr.Length > 3 Then
                                ' Four slots here. mragsoc becomes "CODEG", or "Attenzione" when
                                ' the second memo has fewer than four parts.
                                ReDim aParam(3)
                                aParam(0) = arstr(0).Trim
                                aParam(1) = arstr(1).Trim
                                aParam(2) = arstr(2).Trim
                                aParam(3) = arstr(3).Trim
                                mragsoc = "CODEG"
                            Else
                                mragsoc = "Attenzione"
                            End If
                        End If
                    End If

                    ' The FASD, FASDAC and FASI blocks repeat the second query but keep the second
                    ' row's PIACONRAGSOC as the description rather than "CODEG". The comparisons
                    ' are exact because mserialefiscale was trimmed.
                    If mserialefiscale = "FASD" Then
                        rsSQL = "SELECT PIACONM, PIACONTIP, PIACONRAGSOC, PIACONSERIALEFISCALE FROM PIACON WHERE PIACONTIP = 18 and PIACONM LIKE '" & Replace(mmagaz, "'", "''") & "%'"

                        rRecord = sx_Query(rsSQL)
                        Dim qCount As Integer = (sx_QueryRecCount())

                        If qCount > 0 Then
                            mmagaz = sx_GetString(PIACONM)
                            mragsoc = sx_GetString(PIACONRAGSOC)
                            Dim rsMemoField1 As String = sx_GetString(PIACONMARCODEG)

                            arstr = rsMemoField1.Split("#"c)

                            '----------- controlla se sono array di 4 elementi
                            If arstr.Length > 3 Then
                                ReDim aParam(3)
                                aParam(0) = arstr(0).Trim
                                aParam(1) = arstr(1).Trim
                                aParam(2) = arstr(2).Trim
                                aParam(3) = arstr(3).Trim
                            Else
                                mragsoc = "Attenzione"
                            End If
                        End If
                    End If

                    If mserialefiscale = "FASDAC" Then
                        rsSQL = "SELECT PIACONM, PIACONTIP, PIACONRAGSOC, PIACONSERIALEFISCALE FROM PIACON WHERE PIACONTIP = 18 and PIACONM LIKE '" & Replace(mmagaz, "'", "''") & "%'"

                        rRecord = sx_Query(rsSQL)
                        Dim qCount As Integer = (sx_QueryRecCount())

                        If qCount > 0 Then
                            mmagaz = sx_GetString(PIACONM)
                            mragsoc = sx_GetString(PIACONRAGSOC)
                            Dim rsMemoField1 As String = sx_GetString(PIACONMARCODEG)

                            arstr = rsMemoField1.Split("#"c)

                            '----------- controlla se sono array di 4 elementi
                            If arstr.Length > 3 Then
                                ReDim aParam(3)
                                aParam(0) = arstr(0).Trim
                                aParam(1) = arstr(1).Trim
                                aParam(2) = arstr(2).Trim
                                aParam(3) = arstr(3).Trim
                            Else
                                mragsoc = "Attenzione"
                            End If
                        End If
                    End If

                    If mserialefiscale = "FASI" Then
                        rsSQL = "SELECT PIACONM, PIACONTIP, PIACONRAGSOC, PIACONSERIALEFISCALE FROM PIACON WHERE PIACONTIP = 18 and PIACONM LIKE '" & Replace(mmagaz, "'", "''") & "%'"

                        rRecord = sx_Query(rsSQL)
                        Dim qCount As Integer = (sx_QueryRecCount())

                        If qCount > 0 Then
                            mmagaz = sx_GetString(PIACONM)
                            mragsoc = sx_GetString(PIACONRAGSOC)
                            Dim rsMemoField1 As String = sx_GetString(PIACONMARCODEG)

                            arstr = rsMemoField1.Split("#"c)

                            '----------- controlla se sono array di 4 elementi
                            If arstr.Length > 3 Then
                                ReDim aParam(3)
                                aParam(0) = arstr(0).Trim
                                aParam(1) = arstr(1).Trim
                                aParam(2) = arstr(2).Trim
                                aParam(3) = arstr(3).Trim
                            Else
                                mragsoc = "Attenzione"
                            End If
                        End If
                    End If
                End If
            End If
            sx_Close()
        End If
        ' The count comes from the first query only; the second queries do not change it.
        Return qRetCodice
    End Function

    ''' <summary>
    ''' Returns True after every MOV row whose MOVNUMDOC equals the formatted code has been read
    ''' into aConti and deleted. On any error it returns False after a message. rTipCont, rProvConto
    ''' and qDATACType keep the values of the last matching row.
    ''' </summary>
    Public Function ReadContiEntries(ByVal mCodice As String, ByRef aConti As List(Of classConti), ByRef rTipCont As String, ByRef rProvConto As String, ByRef qDATACType As String) As Boolean

        ' aConti is cleared before On Error is set, so a Nothing list throws to the caller instead
        ' of reaching ErrSub.
        aConti.Clear()

        On Error GoTo ErrSub

        ReadContiEntries = False
        Dim mRecordNum As Integer

        Dim rRecord As String
        Dim qCodice As String
        Dim rFiltroSQL As String
        Dim rnRecord As Long

        qCodice = AmountFormatter.FormatNumberText(mCodice)

        ' The code is inserted without quotes, so it must be numeric text after formatting.
        rFiltroSQL = "SELECT * FROM MOV WHERE MOV.MOVNUMDOC = " & qCodice


        sx_SetOrder(sx_TagArea(2018))

        rnRecord = sx_Query(rFiltroSQL)

        mRecordNum = sx_QueryRecCount()

        If rnRecord > 0 Then

            While sx_Eof() = 0
                rRecord = sx_GetString(MOVNUMDOC)
                ' Each row's number is compared again as text, and only exact matches are read and
                ' deleted.
                If rRecord = qCodice Then

                    qDATACType = sx_GetString(106).Trim
                    rTipCont = sx_GetString(107).Trim
                    rProvConto = sx_GetString(114).Trim

                    For n = 0 To 9
                        ' The field name is built as text: n = 0 gives "1150" and n = 9 gives
                        ' "1159", because Str adds a leading space that Trim removes.
                        Dim mRigpage As String = sx_GetString(115 & Trim(Str(n)))

                        Dim ConstAux As New classConti
                        With ConstAux
                            ' Each line is fixed-width: characters 1 to 7 hold the code, 8 to 16
                            ' the amount, and 17 the debit/credit marker.
                            .sCodice = Mid(mRigpage, 1, 7)
                            .sDareAvere = Mid(mRigpage, 17, 1)
                            .dImporto = Val(AmountFormatter.NormalizeDecimalText(Mid(mRigpage, 8, 9)))
                            ' Only a code of exactly seven blanks is skipped. An empty line gives
                            ' an empty code, which does not equal Space(7), so it is still added.
                            If .sCodice <> Space(7) Then aConti.Add(ConstAux)
                        End With

                    Next
                    ' The row is deleted after its lines are read and before the skip. The pack
                    ' runs once, after the loop, and only when the query returned rows.
                    sx_Delete()
                End If

                sx_Skip(1)
            End While

            sx_Pack()
        End If

        ReadContiEntries = True

        ' sx_Query is called with an empty string on both the success and the error path, after
        ' the return value is set.
        rnRecord = sx_Query("")

        Exit Function


ErrSub:

        ' Entries already added to aConti and rows already deleted stay as they are when this path
        ' is taken.
        ReadContiEntries = False

        rnRecord = sx_Query("")

        MsgBoxOverrides.MsgBox(Err.Description, 16, "Errore")
        Exit Function

    End Function


End Module
End Namespace
