' Copies the form's collected export data into worksheets of a spreadsheet application held in
' _comApplication, using late-bound COM calls and the shared helper WriteCellValue. The grid rows
' in _gridData are written first, each into the sheet named by the row's parameter code. Then the
' non-zero rows of _cellValues are joined into one text for a single cell. Last come three
' optional blocks of dialog values, each gated by a numeric test. Any error is reported and the
' routine carries on with the next statement.
Namespace FinancialStatements
    Partial Friend Class XbrlExportForm
        Inherits System.Windows.Forms.Form

        Private Sub BuildReport()
            ' With Resume Next in the handler, a failing statement shows a message and execution
            ' goes on with the following statement, so one bad cell or sheet does not stop the
            ' whole export.
            On Error GoTo err_
            Dim TmpCodice As String
            Dim TmpDescrizione As String
            Dim CodParam As String
            Dim Codice As String
            Dim Parametro As String
            Dim i As Integer
            ' Starts empty so the first non-blank row always fetches its sheet.
            Dim Key As String = ""

            ' Row 0 is skipped. The loop stops at the first row whose parameter is blank, so any
            ' rows after a gap are never written.
            For i = 1 To UBound(_gridData)
                Parametro = _gridData(i, 1)
                If Trim(Parametro) = "" Then Exit For
                CodParam = Mid(Parametro, 1, 5)
                Codice = _gridData(i, 2)
                ' Padding with 15 spaces keeps Mid from coming up short. "ABCDE-F123" gives sheet
                ' key "ABCDE" and cell code "F123", while "ABCDE" alone gives four spaces.
                TmpCodice = Mid(Parametro & Space(15), 7, 4)
                ' The sheet is fetched again only when the key changes from the previous row. Rows
                ' grouped by sheet therefore reuse one lookup, and rows that alternate re-fetch
                ' each time.
                If CodParam <> Key Then
                    ' Clearing first means a failed lookup (resumed past by the handler) leaves
                    ' Nothing rather than the previous row's sheet.
                    _comWorksheet = Nothing
                    Key = CodParam
                    ' Two chained late-bound property gets on the application object, with the
                    ' sheet key passed as the argument of the second.
                    _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, Key)
                End If
                ' Rows with an empty value write nothing, but they still switch the current sheet.
                If Codice <> "" Then
                    WriteCellValue(_comWorksheet, Codice, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                End If
            Next

            TmpDescrizione = ""
            For i = 1 To UBound(_cellValues)
                ' Val gives 0 for blank or non-numeric text. A row is included only when column 4
                ' or column 7 holds a non-zero number.
                If Val(_cellValues(i, 4)) <> 0 Or Val(_cellValues(i, 7)) <> 0 Then
                    TmpDescrizione = TmpDescrizione & Resources2.StringTable.GetString2(2238)
                    ' Column 0 is uppercased. Columns 2 through 7 follow, each joined to a fixed
                    ' resource string, building one text block for all qualifying rows.
                    TmpDescrizione = TmpDescrizione & Resources2.StringTable.GetString2(735196) & UCase(_cellValues(i, 0)) & Resources2.StringTable.GetString2(2238)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 2) & Resources2.StringTable.GetString2(735222)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 3) & Resources2.StringTable.GetString2(735324)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 4) & Resources2.StringTable.GetString2(735432)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 5) & Resources2.StringTable.GetString2(735460)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 6) & Resources2.StringTable.GetString2(735546)
                    TmpDescrizione = TmpDescrizione & _cellValues(i, 7) & Resources2.StringTable.GetString2(735672)
                End If
            Next

            ' The summary sheet is opened and written only when at least one row qualified.
            If TmpDescrizione <> "" Then
                CodParam = Resources2.StringTable.GetString2(735700)
                _comWorksheet = Nothing
                _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, CodParam)
                TmpCodice = Resources2.StringTable.GetString2(735714)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(58), False, -1, Resources2.StringTable.GetString2(63258))
            End If

            ' _dialogValue6 both gates this block and is written as its last value. The same cell
            ' codes reappear in later blocks, so each block fills matching positions on its own
            ' sheet.
            If Val(_dialogValue6) > 0 Then
                CodParam = Resources2.StringTable.GetString2(735726)
                _comWorksheet = Nothing
                _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, CodParam)
                TmpCodice = Resources2.StringTable.GetString2(735714)
                TmpDescrizione = _dialogValue1
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dialogValue2
                TmpCodice = Resources2.StringTable.GetString2(735740)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _authorText
                TmpCodice = Resources2.StringTable.GetString2(735752)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dateText
                TmpCodice = Resources2.StringTable.GetString2(735764)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dialogValue5
                TmpCodice = Resources2.StringTable.GetString2(735776)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dialogValue6
                TmpCodice = Resources2.StringTable.GetString2(735788)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
            End If

            ' The gate here tests _amountText, but only _dialogValue7 and _dialogValue8 are
            ' written.
            If Val(_amountText) > 0 Then
                CodParam = Resources2.StringTable.GetString2(735800)
                _comWorksheet = Nothing
                _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, CodParam)
                TmpDescrizione = _dialogValue7
                TmpCodice = Resources2.StringTable.GetString2(735714)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dialogValue8
                TmpCodice = Resources2.StringTable.GetString2(735740)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
            End If

            ' Gated on the numeric value of _columnTitle3, which is also written as the fifth
            ' value of this block.
            If Val(_columnTitle3) > 0 Then
                CodParam = Resources2.StringTable.GetString2(735814)
                _comWorksheet = Nothing
                _comWorksheet = CallByName(CallByName(_comApplication, Resources2.StringTable.GetString2(734840), CallType.Get), Resources2.StringTable.GetString2(734862), CallType.Get, CodParam)
                TmpDescrizione = _dialogValue10
                TmpCodice = Resources2.StringTable.GetString2(735714)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _dialogValue11
                TmpCodice = Resources2.StringTable.GetString2(735740)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _columnTitle1
                TmpCodice = Resources2.StringTable.GetString2(735752)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _columnTitle2
                TmpCodice = Resources2.StringTable.GetString2(735764)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
                TmpDescrizione = _columnTitle3
                TmpCodice = Resources2.StringTable.GetString2(735776)
                Call WriteCellValue(_comWorksheet, TmpDescrizione, TmpCodice, Resources2.StringTable.GetString2(360), False, -1, "")
            End If

            ' Stops normal flow from falling into the handler.
            Exit Sub
err_:
            ' Only the error description is shown, not which sheet or cell failed.
            QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Resume Next
        End Sub
    End Class
End Namespace
