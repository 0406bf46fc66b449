' Implements two InvoiceForm routines that drive the Apollo table API through shared session
' state. ProcessRecords walks one archive per year between two dd/mm/yyyy dates by rewriting
' SessionState.AppState.ClientNote and ArchiveKey and calling rll_setfile. It gathers distinct
' codes whose record date falls in the range into a caller array, then puts the session keys back.
' SaveInvoices asks LoadPendingDocuments for up to 30 pending documents and turns them into one
' invoice each, or into a single combined invoice. Each invoice is committed through
' ValidateAndCommitRows.
Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns how many new codes were added to g_aryAut. Slot 0 is never used, and the array's
    ''' existing upper bound caps how many codes can be kept.
    ''' </summary>
    Public Function ProcessRecords(sTipo As String, sDataIniz As String, sDataFine As String, ByRef g_aryAut As Object) As Short
        Dim n As Integer
        Dim iRes As Integer
        Dim nAnnoIniz As Integer
        Dim strPath As String
        Dim HOLapID As Integer
        Dim strCf As String
        Dim strDat As String
        Dim intD0 As Integer
        Dim intM0 As Integer
        Dim intA0 As Integer
        Dim strDatValida As String
        Dim aInd As Integer
        Dim sAutoSel As String
        Dim nTemp As Short
        Dim sTempo As String
        Dim tIniz As String
        Dim tFine As String
        Dim a0 As Short
        Dim a1 As Integer
        Dim nOffset As Integer
        Dim targetA0 As Integer
        Dim targetA1 As Integer
        Dim targetG0 As Integer
        Dim targetG1 As Integer
        Dim targetM0 As Integer
        Dim targetM1 As Integer
        Dim bValido As Boolean
        Dim sValida As String

        ' Every slot is emptied first, because the scans below treat the first empty slot as the
        ' end of the list.
        For aInd = 1 To UBound(g_aryAut)
            g_aryAut(aInd) = ""
        Next aInd

        ' Only the year part (characters 7-10) of each date is used here. For example,
        ' "01/01/2021" to "31/12/2023" gives a1 = 2, and a reversed range gives 0.
        nAnnoIniz = Val(Mid(sDataIniz, 7, 4))
        a0 = Val(Mid(sDataFine, 7, 4))
        a1 = 0
        If a0 >= nAnnoIniz Then a1 = a0 - nAnnoIniz
        ' The caller's archive key is saved so it can be restored after the per-year switching
        ' below.
        sValida = SessionState.AppState.ClientNote
        sTempo = ""
        nTemp = 0
        bValido = False
        ' Counts down so the oldest archive is read first. With sValida "2023" and a1 = 2, the
        ' loop opens keys derived from 2021, 2022, then 2023, each formatted by the string-table
        ' pattern.
        For nOffset = a1 To 0 Step -1
            SessionState.AppState.ClientNote =
                (Val(sValida) - nOffset).ToString(Resources2.StringTable.GetString2(498))
            SessionState.AppState.ArchiveKey =
                SessionState.AppState.ClientNote
            FileServices.FileSetup.rll_setfile()
            ' Years whose archive file is missing are skipped without opening any table.
            If System.IO.File.Exists(SessionState.AppState.ReportDestinationText) = True Then
                Data.BatchRunner.RunOrderedPageBatch("", True)
                ' sTipo and BranchId together pick one of eight tables to open. A BranchId outside
                ' 1-4 opens none of them.
                If sTipo = Resources2.StringTable.GetString2(50548) Then
                    Select Case BranchId
                        Case 1
                            Data.BatchRunner.RunOrderFive("", True)
                        Case 2
                            Data.BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3
                            Data.BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4
                            Data.BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case BranchId
                        Case 1
                            Data.BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2
                            Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3
                            Data.BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4
                            Data.BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If
                tIniz = sDataIniz
                tFine = sDataFine
                Apollo.ApolloAPI.sx_GoTop()
                strCf = Resources2.StringTable.GetString2(96322)
                HOLapID = Apollo.ApolloAPI.sx_Query(strCf)
                n = Apollo.ApolloAPI.sx_QueryRecCount()
                ' The early exit applies only when the current key already equals the saved one,
                ' so skipping the restore at the end leaves the session unchanged. When codes were
                ' already collected, it falls through so that count is returned.
                If (Apollo.ApolloAPI.sx_Eof() Or n = 0) And SessionState.AppState.ClientNote = sValida Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    If nTemp = 0 Then Exit Function
                Else
                    CurrentStatus = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                    ' Each pass re-selects the chosen work area before testing for end of file,
                    ' because later reads and the skip must act on that area.
                    Do
                        If sTipo = Resources2.StringTable.GetString2(50548) Then
                            Select Case BranchId
                                Case 1
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorFive)
                                Case 2
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBBArea)
                                Case 3
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBFArea)
                                Case 4
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBGArea)
                            End Select
                        Else
                            Select Case BranchId
                                Case 1
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting112)
                                Case 2
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FourthPassCursor)
                                Case 3
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.FifthPassCursor)
                                Case 4
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting110)
                            End Select
                        End If
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                        strPath = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))
                        sAutoSel = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648))
                        strDatValida = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29592)).Trim
                        strDat = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                        bValido = True
                        ' The code is rejected if it is already stored. The scan stops at the
                        ' first empty slot, because filled slots are contiguous.
                        For aInd = 1 To UBound(g_aryAut)
                            If g_aryAut(aInd) = sAutoSel Then
                                bValido = False
                                Exit For
                            Else
                                If g_aryAut(aInd) = "" Then Exit For
                            End If
                        Next aInd
                        If bValido = True Then
                            ' targetA0/targetA1 take the day (chars 1-2) and targetG0/targetG1 the
                            ' year (chars 7-10), so each bound reaches IsDatePartsInRange as year, month,
                            ' day, the same order as intA0, intM0, intD0.
                            targetA0 = Val(Mid(tIniz, 1, 2))
                            targetM0 = Val(Mid(tIniz, 4, 2))
                            targetG0 = Val(Mid(tIniz, 7, 4))
                            targetA1 = Val(Mid(tFine, 1, 2))
                            targetM1 = Val(Mid(tFine, 4, 2))
                            targetG1 = Val(Mid(tFine, 7, 4))
                            intD0 = Val(Mid(strDat, 1, 2))
                            intM0 = Val(Mid(strDat, 4, 2))
                            intA0 = Val(Mid(strDat, 7, 4))
                            iRes = 0
                            ' iRes is passed in at 0. The code goes on only if the call sets it to
                            ' 1, meaning the record date lies within the range, and only if the
                            ' validity field matches the string-table value.
                            Calculations.DateChecks.IsDatePartsInRange(iRes, intA0, intM0, intD0, targetG0, targetM0, targetA0, targetG1, targetM1, targetA1)
                            If iRes = 1 And strDatValida = Resources2.StringTable.GetString2(94598) Then
                                ' The code is re-read from the same field and added in the first
                                ' empty slot. The count rises only when a slot was free, so a full
                                ' array drops new codes silently.
                                If Trim(sTempo) = "" Or Trim(sTempo) <> sAutoSel Then
                                    sTempo = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648))
                                    For aInd = 1 To UBound(g_aryAut)
                                        If g_aryAut(aInd) = sTempo Then
                                            Exit For
                                        ElseIf g_aryAut(aInd) = "" Then
                                            g_aryAut(aInd) = sTempo
                                            nTemp = nTemp + 1
                                            Exit For
                                        End If
                                    Next aInd
                                End If
                            End If
                        End If
                        ' Advances one record, and the loop ends once the cursor passes the last
                        ' row.
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop
                End If
                ' All tables are closed before the next year's archive is opened.
                Apollo.ApolloAPI.sx_CloseAll()
            End If
        Next
        ' Restores the saved key and reopens its file, so callers see the same archive they
        ' started with.
        SessionState.AppState.ClientNote =
            sValida
        SessionState.AppState.ArchiveKey =
            SessionState.AppState.ClientNote
        FileServices.FileSetup.rll_setfile()
        ProcessRecords = nTemp
    End Function

    ''' <summary>
    ''' Returns the numeric value of the first pending slot, clamped to Short; 40000 becomes 32767.
    ''' It returns 0 when the name is blank and -99 when the user declines the confirmation. hUseds
    ''' counts the invoices committed, and aPercData receives the value of slot 30.
    ''' </summary>
    Public Function SaveInvoices(
        xClearRC As Boolean, sType As String, xUpdated As Boolean, xAutomatic As Boolean,
        sName As String, sAnag As String, sAddr As String, sAddrInp As String,
        ByRef aPercData As Object, ByRef hUseds As Short) As Short
        Dim i As Integer
        Dim strTypeCdR As String
        ' The document type passed to LoadFatturaData defaults to one string-table value and
        ' switches only when sType equals the other.
        strTypeCdR = Resources2.StringTable.GetString2(50548)
        If sType = Resources2.StringTable.GetString2(50566) Then strTypeCdR = Resources2.StringTable.GetString2(50566)
        hUseds = 0
        aPercData = CType(0, Object)
        SaveInvoices = 0

        If Trim(sName) = "" Then Exit Function
        ' Slots 1-30 are filled by LoadPendingDocuments, with aDoc holding document numbers and
        ' aTyp the matching type values.
        Dim aDoc(30) As Object
        Dim aTyp(30) As String
        LoadPendingDocuments(sType, sName, sAnag, sAddr, aDoc, aTyp)
        Dim i0 As Integer
        Dim sAReturn As String
        Dim cDoc As Integer
        Dim bOK As Boolean
        Dim bReload As Boolean
        Dim aInd As Integer
        Dim n As Integer
        ' Nothing is processed unless slot 1 holds a positive number, even if later slots are
        ' filled.
        If Val(aDoc(1)) > 0 Then
            i = 1
            i0 = 30
            Do
                bOK = False
                ' With xClearRC False, i0 tracks i, so each pass handles one slot and the loop
                ' runs for slots 1 to 30, one invoice each. With xClearRC True, i0 stays 30, so a
                ' single pass merges every valid slot into one invoice and the loop ends.
                If xClearRC = False Then
                    i0 = i
                    If Val(aDoc(i)) < 1 Or Val(aTyp(i)) = 0 Then bOK = True
                End If
                If bOK = False Then
                    LoadInvoice()
                    txtCliente.Text = sName
                    Me.Refresh()
                    LoadClientDetails()
                    bReload = False
                    optFattura.Checked = True
                    ' Only entries with a positive number and a nonzero type are attached. Each
                    ' one is recorded in the first blank _documentNumbers slot before its data is
                    ' loaded.
                    For aInd = i To i0
                        cDoc = Val(aDoc(aInd))
                        sAReturn = aTyp(aInd)
                        If cDoc > 0 And Val(sAReturn) <> 0 Then
                            For n = 1 To UBound(_documentNumbers)
                                If Trim(_documentNumbers(n)) = "" Then
                                    _documentNumbers(n) = cDoc.ToString()
                                    _documentValues(n) = sAReturn
                                    _hasChanges = True
                                    Exit For
                                End If
                            Next
                            LoadFatturaData(cDoc, strTypeCdR, Resources2.StringTable.GetString2(360), sAReturn)
                            bReload = True
                        End If
                    Next aInd
                    ' An invoice is finalised only if at least one document was attached. The
                    ' client and date are reapplied after loading, and the date comes from
                    ' sAddrInp.
                    If bReload = True Then
                        txtCliente.Text = sName
                        Me.Refresh()
                        LoadClientDetails()
                        _includeDetails = False
                        _isCancelled = False
                        txtDataDoc.Text = sAddrInp
                        DocumentDate = sAddrInp
                        Me.Refresh()
                        _includeDetails = False
                        ' _includeDetails ends up equal to xAutomatic.
                        If xAutomatic = True Then _includeDetails = True
                        ' A "No" answer aborts at once, keeping the hUseds count from earlier
                        ' passes but resetting aPercData to 0.
                        If xUpdated = True Then
                            If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96236), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                aPercData = CType(0, Object)
                                SaveInvoices = -99
                                Exit Function
                            End If
                        End If
                        ValidateAndCommitRows()
                        hUseds = hUseds + 1
                    End If
                End If
                i = i + 1
            Loop Until i0 >= 30
        End If
        ' Slot 30 is read again here as a separate result, even though the loop may already have
        ' processed it as a document.
        aPercData = Val(aDoc(30))
        SaveInvoices = CShort(Math.Max(Math.Min(Val(aDoc(1)), Short.MaxValue), Short.MinValue))
    End Function
End Class
End Namespace
