' Saves record objects into the table of an ApolloAPI work area, assigning codes to new rows, and
' declares the record and fixed-layout types that carry the data. SaveRecord and SaveReportRecord
' share one path: select the area and remember the previous area and index order, activate one
' tag, pad the record's fields to fixed widths, settle the code, append a blank row for new
' records, then write each field with sx_Replace. Both return an empty string on success and a
' message otherwise. Both reselect the prior order and area before returning. GetNextFreeCode
' serves SaveRecord by searching upward for an unused code.
Imports Apollo
Imports Data
Imports Formatting
Imports ApolloFormatting
Imports Resources2
Imports SessionState

Namespace Accounting
Module RecordExporter

    ''' <summary>
    ''' Finds an unused code in the table of the area held in BatchRunner.LastIndexThird. It starts
    ''' from the code of the first row in tag order, then repeatedly normalizes it, increments it
    ''' with IncrementWithLimits and seeks the formatted result, stopping at the first code the seek
    ''' misses. An empty table yields a fixed starting value instead. The loop also ends when
    ''' IncrementWithLimits returns the value SaveRecord treats as exhausted, which is returned
    ''' unchanged.
    ''' </summary>
    Private Function GetNextFreeCode() As String
        Dim result As String = ""
        Dim trimmedCode As String = ""
        ' The return value of sx_Select is kept so the caller's area can be reselected on the way
        ' out; a value of zero or less is not restored.
        Dim previousArea As Short = ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        ApolloAPI.sx_GoTop()
        ' Right after GoTop, sx_Eof is nonzero only when the ordered table has no rows, so the
        ' first code is a fixed constant.
        If ApolloAPI.sx_Eof() <> 0 Then
            result = StringTable.GetString2(60844)
        Else
            Dim key As String = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
            Do
                trimmedCode = AmountFormatter.NormalizeTextSafe(key)
                result = AmountFormatter.IncrementWithLimits(trimmedCode)
                ' The check runs before formatting, so the exhausted marker is returned as-is and
                ' is never seeked.
                If result = StringTable.GetString2(30804) Then Exit Do
                key = AmountFormatter.FormatNumberText(result)
                ' A zero seek result means no row holds this formatted code, so it is free. If
                ' codes 1, 2 and 3 exist and each step adds one, the loop seeks 2, then 3, then 4,
                ' and stops at 4.
                If ApolloAPI.sx_Seek(key) = 0 Then
                    Exit Do
                End If
            Loop
        End If
        If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
        Return result
    End Function

    ''' <summary>
    ''' Writes an ExportRecord into the table of the given area and returns an empty string on
    ''' success or a message otherwise. With isNew, a code is chosen and a blank row is appended
    ''' first. The caller's code is used if it is unused; otherwise the next free code is taken.
    ''' Without isNew, no row is appended, so the fields go to the row already current in the area,
    ''' and a code must be present. The record object is changed in place: its fields are padded and
    ''' its code becomes the one written.
    ''' </summary>
    Public Function SaveRecord(area As Short, ByRef record As ExportRecord, isNew As Boolean) As String
        Dim result As String
        ' Minus one marks the order as not yet read, so the cleanup after the Try restores the
        ' order only if sx_IndexOrd was reached.
        Dim previousOrder As Short = -1
        Dim previousArea As Short = -1
        result = ""
        Try
            previousArea = ApolloAPI.sx_Select(area)
            previousOrder = ApolloAPI.sx_IndexOrd()
            ' The sx_Seek lookups below search by this tag, so it must be active before any seek.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            ' Padding runs before the code is read, so the Trim on the next line sees the padded
            ' code and strips the padding back off.
            record.PadFieldsToWidth()
            result = ""
            Dim nextCode As String = ""
            Dim code As String = record.GetCodeValue().Trim()
            ' A Return inside the Try skips the restore steps after End Try, which is why each
            ' early exit resets the order and area itself.
            If Not isNew And code = "" Then
                ApolloAPI.sx_SetOrder(previousOrder)
                If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
                result = StringTable.GetString2(1295038)
                Return result
            End If
            If isNew Then
                If code <> "" Then
                    ' A nonzero seek means the requested code already exists; the message places
                    ' the trimmed code between two fixed strings.
                    If ApolloAPI.sx_Seek(code) <> 0 Then
                        ApolloAPI.sx_SetOrder(previousOrder)
                        If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
                        result = StringTable.GetString2(327100) + code + StringTable.GetString2(61626)
                        Return result
                    End If
                    ' The caller's code is normalized here and formatted below, so both branches
                    ' reach the same formatting step.
                    nextCode = AmountFormatter.NormalizeTextSafe(code)
                Else
                    nextCode = GetNextFreeCode()
                    ' The exhausted marker from GetNextFreeCode becomes a refusal before anything
                    ' is appended, so no blank row is left behind.
                    If nextCode = StringTable.GetString2(30804) Then
                        ApolloAPI.sx_SetOrder(previousOrder)
                        If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
                        result = StringTable.GetString2(1295158)
                        Return result
                    End If
                End If
                code = AmountFormatter.FormatNumberText(nextCode)
                ' The appended blank row becomes current, so every sx_Replace below writes into
                ' it.
                ApolloAPI.sx_AppendBlank()
            End If
            ' In edit mode this stores the trimmed code read above.
            record.SetCodeValue(code)
            ' Every text field goes through ByteConverter.ToDefaultBytes with the same 1024
            ' argument, after PadFieldsToWidth has fixed its length.
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(record.GetCodeValue()))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(record.OrderDate))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(record.DueDate))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(record.Description))
            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(record.CustomerCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(record.StatusFlag))
            ApolloAPI.sx_Replace(StringTable.GetString2(1295238), 1024, ByteConverter.ToDefaultBytes(record.BranchCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(record.AgentCode))
            ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(record.Region))
            ApolloAPI.sx_Replace(StringTable.GetString2(742248), 1024, ByteConverter.ToDefaultBytes(record.UnitPrice))
            ApolloAPI.sx_Replace(StringTable.GetString2(1295256), 1024, ByteConverter.ToDefaultBytes(record.TotalAmount))
            ApolloAPI.sx_Replace(StringTable.GetString2(1295272), 1024, ByteConverter.ToDefaultBytes(record.TaxFlag))
            ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(record.Notes))
            ' Field names are built by appending the index to a base name. Str(3) gives " 3" with
            ' a leading sign space, and Trim turns it into "3". Only indexes 0 through 9 are
            ' written.
            For i As Integer = 0 To 9
                Dim descriptionField As String = StringTable.GetString2(134930) + Trim(Str(i))
                ApolloAPI.sx_Replace(descriptionField, 1024, ByteConverter.ToDefaultBytes(record.LineDescriptions(i)))
                Dim codeField As String = StringTable.GetString2(134940) + Trim(Str(i))
                ApolloAPI.sx_Replace(codeField, 1024, ByteConverter.ToDefaultBytes(record.LineCodes(i)))
            Next
            ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(record.Notes))
            ' CShort throws OverflowException when LineCount is outside -32768 to 32767, and the
            ' Catch below returns that message.
            ApolloAPI.sx_PutInteger(StringTable.GetString2(134974), CShort(record.LineCount))
        Catch ex As Exception
            ' Any exception from the area calls or the conversions becomes the returned message,
            ' in the same form as a refusal.
            result = ex.Message
        End Try
        ' Restores the index order and work area that were current before the call, on both the
        ' success path and the exception path.
        If previousOrder <> -1 Then ApolloAPI.sx_SetOrder(previousOrder)
        If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
        Return result
    End Function

    ''' <summary>
    ''' Writes a ReportRecord the way SaveRecord writes an ExportRecord, but the generated number
    ''' goes into the trailing code, while the leading code is taken from the record as given. With
    ''' isNew and assignCode, the new number is one more than the trailing code of the last row in
    ''' tag order. When the table is empty, a start value from AppState chosen by Category is used
    ''' instead. With assignCode False, no number is generated and the trailing code is written as
    ''' five spaces, for new and existing rows alike.
    ''' </summary>
    Public Function SaveReportRecord(area As Short, ByRef record As ReportRecord, isNew As Boolean, Optional assignCode As Boolean = True) As String
        Dim result As String
        Dim previousOrder As Short = -1
        Dim previousArea As Short = -1
        result = ""
        Try
            previousArea = ApolloAPI.sx_Select(area)
            previousOrder = ApolloAPI.sx_IndexOrd()
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            record.PadFieldsToWidth()
            result = ""
            Dim nextNumber As String = ""
            Dim code As String = record.GetLeadingCode().Trim()
            ' Only edits need a leading code; new records may be saved with a blank one.
            If Not isNew And code = "" Then
                ApolloAPI.sx_SetOrder(previousOrder)
                If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
                result = StringTable.GetString2(1295294)
                Return result
            End If
            ' The default trailing value is five blanks, the same width PadFieldsToWidth gives the
            ' trailing code.
            Dim trailingText As String = Space(5)
            If isNew Then
                If assignCode Then
                    ' GoBottom lands on the last row in the tag order set above; sx_Eof is nonzero
                    ' there only when the table is empty.
                    ApolloAPI.sx_GoBottom()
                    If ApolloAPI.sx_Eof() <> 0 Then
                        nextNumber = StringTable.GetString2(60844)
                        ' These checks are separate If statements, not ElseIf. If Category starts
                        ' with more than one of the prefixes, the last matching line wins; if none
                        ' match, the fixed default from the line above stays. Each AppState value
                        ' is formatted with AppState.CounterFormat.
                        If record.Category.StartsWith(StringTable.GetString2(132828)) Then nextNumber = AppState.FirstPageNumber.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(132836)) Then nextNumber = AppState.CopyCount.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(132846)) Then nextNumber = AppState.CounterStart.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(132856)) Then nextNumber = AppState.YearStart.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(59224)) Then nextNumber = AppState.MonthStart.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(59232)) Then nextNumber = AppState.DayStart.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(59242)) Then nextNumber = AppState.RetryLimit.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(59252)) Then nextNumber = AppState.LockTimeoutMs.ToString(AppState.CounterFormat)
                        If record.Category.StartsWith(StringTable.GetString2(233792)) Then nextNumber = AppState.BatchSize.ToString(AppState.CounterFormat)
                    Else
                        trailingText = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                        ' Val reads leading digits and returns 0 when there are none. If the
                        ' normalized text is "41", Val gives 41 and the new number is "42"; text
                        ' with no leading digits gives "1".
                        nextNumber = AmountFormatter.NormalizeText(trailingText)
                        nextNumber = CStr(Val(nextNumber) + 1)
                    End If
                    ' Both branches meet here: the number is formatted and stored in the record
                    ' before the row is appended.
                    trailingText = AmountFormatter.FormatNumberText(nextNumber)
                    record.SetTrailingCode(trailingText)
                End If
                ' A new row is appended even when assignCode is False.
                ApolloAPI.sx_AppendBlank()
            End If
            ' This overrides whatever trailing code the record carried, including when an existing
            ' row is edited.
            If Not assignCode Then record.SetTrailingCode(Space(5))
            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(record.GetLeadingCode()))
            ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(record.GetTrailingCode()))
            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(record.InvoiceDate))
            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(record.DueDate))
            ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(record.Reference))
            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(record.Memo))
            ApolloAPI.sx_Replace(StringTable.GetString2(1181406), 1024, ByteConverter.ToDefaultBytes(record.Salesperson))
            ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(record.Grade))
            ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(record.Year))
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(record.Flag))
            Dim x As Integer
            ' Names are written for indexes 0 through 9, and the codes below for 1 through 9, the
            ' same range PadFieldsToWidth pads for codes.
            For x = 0 To 9
                Dim nameField As String = StringTable.GetString2(134930) + Trim(Str(x))
                ApolloAPI.sx_Replace(nameField, 1024, ByteConverter.ToDefaultBytes(record.ComponentNames(x)))
            Next
            For x = 1 To 9
                Dim codeField As String = StringTable.GetString2(135162) + Trim(Str(x))
                ApolloAPI.sx_Replace(codeField, 1024, ByteConverter.ToDefaultBytes(record.ComponentCodes(x)))
            Next
            ' CStr formats the Double using the current culture, so the decimal separator written
            ' depends on the machine's regional settings.
            ApolloAPI.sx_Replace(StringTable.GetString2(135072), 1024, ByteConverter.ToDefaultBytes(CStr(record.ClosingBalance)))
            ApolloAPI.sx_Replace(StringTable.GetString2(135052), 1024, ByteConverter.ToDefaultBytes(CStr(record.OpeningBalance)))
        Catch ex As Exception
            result = ex.Message
        End Try
        If previousOrder <> -1 Then ApolloAPI.sx_SetOrder(previousOrder)
        If previousArea > 0 Then ApolloAPI.sx_Select(previousArea)
        Return result
    End Function

    ''' <summary>
    ''' VBFixedArray(5000) declares an upper bound of 5000, which is 5001 bytes. In a .NET structure
    ''' the array stays Nothing until Allocate runs ReDim with the same bound.
    ''' </summary>
    Public Structure ByteBuffer

        <VBFixedArray(5000)> Dim Data() As Byte

        Public Sub Allocate()

            ReDim Data(5000)

        End Sub

    End Structure

