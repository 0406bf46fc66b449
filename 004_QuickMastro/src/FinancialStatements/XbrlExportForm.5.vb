' Pushes the form's in-memory data into a late-bound COM object model in one pass through
' BuildFixedWidthReport. First it walks _gridData row by row and writes each value to a target
' picked from fixed character positions of that row's key text. Then it patches marker text in
' four targets with fixed-width fields. After that it writes a block of text built from qualifying
' _cellValues rows, and three groups of dialog values, each group gated by a numeric test. Every
' target is fetched into the shared _comWorksheet field through the same two-step CallByName
' property chain on _comApplication, keyed by the string in i.
Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    Private Sub BuildFixedWidthReport()
        ' Any runtime error jumps to the handler at the end, which reports it and resumes at the
        ' next statement, so later blocks still run after an earlier failure.
        On Error GoTo BuildFixedWidthReport_Error
        Dim c As Integer, d As Integer
        Dim e As String, f As String, g As String, i As String, o As String
        Dim p As Integer
        Dim s As String = ""
        ' Only the first dimension's upper bound is used, and rows start at 1, so row 0 is never
        ' read. CShort overflows if the bound is above 32767.
        Dim rowCount As Short = CShort(UBound(_gridData, 1))

        For p = 1 To rowCount
            o = _gridData(p, 1)
            ' The first row whose key column is blank ends the loop, and any rows after it are
            ' ignored even if filled.
            If Trim(o) = "" Then Exit For
            ' The first five characters of the key select the target object for this row.
            i = Mid(o, 1, 5)
            g = _gridData(p, 2)
            ' The 15 padding spaces make Mid always return four characters: key "ABCDE X1" gives
            ' "X1  " from positions 7 to 10.
            f = Mid(o & Space(15), 7, 4)
            ' A lookup happens only when the prefix changes, so consecutive rows with the same
            ' prefix share one fetch. Because s starts empty and i is never empty here, the first
            ' row always fetches.
            If i <> s Then
                _comWorksheet = Nothing
                s = i
                _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, s)
            End If
            ' Rows with an empty value column leave their position untouched.
            If g <> "" Then
                WriteCellValue(_comWorksheet, g, f, Resources2.StringTable.GetString2(360), False, -1, "")
            End If
        Next

        ' Each of the next four blocks reads one text value, finds a marker in it
        ' case-insensitively, and overwrites a fixed-width span starting at the marker, so the
        ' text's length never changes.
        i = Resources2.StringTable.GetString2(735828)
        _comWorksheet = Nothing
        _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
        f = Resources2.StringTable.GetString2(735714)
        e = ReadCellText(_comWorksheet, f, Resources2.StringTable.GetString2(58))
        d = InStr(1, e, Resources2.StringTable.GetString2(735842), CompareMethod.Text)
        If d > 0 Then
            ' BaseCode is padded and cut to exactly 10 characters: "AB12" becomes "AB12" plus six
            ' spaces. The Mid statement replaces no more characters than remain after position d.
            Mid(e, d, 10) = Mid(BaseCode & Space(10), 1, 10)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(58), False, -1, "")
        End If

        ' This uses the same marker and the same 10-character BaseCode field as the block above,
        ' on a different target.
        i = Resources2.StringTable.GetString2(735866)
        _comWorksheet = Nothing
        _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
        f = Resources2.StringTable.GetString2(735714)
        e = ReadCellText(_comWorksheet, f, Resources2.StringTable.GetString2(58))
        d = InStr(1, e, Resources2.StringTable.GetString2(735842), CompareMethod.Text)
        If d > 0 Then
            Mid(e, d, 10) = Mid(BaseCode & Space(10), 1, 10)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(58), False, -1, "")
        End If

        i = Resources2.StringTable.GetString2(735880)
        _comWorksheet = Nothing
        _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
        f = Resources2.StringTable.GetString2(735714)
        e = ReadCellText(_comWorksheet, f, Resources2.StringTable.GetString2(58))
        d = InStr(1, e, Resources2.StringTable.GetString2(735894), CompareMethod.Text)
        If d > 0 Then
            ' This field is 25 characters wide: a fixed prefix followed by _cachedSetting, padded
            ' or truncated to fit.
            Mid(e, d, 25) = Mid(Resources2.StringTable.GetString2(735948) & _cachedSetting & Space(25), 1, 25)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(58), False, -1, "")
        End If

        i = Resources2.StringTable.GetString2(735966)
        _comWorksheet = Nothing
        _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
        f = Resources2.StringTable.GetString2(735714)
        e = ReadCellText(_comWorksheet, f, Resources2.StringTable.GetString2(58))
        d = InStr(1, e, Resources2.StringTable.GetString2(735980), CompareMethod.Text)
        If d > 0 Then
            ' This field is 100 characters wide, built from a prefix and _dialogValue15.
            Mid(e, d, 100) = Mid(Resources2.StringTable.GetString2(736032) & _dialogValue15 & Space(100), 1, 100)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(58), False, -1, "")
        End If

        ' Builds one text block from _cellValues. Column 0 is upper-cased, columns 2 to 7 are
        ' appended with separators, and column 1 is not used.
        e = ""
        For c = 1 To UBound(_cellValues, 1)
            ' A row is kept only if column 4 or column 7 is numeric and non-zero. Val gives 0 for
            ' text that does not start with a number, so such rows are skipped.
            If Val(_cellValues(c, 4)) <> 0 Or Val(_cellValues(c, 7)) <> 0 Then
                e += Resources2.StringTable.GetString2(2238)
                e = e & Resources2.StringTable.GetString2(735196) & UCase(_cellValues(c, 0)) & Resources2.StringTable.GetString2(2238)
                e = e & _cellValues(c, 2) & Resources2.StringTable.GetString2(735222)
                e = e & _cellValues(c, 3) & Resources2.StringTable.GetString2(735324)
                e = e & _cellValues(c, 4) & Resources2.StringTable.GetString2(735432)
                e = e & _cellValues(c, 5) & Resources2.StringTable.GetString2(735460)
                e = e & _cellValues(c, 6) & Resources2.StringTable.GetString2(735546)
                e = e & _cellValues(c, 7) & Resources2.StringTable.GetString2(735672)
            End If
        Next

        ' Nothing is written when no row qualified, so the target keeps its earlier content.
        If e <> "" Then
            i = Resources2.StringTable.GetString2(736086)
            _comWorksheet = Nothing
            _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
            f = Resources2.StringTable.GetString2(735714)
            ' This is the only write in the method that passes a non-empty last argument to
            ' WriteCellValue.
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(58), False, -1, Resources2.StringTable.GetString2(63258))
        End If

        ' The gate value _dialogValue6 is also the last of the six values written in this block.
        If Val(_dialogValue6) > 0 Then
            i = Resources2.StringTable.GetString2(736100)
            _comWorksheet = Nothing
            _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
            f = Resources2.StringTable.GetString2(735714)
            e = _dialogValue1
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dialogValue2
            f = Resources2.StringTable.GetString2(735740)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _authorText
            f = Resources2.StringTable.GetString2(735752)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dateText
            f = Resources2.StringTable.GetString2(735764)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dialogValue5
            f = Resources2.StringTable.GetString2(735776)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dialogValue6
            f = Resources2.StringTable.GetString2(735788)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
        End If

        ' Gated on _amountText, but only _dialogValue7 and _dialogValue8 are written.
        If Val(_amountText) > 0 Then
            i = Resources2.StringTable.GetString2(736114)
            _comWorksheet = Nothing
            _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
            e = _dialogValue7
            f = Resources2.StringTable.GetString2(735714)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dialogValue8
            f = Resources2.StringTable.GetString2(735740)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
        End If

        ' _columnTitle3 both gates this block and is the fifth value written in it.
        If Val(_columnTitle3) > 0 Then
            i = Resources2.StringTable.GetString2(736128)
            _comWorksheet = Nothing
            _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, i)
            e = _dialogValue10
            f = Resources2.StringTable.GetString2(735714)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _dialogValue11
            f = Resources2.StringTable.GetString2(735740)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _columnTitle1
            f = Resources2.StringTable.GetString2(735752)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _columnTitle2
            f = Resources2.StringTable.GetString2(735764)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
            e = _columnTitle3
            f = Resources2.StringTable.GetString2(735776)
            WriteCellValue(_comWorksheet, e, f, Resources2.StringTable.GetString2(360), False, -1, "")
        End If

        ' Keeps the normal path from falling into the error handler.
        Exit Sub
BuildFixedWidthReport_Error:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        ' Execution continues with the statement after the one that failed, so the remaining
        ' blocks still run.
        Resume Next

    End Sub

End Class
End Namespace
