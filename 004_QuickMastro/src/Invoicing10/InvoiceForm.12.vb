' Handles the form's reset paths, exports a group of grid rows into a keyed table, and reverses
' stored per-line quantities against a second table. ActionMode (1 to 4) picks the table area and
' the per-mode settings and field names each method uses, so the same Select Case pattern recurs
' throughout. The sx_ calls act on the current work area, which is set by the last open or select:
' each Seek, Replace, PutDouble and Commit applies to that area, so the order of selecting,
' seeking and writing decides which table is changed. InvoiceIds and InvoiceDescriptions are read
' as 300 one-based slots by PostDocumentBalances and blanked by both reset paths.
Imports Apollo.ApolloAPI
Imports AmountReconciliation
Imports ApolloFormatting
Imports Data
Imports DatabaseAccess
Imports Formatting
Imports RalveTra
Imports Resources2.StringTable
Imports SessionState

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits Form

#Region "DICHIARAZIONI MODULO"
#End Region

#Region "DICHIARAZIONI ESTESE"
#End Region

    ''' <summary>
    ''' Only a Yes answer clears anything; the default button is No. The arrays are blanked from
    ''' index 1 up to their upper bound, so index 0 is left as it was.
    ''' </summary>
    Private Sub ClearGridsOnConfirm(sender As Object, e As EventArgs) Handles cmdAzzera.Click
        Dim i As Object
        Dim lastIndex As Integer
        If MsgBox(GetString2(28640), vbQuestion + vbYesNo + vbDefaultButton2, "") = vbYes Then
            For i = 1 To UBound(SelectedIds)
                SelectedIds(i) = ""
                SelectedSuffixes(i) = ""
            Next
            SlotsChanged2 = False
            For i = 1 To UBound(ReferenceIds)
                ReferenceIds(i) = ""
                ReferenceSuffixes(i) = ""
            Next
            _hasDiscountLines = False
            SlotsChanged = False
            ' These two arrays are cleared over the fixed range 1 to 300, the same range
            ' PostDocumentBalances walks, rather than up to UBound.
            For i = 1 To 300S
                InvoiceIds(i) = ""
                InvoiceDescriptions(i) = ""
            Next
            lastIndex = UBound(_noteRefs)
            For i = 1 To lastIndex
                _noteRefs(i) = ""
            Next
            With flexFatture
                ' Dropping to 0 rows first discards all existing rows and their contents, so the
                ' grid comes back with 600 empty rows.
                .RowCount = 0
                .RowCount = 600
            End With
        End If
    End Sub

