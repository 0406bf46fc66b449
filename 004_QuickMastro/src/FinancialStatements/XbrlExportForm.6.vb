' Copies account descriptions from the FlexPrint grid into worksheets of the spreadsheet
' application held in _comApplication, using late-bound calls. Each of the five procedures opens
' one worksheet selected by a string-table key, then scans grid rows whose column 5 code starts
' with that same key. For every matching row it writes two values. The first is the column 1
' description against the four-character code at positions 7 to 10. The second is the column 2
' description against that code with its first character advanced by one. The procedures share
' only FlexPrint and _comApplication, and _comApplication must hold an application object before
' any of them runs.
Imports Resources2

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

#Region "Private Sub"
    ''' <summary>
    ''' Handles rows whose five-character prefix equals key 736142. The same key names the worksheet
    ''' opened below, so one string ties the sheet to the rows written into it.
    ''' </summary>
    Private Sub ApplyFirstCodeRewrite()
        Dim sheet As Object
        Dim cellCode, codePart, prefix As String
        Dim sCarat, NewPart, New_Description, Old_Description As String
        Dim row, charCode, Vbb, Vba As Integer
        ' Reads a property of the application object, then reads a parameterized property of that
        ' result, indexed by the same key used for the prefix test.
        sheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736142))
        With FlexPrint
            ' Starts at row 2, so grid rows 0 and 1 are never processed; RowCount - 1 is the last
            ' row index.
            For row = 2 To .RowCount - 1
                cellCode = Trim(.TextMatrix(row, 5))
                ' Needs at least ten characters so that Mid(cellCode, 7, 4) returns a full
                ' four-character code at positions 7 to 10. Character 6 belongs to neither part.
                ' For example, a 12-character code passes and a 9-character one is skipped.
                If Len(cellCode) > 9 Then
                    codePart = Mid(cellCode, 7, 4)
                    prefix = Mid(cellCode, 1, 5)
                    If prefix = StringTable.GetString2(736142) Then
                        ' Builds NewPart by replacing the first code character with the next
                        ' character code and keeping the other three. For example, codePart "B123"
                        ' gives charCode 66, sCarat "C" and NewPart "C123".
                        charCode = Asc(Mid$(codePart, 1, 1))
                        sCarat = Chr((charCode + 1))
                        NewPart = sCarat & Mid$(codePart, 2, Len(codePart) - 1)
                        New_Description = Trim(.TextMatrix(row, 1))
                        Old_Description = Trim(.TextMatrix(row, 2))
                        ' Both positions are found before any replacement is made. A Mid$
                        ' assignment keeps the string length, so Vba still points at the same
                        ' character afterward. Only the first occurrence of each lookup string is
                        ' considered.
                        Vbb = InStr(1, New_Description, StringTable.GetString2(672))
                        Vba = InStr(1, New_Description, StringTable.GetString2(678))
                        ' The second replacement is nested, so it happens only when the first
                        ' lookup string is present. A description that contains only the second
                        ' lookup string is left unchanged.
                        If (Vbb > 0) Then
                            ' A Mid$ assignment with length 1 overwrites exactly one character,
                            ' using the first character of the replacement string.
                            Mid$(New_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(New_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        ' Applies the same conditional pair of replacements to the column 2
                        ' description.
                        Vbb = InStr(1, Old_Description, StringTable.GetString2(672))
                        Vba = InStr(1, Old_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(Old_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(Old_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        ' Pairs the column 1 description with the original code and the column 2
                        ' description with the shifted code. Both calls pass key 360 and the same
                        ' trailing arguments.
                        WriteCellValue(sheet, New_Description, codePart, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, Old_Description, NewPart, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same steps as ApplyFirstCodeRewrite, but key 736156 selects both the worksheet and the row
    ''' prefix.
    ''' </summary>
    Private Sub ApplySecondCodeRewrite()
        Dim sheet As Object
        Dim cellCode, codePart, prefix As String
        Dim sCarat, NewPart, New_Description, Old_Description As String
        Dim row, charCode, Vbb, Vba As Integer
        ' A new worksheet object is fetched on each call, so each procedure writes only to the
        ' sheet named by its own key.
        sheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736156))
        With FlexPrint
            For row = 2 To .RowCount - 1
                cellCode = Trim(.TextMatrix(row, 5))
                ' Rows shorter than ten characters, or with a different prefix, are skipped
                ' without any write.
                If Len(cellCode) > 9 Then
                    codePart = Mid(cellCode, 7, 4)
                    prefix = Mid(cellCode, 1, 5)
                    If prefix = StringTable.GetString2(736156) Then
                        ' For example, codePart "A450" gives NewPart "B450", and the last three
                        ' characters are unchanged.
                        charCode = Asc(Mid$(codePart, 1, 1))
                        sCarat = Chr((charCode + 1))
                        NewPart = sCarat & Mid$(codePart, 2, Len(codePart) - 1)
                        New_Description = Trim(.TextMatrix(row, 1))
                        Old_Description = Trim(.TextMatrix(row, 2))
                        Vbb = InStr(1, New_Description, StringTable.GetString2(672))
                        Vba = InStr(1, New_Description, StringTable.GetString2(678))
                        ' Only one character changes at each found position, so the description
                        ' length stays the same.
                        If (Vbb > 0) Then
                            Mid$(New_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(New_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        Vbb = InStr(1, Old_Description, StringTable.GetString2(672))
                        Vba = InStr(1, Old_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(Old_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(Old_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        ' Writes two entries per matching row, one for the unshifted code and one
                        ' for the shifted code.
                        WriteCellValue(sheet, New_Description, codePart, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, Old_Description, NewPart, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Works on rows with prefix key 736170, writing to the worksheet of the same name.
    ''' </summary>
    Private Sub ApplyThirdCodeRewrite()
        Dim sheet As Object
        Dim cellCode, codePart, prefix As String
        Dim sCarat, NewPart, New_Description, Old_Description As String
        ' charCode has no declared type here, so it is Object. Asc still stores an Integer, and
        ' charCode + 1 is evaluated late-bound, which gives the same character as in the other
        ' procedures.
        Dim charCode
        Dim row, Vbb, Vba As Integer
        sheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736170))
        With FlexPrint
            For row = 2 To .RowCount - 1
                cellCode = Trim(.TextMatrix(row, 5))
                If Len(cellCode) > 9 Then
                    codePart = Mid(cellCode, 7, 4)
                    prefix = Mid(cellCode, 1, 5)
                    If prefix = StringTable.GetString2(736170) Then
                        ' For example, codePart "X001" gives charCode 88, then Chr(89) "Y", so
                        ' NewPart is "Y001".
                        charCode = Asc(Mid$(codePart, 1, 1))
                        sCarat = Chr((charCode + 1))
                        NewPart = sCarat & Mid$(codePart, 2, Len(codePart) - 1)
                        New_Description = Trim(.TextMatrix(row, 1))
                        Old_Description = Trim(.TextMatrix(row, 2))
                        Vbb = InStr(1, New_Description, StringTable.GetString2(672))
                        Vba = InStr(1, New_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(New_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(New_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        Vbb = InStr(1, Old_Description, StringTable.GetString2(672))
                        Vba = InStr(1, Old_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(Old_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(Old_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        ' Writes the same pair of values as the other procedures; the new text is
                        ' paired with codePart and the old text with NewPart.
                        WriteCellValue(sheet, New_Description, codePart, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, Old_Description, NewPart, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Works on rows with prefix key 736184, writing to the worksheet of the same name.
    ''' </summary>
    Private Sub ApplyFourthCodeRewrite()
        Dim sheet As Object
        Dim cellCode, codePart, prefix As String
        Dim sCarat, NewPart, New_Description, Old_Description As String
        Dim row, charCode, Vbb, Vba As Integer
        sheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736184))
        With FlexPrint
            For row = 2 To .RowCount - 1
                cellCode = Trim(.TextMatrix(row, 5))
                ' Prefix and code are taken from fixed positions, so codes whose layout differs
                ' are matched or skipped purely by character position.
                If Len(cellCode) > 9 Then
                    codePart = Mid(cellCode, 7, 4)
                    prefix = Mid(cellCode, 1, 5)
                    If prefix = StringTable.GetString2(736184) Then
                        charCode = Asc(Mid$(codePart, 1, 1))
                        sCarat = Chr((charCode + 1))
                        NewPart = sCarat & Mid$(codePart, 2, Len(codePart) - 1)
                        New_Description = Trim(.TextMatrix(row, 1))
                        Old_Description = Trim(.TextMatrix(row, 2))
                        Vbb = InStr(1, New_Description, StringTable.GetString2(672))
                        Vba = InStr(1, New_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(New_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(New_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        Vbb = InStr(1, Old_Description, StringTable.GetString2(672))
                        Vba = InStr(1, Old_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(Old_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(Old_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        ' Duplicate codes across rows each trigger their own writes, in grid row
                        ' order.
                        WriteCellValue(sheet, New_Description, codePart, StringTable.GetString2(360), False, -1, "")
                        WriteCellValue(sheet, Old_Description, NewPart, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Works on rows with prefix key 736198, writing to the worksheet of the same name. This is the
    ''' last of the five key-specific variants.
    ''' </summary>
    Private Sub ApplyFifthCodeRewrite()
        Dim sheet As Object
        Dim cellCode, codePart, prefix As String
        Dim sCarat, NewPart, New_Description, Old_Description As String
        Dim row, charCode, Vbb, Vba As Integer
        sheet = CallByName(CallByName(_comApplication, StringTable.GetString2(734840), CallType.Get), StringTable.GetString2(734862), CallType.Get, StringTable.GetString2(736198))
        With FlexPrint
            For row = 2 To .RowCount - 1
                cellCode = Trim(.TextMatrix(row, 5))
                If Len(cellCode) > 9 Then
                    ' Characters 7 to 10 form the code. A value of exactly ten characters ends at
                    ' the code, and anything past position 10 is ignored.
                    codePart = Mid(cellCode, 7, 4)
                    prefix = Mid(cellCode, 1, 5)
                    If prefix = StringTable.GetString2(736198) Then
                        charCode = Asc(Mid$(codePart, 1, 1))
                        sCarat = Chr((charCode + 1))
                        NewPart = sCarat & Mid$(codePart, 2, Len(codePart) - 1)
                        New_Description = Trim(.TextMatrix(row, 1))
                        Old_Description = Trim(.TextMatrix(row, 2))
                        Vbb = InStr(1, New_Description, StringTable.GetString2(672))
                        Vba = InStr(1, New_Description, StringTable.GetString2(678))
                        If (Vbb > 0) Then
                            Mid$(New_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(New_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        Vbb = InStr(1, Old_Description, StringTable.GetString2(672))
                        Vba = InStr(1, Old_Description, StringTable.GetString2(678))
                        ' When the first lookup string is missing, the second is not replaced even
                        ' if present.
                        If (Vbb > 0) Then
                            Mid$(Old_Description, Vbb, 1) = StringTable.GetString2(684)
                            If (Vba > 0) Then Mid$(Old_Description, Vba, 1) = StringTable.GetString2(480)
                        End If
                        WriteCellValue(sheet, New_Description, codePart, StringTable.GetString2(360), False, -1, "")
                        ' The column 2 description goes with the shifted code, so rows in one
                        ' sheet can write both an original and an advanced code.
                        WriteCellValue(sheet, Old_Description, NewPart, StringTable.GetString2(360), False, -1, "")
                    End If
                End If
            Next
        End With
    End Sub

#End Region

End Class
End Namespace
