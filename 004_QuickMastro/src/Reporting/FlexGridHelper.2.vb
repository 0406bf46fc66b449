' Turns fixed-layout record strings into report rows stored in columns 1 to 3 of a two-dimensional
' string array, and keeps running amount and fee totals for each column. Each routine reads header
' fields from the Setting144 area and decodes an amount and a fee from fixed positions in the
' record. It then looks up the record's 7-character key in ReportTertiaryTableArea to get a
' protocol text and a type code. A row is built only when the type is one of two accepted codes.
' The primary routine sends rows to column 1 or 3 by type, the secondary routine sends them to
' column 2, and both leave Setting144 as the current area.
Imports AmountTools
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2

Namespace Reporting
Partial Module FlexGridHelper

    ''' <summary>
    ''' Becomes 1 once column 2 has reached 9000 rows; after that, AppendSecondaryRecord neither
    ''' writes rows nor adds to the column 2 totals.
    ''' </summary>
    Private _section2Full As Integer


    ''' <summary>
    ''' Handles a record only while _firstPassStarted is 0 and the record's first character matches
    ''' the expected marker. Setting the flag means later calls do nothing until it is reset. The
    ''' array c needs a first index of at least 9000 and a second index of at least 3.
    ''' </summary>
    Private Sub AppendPrimaryRecord(ByVal a As String, ByRef c As String(,), ByVal d As String)

        If _firstPassStarted = 0 Then
            If Mid(a, 1, 1) = StringTable.GetString2(16796) Then
                _firstPassStarted = 1
                sx_Select(BatchRunner.Setting144)

                Dim eu As String = sx_GetString(StringTable.GetString2(135010))
                Dim ec As String = sx_GetString(StringTable.GetString2(134854))
                Dim do_ As String = sx_GetString(StringTable.GetString2(135022))
                Dim ca As String = sx_GetString(StringTable.GetString2(134866))
                Dim by As String = sx_GetString(StringTable.GetString2(134882))
                Dim as_ As String = sx_GetString(StringTable.GetString2(132866))
                Dim z As String = sx_GetString(StringTable.GetString2(135036))

                Dim di As String = Space(16)
                Dim avere As String = Space(16)
                Dim s As String = Space(16)  ' SALDO

                Dim i As Decimal
                Dim d5 As Decimal
                ' The amount comes from characters 8 to 16 and the fee from characters 20 to 28.
                ' When flag d is off, the fee stays 0, so the balance equals the amount.
                i = Val(AmountFormatter.DecodeAmountText(Mid(a, 8, 9)))
                d5 = 0
                If AppHelpers.IsFlagOn(d) Then d5 = Val(AmountFormatter.DecodeAmountText(Mid(a, 20, 9)))

                Dim it As String, fc8 As String
                ' Characters 17 to 19 hold a code that can exclude the row further down, after it
                ' has been built.
                fc8 = Mid(a, 17, 3)

                it = Mid(a, 30, 1)

                ' A matching sign character at position 30 negates both values. For example,
                ' amount 100 and fee 30 become -100 and -30, and the balance becomes -130.
                If it = StringTable.GetString2(46) Then
                    i = i * -1
                    d5 = d5 * -1
                End If

                Dim tipoFatt As String = StringTable.GetString2(46)
                Dim protoc As String = ""
                Dim chiave7 As String
                ' Padding before taking 7 characters makes a record shorter than 7 characters
                ' still yield a 7-character key.
                chiave7 = Mid(a + Space(7), 1, 7)

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' If the seek fails, tipoFatt keeps its initial value and protoc stays empty, so
                ' the last field of the row is blank.
                If sx_Seek(chiave7) Then
                    protoc = sx_GetString(StringTable.GetString2(44606)) + Space(45)
                    tipoFatt = sx_GetString(StringTable.GetString2(127542))
                End If

                Dim clw As New DateFormatter

                If tipoFatt = StringTable.GetString2(342) Or tipoFatt = StringTable.GetString2(88) Then
                    Dim pt As String = AmountFormatter.NormalizeText(eu)
                    Dim ls As String = AmountFormatter.NormalizeTextSafe(ec)


                    ' The seek moved the current area to ReportTertiaryTableArea, so Setting144 is
                    ' reselected before its fields are formatted.
                    sx_Select(BatchRunner.Setting144)

                    di = clw.Format(i, StringTable.GetString2(554766))
                    avere = clw.Format(d5, StringTable.GetString2(554766))
                    s = clw.Format(d5 + i, StringTable.GetString2(554766))
                    ' Shorter results are left-padded to exactly 15 characters so the amounts line
                    ' up; an 8-character result gets 7 leading spaces. Longer results are left as
                    ' they are.
                    If Len(di) < 15 Then di = Space(15 - Len(di)) + di
                    If Len(avere) < 15 Then avere = Space(15 - Len(avere)) + avere
                    If Len(s) < 15 Then s = Space(15 - Len(s)) + s

                    Dim er As String
                    ' The first field splits ca into pieces of 2, 2 and 4 characters joined by one
                    ' separator. The remaining fields are joined by another separator, and as_ is
                    ' padded or cut to exactly 27 characters.
                    er = Mid(ca, 1, 2) + StringTable.GetString2(666) + Mid(ca, 3, 2) + StringTable.GetString2(666) + Mid(ca, 5, 4)
                    er = er + StringTable.GetString2(480) + Mid(as_ + Space(27), 1, 27) + StringTable.GetString2(480) + ls
                    er = er + StringTable.GetString2(480) + di + StringTable.GetString2(480) + avere + StringTable.GetString2(480) + s + StringTable.GetString2(480) + Mid(a, 1, 7) + StringTable.GetString2(480) + Mid(protoc, 1, 45)

                    ' Rows whose code at characters 17 to 19 equals this value are built but never
                    ' stored or totalled.
                    If fc8 <> StringTable.GetString2(386244) Then


                        If tipoFatt = StringTable.GetString2(88) Then
                            ' The totals and the row are added together, so column 1's totals only
                            ' cover rows that were actually written.
                            If _firstColumnFull = 0 Then
                                FirstAmount = FirstAmount + i
                                Section1Fee = Section1Fee + d5

                                c(Section1Count, 1) = er + Space(132)

                                Section1Count = Section1Count + 1
                            End If
                            ' The 9000th row is written at index 9000, which raises the count to
                            ' 9001. The count is then clamped back to 9000 and the column is
                            ' marked full, so the message appears once and no index beyond 9000 is
                            ' used.
                            If Section1Count > 9000 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1196508), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Section1Count = 9000
                                _firstColumnFull = 1
                            End If

                        End If


                        ' Column 3 follows the same cap logic as column 1, but uses _selectedRow
                        ' as its full flag.
                        If tipoFatt = StringTable.GetString2(342) Then
                            If _selectedRow = 0 Then
                                Section3Amount = Section3Amount + i
                                Section3Fee = Section3Fee + d5

                                c(Section3Count, 3) = er + Space(132)
                                Section3Count = Section3Count + 1
                            End If

                            If Section3Count > 9000 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1196508), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Section3Count = 9000
                                _selectedRow = 1
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Runs on every path, including skipped records, so the caller always finds Setting144
        ' selected.
        sx_Select(BatchRunner.Setting144)
    End Sub

    ''' <summary>
    ''' Mirrors AppendPrimaryRecord, but it is gated by _columnIndex, uses a different sign
    ''' character, has no exclusion code, and writes to column 2 of c with its own capacity message.
    ''' </summary>
    Private Sub AppendSecondaryRecord(ByVal a As String, ByRef c As String(,), ByVal d As String)

        If _columnIndex = 0 Then
            If Mid(a, 1, 1) = StringTable.GetString2(16796) Then
                _columnIndex = 1
                sx_Select(BatchRunner.Setting144)

                Dim eu As Object = sx_GetString(StringTable.GetString2(135010))
                Dim ec As String = sx_GetString(StringTable.GetString2(134854))
                Dim do_ As String = sx_GetString(StringTable.GetString2(135022))
                Dim ca As String = sx_GetString(StringTable.GetString2(134866))
                Dim by As String = sx_GetString(StringTable.GetString2(134882))
                Dim as_ As String = sx_GetString(StringTable.GetString2(132866))
                Dim z As String = sx_GetString(StringTable.GetString2(135036))

                Dim di As String = Space(16)
                Dim avere As String = Space(16)
                Dim s As String = Space(16)  ' SALDO

                Dim i As Decimal
                Dim d5 As Decimal
                Dim hh As String
                Dim u As String

                u = Mid(a, 8, 9)
                i = Val(AmountFormatter.DecodeAmountText(u))
                d5 = 0
                If AppHelpers.IsFlagOn(d) Then
                    u = Mid(a, 20, 9)
                    d5 = Val(AmountFormatter.DecodeAmountText(u))
                End If
                hh = Mid(a, 30, 1)
                ' The sign test here compares against a different string than the one used in
                ' AppendPrimaryRecord.
                If hh = StringTable.GetString2(64) Then
                    i = i * -1
                    d5 = d5 * -1
                End If

                Dim tipoFatt As String = StringTable.GetString2(46)
                Dim protoc As String = ""
                Dim chiave7 As String
                chiave7 = Mid(a + Space(7), 1, 7)

                sx_Select(BatchRunner.ReportTertiaryTableArea)
                If sx_Seek(chiave7) Then
                    protoc = sx_GetString(StringTable.GetString2(44606)) + Space(45)
                    tipoFatt = sx_GetString(StringTable.GetString2(127542))
                End If

                ' Unlike the primary routine, every accepted row goes to column 2 whatever its
                ' type, so both accepted codes end up in one column.
                If tipoFatt = StringTable.GetString2(342) Or tipoFatt = StringTable.GetString2(88) Then

                    u = eu
                    Dim pt As String = AmountFormatter.NormalizeText(u)
                    eu = u
                    Dim ls As String = AmountFormatter.NormalizeTextSafe(ec)


                    sx_Select(BatchRunner.Setting144)
                    Dim clw As New DateFormatter
                    di = clw.Format(i, StringTable.GetString2(554766))
                    avere = clw.Format(d5, StringTable.GetString2(554766))
                    s = clw.Format(d5 + i, StringTable.GetString2(554766))
                    If Len(di) < 15 Then di = Space(15 - Len(di)) + di
                    If Len(avere) < 15 Then avere = Space(15 - Len(avere)) + avere
                    If Len(s) < 15 Then s = Space(15 - Len(s)) + s

                    ' Totals are added only while column 2 still takes rows, so they match the
                    ' rows written.
                    If _section2Full = 0 Then
                        SecondAmount = SecondAmount + i
                        Section2Fee = Section2Fee + d5
                    End If

                    Dim er As String
                    er = Mid(ca, 1, 2) + StringTable.GetString2(666) + Mid(ca, 3, 2) + StringTable.GetString2(666) + Mid(ca, 5, 4)
                    er = er + StringTable.GetString2(480) + Mid(as_ + Space(27), 1, 27) + StringTable.GetString2(480) + ls
                    er = er + StringTable.GetString2(480) + di + StringTable.GetString2(480) + avere + StringTable.GetString2(480) + s + StringTable.GetString2(480) + Mid(a, 1, 7) + StringTable.GetString2(480) + Mid(protoc, 1, 45)


                    ' Rows are stored at indexes up to 9000, so the first dimension of c must
                    ' reach at least 9000.
                    If _section2Full = 0 Then
                        c(Section2Count, 2) = er + Space(132)
                        Section2Count = Section2Count + 1
                    End If

                    ' As in column 1, the count is clamped back to 9000 after the last row is
                    ' stored, and _section2Full then blocks further rows and totals.
                    If Section2Count > 9000 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1196636), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        Section2Count = 9000
                        _section2Full = 1

                    End If
                End If
            End If
        End If
        ' Leaves Setting144 current on every exit path, matching AppendPrimaryRecord.
        sx_Select(BatchRunner.Setting144)
    End Sub


End Module
End Namespace
