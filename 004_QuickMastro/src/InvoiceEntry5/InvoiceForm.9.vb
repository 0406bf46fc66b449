' Loads one stored invoice for a given fiscal year back into the invoice form. It first reads
' per-registration settings from an archive table, then opens the detail table for the document
' type and year, filters it to that year, and seeks the invoice number. It walks the consecutive
' records that carry that number, copying destination, notes and totals into the text boxes. It
' also unpacks up to 16 fixed-width line fields per record into _invoiceRows, _amounts,
' _lineStatuses and the grid flexFatture. All table access goes through Apollo sx_ calls on the
' current work area, so the order of open, set order, filter, seek and skip matters; the method
' ends by closing the table, calling RecalculateTotals(False) and moving the grid cursor to the
' next free row.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace InvoiceEntry5


Partial Friend Class InvoiceForm
    Inherits Form

    Private Sub ImportInvoices(invoiceNumber As Integer, documentType As String, Optional headerMode As String = "S", Optional fiscalYear As String = "")
        Dim a1 As Integer
        Dim b As Object
        Dim i As Object
        Dim j As String
        Dim i3 As Integer
        Dim m As Object
        Dim PP As Object
        Dim Riga As Object
        Dim PP1 As Object
        Dim PP2 As Object
        Dim Riga1 As Object
        Dim Riga2 As Object
        Dim OOLD As Object
        Dim MCDFEn As Integer
        Dim NumRecordEnd As Integer
        Dim NumRecordEnd1 As Integer
        Dim s2, s3, w2 As Object
        Dim k1 As Integer

        Dim c2 As Integer
        Dim tx As Integer
        Dim NRec1 As Integer

        Dim s1 As String
        Dim passa As Boolean
        Dim segno As Short

        Dim f As UC_FLEXGRID.UC_DataGridView


        ' Val of an empty or non-numeric string is 0, so the default empty fiscalYear always stops
        ' here with a message before any file is touched.
        If Val(fiscalYear) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(59630), MsgBoxStyle.Information, "")
            Exit Sub
        End If
        w2 = ""
        Dim ff6 As String = ""
        ' ff6 is the base name of the per-year archive table; the extension from string 90252 is
        ' appended only for the existence test, while TryOpenUniqueFile receives the bare name.
        ff6 = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonArchiveText & fiscalYear
        If Dir(ff6 + StringTable.GetString2(90252)) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(221230) & StringTable.GetString2(2238) + ff6, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        Else
            ' The opened handle is stored in Data.BatchRunner.ScanOffsetTertiary, and the
            ' following sx_ calls read from that table until sx_Close.
            Data.BatchRunner.ScanOffsetTertiary = Data.BatchRunner.TryOpenUniqueFile(ff6, "", StringTable.GetString2(396))
            ' Each registration number has its own settings record at RegistrationNumber + 8; for
            ' example, registration 2 reads record 10.
            OOLD = RegistrationNumber + 8
            Call sx_Go(Val(OOLD))
            _shipmentNote = sx_GetString(StringTable.GetString2(90972)).Trim
            ' The second sx_Go repositions on the same record, and _shipmentCode is read from the
            ' same field name as _shipmentNote, so both start with the same text.
            Call sx_Go(Val(OOLD))
            _shipmentCode = sx_GetString(StringTable.GetString2(90972)).Trim
            w2 = sx_GetString(StringTable.GetString2(77052)).Trim
            sx_Close()
            ' w2 gets its prefix only when it is non-blank, so an empty value adds nothing to the
            ' description text built later.
            If w2 <> "" Then w2 = StringTable.GetString2(666) + Trim(w2)
            ' Riga2 is the seek key and Riga1 the value each record's number field is compared
            ' against; both hold the same formatted text, so the stored field must match that
            ' format character for character.
            Riga2 = invoiceNumber.ToString(StringTable.GetString2(894))
            Riga1 = Riga2
            ' The two branches differ only in which set of tables they open; in each, the year
            ' equal to ClientNote is opened through Data.BatchRunner and any other year through a
            ' path built from the year.
            If documentType = StringTable.GetString2(50548) Then
                If fiscalYear = SessionState.AppState.ClientNote Then
                    ' Only registration numbers 1 to 4 have a Case here; each opens its own table.
                    Select Case RegistrationNumber
                        Case 1
                            Call Data.BatchRunner.RunOrderFive("", True)
                        Case 2
                            Call Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Call Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Call Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case RegistrationNumber
                        Case 1
                            ' Each registration number uses a different AppState text segment in
                            ' the file name, followed by the year and the same extension used
                            ' above.
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonLinkText & fiscalYear & StringTable.GetString2(90252)
                        Case 2
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonSplitText & fiscalYear & StringTable.GetString2(90252)
                        Case 3
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonUnlinkText & fiscalYear & StringTable.GetString2(90252)
                        Case 4
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonPreviewText & fiscalYear & StringTable.GetString2(90252)
                    End Select
                    ' When the year's file is missing, every open work area is closed with
                    ' sx_CloseAll and focus returns to InvoiceNumberBox so the user can enter
                    ' another number.
                    If Dir(m) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) + m + StringTable.GetString2(90300) + fiscalYear, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    Else
                        ' sx_Use makes the file the current work area, and sx_SetOrder activates
                        ' the index tag that sx_Seek below relies on.
                        MCDFEn = sx_Use(m, StringTable.GetString2(99620), 0, 3)
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If
            Else
                If fiscalYear = SessionState.AppState.ClientNote Then

                    Select Case RegistrationNumber
                        Case 1
                            Call Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            Call Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            Call Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            Call Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                Else
                    Select Case RegistrationNumber

                        Case 1
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonReturnText & fiscalYear & StringTable.GetString2(90252)
                        Case 2
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonBookText & fiscalYear & StringTable.GetString2(90252)
                        Case 3
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonShipText & fiscalYear & StringTable.GetString2(90252)
                        Case 4
                            m = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonRestoreText & fiscalYear & StringTable.GetString2(90252)
                    End Select
                    If Dir(m) = "" Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(90264) + m + StringTable.GetString2(90300) + fiscalYear, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        sx_CloseAll()
                        InvoiceNumberBox.Focus()
                        Exit Sub
                    Else
                        ' Same open-and-index sequence as in the other document type's branch.
                        MCDFEn = sx_Use(m, StringTable.GetString2(99620), 0, 3)
                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                    End If
                End If
            End If
            ' The year is wrapped on both sides by the same delimiter string to form the literal
            ' used in the filter expression j.
            i = StringTable.GetString2(1978) & fiscalYear & StringTable.GetString2(1978)
            j = StringTable.GetString2(91022) + i
            ' The filter is set before the seek, so the search and the later sx_Skip calls only
            ' see records of the requested year.
            Call sx_SetFilter(j)
            'CERCA TUTTI RECORD NUMETRO DETERMINATO FT
            NumRecordEnd = Apollo.ApolloAPI.sx_Query(j)
            NumRecordEnd1 = Apollo.ApolloAPI.sx_QueryRecCount()

            ' sx_Seek returning 0 means no record has this key; the table is closed before the
            ' message so nothing stays open.
            If sx_Seek(Riga2) = 0 Then
                Call sx_Close()
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(62906) + Riga2, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                InvoiceNumberBox.Focus()
                Exit Sub
            Else
                ' i3 grows by 15 per record read and caps the loop. With i3 = 1, 16, 31 and so on,
                ' the test i3 < 985 allows at most 66 records, the last at i3 = 976. passa makes
                ' the header row be written only once, and segno is the sign applied to amounts.
                i3 = 1
                passa = True
                segno = 1
                Do While True
                    s2 = sx_GetString(StringTable.GetString2(29616))
                    segno = 1
                    s3 = sx_GetString(StringTable.GetString2(61138))
                    ' A record whose type field differs from documentType gets segno -1, so its
                    ' values and totals are shown negated; for example, a stored total of 100 is
                    ' displayed as -100.
                    If documentType <> s3 Then
                        segno = -1
                    End If
                    ' The loop continues only while consecutive records in index order carry the
                    ' same invoice number; the first different number, the i3 cap or end of file
                    ' ends it.
                    If s2 = Riga1 And i3 < 985 Then
                        _txtDestina_0.Text = sx_GetString(StringTable.GetString2(91178)).Trim
                        _txtDestina_1.Text = sx_GetString(StringTable.GetString2(91198)).Trim
                        _txtIndirizzoDesti_0.Text = sx_GetString(StringTable.GetString2(91218)).Trim
                        _txtIndirizzoDesti_1.Text = sx_GetString(StringTable.GetString2(91240)).Trim
                        _txtIndirizzoDesti_2.Text = sx_GetString(StringTable.GetString2(91262)).Trim
                        ' When both primary destination name fields are blank, all five
                        ' destination boxes are refilled from the second set of fields; otherwise
                        ' the first set is kept.
                        If Trim(_txtDestina_0.Text) = "" And Trim(_txtDestina_1.Text) = "" Then
                            _txtDestina_0.Text = sx_GetString(StringTable.GetString2(29926)).Trim
                            _txtDestina_1.Text = sx_GetString(StringTable.GetString2(91086)).Trim
                            _txtIndirizzoDesti_0.Text = sx_GetString(StringTable.GetString2(91106)).Trim
                            _txtIndirizzoDesti_1.Text = sx_GetString(StringTable.GetString2(91130)).Trim
                            _txtIndirizzoDesti_2.Text = sx_GetString(StringTable.GetString2(91154)).Trim
                        End If
                        s1 = sx_GetString(StringTable.GetString2(29676))
                        txtNOTE1.Text = sx_GetString(StringTable.GetString2(29694)).Trim
                        txtNOTE2.Text = sx_GetString(StringTable.GetString2(91306)).Trim
                        txtNOTE3.Text = sx_GetString(StringTable.GetString2(91320)).Trim
                        Riga = 0
                        f = flexFatture


                        ' Riga becomes the first grid row whose column 0 is blank, or stays 0 if
                        ' none is blank; new lines are written from there, so rows already in the
                        ' grid are kept.
                        For b = 0 To f.RowCount - 1

                            If Trim(f.TextMatrix(b, 0)) = "" Then
                                Riga = b
                                Exit For
                            End If
                        Next
                        f = Nothing
                        ' passa is cleared on the first matching record, so at most one header row
                        ' is added per call even when the invoice spans several records.
                        If passa Then
                            passa = False

                            ' The header row is written when headerMode equals the code string or
                            ' ConfirmOnExit is set. Its column 1 text is filled only when
                            ' ConfirmOnExit is set, or from _shipmentNote below.
                            If headerMode = StringTable.GetString2(106) Or SessionState.AppState.ConfirmOnExit Then
                                With flexFatture
                                    .TextMatrix(Riga, 0) = StringTable.GetString2(30530)
                                    PP1 = ""
                                    If documentType = StringTable.GetString2(50548) Then
                                        PP = StringTable.GetString2(99694)
                                    Else
                                        PP = StringTable.GetString2(99714)
                                    End If
                                    ' PP1 adds an extra marker to the description only for records
                                    ' of the opposite type, where segno is -1.
                                    If segno <> 1 Then
                                        PP1 = StringTable.GetString2(99742)
                                    End If
                                    If tx = 0 Or tx = 4 Or tx = 3 Or tx = 7 Then
                                        If SessionState.AppState.ConfirmOnExit Then .TextMatrix(Riga, 1) = PP + PP1 + StringTable.GetString2(59820) + Trim(s2) + w2 + StringTable.GetString2(59834) + s1
                                    Else

                                        If SessionState.AppState.ConfirmOnExit Then .TextMatrix(Riga, 1) = PP + PP1 + StringTable.GetString2(99762) + Trim(s2) + w2 + StringTable.GetString2(59834) + s1

                                    End If
                                    If documentType = StringTable.GetString2(50548) Then
                                        ' For this document type, a non-blank _shipmentNote
                                        ' replaces the prefix PP and overwrites whatever column 1
                                        ' received above, even when ConfirmOnExit is off.
                                        If Trim(_shipmentNote) <> "" Then .TextMatrix(Riga, 1) = _shipmentNote + PP1 + StringTable.GetString2(61756) + Trim(s2) + w2 + StringTable.GetString2(59834) + s1
                                    End If

                                    ' The header row clears every data column and puts the same
                                    ' marker in column 13 that empty line slots store in Field7
                                    ' and Field11.
                                    .TextMatrix(Riga, 5) = ""
                                    .TextMatrix(Riga, 6) = ""
                                    .TextMatrix(Riga, 7) = ""
                                    .TextMatrix(Riga, 2) = ""
                                    .TextMatrix(Riga, 3) = ""
                                    .TextMatrix(Riga, 4) = ""
                                    .TextMatrix(Riga, 9) = ""
                                    .TextMatrix(Riga, 11) = ""
                                    .TextMatrix(Riga, 12) = ""
                                    .TextMatrix(Riga, 13) = StringTable.GetString2(1580)

                                    Riga = Riga + 1
                                End With
                            End If
                        End If
                        ' The loop runs from i3 to i3 + 15, which is 16 passes, and c2 always runs
                        ' from 1 to 16. Each record therefore refills the same 16 slots of
                        ' _invoiceRows, _amounts and _lineStatuses, replacing the previous
                        ' record's values.
                        For k1 = i3 To i3 + 15
                            c2 = 1 + (k1 - i3)
                            With flexFatture
                                ' Each line slot is one fixed-width string read by character
                                ' position: 1-13, 14-83, 84-99, 100-109, 115-119, a flag at 120,
                                ' 121-136, 137-152, 153-159, a flag at 160, and 161-167.
                                PP2 = sx_GetString(StringTable.GetString2(29806) & c2.ToString(StringTable.GetString2(498)))
                                _invoiceRows(c2).Field1 = Trim(Mid(PP2, 1, 13))
                                _invoiceRows(c2).Field2 = Trim(Mid(PP2, 14, 70))
                                ' A blank code in positions 1-13 marks an empty slot: its entries
                                ' are reset and nothing is written to the grid, so Riga does not
                                ' advance and empty slots leave no gaps between grid rows.
                                If Trim(_invoiceRows(c2).Field1) = "" Then
                                    _invoiceRows(c2).Field3 = ""
                                    _invoiceRows(c2).Field4 = ""
                                    _invoiceRows(c2).Field12 = ""
                                    _invoiceRows(c2).Field6 = ""
                                    _invoiceRows(c2).Field7 = StringTable.GetString2(1580)
                                    _invoiceRows(c2).Field8 = ""
                                    _invoiceRows(c2).Field10 = ""
                                    _invoiceRows(c2).Field9 = ""
                                    _invoiceRows(c2).Field11 = StringTable.GetString2(1580)
                                    _amounts(c2) = 0
                                    _lineStatuses(c2) = 0
                                Else
                                    _lineStatuses(c2) = Formatting.AmountFormatter.ParseRoundedInt(sx_GetString(StringTable.GetString2(29026) & c2.ToString(StringTable.GetString2(498))))
                                    _amounts(c2) = sx_GetDouble(StringTable.GetString2(29994) & c2)
                                    _invoiceRows(c2).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(PP2, 84, 16)), 2)
                                    ' When positions 100-109 hold a non-zero number, Field4 keeps
                                    ' only its integer part (for example, 3.75 gives 3) and
                                    ' Field10 is formatted with 2 decimals; otherwise both keep
                                    ' the raw text.
                                    If Val(Mid(PP2, 100, 10)) <> 0 Then
                                        _invoiceRows(c2).Field4 = Int(Val(Mid(PP2, 100, 10)))
                                        _invoiceRows(c2).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(PP2, 137, 16)), 2)
                                    Else
                                        _invoiceRows(c2).Field4 = Trim(Mid(PP2, 100, 10))
                                        _invoiceRows(c2).Field10 = Mid(PP2, 137, 16)
                                    End If

                                    ' Positions 161-167 are multiplied by segno before
                                    ' normalising, so records of the opposite type show this value
                                    ' negated.
                                    _invoiceRows(c2).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(Val(Mid(PP2, 161, 7)) * segno)

                                    _invoiceRows(c2).Field6 = Trim(Mid(PP2, 115, 5))
                                    If Mid(PP2, 120, 1) = StringTable.GetString2(1580) Then
                                        _invoiceRows(c2).Field7 = StringTable.GetString2(1580)
                                    Else
                                        _invoiceRows(c2).Field7 = StringTable.GetString2(16796)
                                    End If
                                    ' Field8 uses SessionState.AppState.PaymentTermsDays as its
                                    ' decimal count, unlike the fixed 2 decimals used for the
                                    ' other amounts.
                                    _invoiceRows(c2).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(PP2, 121, 16)), SessionState.AppState.PaymentTermsDays)
                                    _invoiceRows(c2).Field9 = Trim(Mid(PP2, 153, 7))
                                    If Mid(PP2, 160, 1) = StringTable.GetString2(1580) Then
                                        _invoiceRows(c2).Field11 = StringTable.GetString2(1580)
                                    Else
                                        _invoiceRows(c2).Field11 = StringTable.GetString2(16796)
                                    End If
                                    ' Grid columns do not follow field order: Field12 goes to
                                    ' column 2, Field6 to 3, Field8 to 4, Field3 to 5, Field4 to
                                    ' 6, Field10 to 7 and Field7 to 9, while Field9 and Field11
                                    ' stay only in _invoiceRows.
                                    .TextMatrix(Riga, 0) = _invoiceRows(c2).Field1
                                    .TextMatrix(Riga, 1) = _invoiceRows(c2).Field2
                                    .TextMatrix(Riga, 5) = _invoiceRows(c2).Field3
                                    .TextMatrix(Riga, 6) = _invoiceRows(c2).Field4
                                    .TextMatrix(Riga, 7) = _invoiceRows(c2).Field10
                                    .TextMatrix(Riga, 2) = _invoiceRows(c2).Field12
                                    .TextMatrix(Riga, 3) = _invoiceRows(c2).Field6
                                    .TextMatrix(Riga, 4) = _invoiceRows(c2).Field8
                                    .TextMatrix(Riga, 9) = _invoiceRows(c2).Field7
                                    ' A zero amount leaves column 11 empty instead of showing 0.
                                    If Val(_amounts(c2)) <> 0 Then
                                        .TextMatrix(Riga, 11) = Formatting.AmountFormatter.FormatDecimal(_amounts(c2), 2)
                                    Else
                                        .TextMatrix(Riga, 11) = ""
                                    End If
                                    ' Str puts a leading space before non-negative numbers, so
                                    ' status 3 is stored as " 3" in column 13.
                                    .TextMatrix(Riga, 13) = Str(_lineStatuses(c2))
                                    Riga = Riga + 1
                                End If
                            End With
                        Next
                        ' The totals are overwritten on each matching record, so the boxes end up
                        ' with the last record's values, each multiplied by that record's segno.
                        txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(StringTable.GetString2(30010)) * segno, 2)
                        txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(StringTable.GetString2(28908)) * segno, 2)
                        txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(StringTable.GetString2(30032)) * segno, 2)
                        txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(sx_GetDouble(StringTable.GetString2(30056)) * segno, 2)
                    Else
                        Exit Do
                    End If
                    ' sx_Skip moves to the next record under the active order and filter; checking
                    ' sx_Eof right after ends the loop before any read past the end.
                    sx_Skip(1)
                    If sx_Eof() Then
                        Exit Do
                    End If
                    i3 = i3 + 15
                    a1 = a1 + 1
                Loop

                ' The table is closed before RecalculateTotals(False) works on the filled grid.
                Call sx_Close()
                Call RecalculateTotals(False)
                ' The grid cursor goes to the first row with a blank column 0, which is the next
                ' free row for entry.
                For NRec1 = 0 To flexFatture.RowCount - 1
                    If Trim(flexFatture.TextMatrix(NRec1, 0)) = "" Then
                        flexFatture.Row = NRec1
                        flexFatture.Col = 0
                        Exit For
                    End If
                Next
            End If

        End If
    End Sub

End Class

End Namespace
