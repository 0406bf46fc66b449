' Looks up a grid row by the trimmed text in column 3 and returns the decimal amounts parsed from
' columns 1 and 2 of that row. ParseAmount swaps characters using string-table entries, then
' removes a separator through AmountFormatter before converting.
Imports UC_FLEXGRID

Namespace GridLookup
Partial Module DecimalTextHelpers
    ''' <summary>
    ''' Returns 0 when the key is blank or no row matches. Both amounts are reset to 0 first.
    ''' </summary>
    Public Function FindRowByKey(ByRef grid As UC_DataGridView, ByVal key As String, ByRef firstAmount As Object, ByRef secondAmount As Object) As Integer
        Dim rowIndex As Object
        FindRowByKey = 0
        firstAmount = 0
        secondAmount = 0
        key = Trim(key)
        If key <> "" Then
            With grid
                ' Row 0 is skipped.
                For rowIndex = 1 To grid.RowCount - 1
                    Dim rowKey As Object = Trim(.TextMatrix(rowIndex, 3))
                    If key = rowKey Then
                        FindRowByKey = rowIndex
                        Dim firstText As Object = Trim(.TextMatrix(rowIndex, 1))
                        Dim secondText As Object = Trim(.TextMatrix(rowIndex, 2))
                        ' A matching row with both amount cells blank still sets the result, but
                        ' the search continues, so a later match overrides it.
                        If firstText <> "" Or secondText <> "" Then
                            firstAmount = ParseAmount(CStr(firstText))
                            secondAmount = ParseAmount(CStr(secondText))
                            Exit For
                        End If
                    End If
                Next
            End With
        End If
    End Function


    Public Function ParseAmount(ByVal text As String) As Decimal
        ParseAmount = 0
        Dim firstPos, secondPos As Object
        Dim cleaned As Object
        firstPos = InStr(1, text, Resources2.StringTable.GetString2(672))
        secondPos = InStr(1, text, Resources2.StringTable.GetString2(678))
        ' Mid$ replaces one character in place, so the length is unchanged and secondPos stays
        ' valid.
        If firstPos > 0 Then Mid$(text, firstPos, 1) = Resources2.StringTable.GetString2(684)
        If firstPos > 0 And secondPos > 0 Then Mid$(text, secondPos, 1) = Resources2.StringTable.GetString2(480)
        cleaned = Formatting.AmountFormatter.RemoveDecimalSeparator(text)
        ' Blank text returns 0.
        If Trim(cleaned) <> "" Then ParseAmount = CDec(CDbl(cleaned))
    End Function
End Module
End Namespace
