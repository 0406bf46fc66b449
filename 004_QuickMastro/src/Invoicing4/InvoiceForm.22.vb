' Collects one customer's invoice records that fall within a date range, across a series of
' archive periods, and turns them into new documents on this form. ImportInvoices first calls
' LoadInvoiceRecords, which walks the archives from the oldest period the dates need up to the
' current one. It fills two 30-slot arrays with record keys and the archive value each key came
' from. ImportInvoices then loads those records into the grid, either all into one document or one
' document per record, and saves each through CheckGridAndSave. LoadInvoiceRecords temporarily
' changes AppState.ClientNote and ArchiveKey and puts them back before returning, on error too.
' The remaining handlers recalculate totals when a rate field changes on a visible form, and
' prepare customer data when the customer field is validated.
Imports System.IO
Imports System.Xml.XPath
Imports UC_FLEXGRID.UC_DataGridView
Imports System.Threading
Imports System.Math
Imports GemBox.Spreadsheet
Imports Newtonsoft.Json
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Data
Imports Calculations
Imports FileServices
Imports Resources2
Imports SessionState

Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameter a set to True merges every found record into one document; False saves one
    ''' document per record. c picks the kind passed to LoadInvoice2, d asks before each save, e
    ''' sets _forceSave, f is the customer, g and i are start and end dates (dd/mm/yyyy), and o
    ''' becomes the document date. s returns the number of documents saved and p the key in slot 30.
    ''' The result is the first key found, 0 when none is found or f is blank, or -99 when a save is
    ''' declined.
    ''' </summary>
    Public Function ImportInvoices(a As Boolean, c As String, d As Boolean, e As Boolean, f As String, g As String, i As String, o As String, ByRef p As Object, ByRef s As Short) As Short

        Dim x As Integer
        Dim y As Integer
        Dim z As String
        Dim br As Integer, vt As Integer, nr As Integer
        Dim cssfe() As String = {StringTable.GetString2(50548), StringTable.GetString2(50566)}

        Dim tipo As String = cssfe(0)
        ' Any c other than the second table string is treated as the first kind.
        If c = cssfe(1) Then tipo = cssfe(1)
        s = 0
        p = 0
        ImportInvoices = 0
        If Trim(f) = "" Then Exit Function

        Dim vt3() As Object, arr3() As String
        ' Only slots 1 to 30 are used, matching the 30-record cap in LoadInvoiceRecords.
        ReDim vt3(30)
        ReDim arr3(30)
        ' The arguments are passed as kind, customer, start date, end date; vt3 comes back holding
        ' record keys and arr3 holding the archive value each key was read from.
        LoadInvoiceRecords(c, f, g, i, vt3, arr3)

        Dim cz As Integer, ck As Boolean, cx As Boolean
        Dim flNew As Boolean = False
        If Val(vt3(1)) > 0 Then
            nr = 1
            ' With a True, br stays 30 so the For below covers every slot in one pass, and the
            ' Exit Do at the bottom ends the loop after it. With a False, br follows nr, so each
            ' pass handles one slot until slot 30. Example: three records found and a False give
            ' passes 1 to 3 saving one document each, passes 4 to 30 skipped through cx, and s =
            ' 3.
            br = 30
            Do
                cx = False
                If Not a Then
                    br = nr
                    ' Unfilled slots were cleared to "", so Val gives 0 and the pass is skipped.
                    If Val(vt3(nr)) < 1 Or Val(arr3(nr)) = 0 Then cx = True
                End If

                If Not cx Then

                    InitializeForm()
                    txtCliente.Text = f

                    Me.Refresh()
                    LoadCustomerData()

                    flNew = False
                    optFattura.Checked = True

                    For vt = nr To br
                        cz = Val(vt3(vt))
                        z = arr3(vt)

                        If cz > 0 And Val(z) <> 0 Then
                            ' Notes the key and archive value in the first empty ColumnValues
                            ' slot; if none is free, the record is still loaded but not noted.
                            For x = 1 To UBound(ColumnNames)
                                If Trim(ColumnValues(x)) = "" Then
                                    ColumnValues(x) = cz.ToString
                                    ColumnKeys(x) = z
                                    _hasWithholding = True
                                    Exit For
                                End If
                            Next
                            LoadInvoice2(cz, tipo, StringTable.GetString2(360), z)
                            flNew = True

                        End If
                    Next vt

                    ' flNew is set only when at least one slot in nr..br was loaded, so empty
                    ' passes save nothing.
                    If flNew Then
                        ' Customer data is loaded again after the records are merged, then the
                        ' document date is replaced by o.
                        txtCliente.Text = f
                        Me.Refresh()
                        LoadCustomerData()
                        _forceSave = False
                        _isPending = False
                        txtDataDoc.Text = o
                        DocumentDate = o
                        Me.Refresh()
                        _forceSave = False
                        ' After both clears, _forceSave ends up equal to e.
                        If e Then _forceSave = True
                        If d Then
                            ' Declining returns -99 at once: documents saved in earlier passes
                            ' stay saved and s keeps their count, but p is reset to 0.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(96236), vbYesNo, StringTable.GetString2(1720)) = vbNo Then
                                p = 0
                                ImportInvoices = -99
                                Exit Function
                            End If
                        End If

                        CheckGridAndSave()

                        s = s + 1
                    End If

                End If

                nr = nr + 1
                If br = 30 Then Exit Do
            Loop
        End If

        ' Slot 30 is filled only when the 30-record cap was reached, so p is nonzero only then.
        p = Val(vt3(30))

        ImportInvoices = Val(vt3(1))

    End Function

    ''' <summary>
    ''' Fills slots 1 to nx of f with record keys and of g with the matching AppState.ClientNote
    ''' value. Records must match kind a, customer c and the date range d to e.
    ''' </summary>
    Sub LoadInvoiceRecords(a As String, c As String, d As String, e As String, ByRef f As Object, ByRef g As Object)
        On Error GoTo Berr

        Dim t_day As Integer, t_mm As Integer, t_yy As Integer
        Dim intOk As Integer
        Dim br As Integer, vt As Integer
        Dim numFt As String
        Dim zrp As String, nr$

        Dim ELC7 As Boolean
        Dim nx As Integer
        Dim tt As Integer
        Dim ck As String
        Dim ckdata As String
        Dim wt As String
        Dim ckdatax As Object
        Dim strInData As String
        Dim lastInData As String
        Dim vt3() As Object, arr3() As String
        Dim vttt As String, arrr As String
        Dim scd As Integer
        Dim t_s_day As Integer, t_s_mm As Integer, t_s_yy As Integer, t_e_yy As Integer, t_e_day As Integer, t_e_mm As Integer
        Dim qq As Short
        Dim ckFT As String

        ' Clears all 30 slots first so that unused ones read as empty to the caller.
        For qq = 1 To 30
            f(qq) = ""
            g(qq) = ""
        Next

        BatchRunner.OpenReportExtraColumnAGTable("", True)
        sx_Go(ModeIndex)

        ' Both document kinds read _companyCode and wt from record ModeIndex + 8; the record limit
        ' always comes from record ModeIndex.
        If a = StringTable.GetString2(50548) Or a = StringTable.GetString2(50566) Then
            scd = ModeIndex + 8
            sx_Go(scd)
            _companyCode = sx_GetString(StringTable.GetString2(90972)).Trim
            wt = sx_GetString(StringTable.GetString2(77052)).Trim
        End If
        tt = sx_GetInteger(StringTable.GetString2(60746))
        RecordLimit = tt
        sx_Close()


        ' Characters 7 to 10 of a dd/mm/yyyy date are the year part.
        Dim aa As Object = Val(Mid(d, 7, 4))
        Dim mm As Short = Val(Mid(e, 7, 4))

        Dim DF As Object = 0
        ' An end year earlier than the start year leaves DF at 0, so only the current archive is
        ' scanned.
        If mm >= aa Then
            DF = mm - aa
        End If

        Dim comtxt2 As String = AppState.ClientNote
        nx = 0
        ELC7 = False


        ' Example: d "15/03/2021" and e "10/02/2023" give DF = 2, so the passes set ClientNote to
        ' the saved value minus 2, minus 1 and minus 0, and rll_setfile selects a different
        ' archive file for each.
        For dc As Integer = DF To 0 Step -1

            AppState.ClientNote = (Val(comtxt2) - dc).ToString(StringTable.GetString2(498))
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()

            ' Periods whose file is missing are skipped.
            If File.Exists(AppState.ReportDestinationText) = True Then

                If a = StringTable.GetString2(50548) Then
                    Select Case ModeIndex
                        Case 1 : BatchRunner.RunOrderFive("", True)
                        Case 2 : BatchRunner.OpenReportExtraColumnBBTable("", True)
                        Case 3 : BatchRunner.OpenReportExtraColumnBFTable("", True)
                        Case 4 : BatchRunner.OpenReportExtraColumnBGTable("", True)
                    End Select
                Else
                    Select Case ModeIndex
                        Case 1 : BatchRunner.RunTertiaryScanWithRetry("", True)
                        Case 2 : BatchRunner.RunQuaternaryScanWithRetry("", True)
                        Case 3 : BatchRunner.RunQuinaryScanWithRetry("", True)
                        Case 4 : BatchRunner.RunSenaryScanWithRetry("", True)
                    End Select
                End If


                Dim dins As String = d
                Dim dusc As String = e

                zrp = StringTable.GetString2(96322)

                tt = sx_Query(zrp)
                ck = sx_QueryRecCount()

                sx_GoTop()

                ' And binds tighter than Or, so this fires when the current archive (dc 0) is
                ' empty, or whenever ModeIndex is 0 and no table was opened. The For is left early
                ' only if nothing has been collected yet.
                If sx_Eof() And AppState.ClientNote = comtxt2 Or ModeIndex = 0 Then
                    sx_CloseAll()
                    If nx = 0 Then Exit For
                Else
                    ' nr holds the key collected last, so consecutive rows that share a key yield
                    ' one slot.
                    nr = ""

                    CurrentRecordKey = sx_GetString(StringTable.GetString2(29616))
                    Dim endScan As Boolean = False
                    Do

                        Do

                            If a = StringTable.GetString2(50548) Then
                                Select Case ModeIndex
                                    Case 1 : sx_Select(BatchRunner.ScanCursorFive)
                                    Case 2 : sx_Select(BatchRunner.ReportExtraColumnBBArea)
                                    Case 3 : sx_Select(BatchRunner.ReportExtraColumnBFArea)
                                    Case 4 : sx_Select(BatchRunner.ReportExtraColumnBGArea)
                                End Select
                            Else
                                Select Case ModeIndex
                                    Case 1 : sx_Select(BatchRunner.Setting112)
                                    Case 2 : sx_Select(BatchRunner.FourthPassCursor)
                                    Case 3 : sx_Select(BatchRunner.FifthPassCursor)
                                    Case 4 : sx_Select(BatchRunner.Setting110)
                                End Select
                            End If

                            ' Stopping at nx = 30 keeps writes within the 30 slots of f and g.
                            If sx_Eof() Or nx = 30 Then
                                endScan = True
                                Exit Do
                            End If

                            ckFT = sx_GetString(StringTable.GetString2(29616))

                            strInData = sx_GetString(StringTable.GetString2(29648))
                            ckdata = sx_GetString(StringTable.GetString2(29592)).Trim
                            ckdatax = sx_GetString(StringTable.GetString2(29676))


                            ' Fixed positions assume every date is dd/mm/yyyy; anything else gives
                            ' Val results of 0.
                            t_s_day = Val(Mid(dins, 1, 2))
                            t_s_mm = Val(Mid(dins, 4, 2))
                            t_s_yy = Val(Mid(dins, 7, 4))

                            t_e_day = Val(Mid(dusc, 1, 2))
                            t_e_mm = Val(Mid(dusc, 4, 2))
                            t_e_yy = Val(Mid(dusc, 7, 4))


                            t_day = Val(Mid(ckdatax, 1, 2))
                            t_mm = Val(Mid(ckdatax, 4, 2))
                            t_yy = Val(Mid(ckdatax, 7, 4))


                            intOk = 0

                            ' Only intOk = 1 afterwards lets the row through.
                            DateChecks.IsDatePartsInRange(intOk, t_yy, t_mm, t_day, t_s_yy, t_s_mm, t_s_day, t_e_yy, t_e_mm, t_e_day)

                            If intOk = 1 And ckdata = StringTable.GetString2(94598) Then

                                ' A customer mismatch leaves the inner loop, and the outer loop
                                ' then skips one row.
                                If Trim(c) <> strInData Then Exit Do
                                lastInData = strInData
                                ' Trace with rows keyed A, A, B, all matching: row 1 collects A.
                                ' Row 2 has A equal to both CurrentRecordKey and nr, so it is
                                ' skipped. Row 3's B differs, so CurrentRecordKey becomes B, the
                                ' same row is re-read, and B is collected.
                                If ckFT = CurrentRecordKey And nr <> ckFT Then
                                    nr = ckFT
                                    ELC7 = True
                                    strInData = sx_GetString(StringTable.GetString2(29648))
                                    ' Sets the form's option buttons and date field from the
                                    ' collected row.
                                    If sx_GetString(StringTable.GetString2(61138)) = StringTable.GetString2(54286) Then
                                        optFattura.Checked = True
                                        optNota.Checked = False
                                    Else
                                        optFattura.Checked = False
                                        optNota.Checked = True
                                    End If
                                    txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
                                    numFt = sx_GetString(StringTable.GetString2(59848))
                                    nx += 1
                                    f(nx) = ckFT
                                    g(nx) = AppState.ClientNote

                                    Exit Do
                                End If

                                ' A new key is adopted without skipping, so the same row is
                                ' checked again on the next inner pass and can then be collected.
                                If ckFT <> CurrentRecordKey Then
                                    CurrentRecordKey = sx_GetString(StringTable.GetString2(29616))
                                Else
                                    sx_Skip(1)
                                End If
                            Else
                                Exit Do
                            End If

                        Loop

                        If endScan Then Exit Do
                        sx_Skip(1)
                        If sx_Eof() Then Exit Do
                    Loop
                End If
                sx_CloseAll()
            End If
        Next
        ' Restores the archive selection that was in place before the scan, so later code works on
        ' the current period again.
        AppState.ClientNote = comtxt2
        AppState.ArchiveKey = AppState.ClientNote
        FileSetup.rll_setfile()


        Exit Sub