#Region "FATTURE DIFFERITE"
    ''' <summary>
    ''' Works on the group of grid rows around the cursor. A group starts at the nearest row at or
    ''' above the cursor whose column 0 is neither empty nor one of two marker strings. It then runs
    ''' on through the following rows whose column 0 holds one of those markers. Each row in the
    ''' group whose column 1 contains a tag string gives a code of up to 15 characters after the
    ''' tag, with column 2 as its amount.
    ''' </summary>
    Private Sub ExportInvoiceRows(docRef As String)
        Dim amount As Decimal, code As String, idx As Integer, setKey As String, pos As Integer, cellText As String
        Dim m As Integer, st As String, tpv As Integer, firstRow As Integer, lastRow As Integer, entries As Integer
        ' Only columns 0 (code) and 1 (amount text) are written here, filled from index 0 upward;
        ' entries counts the filled rows.
        Dim DitteFatt(1000, 4) As String
        With flexFatture
            tpv = .Row
            ' Row 0 is the header, so nothing is exported when the cursor is on it. Nothing is
            ' exported either when the upward scan finds no start row, since firstRow then stays
            ' 0.
            If tpv > 0 Then
                firstRow = 0
                For m = tpv To 1 Step -1
                    st = .TextMatrix(m, 0)
                    If st <> "" And st <> GetString2(30530) And st <> GetString2(31160) Then
                        firstRow = m
                        Exit For
                    End If
                Next
                If firstRow > 0 Then
                    m = firstRow + 1
                    lastRow = 0
                    ' Example: the group starts at row 10, rows 11 and 12 hold markers in column 0
                    ' and row 13 does not, so lastRow = 12 and rows 10 to 12 are read.
                    Do
                        st = .TextMatrix(m, 0)
                        If st <> GetString2(30530) And st <> GetString2(31160) Then
                            lastRow = m - 1
                            Exit Do
                        End If
                        m = m + 1
                    Loop
                    entries = 0
                    For m = firstRow To lastRow
                        cellText = .TextMatrix(m, 1)
                        pos = InStr(1, cellText, GetString2(59996))
                        If pos > 0 Then
                            DitteFatt(entries, 0) = Mid(cellText, pos + Len(GetString2(59996)), 15)
                            DitteFatt(entries, 1) = .TextMatrix(m, 2)
                            entries = entries + 1
                        End If
                    Next
                    ' The invoice/credit option sets both the key suffix and, further down, which
                    ' of two numeric fields receives the amount.
                    If optFattura.Checked Then setKey = GetString2(54278) Else setKey = GetString2(110500)
                    BatchRunner.OpenNextNumeroLockFileTable(GetString2(70), True)
                    sx_SetOrder(sx_TagArea(GetString2(61350)))
                    For idx = 0 To entries - 1
                        ' The code is padded or cut to exactly 15 characters, so the concatenated
                        ' seek key has a fixed width; "AB1" becomes "AB1" followed by 12 spaces.
                        code = Mid(Trim(DitteFatt(idx, 0)) & Space(15), 1, 15)
                        ' Val reads only a dot as the decimal separator and stops at the first
                        ' character it cannot parse, so the text is normalized first.
                        amount = Val(AmountFormatter.NormalizeDecimalText(DitteFatt(idx, 1)))
                        ' A code that is not found with this fixed suffix gets an error message
                        ' and is skipped; the remaining entries are still processed.
                        If sx_Seek(code & GetString2(1194)) = 0 Then
                            MsgBox(GetString2(61358) & code, vbCritical, GetString2(1720))
                        Else
                            LedgerDatabase.TransferRecord(GetString2(61422))
                            ' An existing record for this code and setKey is overwritten; only
                            ' when none exists is a blank one appended, so a repeated export does
                            ' not add a second record for the same pair.
                            If sx_Seek(code & setKey) = 0 Then sx_AppendBlank()
                            LedgerDatabase.TransferRecord(GetString2(61434))
                            sx_Replace(GetString2(61448), 1024, ByteConverter.ToDefaultBytes(code))
                            sx_Replace(GetString2(61470), 1024, ByteConverter.ToDefaultBytes(setKey))
                            sx_Replace(GetString2(61490), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                            sx_Replace(GetString2(61510), 1024, ByteConverter.ToDefaultBytes(docRef))
                            sx_Replace(GetString2(61528), 1024, ByteConverter.ToDefaultBytes(CStr(ActionMode)))
                            If optFattura.Checked Then
                                sx_PutDouble(GetString2(61562), amount)
                            Else
                                sx_PutDouble(GetString2(61546), amount)
                            End If
                            sx_Commit()
                        End If
                    Next
                    ' The area is closed only after every entry has been written, and then the
                    ' report runs for the same setKey, client note, formatted ActionMode and
                    ' document reference.
                    sx_Close()
                    DistinctValueReports.RunDistinctReport(setKey, AppState.ClientNote, ActionMode.ToString(GetString2(1580)), docRef)
                End If
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Each of the 300 slots whose description matches the current client note names a stored
    ''' document. The document is sought in the ActionMode table, and its consecutive records
    ''' sharing the same key field are walked. Each line's quantity is subtracted from a per-mode
    ''' numeric field of the matching record in the ReportExtraColumnAF table. Slots that belong to
    ''' another client are skipped.
    ''' </summary>
    Private Sub PostDocumentBalances()
        Dim firstKey As String, currentKey As String, lineCode As String, gzm_Lv As String
        Dim blockStart As Integer, lineNo As Integer, StrPos_Lv As Integer
        Dim lineData As String, intVal_Lv As Integer
        Dim decData_Lv As Decimal, StrParPro_Lv As Decimal, StrValAnag_Lv As Decimal
        Dim stmpCod As String
        Dim mess_fine As Boolean = False
        BatchRunner.OpenReportExtraColumnAFTable(GetString2(70), True)
        Select Case ActionMode
            Case 1
                BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                BatchRunner.AcquireOrderLock("")
            Case 3
                BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                BatchRunner.RunScanSequence("", True)
        End Select
        For intVal_Lv = 1 To 300
            stmpCod = Val(InvoiceIds(intVal_Lv)).ToString(GetString2(894))

            ' mess_fine limits the notice about other clients' slots to one showing per run,
            ' however many such slots there are.
            If stmpCod <> "" And InvoiceDescriptions(intVal_Lv) <> AppState.ClientNote And Not mess_fine Then
                MsgBox(GetString2(95098), vbInformation, GetString2(1720))
                mess_fine = True
            End If

            If stmpCod <> "" And InvoiceDescriptions(intVal_Lv) = AppState.ClientNote Then
                Select Case ActionMode
                    Case 1
                        sx_Select(BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        sx_Select(BatchRunner.Setting68)
                    Case 3
                        sx_Select(BatchRunner.ReportExtraColumnAEArea)
                    Case 4
                        sx_Select(BatchRunner.ScanCursor)
                End Select
                ' A document that cannot be found closes every area and ends the whole run, so
                ' later slots are not processed. Subtractions already committed for earlier slots
                ' remain.
                If sx_Seek(stmpCod) = 0 Then
                    sx_CloseAll()
                    If Not _suppressWarnings Then MsgBox(GetString2(95302) & stmpCod & GetString2(45662), vbExclamation, GetString2(1720))
                    Exit Sub
                End If
                'ora devo scomputare i vari valori storici
                'leggo valori anagrafici storici
                firstKey = sx_GetString(GetString2(29616))
                ' blockStart grows by 15 per record, while the inner loop always covers 16
                ' positions, so lineNo runs 1 to 16 for every record. Example: blockStart = 16
                ' gives StrPos_Lv 16 to 31 and lineNo 1 to 16. The limit of 1465 stops the walk
                ' after 98 records (the last start is 1456).
                blockStart = 1
                Do While True
                    currentKey = sx_GetString(GetString2(29616))
                    ' A record whose key differs from the document's first record, or hitting the
                    ' record cap, ends this document.
                    If currentKey = firstKey And blockStart < 1465 Then
                        gzm_Lv = sx_GetString(GetString2(61138))
                        For StrPos_Lv = blockStart To blockStart + 15
                            ' The seek on ReportExtraColumnAFArea below changes the current area. The
                            ' document table must therefore be reselected before each line is
                            ' read, and again before sx_Skip.
                            Select Case ActionMode
                                Case 1
                                    sx_Select(BatchRunner.ReportExtraColumnADArea)
                                Case 2
                                    sx_Select(BatchRunner.Setting68)
                                Case 3
                                    sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                Case 4
                                    sx_Select(BatchRunner.ScanCursor)
                            End Select
                            lineNo = 1 + (StrPos_Lv - blockStart)
                            lineData = sx_GetString(GetString2(29806) & lineNo.ToString(GetString2(498)))
                            ' The first 13 characters, space-padded, are the line code. Blank
                            ' lines and the two marker codes used by the grid are not posted.
                            lineCode = Mid(lineData & Space(13), 1, 13)
                            If Trim(lineCode) <> "" And (Trim(lineCode) <> Trim(GetString2(31160)) And Trim(lineCode) <> Trim(GetString2(30530))) Then
                                ' The quantity comes from 7 characters at position 161; Val yields
                                ' 0 when that text is not numeric.
                                StrParPro_Lv = Val(Mid(lineData, 161, 7))
                                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                ' Lines whose code has no record in this table are skipped without
                                ' notice.
                                If sx_Seek(lineCode) Then
                                    ' The header value gzm_Lv picks between two field prefixes,
                                    ' and the ActionMode digit is appended to the chosen prefix.
                                    ' Str puts a leading space before a positive number, which
                                    ' Trim removes, so mode 3 appends just "3".
                                    If gzm_Lv = GetString2(54286) Then
                                        Dim tipo_ldoc As String = GetString2(61256) & Trim(Str(ActionMode))
                                        StrValAnag_Lv = sx_GetDouble(tipo_ldoc)
                                        sx_PutDouble(tipo_ldoc, StrValAnag_Lv - StrParPro_Lv)
                                    Else
                                        Dim tipo_documento_numeric As String = GetString2(61206) & Trim(Str(ActionMode))
                                        decData_Lv = sx_GetDouble(tipo_documento_numeric)
                                        sx_PutDouble(tipo_documento_numeric, decData_Lv - StrParPro_Lv)
                                    End If
                                    sx_Commit()
                                End If
                            End If

                        Next
                    Else
                        Exit Do
                    End If
                    Select Case ActionMode
                        Case 1
                            sx_Select(BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            sx_Select(BatchRunner.Setting68)
                        Case 3
                            sx_Select(BatchRunner.ReportExtraColumnAEArea)
                        Case 4
                            sx_Select(BatchRunner.ScanCursor)
                    End Select
                    ' The document table is reselected because the inner loop may have left
                    ' another area current; Skip then advances to the next record, and Eof ends
                    ' the walk.
                    sx_Skip(1)
                    If sx_Eof() <> 0 Then
                        Exit Do
                    End If
                    blockStart = blockStart + 15
                Loop

            End If
        Next intVal_Lv
        ' All areas opened at the start stay open across every slot and are closed only here.
        sx_CloseAll()
    End Sub

#Region "SCELTA CLIENTE"
    ''' <summary>
    ''' Returns the form to an empty state for choosing a new customer. It clears the company and
    ''' customer fields, blanks every slot array from index 1, resets the document type to invoice
    ''' and empties the address and total boxes.
    ''' </summary>
    Private Sub ResetForm()
        Dim idx As Integer

        _companyName = ""
        _companyVatNumber = ""
        _companyTaxCode = ""
        _companyAddress = ""
        _companyPhone = ""
        _companyEmail = ""

        CustomerAttachmentName = ""

        btnAllegatoAnagrafica.Visible = False
        _hasRecord = False
        _isPrinted = False

        _customerPhone = ""
        _customerFax = ""
        _isDirty = False

        Dim stmp As String = GetString2(96226)
        Dim diHead As Integer = 1
        Dim useIVAField As Boolean = False
        Select Case ActionMode
            Case 1
                stmp = AppState.HeaderLabel
                diHead = CInt(AppState.ScaleFactorY)
                useIVAField = AppState.ShowTotals
            Case 2
                stmp = AppState.FooterLabel
                diHead = CInt(AppState.ScaleFactorX)
                useIVAField = AppState.ShowPrices
            Case 3
                stmp = AppState.SubtotalLabel
                diHead = CInt(AppState.ZoomLevel)
                useIVAField = AppState.IsCompact
            Case 4
                stmp = AppState.TotalLabel
                diHead = CInt(AppState.PrintScale)
                useIVAField = AppState.ShowFooter
        End Select

        For idx = 1 To UBound(SelectedIds)
            SelectedIds(idx) = ""
            SelectedSuffixes(idx) = ""
        Next
        SlotsChanged2 = False

        For idx = 1 To UBound(ReferenceIds)
            ReferenceIds(idx) = ""
            ReferenceSuffixes(idx) = ""
        Next
        _hasDiscountLines = False
        SlotsChanged = False
        For idx = 1 To 300
            InvoiceIds(idx) = ""
            InvoiceDescriptions(idx) = ""
        Next
        Dim rig As Integer = UBound(_noteRefs)
        For idx = 1 To rig
            _noteRefs(idx) = ""
        Next
        cmdPromemoria.Visible = False

        Dim num As Integer = UBound(_extraCodes)
        For idx = 1 To num
            _extraCodes(idx) = ""
        Next

        txtCliente.Text = ""

        optFattura.Checked = True
        optNota.Checked = False

        ' The document date is preset from AppState.LastRunStamp rather than left empty.
        txtDataDoc.Text = AppState.LastRunStamp

        mskDeskContoExtra.Text = ""

        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)

        ' All six total boxes are reset to the same resource string.
        txtNonImponibile.Text = GetString2(1580)
        txtIVA.Text = GetString2(1580)
        txtImponibile.Text = GetString2(1580)
        txtTotFattura.Text = GetString2(1580)
        txtNetto.Text = GetString2(1580)
        txtTotSconto.Text = GetString2(1580)
    End Sub
#End Region

End Class
End Namespace
