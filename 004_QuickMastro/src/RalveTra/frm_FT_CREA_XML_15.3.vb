' Reads text entries tagged with a particular resource key and pulls a value and a quantity out of
' each one. For each entry, the text up to a marker is compared with the search text plus one of
' two suffixes. On a match, the value runs from just after the marker to a second delimiter, and
' the quantity is read from just past that delimiter. ParseLineEntry handles one string and
' returns the pieces joined by a separator. LoadGrid applies the same steps to every entry in
' _lineItems from index 1 and adds each result as a row to flexDDT, so _lineItems must be filled
' first.
Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits Form

    ''' <summary>
    ''' LoadGrid empties this grid and then adds one row per matching entry, each row being a single
    ''' separator-joined string.
    ''' </summary>
    Public WithEvents flexDDT As UC_FLEXGRID.UC_DataGridView
    ''' <summary>
    ''' Field1 holds the entry's kind key and Field2 its raw text; entries whose Field1 is Nothing
    ''' are skipped.
    ''' </summary>
    Private _lineItems() As Accounting.RecordExporter.StringLayoutTwo

    ''' <summary>
    ''' Returns an empty string unless the field name matches, the prefix matches and the delimiter
    ''' lies at least two characters past the marker.
    ''' </summary>
    Private Function ParseLineEntry(ByVal FieldName As String, ByVal StringaDoc As String, ByVal StringaFind As String) As String
        Dim NumeroLinea As Integer
        Dim strFieldValue As String
        Dim strStringa As String
        Dim i As Integer
        Dim NumeroCarattere As Integer
        Dim StringaRicerca As String
        Dim risultato As String

        risultato = ""

        If FieldName = Resources2.StringTable.GetString2(30530) Then
            ' InStr returns 0 when the marker is absent, which triggers the length-based fallback
            ' on the next line.
            NumeroCarattere = InStr(1, StringaDoc, Resources2.StringTable.GetString2(1202), CompareMethod.Binary)
            If NumeroCarattere < 1 Then NumeroCarattere = Len(StringaFind & Resources2.StringTable.GetString2(903672))

            StringaRicerca = UpperCaseCleaned(Trim(Mid(StringaDoc, 1, NumeroCarattere)))
            strStringa = UpperCaseCleaned(StringaDoc)
            NumeroLinea = i

            ' Both sides are cut to NumeroCarattere characters, so either suffix variant is
            ' accepted as a match.
            If StringaRicerca = Mid(StringaFind & Resources2.StringTable.GetString2(903684), 1, NumeroCarattere) Or StringaRicerca = Mid(StringaFind & Resources2.StringTable.GetString2(903700), 1,
                NumeroCarattere) Then
                Dim IndexOfApostph As Integer
                ' The search starts at the marker, so an earlier delimiter is ignored.
                IndexOfApostph = InStr(NumeroCarattere, strStringa, Resources2.StringTable.GetString2(903714), CompareMethod.Binary)
                If IndexOfApostph >= NumeroCarattere + 2 Then
                    ' With the marker at 8 and the delimiter at 15, Mid(…, 10, 5) takes characters
                    ' 10 to 14.
                    strFieldValue = Trim(Mid(strStringa, NumeroCarattere + 2, IndexOfApostph - (NumeroCarattere + 2)))
                    ' Continuing that example, the quantity is up to 10 characters starting at
                    ' position 19, and it is shorter if the text ends sooner.
                    Dim strQuantita As String = Trim(Mid(strStringa, IndexOfApostph + 4, 10))
                    ' Str puts a leading space before a non-negative number, so the line number
                    ' ends with a space-padded field.
                    risultato = strFieldValue & Resources2.StringTable.GetString2(11550) & strQuantita & Resources2.StringTable.GetString2(11550) & Str(NumeroLinea)
                End If
            End If
        End If
        Return risultato
    End Function
    Private Sub LoadGrid(ByVal FieldName As String)
        Dim NumeroLinee As Integer
        Dim strFieldValue As String
        Dim strStringa As String
        Dim IndexOfApostph As Integer
        Dim NumeroCarattere As Integer
        Dim strQuantita As String
        Dim StringaRicerca As String
        Dim i As Integer

        ' Clearing first stops a repeated call from duplicating rows.
        flexDDT.RowCount = 0
        flexDDT.EditMode = DataGridViewEditMode.EditOnEnter

        ' The marker position is found again for each row. The loop
        ' starts at 1.
        NumeroCarattere = InStr(1, _lineItems(i).Field2, Resources2.StringTable.GetString2(1202), CompareMethod.Binary)
        If NumeroCarattere < 1 Then NumeroCarattere = Len(FieldName & Resources2.StringTable.GetString2(903672))
        For i = 1 To UBound(_lineItems, 1)
            If Not _lineItems(i).Field1 Is Nothing Then
                ' Both sides are trimmed so that padding does not block a match.
                If _lineItems(i).Field1.ToString.Trim = Resources2.StringTable.GetString2(30530).Trim Then
                    NumeroCarattere = InStr(1, _lineItems(i).Field2, Resources2.StringTable.GetString2(1202), CompareMethod.Binary)
                    If NumeroCarattere < 1 Then NumeroCarattere = Len(FieldName & Resources2.StringTable.GetString2(903672))
                    StringaRicerca = UpperCaseCleaned(Trim(Mid(_lineItems(i).Field2, 1, NumeroCarattere)))
                    strStringa = UpperCaseCleaned(_lineItems(i).Field2)
                    NumeroLinee = i
                    If StringaRicerca = Mid(FieldName & Resources2.StringTable.GetString2(903684), 1, NumeroCarattere) Or StringaRicerca = Mid(FieldName & Resources2.StringTable.GetString2(903700), 1, NumeroCarattere) Then
                        IndexOfApostph = InStr(NumeroCarattere, strStringa, Resources2.StringTable.GetString2(903714), CompareMethod.Binary)
                        If IndexOfApostph >= NumeroCarattere + 2 Then
                            ' Unlike ParseLineEntry, this also removes any marker characters left
                            ' in the value.
                            strFieldValue = Trim(Mid(strStringa, NumeroCarattere + 2, IndexOfApostph - (NumeroCarattere + 2)).Replace(Resources2.StringTable.GetString2(1202), ""))

                            strQuantita = Trim(Mid(strStringa, IndexOfApostph + 4, 10))
                            flexDDT.AddItem(strFieldValue & Resources2.StringTable.GetString2(11550) & strQuantita & Resources2.StringTable.GetString2(11550) & Str(NumeroLinee), -1)
                        End If
                    End If
                End If
            End If
        Next
    End Sub
End Class
End Namespace
