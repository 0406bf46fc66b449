' Fills cells of worksheets in a late-bound COM application from the FlexPrint grid and from
' session values. Each worksheet is reached from _comApplication through two property gets made
' with CallByName, and a string key picks the sheet. The two transform methods share one body and
' differ only in that key, which is also the five-character prefix that a row's column-5 code must
' carry. BuildKeysFromSource also keeps the workbook and sheet in _comWorkbook and _comWorksheet,
' and writes current codes plus codes derived from them.
Imports UC_FLEXGRID
Imports Resources2

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

#Region "DATAGRID CORRISP"

#End Region

#Region "DATAGRID CORRISP PER CREDITI"
#End Region

    Private Sub TransformFlexRows()
        Dim secondPos, firstPos As Integer
        Dim secondText, firstText, shiftedYear, nextChar As String
        Dim charCode As Integer
        Dim prefix, yearText, code As String
        Dim row As Integer
        ' The same key string selects the sheet here and is the prefix matched below, so only rows
        ' whose code carries that prefix are written to this sheet.
        Dim sheet As Object = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736212))
        With FlexPrint
            ' Starts at row 2, so rows 0 and 1 are never read.
            For row = 2 To .RowCount - 1
                code = Trim(.TextMatrix(row, 5))
                ' A code of at least 10 characters guarantees that yearText is exactly four
                ' characters (positions 7 to 10), so the later Mid with Len - 1 always takes
                ' three.
                If Len(code) > 9 Then
                    yearText = Mid(code, 7, 4)
                    prefix = Mid(code, 1, 5)
                    If prefix = StringTable.GetString2(736212) Then
                        charCode = Asc(Mid(yearText, 1, 1))
                        ' Only the first character moves up by one code point, with no carry into
                        ' the rest. For example, a yearText of "A123" gives a shiftedYear of
                        ' "B123".
                        nextChar = Chr(charCode + 1)
                        shiftedYear = nextChar & Mid(yearText, 2, Len(yearText) - 1)
                        firstText = Trim(.TextMatrix(row, 1))
                        secondText = Trim(.TextMatrix(row, 2))
                        ' Only the first occurrence of each marker string is found. The Mid
                        ' statement overwrites one character in place, and the second marker is
                        ' replaced only when the first one was also found.
                        firstPos = InStr(1, firstText, StringTable.GetString2(672), CompareMethod.Binary)
                        secondPos = InStr(1, firstText, StringTable.GetString2(678), CompareMethod.Binary)
                        If firstPos > 0 Then
                            Mid(firstText, firstPos, 1) = StringTable.GetString2(684)
                            If secondPos > 0 Then Mid(firstText, secondPos, 1) = StringTable.GetString2(480)
                        End If
                        ' Column 2 gets the same substitution, with positions found again because
                        ' its text differs from column 1.
                        firstPos = InStr(1, secondText, StringTable.GetString2(672), CompareMethod.Binary)
                        secondPos = InStr(1, secondText, StringTable.GetString2(678), CompareMethod.Binary)
                        If firstPos > 0 Then
                            Mid(secondText, firstPos, 1) = StringTable.GetString2(684)
                            If secondPos > 0 Then Mid(secondText, secondPos, 1) = StringTable.GetString2(480)
                        End If
                        ' Column 1 text is paired with yearText and column 2 text with
                        ' shiftedYear. The remaining arguments are the same fixed values for every
                        ' row.
                        WriteCellValue(sheet, firstText, yearText, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, secondText, shiftedYear, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same logic as TransformFlexRows except for the sheet key, which again serves as the required
    ''' code prefix. A change to one body needs the same change in the other.
    ''' </summary>
    Private Sub TransformFlexRowsAlternate()
        Dim secondPos, firstPos As Integer
        Dim secondText, firstText, shiftedYear, nextChar As String
        Dim charCode As Integer
        Dim prefix, yearText, code As String
        Dim row As Integer
        Dim sheet As Object = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736226))
        With FlexPrint
            For row = 2 To .RowCount - 1
                code = Trim(.TextMatrix(row, 5))
                If Len(code) > 9 Then
                    yearText = Mid(code, 7, 4)
                    prefix = Mid(code, 1, 5)
                    If prefix = StringTable.GetString2(736226) Then
                        charCode = Asc(Mid(yearText, 1, 1))
                        nextChar = Chr(charCode + 1)
                        shiftedYear = nextChar & Mid(yearText, 2, Len(yearText) - 1)
                        firstText = Trim(.TextMatrix(row, 1))
                        secondText = Trim(.TextMatrix(row, 2))
                        firstPos = InStr(1, firstText, StringTable.GetString2(672), CompareMethod.Binary)
                        secondPos = InStr(1, firstText, StringTable.GetString2(678), CompareMethod.Binary)
                        If firstPos > 0 Then
                            Mid(firstText, firstPos, 1) = StringTable.GetString2(684)
                            If secondPos > 0 Then Mid(firstText, secondPos, 1) = StringTable.GetString2(480)
                        End If
                        firstPos = InStr(1, secondText, StringTable.GetString2(672), CompareMethod.Binary)
                        secondPos = InStr(1, secondText, StringTable.GetString2(678), CompareMethod.Binary)
                        If firstPos > 0 Then
                            Mid(secondText, firstPos, 1) = StringTable.GetString2(684)
                            If secondPos > 0 Then Mid(secondText, secondPos, 1) = StringTable.GetString2(480)
                        End If
                        WriteCellValue(sheet, firstText, yearText, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, secondText, shiftedYear, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    Private Sub BuildKeysFromSource()
        Dim previousSymbol, previousCode As String
        Dim symbolYear, codeYear As Integer
        Dim symbolText, codeText As String
        ' Both fields stay set after return, so any later use of _comWorksheet refers to this
        ' sheet.
        _comWorkbook = CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get)
        _comWorksheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736240))
        WriteCellValue(_comWorksheet, (BaseCode), StringTable.GetString2(736256), StringTable.GetString2(64), False, -1, "")
        codeText = SessionState.AppState.CurrencyCode
        symbolText = SessionState.AppState.CurrencySymbol
        WriteCellValue(_comWorksheet, codeText, StringTable.GetString2(736266), StringTable.GetString2(64), False, -1, "")
        WriteCellValue(_comWorksheet, symbolText, StringTable.GetString2(736278), StringTable.GetString2(64), False, -1, "")
        ' Val reads characters 7 to 10 as a number, and one is subtracted from it. For example,
        ' 2024 at those positions gives 2023. Non-numeric text makes Val return 0, which gives -1.
        codeYear = CInt(Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) - 1)
        symbolYear = CInt(Val(Mid(SessionState.AppState.CurrencySymbol, 7, 4)) - 1)
        ' The first six characters are kept and the lowered number is formatted with a format
        ' string from the table. Characters past position 10 of the original code are dropped.
        previousCode = Mid(SessionState.AppState.CurrencyCode, 1, 6) & codeYear.ToString(StringTable.GetString2(486))
        previousSymbol = Mid(SessionState.AppState.CurrencySymbol, 1, 6) & symbolYear.ToString(StringTable.GetString2(486))
        WriteCellValue(_comWorksheet, previousCode, StringTable.GetString2(736290), StringTable.GetString2(64), False, -1, "")
        WriteCellValue(_comWorksheet, previousSymbol, StringTable.GetString2(736302), StringTable.GetString2(64), False, -1, "")
    End Sub

End Class
End Namespace
