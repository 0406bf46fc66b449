' Finds the next document number for a numbering key by comparing the highest counter already used
' for its prefix in three places: the previous-year file, the next-year file and the table open in
' the tertiary report area. Each source is queried through the Apollo API with the same prefix
' filter and index order, and its last record is read. If the current table lags behind,
' placeholder records are appended for the missing counters. The result is normally the prefix
' plus the top counter incremented, with a fallback lookup when the counter reaches 9999 or
' forceLookup is set.
Namespace Ledger.Numbering
Module DocumentNumbering

''' <summary>
''' found is cleared here and set True only when the fallback lookup returns an existing record's
''' number, so callers can tell a reused number from a new one.
''' </summary>
Public Function GetNextDocumentNumber(ByVal key As NumberingKey, ByRef found As Boolean, Optional ByVal forceLookup As Boolean = False) As String
    found = False
    Dim filter, previousYear, nextYear, previousPath, nextPath As String
    ' The same prefix filter is applied to all three sources, so each query returns only this
    ' key's records, ordered by the tag set before it.
    filter = Resources2.StringTable.GetString2(213322) & key.Prefix & Resources2.StringTable.GetString2(1978)
    Dim recordCount, queryResult, previousArea, nextArea As Integer
    Dim previousNumber As String = Resources2.StringTable.GetString2(1580)
    Dim nextNumber As String = Resources2.StringTable.GetString2(1580)
    Dim currentNumber As String = Resources2.StringTable.GetString2(1580)
    ' ClientNote is read as a number and moved one down and one up to name the neighbouring years'
    ' files; the two paths differ only in that year part.
    previousYear = Format(Val(SessionState.AppState.ClientNote) - 1, Resources2.StringTable.GetString2(498))
    nextYear = Format(Val(SessionState.AppState.ClientNote) + 1, Resources2.StringTable.GetString2(498))
    previousPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportTargetText & previousYear & Resources2.StringTable.GetString2(177556)
    nextPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportTargetText & nextYear & Resources2.StringTable.GetString2(177556)
    ' A missing year file is skipped, leaving that number at its initial string-table value.
    If Dir(previousPath, FileAttribute.Normal) <> "" Then
        previousArea = Data.BatchRunner.TryOpenUniqueFile(previousPath, "", Resources2.StringTable.GetString2(396))
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        queryResult = Apollo.ApolloAPI.sx_Query(filter)
        recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
        If recordCount > 0 Then
            ' With that order set, the bottom record of the query holds the highest number for the
            ' prefix.
            Apollo.ApolloAPI.sx_GoBottom()
            previousNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649000)).Trim()
            ' A record whose first three characters differ from the prefix is discarded, so stored
            ' numbers are taken as a three-character prefix followed by a counter in characters 4
            ' to 7.
            If Mid(previousNumber, 1, 3) <> key.Prefix Then previousNumber = Resources2.StringTable.GetString2(1580)
        End If
        ' The file is closed here, so the tertiary area has to be selected again before it is
        ' queried below.
        Apollo.ApolloAPI.sx_Close()
    End If
    If Dir(nextPath, FileAttribute.Normal) <> "" Then
        nextArea = Data.BatchRunner.TryOpenUniqueFile(nextPath, "", Resources2.StringTable.GetString2(396))
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        queryResult = Apollo.ApolloAPI.sx_Query(filter)
        recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
        If recordCount > 0 Then
            Apollo.ApolloAPI.sx_GoBottom()
            nextNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649000)).Trim()
            If Mid(nextNumber, 1, 3) <> key.Prefix Then nextNumber = Resources2.StringTable.GetString2(1580)
        End If
        Apollo.ApolloAPI.sx_Close()
    End If
    Dim lastNumber As String
    ' Only characters 4 to 7 are compared, and a tie keeps the previous-year number. Example:
    ' previous ABC0035 and next ABC0040 give lastNumber ABC0040.
    If Val(Mid(nextNumber, 4, 4)) > Val(Mid(previousNumber, 4, 4)) Then
        lastNumber = nextNumber
    Else
        lastNumber = previousNumber
    End If
    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
    queryResult = Apollo.ApolloAPI.sx_Query(filter)
    recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
    If recordCount > 0 Then
        Apollo.ApolloAPI.sx_GoBottom()
        currentNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(649000)).Trim()
        If Mid(currentNumber, 1, 3) <> key.Prefix Then currentNumber = Resources2.StringTable.GetString2(1580)
    End If
    ' The empty query clears the filter on the tertiary area, so the seeks and appends below see
    ' every record.
    filter = ""
    Apollo.ApolloAPI.sx_Query(filter)
    Dim result As String
    ' The current table wins ties. If it is behind, for example current ABC0030 against last
    ' ABC0040, counters 30 through 40 are each sought, and any that are absent get a placeholder
    ' record, filling the table up to the highest number seen elsewhere.
    If Val(Mid(currentNumber, 4, 4)) >= Val(Mid(lastNumber, 4, 4)) Then
        lastNumber = currentNumber
    Else
        Dim firstCounter As Integer = CInt(Val(Mid(currentNumber, 4, 4)))
        Dim lastCounter As Integer = CInt(Val(Mid(lastNumber, 4, 4)))
        Dim counter As Integer
        Dim numberCode As String
        For counter = firstCounter To lastCounter
            numberCode = key.Prefix & Format(counter, Resources2.StringTable.GetString2(486))
            ' The loop starts at the current counter itself, but the seek finds that number and
            ' skips it; only counters with no match are appended.
            If Apollo.ApolloAPI.sx_Seek(numberCode) = 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
                ' Each placeholder carries the number, a fixed status text, four zero amounts and
                ' the key's station, owner, region, branch and department codes, and is committed
                ' before the next counter is tried.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numberCode))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(127722)))
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127554), 0)
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127564), 0)
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127574), 0)
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(127584), 0)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(127542), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(key.StationCode))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131136), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(key.OwnerCode))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(131148), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(key.RegionCode))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254324), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(key.BranchCode))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(254346), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(key.DepartmentCode))
                Apollo.ApolloAPI.sx_Commit()
            End If
        Next
    End If
    ' This value is returned unchanged when lastNumber is not exactly seven characters long.
    result = key.Prefix & Resources2.StringTable.GetString2(131712)
    If Len(lastNumber) = 7 Then
        Dim counterText As String = Mid(lastNumber, 4, 4)
        Dim freeStatus As String = ""
        Dim useNextCounter As Boolean = True
        ' At counter 9999, or when forceLookup is set, a second index and filter are used to look
        ' for an existing record for the prefix, whose number is taken instead of incrementing.
        If Val(counterText) = 9999 Or forceLookup Then
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
            filter = Resources2.StringTable.GetString2(213322) & key.Prefix & Resources2.StringTable.GetString2(1319744)
            queryResult = Apollo.ApolloAPI.sx_Query(filter)
            recordCount = Apollo.ApolloAPI.sx_QueryRecCount()
            If recordCount > 0 Then
                ' The number comes from the record the query leaves current, and found tells the
                ' caller it was reused.
                result = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(127532)).Trim()
                freeStatus = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim()
                found = True
                useNextCounter = False
            Else
                ' If nothing is found and the counter is 9999, a message is shown and a fixed
                ' string is returned instead of a number; a forced lookup that finds nothing falls
                ' through to the increment.
                If Val(counterText) = 9999 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(784700), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    result = Resources2.StringTable.GetString2(8578)
                    useNextCounter = False
                End If
            End If
            ' The filter is cleared and the order is restored to the tag used by the earlier
            ' queries, leaving the area as the other code expects it.
            filter = ""
            Apollo.ApolloAPI.sx_Query(filter)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
        End If
        ' Example: lastNumber ABC0040 gives counterText 0040, so the result is the prefix followed
        ' by 41 formatted with the string-table pattern.
        If useNextCounter Then result = key.Prefix & Format(Val(counterText) + 1, Resources2.StringTable.GetString2(486))
    End If
    Return result
