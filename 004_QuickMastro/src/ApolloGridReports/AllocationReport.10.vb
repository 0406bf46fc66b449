' Loads per-item amounts for a date range from Apollo tables and defines the line, key, filter and
' comparer types an allocation report groups with. LoadItemAmounts makes up to four passes: each
' opens a table through ModeRouter, queries it between two dates, confirms each record against the
' table at Data.BatchRunner.LastIndexThird, and sums item amounts into ResultRow entries keyed by
' code and pass. The code calls sx_Select before each group of reads, seeks and skips so that they
' address the intended table, and it closes each pass's table before the next pass opens one.
Imports System.Drawing.Printing
Imports System.Windows.Forms


Namespace ApolloGridReports
Partial Module AllocationReport
    Public Class ReportTotals
        Public FirstAmount As Decimal
        Public SecondAmount As Decimal
        Public ThirdAmount As Decimal
        Public FourthAmount As Decimal
        Public FifthAmount As Decimal
    End Class

    ''' <summary>
    ''' Text fields start as empty strings, so the filters and AccountComparer compare real values
    ''' rather than Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private Class ReportLine
        Public Department As String = ""
        Public Account As String = ""
        Public Period As String = ""
        Public Debit As Decimal
        Public Credit As Decimal
        Public Balance As Decimal
        Public Adjustment As Decimal
        Public Description As String = ""
    End Class

    ''' <summary>Account code of an entry, as the grouping table gives it.</summary>
    Private Class AccountKey
        Public Code As String = ""
    End Class

    ''' <summary>An entry slot's department (VAT code) under its account.</summary>
    Private Class DepartmentKey
        ''' <summary>
        ''' Account is created with the key, so Group.Account.Code can be read as soon as a
        ''' DepartmentKey exists.
        ''' </summary>
        Public Account As New AccountKey
        Public Department As String = ""
    End Class

    ''' <summary>Grouping key of one slot: lines are summed by department, account and period.</summary>
    Private Class ItemFilter
        ''' <summary>
        ''' Group starts as Nothing and must be set before MatchesEntry is called, because that
        ''' method reads Group.Department and Group.Account.Code.
        ''' </summary>
        Public Group As DepartmentKey
        Public Period As String = ""
        Public Key As String = ""
        ''' <summary>
        ''' Matches by code equality with Key alone; Group and Period are not consulted.
        ''' </summary>
        Public Function MatchesItemKey(item As AmountTools.AppHelpers.ContractItem) As Boolean
            Return item.Code = Key
        End Function
        Public Function MatchesEntry(line As ReportLine) As Boolean
            ' All three parts must be equal: a line with Department "A", Account "100" and Period
            ' "03" matches only a filter holding the same three values.
            Return line.Department = Group.Department AndAlso line.Account = Group.Account.Code AndAlso line.Period = Period
        End Function
    End Class

    ''' <summary>Lines of the same account and department are merged into one report row.</summary>
    Private Class AccountPairFilter
        ''' <summary>
        ''' Must be set before MatchesAccountPair runs. Period is not compared, so lines from
        ''' different periods of one account and department match the same reference.
        ''' </summary>
        Public Reference As ReportLine
        Public Function MatchesAccountPair(line As ReportLine) As Boolean
            Return line.Account = Reference.Account AndAlso line.Department = Reference.Department
        End Function
    End Class

    ''' <summary>Orders lines by account, then department, so each account's lines are adjacent.</summary>
    Private Class AccountComparer
        ''' <summary>
        ''' The method has the shape of Comparison(Of ReportLine), so the shared instance's method
        ''' can be passed with AddressOf to List.Sort.
        ''' </summary>
        Public Shared ReadOnly [Default] As New AccountComparer
        Public Function CompareAccountsInOrder(x As ReportLine, y As ReportLine) As Integer
            ' Ordinal comparison goes by character codes, so case matters and "100" sorts before
            ' "20" because '1' is less than '2'.
            Dim r As Integer = String.CompareOrdinal(x.Account, y.Account)
            If r = 0 Then r = String.CompareOrdinal(x.Department, y.Department)
            Return r
        End Function
    End Class

    ''' <summary>Name of a master account (code 79034, description 79042 of the table OpenReportOutputTextTable opens); "" when missing.</summary>
    Private Function LookupAccountName(code As String) As String
        Dim name As String = ""
        ' A failed open returns "" straight away, without calling sx_Close.
        If Not Global.Data.BatchRunner.OpenReportOutputTextTable("", True) Then Return ""
        If Apollo.ApolloAPI.sx_Seek(code) Then name = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79042)))
        ' Runs whether or not the seek found the code, so a successful open is always followed by
        ' a close.
        Apollo.ApolloAPI.sx_Close()
        Return name
    End Function

    Public Class ResultRow
        Public Code As String
        Public FirstValue As Decimal
        Public SecondValue As Decimal
        ''' <summary>
        ''' -1 marks a row with no pass; LoadItemAmounts sets it to the pass number, 1 to 4.
        ''' </summary>
        Public Pass As Integer = -1

    End Class

    ''' <summary>
    ''' Returns an empty list when LastIndexThird is not positive. On cancellation it returns the
    ''' rows gathered in earlier passes.
    ''' </summary>
    Public Function LoadItemAmounts(dataInizio As Date, dataFine As Date) As List(Of ResultRow)
        Dim lista As New List(Of ResultRow)
        ' Joins day, month and year with string-table formats and separators, wrapped in the same
        ' delimiter on both sides. The next line builds the end date the same way.
        Dim dataDal As String = Resources2.StringTable.GetString2(1978) & dataInizio.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & dataInizio.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & dataInizio.Year.ToString(Resources2.StringTable.GetString2(486)) & Resources2.StringTable.GetString2(1978)
        Dim dataAl As String = Resources2.StringTable.GetString2(1978) & dataFine.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & dataFine.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(684) & dataFine.Year.ToString(Resources2.StringTable.GetString2(486)) & Resources2.StringTable.GetString2(1978)
        If Data.BatchRunner.LastIndexThird > 0 Then
            ' The pass number goes into each row and into the merge key, so one code found in two
            ' passes yields two rows.
            For livelloScad As Integer = 1 To 4
                Dim numCategoria As Integer = 0 : Dim contrAnagrafica As Integer = livelloScad + SessionState.AppState.HeaderRowHeight
                ' Pass 1 uses the base name unchanged, and passes 2 to 4 append their digit: pass
                ' 3 gives the base name followed by "3".
                Dim baseNomeTabella As String = Resources2.StringTable.GetString2(59224) : If livelloScad > 1 Then baseNomeTabella = baseNomeTabella & livelloScad.ToString
                ModeRouting.ModeRouter.ParseModeCode(baseNomeTabella, contrAnagrafica)
                ModeRouting.ModeRouter.ApplyMode(contrAnagrafica, numCategoria, Resources2.StringTable.GetString2(70))
                If numCategoria = 3 Then
                    'in caso di annullamento esco subito
                    Apollo.ApolloAPI.sx_CloseAll()
                    Return lista
                End If

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Dim tempusFugit As String : Dim tempusFugit1 As String
                tempusFugit1 = Resources2.StringTable.GetString2(1211330)
                tempusFugit1 = tempusFugit1 & Resources2.StringTable.GetString2(1211406)
                Dim tempusFugit2 As String = Resources2.StringTable.GetString2(1211858) & dataDal & Resources2.StringTable.GetString2(54702)
                Dim tempusFugit3 As String = Resources2.StringTable.GetString2(1212050) & dataAl & Resources2.StringTable.GetString2(54702)
                tempusFugit = tempusFugit1 & tempusFugit2 & tempusFugit3
                Dim numRecord As Long = Apollo.ApolloAPI.sx_Query(tempusFugit)
                ' Only this count decides whether records are walked; zero goes straight to
                ' closing the pass's table.
                Dim recordCount As Long = Apollo.ApolloAPI.sx_QueryRecCount()
                If recordCount > 0 Then
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_GoTop()
                    ' Eof is tested after each skip, so the body runs at least once for a
                    ' non-empty result and stops after the last record.
                    Do
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Dim codiceRecord As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(322840))
                        Dim riba As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(318612))

                        'gestione data scadenza effetto
                        Dim strDataEffetto As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                        Dim strStato As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135036))
                        ' Takes characters 1-2, 3-4 and 5-8 and puts a separator between each
                        ' part. With a one-character separator, the year sits at positions 7 to
                        ' 10, where the branch below reads it.
                        Dim dataScadEff As String = Mid(strDataEffetto, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(strDataEffetto, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(strDataEffetto, 5, 4)
                        Dim yearScad As String = ""

                        ' A value above 12 moves the year forward by one and takes 12 off the
                        ' value: 14 becomes 2.
                        If Val(strStato) > 12 Then
                            ' se già scaduto aggiungo un anno
                            yearScad = Trim(Str(Val(Mid(dataScadEff, 7, 4)) + 1))
                            strStato = (Val(strStato) - 12).ToString(Resources2.StringTable.GetString2(498))
                        Else
                            yearScad = Trim(Mid(dataScadEff, 7, 4))
                        End If

                        ' Reads character 17 of riba, or character 30 when 17 is blank. A match
                        ' with the string-table value makes add -1, which negates both amounts
                        ' read below.
                        Dim TipoScadRiba As Object = Mid(riba, 17, 1)
                        If Trim(TipoScadRiba) = "" Then TipoScadRiba = Mid(riba, 30, 1)
                        Dim add As Integer = 1 : If TipoScadRiba = Resources2.StringTable.GetString2(64) Then add = -1

                        Dim bel As Boolean = False
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                        ' The Long result is used as a Boolean, so any nonzero value counts as
                        ' found.
                        Dim sxRigInput As Long = Apollo.ApolloAPI.sx_Seek(codiceRecord)
                        If sxRigInput Then
                            Dim tmp2 As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                            Dim tmp As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135248))
                            Dim contratto As String() = tmp.Split(New Char() {"#"c})
                            ' The record is kept only if the seek succeeded, tmp holds the marker
                            ' text, tmp2 starts with the base table name, and the second
                            ' '#'-separated part of tmp equals the record code. AndAlso reads
                            ' contratto(1) only after the first two tests pass, and a tmp without
                            ' '#' then throws IndexOutOfRangeException.
                            If tmp.Contains(Resources2.StringTable.GetString2(622698)) AndAlso tmp2.StartsWith(Resources2.StringTable.GetString2(59224)) AndAlso contratto(1) = codiceRecord Then
                                bel = True
                            End If
                        End If
                        If bel Then
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            ' Each record has nine item slots; field names are a prefix followed
                            ' by the slot number 1 to 9.
                            For articolo As Integer = 1 To 9
                                Dim testoArticolo As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113250) & Trim(Str(articolo)))
                                ' The first seven characters are the item code, and a blank code
                                ' skips the slot.
                                Dim codiceArticolo As String = Mid(testoArticolo, 1, 7)
                                If codiceArticolo.Trim <> "" Then
                                    Dim codice As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308) & Trim(Str(articolo))).Trim
                                    ' A blank or non-numeric code gives Val 0 and is skipped.
                                    If Val(codice) <> 0 Then
                                        Dim idxPeriodo As Integer
                                        Dim scad As New ResultRow
                                        scad.Pass = livelloScad
                                        scad.Code = codice
                                        ' Characters 8-16 and 20-28 hold the two amounts; each is
                                        ' decoded, converted with Val and multiplied by add.
                                        scad.FirstValue = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(testoArticolo, 8, 9))) * add
                                        scad.SecondValue = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(testoArticolo, 20, 9))) * add
                                        ' A local copy gives the lambda the current pass number
                                        ' instead of capturing the loop variable.
                                        Dim livello As Integer = livelloScad
                                        ' Rows merge by code and pass: records with code "12" in
                                        ' pass 2 holding 5 and 3 give one row with FirstValue 8.
                                        idxPeriodo = lista.FindIndex(Function(x) x.Code = codice And x.Pass = livello)
                                        If idxPeriodo < 0 Then
                                            lista.Add(scad)
                                        Else
                                            lista(idxPeriodo).FirstValue += scad.FirstValue
                                            lista(idxPeriodo).SecondValue += scad.SecondValue
                                        End If
                                    End If

                                    Dim TipoRiba As String = Mid(testoArticolo, 30, 1)
                                End If
                            Next
                        End If

                        ' The seek above left LastIndexThird selected, so the query table is
                        ' reselected before Skip.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof Then Exit Do
                    Loop
                End If
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                Apollo.ApolloAPI.sx_Close()
            Next
            ' The LastIndexThird table is closed once, after all passes, while each pass closes
            ' its own table at the end of the pass.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
        End If
        Return lista
    End Function
End Module
End Namespace