Berr:  'ROUTINE LOCALE di errore...
        Dim errMsg As String
        errMsg = Err.Description
        MsgBoxOverrides.MsgBox(errMsg, vbExclamation, StringTable.GetString2(1720))
        sx_CloseAll()
        ' comtxt2 is still Nothing if the error happened before it was assigned, and then there is
        ' nothing to restore.
        If comtxt2 IsNot Nothing Then
            AppState.ClientNote = comtxt2
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
        End If
    End Sub

    Private Sub OnLeaveRecalcFirst(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqIVA.TextChanged
        ' Changes made while the form is hidden do not trigger RecalculateTotals.
        If Visible = False Then Exit Sub
        RecalculateTotals(False)
    End Sub

    Private Sub OnLeaveRecalcSecond(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqRifContrib.TextChanged
        If Visible = False Then Exit Sub
        RecalculateTotals(False)
    End Sub

    Private Sub OnLeaveRecalcThird(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqRifRitenuta.TextChanged
        If Visible = False Then Exit Sub
        RecalculateTotals(False)
    End Sub


    Private Sub OnLeaveRecalcFourth(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqRifRivalsa.TextChanged
        If Visible = False Then Exit Sub
        RecalculateTotals(False)
    End Sub

    Private Sub OnWithholdingRateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqRitAcc.TextChanged
        If Visible = False Then Exit Sub

        ' The label shows the typed rate between two table strings before totals are recalculated.
        lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
        RecalculateTotals(False)
    End Sub

    Private Sub OnRivalsaRateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqRivalsa.TextChanged
        If Visible = False Then Exit Sub
        lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)
        RecalculateTotals(False)
    End Sub
    Private Sub OnContributionRateChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAliqContrib.TextChanged
        If Visible = False Then Exit Sub
        lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
        RecalculateTotals(False)
    End Sub

    Private Sub ValidateCustomer(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating

        ' Nothing is validated in view-only mode or while _suppressValidation is set.
        If IsViewOnly Then Exit Sub
        If _suppressValidation Then Exit Sub
        ' A blank customer clears the account, address and tax fields and stops, so AssignGridRow
        ' is not called.
        If Trim(CType(txtCliente, TextBox).Text) = "" Then
            CType(mskDeskConto, TextBox).Text = ""
            CType(mskDeskContoExtra, TextBox).Text = ""
            CType(_txtIndirizzo_0, TextBox).Text = ""
            CType(_txtIndirizzo_1, TextBox).Text = ""
            CType(_txtIndirizzo_2, TextBox).Text = ""
            CType(txtCodFiscale, TextBox).Text = ""
            CType(txtPIVA, TextBox).Text = ""
            Exit Sub
        End If
        AssignGridRow()
        ' With chkRiprendeLastFT checked, the customer's invoices are loaded instead. Otherwise
        ' chkIVAEsigDiff or chkSplitPayment is checked when _documentType matches one of two table
        ' strings; neither box is ever cleared here.
        If chkRiprendeLastFT.Checked Then
            LoadCustomerInvoices(True)
        Else
            If _documentType = StringTable.GetString2(16796) Then chkIVAEsigDiff.Checked = True
            If _documentType = StringTable.GetString2(106) Then chkSplitPayment.Checked = True
        End If
        ' The UI thread pauses 250 ms before focus moves to flexFatture.
        Thread.Sleep(250)
        CType(flexFatture, Control).Focus()
    End Sub

End Class
End Namespace