End Function

#Region ">>>INTERNAL CLASS"
''' <summary>
''' Plain data holder; the constructor gives every text field an empty string and every amount zero,
''' so no field starts as Nothing.
''' </summary>
Public Class LedgerAmounts
    Public Code As String
    Public Name As String
    Public Address As String
    Public City As String
    Public PostalCode As String
    Public OpeningBalance As Decimal
    Public DebitTotal As Decimal
    Public CreditTotal As Decimal
    Public NetMovement As Decimal
    Public YearToDateDebit As Decimal
    Public YearToDateCredit As Decimal
    Public Adjustment As Decimal
    Public Tax As Decimal
    Public Discount As Decimal
    Public Freight As Decimal
    Public Deposit As Decimal
    Public Refund As Decimal
    Public Rebate As Decimal
    Public Surcharge As Decimal
    Public Interest As Decimal
    Public Penalty As Decimal
    Public Balance As Decimal
    Public Commission As Decimal
    Public Fee As Decimal
    Public Levy As Decimal
    Public Allowance As Decimal
    Public Reserve As Decimal
    Public Cost As Decimal
    Public Margin As Decimal
    Public Memo As String
    Public ReferenceNumber As String
    Public Signature As String

    Public Sub New()
        'default constructor
        Code = ""
        Name = ""
        Address = ""
        City = ""
        PostalCode = ""
        OpeningBalance = 0
        DebitTotal = 0
        CreditTotal = 0
        NetMovement = 0
        YearToDateDebit = 0
        YearToDateCredit = 0
        Adjustment = 0
        Tax = 0
        Discount = 0
        Freight = 0
        Deposit = 0
        Refund = 0
        Rebate = 0
        Surcharge = 0
        Interest = 0
        Penalty = 0
        Balance = 0
        Commission = 0
        Fee = 0
        Levy = 0
        Allowance = 0
        Reserve = 0
        Cost = 0
        Margin = 0
        Memo = ""
        ReferenceNumber = ""
        Signature = ""

    End Sub

End Class

''' <summary>
''' The constructor sets only the text fields; LineNumber and the three amounts keep their zero
''' defaults.
''' </summary>
Public Class JournalEntry
    Public LineNumber As Integer
    Public AccountCode As String
    Public Description As String
    Public Source As String
    Public BatchCode As String
    Public Debit As Decimal
    Public Credit As Decimal
    Public NetAmount As Decimal

    Public Sub New()
        'default constructor
        AccountCode = ""
        Description = ""
        Source = ""
        BatchCode = ""
    End Sub

End Class

#End Region

#Region ">>>INTERNAL MODULE: STRUCT"
''' <summary>
''' GetNextDocumentNumber reads Prefix, which must match the first three characters of stored
''' numbers, and copies the station, owner, region, branch and department codes into placeholder
''' records; it does not read the other fields.
''' </summary>
Public Structure NumberingKey
    Public Prefix As String
    Public Label As String
    Public OwnerCode As String
    Public RegionCode As String
    Public BranchCode As String
    Public DepartmentCode As String
    Public StationCode As String
    Public Remarks As String
    Public Notes As String
    Public StatusText As String
    Public ReferenceText As String
    Public CommentText As String
End Structure
#End Region


End Module
End Namespace