#Region "FILE Area"

    ''' <summary>
    ''' Holds one export row as strings, with the record code kept private behind two accessor
    ''' pairs. TakeRecordCode and AssignRecordCode convert through AmountFormatter, while
    ''' GetCodeValue and SetCodeValue pass the raw text that SaveRecord reads and writes.
    ''' </summary>
    Public Class ExportRecord


        Private recordCode As String
        Public OrderDate As String
        Public DueDate As String
        Public Description As String
        Public CustomerCode As String
        Public StatusFlag As String
        Public BranchCode As String
        Public AgentCode As String
        Public Region As String
        Public UnitPrice As String
        Public TotalAmount As String
        Public TaxFlag As String
        Public LineDescriptions() As String
        Public Notes As String
        Public LineCodes() As String
        ''' <summary>
        ''' SaveRecord writes this as a 16-bit integer.
        ''' </summary>
        Public LineCount As Integer

        Public Sub New()

            recordCode = ""
            Me.OrderDate = ""
            Me.DueDate = ""
            Me.Description = ""
            Me.CustomerCode = ""
            Me.StatusFlag = ""
            Me.BranchCode = ""
            Me.AgentCode = ""
            Me.Region = ""
            Me.UnitPrice = ""
            Me.TotalAmount = ""
            Me.TaxFlag = ""
            ' ReDim with bound 10 creates indexes 0 through 10. The entries start as Nothing and
            ' become blanks once PadFieldsToWidth runs.
            ReDim Me.LineDescriptions(10)
            Me.Notes = ""
            ReDim Me.LineCodes(10)
            Me.LineCount = 0

        End Sub

        Public Function TakeRecordCode() As String
            Return AmountFormatter.NormalizeTextSafe(recordCode)
        End Function

        Public Sub AssignRecordCode(value As String)
            recordCode = AmountFormatter.FormatNumberText(value)
        End Sub

        Public Function GetCodeValue() As String
            Return recordCode
        End Function

        Public Sub SetCodeValue(value As String)
            recordCode = value
        End Sub

        ''' <summary>
        ''' Forces each field to its fixed column width: 200 spaces are appended and Mid keeps the
        ''' first N characters, so short values are space-padded and long ones are cut. For example,
        ''' a code "12" becomes "12" plus three spaces, and "123456" becomes "12345". Nothing
        ''' entries in the arrays concatenate as empty text and come out all blanks.
        ''' </summary>
        Public Sub PadFieldsToWidth()

            Dim strTrim As Integer = 200

            recordCode = Mid(recordCode + Space(strTrim), 1, 5)
            OrderDate = Mid(OrderDate + Space(strTrim), 1, 8)
            DueDate = Mid(DueDate + Space(strTrim), 1, 8)
            Description = Mid(Description + Space(strTrim), 1, 75)
            CustomerCode = Mid(CustomerCode + Space(strTrim), 1, 5)
            StatusFlag = Mid(StatusFlag + Space(strTrim), 1, 1)
            BranchCode = Mid(BranchCode + Space(strTrim), 1, 5)
            AgentCode = Mid(AgentCode + Space(strTrim), 1, 6)
            Region = Mid(Region + Space(strTrim), 1, 5)
            UnitPrice = Mid(UnitPrice + Space(strTrim), 1, 7)
            TotalAmount = Mid(TotalAmount + Space(strTrim), 1, 7)
            TaxFlag = Mid(TaxFlag + Space(strTrim), 1, 1)
            Notes = Mid(Notes + Space(strTrim), 1, 65)

            Dim i As Integer

            ' The loop covers all 11 entries, 0 through 10. LineCodes is indexed with the bound of
            ' LineDescriptions, so both arrays must keep the same size.
            For i = 0 To UBound(LineDescriptions)

                LineDescriptions(i) = Mid(LineDescriptions(i) + Space(strTrim), 1, 65)

                LineCodes(i) = Mid(LineCodes(i) + Space(strTrim), 1, 5)

            Next

        End Sub

    End Class

    ''' <summary>
    ''' A report row with two private codes, each behind a formatting pair (Take and Assign) and a
    ''' raw pair (Get and Set). Category is neither padded nor written; SaveReportRecord uses it
    ''' only to pick a start number by prefix. The balances are Doubles and are turned into text at
    ''' save time.
    ''' </summary>
    Public Class ReportRecord

        Private leadingCode As String
        Private trailingCode As String
        Public Category As String
        Public InvoiceDate As String
        Public DueDate As String
        Public Reference As String
        Public Memo As String
        Public Salesperson As String
        Public Grade As String
        Public Year As String
        Public Flag As String
        Public ComponentNames() As String
        Public ComponentCodes() As String
        Public OpeningBalance As Double
        Public ClosingBalance As Double

        ''' <summary>
        ''' OpeningBalance and ClosingBalance keep their default of zero.
        ''' </summary>
        Public Sub New()

            leadingCode = ""
            trailingCode = ""
            Category = ""
            InvoiceDate = ""
            DueDate = ""
            Reference = ""
            Memo = ""
            Salesperson = ""
            Grade = ""
            Year = ""
            Flag = ""
            ReDim Me.ComponentNames(10)
            ReDim Me.ComponentCodes(10)

        End Sub

        Public Function TakeLeadingCode() As String
            Return AmountFormatter.NormalizeTextSafe(leadingCode)
        End Function

        Public Sub AssignLeadingCode(value As String)
            leadingCode = AmountFormatter.FormatNumberText(value)
        End Sub

        Public Function GetLeadingCode() As String
            Return leadingCode
        End Function

        Public Sub SetLeadingCode(value As String)
            leadingCode = value
        End Sub

        Public Function TakeTrailingCode() As String
            Return AmountFormatter.NormalizeTextSafe(trailingCode)
        End Function

        Public Sub AssignTrailingCode(value As String)
            trailingCode = AmountFormatter.FormatNumberText(value)
        End Sub

        Public Function GetTrailingCode() As String
            Return trailingCode
        End Function

        Public Sub SetTrailingCode(value As String)
            trailingCode = value
        End Sub

        Public Sub PadFieldsToWidth()

            Dim strTrim As Integer = 200

            leadingCode = Mid(leadingCode + Space(strTrim), 1, 5)
            trailingCode = Mid(trailingCode + Space(strTrim), 1, 5)
            InvoiceDate = Mid(InvoiceDate + Space(strTrim), 1, 8)
            DueDate = Mid(DueDate + Space(strTrim), 1, 8)
            Reference = Mid(Reference + Space(strTrim), 1, 10)
            Memo = Mid(Memo + Space(strTrim), 1, 75)
            Salesperson = Mid(Salesperson + Space(strTrim), 1, 6)
            Grade = Mid(Grade + Space(strTrim), 1, 2)
            Year = Mid(Year + Space(strTrim), 1, 4)
            Flag = Mid(Flag + Space(strTrim), 1, 1)

            Dim i As Integer

            For i = 0 To UBound(ComponentNames)

                ComponentNames(i) = Mid(ComponentNames(i) + Space(strTrim), 1, 65)

            Next

            ' Codes start at index 1, matching the 1-to-9 loop in SaveReportRecord; index 0 is not
            ' touched here.
            For i = 1 To UBound(ComponentCodes)

                ComponentCodes(i) = Mid(ComponentCodes(i) + Space(strTrim), 1, 5)

            Next

        End Sub

    End Class

    ''' <summary>
    ''' The MarshalAs SizeConst values fix each array's length when the structure is marshalled: 65
    ''' characters in all (7+9+3+9+1+1+14+21). In managed code the arrays are Nothing until
    ''' assigned.
    ''' </summary>
    Public Structure FixedCharLayoutOne
        <VBFixedString(7), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=7)>
        Public Part1() As Char
        <VBFixedString(9), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=9)>
        Public Part2() As Char
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Public Part3() As Char
        <VBFixedString(9), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=9)>
        Public Part4() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Public Part5() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Public Part6() As Char
        <VBFixedString(14), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=14)>
        Public Part7() As Char
        <VBFixedString(21), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=21)>
        Public Part8() As Char
    End Structure

    ''' <summary>
    ''' Nine plain string columns with no fixed widths.
    ''' </summary>
    Public Structure StringLayoutOne

        Public Column1 As String
        Public Column2 As String
        Public Column3 As String
        Public Column4 As String
        Public Column5 As String
        Public Column6 As String
        Public Column7 As String
        Public Column8 As String
        Public Column9 As String

    End Structure

    ''' <summary>
    ''' Twelve plain string fields; unlike the FixedChar layouts, these carry no length attributes.
    ''' </summary>
    Public Structure StringLayoutTwo
        Public Field1 As String
        Public Field2 As String
        Public Field3 As String
        Public Field4 As String
        Public Field5 As String
        Public Field6 As String
        Public Field7 As String
        Public Field8 As String
        Public Field9 As String
        Public Field10 As String
        Public Field11 As String
        Public Field12 As String
    End Structure

    ''' <summary>
    ''' Same marshalling pattern as FixedCharLayoutOne: 131 characters across eleven sections
    ''' (13+40+16+10+16+16+7+8+1+1+3).
    ''' </summary>
    Public Structure FixedCharLayoutTwo
        <VBFixedString(13), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=13)>
        Public Section1() As Char
        <VBFixedString(40), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=40)>
        Public Section2() As Char
        <VBFixedString(16), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)>
        Public Section3() As Char
        <VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)>
        Public Section4() As Char
        <VBFixedString(16), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)>
        Public Section5() As Char
        <VBFixedString(16), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)>
        Public Section6() As Char
        <VBFixedString(7), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=7)>
        Public Section7() As Char
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)>
        Public Section8() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Public Section9() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Public Section10() As Char
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Public Section11() As Char
    End Structure


#End Region


End Module
End Namespace
