' Part of the invoice form that handles payment terms and builds invoices from a customer's open
' document amounts. Due-date fields are kept on or after the document date, with a label showing
' the gap in days. A payment-code lookup reads up to eight codes from a table into AppState before
' opening AccountLookupForm. CalcMovimentiMastro fills invoice rows from slots returned by
' ExportDocumentRows. CorreggiDocDalDataseTZ collects distinct document numbers across a run of
' archives. The sx_ calls work on whatever cursor BatchRunner opened last, so each table is opened
' before navigation and closed afterwards.
Imports System.ComponentModel
Imports System.IO
Imports Apollo.ApolloAPI
Imports AccountLookup
Imports Calculations
Imports Data
Imports FileServices
Imports Resources2
Imports SessionState

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set from bKeepNumber in CalcMovimentiMastro just before rows are validated; cleared to False
    ''' first so a value from an earlier invoice cannot carry over.
    ''' </summary>
    Private KeepOriginalNumber As Boolean

    ''' <summary>
    ''' xCont picks one of the four due-date rows (0 to 3); any other value does nothing. ByRef is
    ''' not used to return anything.
    ''' </summary>
    Private Sub ChangeScadenzePagamento(ByRef xCont As Short)

        Select Case xCont

            Case 0
                ' Both fields must parse as dates; otherwise the label is left as it was. The
                ' label is a resource prefix, then the day difference, then a resource suffix.
                If IsDate(txtScade0.Text) And IsDate(txtDataDoc.Text) Then
                    lblGiorni0.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text))).ToString & StringTable.GetString2(93854)

                    ' A due date before the document date is replaced by the document date. For a
                    ' document on 10/01 with a due date of 05/01, the first label shows -5; the
                    ' date is then reset and the label is rebuilt to show 0.
                    If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)) < 0 Then
                        txtScade0.Text = txtDataDoc.Text
                        lblGiorni0.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text))).ToString & StringTable.GetString2(93854)
                    End If
                End If
            Case 1
                If IsDate(txtScade1.Text) And IsDate(txtDataDoc.Text) Then
                    lblGiorni1.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text))).ToString & StringTable.GetString2(93854)

                    If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)) < 0 Then
                        txtScade1.Text = txtDataDoc.Text
                        lblGiorni1.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text))).ToString & StringTable.GetString2(93854)
                    End If
                End If
            Case 2
                If IsDate(txtScade2.Text) And IsDate(txtDataDoc.Text) Then
                    lblGiorni2.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text))).ToString & StringTable.GetString2(93854)

                    If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)) < 0 Then
                        txtScade2.Text = txtDataDoc.Text
                        lblGiorni2.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text))).ToString & StringTable.GetString2(93854)
                    End If
                End If
            Case 3
                If IsDate(txtScade3.Text) And IsDate(txtDataDoc.Text) Then
                    lblGiorni3.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text))).ToString & StringTable.GetString2(93854)

                    If DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)) < 0 Then
                        txtScade3.Text = txtDataDoc.Text
                        lblGiorni3.Text = StringTable.GetString2(480) & (DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text))).ToString & StringTable.GetString2(93854)
                    End If
                End If
        End Select
    End Sub

    Private Sub txtCodPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtCodPagamento.Validating

        ' While the form is busy loading data, leaving the payment code field does not start a
        ' lookup.
        If Not _isBusy Then
            SearchPagamento()
        End If
    End Sub

    ''' <summary>
    ''' Reads payment options from a table, then resolves the typed code through AccountLookupForm
    ''' and writes the chosen code and description back to the form.
    ''' </summary>
    Private Sub SearchPagamento()
        'SEARCH PAGAMENTО 090417

        Dim i As Integer
        Dim nRecord As Integer
        Dim uArgomento As String
        Dim uProValG As String

        ' Slots 1 to 10 start with a default string; slot 0 is not used.
        Dim cpagam(15) As String


        ' Opens the table that the following sx_Go, sx_Eof and sx_GetString calls read. sx_Close
        ' at the end of the loop releases it.
        Call BatchRunner.OpenReportOutputTextTable("", True)

        '------------------
        nRecord = 1
        i = 1

        For i = 1 To 10
            cpagam(i) = StringTable.GetString2(36966)
        Next
        '------------------

        i = 1

        ' Steps through records by number, starting at 1. nRecord moves on every pass, but i moves
        ' only when a record's flag field matches.
        Do
            sx_Go(nRecord)

            If sx_Eof() <> 0 Then Exit Do

            uArgomento = sx_GetString(StringTable.GetString2(79034)).Trim
            uProValG = sx_GetString(StringTable.GetString2(79050)).Trim

            If uProValG = StringTable.GetString2(82) Then
                cpagam(i) = uArgomento
                i += 1
                ' Stops after eight matches, so only slots 1 to 8 can hold table values. These are
                ' the slots copied into AppState below.
                If i >= 9 Then Exit Do
            End If

            nRecord += 1
        Loop

        Call sx_Close()

        ' The typed code is trimmed and one resource substring is replaced before it becomes the
        ' lookup key.
        uArgomento = Trim(txtCodPagamento.Text)
        '--------------------

        Dim frmSearch As New AccountLookupForm

        uArgomento = Replace(uArgomento, StringTable.GetString2(1308), StringTable.GetString2(480))
        AppState.CurrentCode = uArgomento
        ' The description is set to a marker value. If it still holds that value after
        ' LookupItemCode, no direct match updated it.
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.sBis = False
        AppState.uProMemo1 = cpagam(1)
        AppState.uProMemo2 = cpagam(2)
        AppState.uProMemo3 = cpagam(3)
        AppState.uProMemo4 = cpagam(4)
        AppState.uProMemo5 = cpagam(5)
        AppState.uProMemo6 = cpagam(6)
        AppState.uProMemo7 = cpagam(7)
        AppState.uProMemo8 = cpagam(8)

        frmSearch.ActionCode = ""

        ' The dialog opens only when the direct lookup returns an empty string and the marker is
        ' unchanged. Otherwise the code and description already in AppState are used as they are.
        If frmSearch.LookupItemCode(StringTable.GetString2(1580)) = "" Then

            If AppState.CurrentDescription = StringTable.GetString2(30560) Then

                frmSearch.ShowDialog(Me)

            End If
        End If

        frmSearch.Close()
        frmSearch.Dispose()


        '--------------------

        uArgomento = AppState.CurrentCode

        ' The form fields take whatever AppState holds after the lookup. If nothing was chosen,
        ' that is the cleaned code and the marker description.
        txtCodPagamento.Text = AppState.CurrentCode
        txtDeskCodPagamento.Text = Trim(AppState.CurrentDescription)

    End Sub

    ''' <summary>
    ''' Builds invoices for sCliente from up to 30 document slots between the two filter dates.
    ''' nCont returns how many invoices were completed, and nProx returns the number from slot 30.
    ''' Returns 0 for a blank customer and -99 when the user declines a confirmation.
    ''' </summary>
    Public Function CalcMovimentiMastro(ByVal bAll As Boolean,
                                        ByVal bConfirm As Boolean,
                                        ByVal bKeepNumber As Boolean,
                                        ByVal sCliente As String,
                                        ByVal dFiltro1 As String,
                                        ByVal dFiltro2 As String,
                                        ByVal sDataDoc As String,
                                        ByRef nProx As Object,
                                        ByRef nCont As Short,
                                        ByVal bSearchFaI As Boolean) As Short

        Dim z As Integer
        Dim u As String
        Dim nc As Integer
        Dim nx As Integer
        Dim nDoc As Integer

        ' Outputs are reset first, so an early exit on a blank customer reports zero invoices.
        nCont = 0 : nProx = 0
        CalcMovimentiMastro = 0

        If Trim(sCliente) = "" Then Exit Function

        ' Indexes 1 to 30 are filled by ExportDocumentRows with paired document numbers and
        ' amounts; index 0 is not used.
        Dim NumScadenze(30) As String
        Dim ImportoScadenze(30) As String
        Dim cCliente As String = sCliente
        Dim cDataMov As String = dFiltro1
        Dim cDataMov2 As String = dFiltro2
        Call ExportDocumentRows(cCliente, cDataMov, cDataMov2, NumScadenze, ImportoScadenze, bSearchFaI)

        Dim o As Boolean

        ' When slot 1 has no positive number, no invoice is built and only nProx and the return
        ' value are set.
        If Val(NumScadenze(1)) > 0 Then

            nc = 1
            ' With bAll, nx stays 30, so one pass puts every slot into a single invoice and the
            ' loop then exits. Without bAll, nx follows nc, giving one invoice per slot from 1 to
            ' 30.
            nx = 30

            Do
                o = False

                If Not bAll Then
                    nx = nc
                    ' In per-slot mode, a slot with number below 1 or a zero amount is skipped
                    ' before the form is reset for it.
                    If Val(NumScadenze(nc)) < 1 Or Val(ImportoScadenze(nc)) = 0 Then o = True
                End If

                If Not o Then

                    ' The form is reset and the customer is reloaded before any rows are added, so
                    ' each invoice starts empty.
                    LoadInvoiceData()

                    txtCliente.Text = sCliente

                    Me.Refresh()

                    LoadCustomerData()

                    Dim xAgg As Boolean
                    xAgg = False

                    optFattura.Checked = True

                    For z = nc To nx

                        nDoc = CInt(Val(NumScadenze(z)))
                        u = ImportoScadenze(z)

                        If nDoc > 0 And Val(u) <> 0 Then

                            Dim X As Integer

                            ' Each valid slot takes the first row among 1 to 300 with a blank
                            ' description. If all 300 are filled the row is not stored, but
                            ' ProcessInvoice still runs.
                            For X = 1 To 300
                                If Trim(DescriptionList(X)) = "" Then
                                    DescriptionList(X) = nDoc.ToString
                                    UnitList(X) = u
                                    IsAutoRounding = True
                                    Exit For
                                End If
                            Next

                            ProcessInvoice(nDoc,
                                           StringTable.GetString2(54286),
                                           StringTable.GetString2(360),
                                           u)
                            xAgg = True
                        End If
                    Next

                    ' Only invoices that got at least one row are dated, confirmed, validated and
                    ' counted.
                    If xAgg Then

                        txtCliente.Text = sCliente

                        Me.Refresh()

                        LoadCustomerData()

                        KeepOriginalNumber = False
                        IsBusy = False

                        txtDataDoc.Text = sDataDoc
                        DocumentDate = sDataDoc

                        Me.Refresh()

                        KeepOriginalNumber = False

                        If bKeepNumber Then KeepOriginalNumber = True

                        If bConfirm Then

                            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(96236), MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                nProx = 0
                                ' Declining stops the whole run. nCont keeps the invoices already
                                ' completed, and slots after this one are not processed.
                                CalcMovimentiMastro = -99
                                Exit Function

                            End If

                        End If

                        ValidateRows()

                        nCont += 1S

                    End If
                End If

                nc += 1

                ' In per-slot mode this ends the loop once slot 30 has been handled; with bAll it
                ' ends after the first pass.
                If nx >= 30 Then Exit Do

            Loop

        End If

        ' Slot 30 is also read by the loop above as an ordinary slot.
        nProx = Val(NumScadenze(30))

        ' The first slot's value is limited to the Short range so CShort cannot overflow. The result
        ' is that number, not the count of invoices made; the count goes out through nCont.
        CalcMovimentiMastro = CShort(Math.Max(Math.Min(Val(NumScadenze(1)), Short.MaxValue), Short.MinValue))


    End Function

    ''' <summary>
    ''' Clears aNumDoc, then scans one archive per year from the year in a1 to the year in a2,
    ''' adding each matching distinct document number once. Returns how many were added.
    ''' </summary>
    Function CorreggiDocDalDataseTZ(ByVal a1 As String, ByVal a2 As String, ByRef aNumDoc As Object) As Short

        Dim r1 As Integer
        Dim r2 As Integer
        Dim DataSele1 As Integer
        Dim DataSele2 As Short
        Dim u As String
        Dim u1 As String
        Dim u2 As String
        Dim aCont As Integer
        Dim d As Integer
        Dim cRitornoData As String
        Dim cRitornoDataDoc As String
        Dim cNumDoc As String
        Dim nCliaCausa As Short
        Dim aszOrd4 As String
        Dim x6y91 As String
        Dim U3871 As String
        Dim nQuery As Integer
        Dim nRecCount As Integer
        Dim ts As Integer
        Dim rKdateL1 As Integer
        Dim rKdateM1 As Integer
        Dim rKdateA1 As Integer
        Dim rFiltDd As Integer
        Dim rFiltMm As Integer
        Dim rFiltYy As Integer

        ' Starts at index 1; index 0 is not cleared and not searched.
        For d = 1 To UBound(aNumDoc)
            aNumDoc(d) = ""
        Next

        ' Dates are read as dd/mm/yyyy by position: day is chars 1-2, month 4-5, year 7-10. When
        ' the end year is before the start year, only the current archive is scanned.
        DataSele1 = CInt(Val(Mid(a1, 7, 4)))
        DataSele2 = CShort(Val(Mid(a2, 7, 4)))


        aCont = 0

        If DataSele2 >= DataSele1 Then
            aCont = DataSele2 - DataSele1
        End If

        ' The current archive key is saved here and restored at the end, so later file access uses
        ' the original archive again.
        aszOrd4 = AppState.ClientNote

        x6y91 = ""
        nCliaCausa = 0

        For d = aCont To 0 Step -1

            ' Counts down to the current key. With a saved value of 2023 and a two-year span, the
            ' archives for 2021, 2022 and 2023 are opened in that order.
            AppState.ClientNote = (Val(aszOrd4) - d).ToString(StringTable.GetString2(498))

            AppState.ArchiveKey = AppState.ClientNote

            ' rll_setfile recomputes paths from the new key. An archive whose file does not exist
            ' is skipped.
            FileSetup.rll_setfile()

            If File.Exists(AppState.ReportDestinationText) Then

                BatchRunner.RunOrderedPageBatch("", True)

                ' SearchMode picks the table to open. The loop below selects the matching work
                ' area with the same values, so both switches must stay in step.
                Select Case SearchMode
                    Case 1
                        Call BatchRunner.OpenReportExtraColumnADTable("", True)
                    Case 2
                        Call BatchRunner.AcquireOrderLock("")
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnAPTable("", True)
                    Case 4
                        Call BatchRunner.RunScanSequence("", True)
                End Select

                u = a1
                u1 = a2

                sx_GoTop()
                U3871 = StringTable.GetString2(96322)
                nQuery = sx_Query(U3871)
                nRecCount = sx_QueryRecCount()

                ' An empty result on the current archive closes everything. If nothing was
                ' collected the function returns 0 at once; otherwise numbers found in earlier
                ' years are kept.
                If (sx_Eof() Or nRecCount = 0) And AppState.ClientNote = aszOrd4 Then
                    sx_CloseAll()
                    If nCliaCausa = 0 Then Exit Function
                Else

                    ' Taken from the first record before the loop moves the cursor.
                    LastDocumentNumber = CStr(sx_GetString(StringTable.GetString2(29616)))

                    Do
                        Select Case SearchMode
                            Case 1
                                Call sx_Select(BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                Call sx_Select(BatchRunner.Setting68)
                            Case 3
                                Call sx_Select(BatchRunner.QuaternaryCursor)
                            Case 4
                                Call sx_Select(BatchRunner.ScanCursor)
                        End Select

                        ' The work area is reselected on every pass because the cursor can change
                        ' between calls.
                        If sx_Eof() Then Exit Do

                        cRitornoDataDoc = CStr(sx_GetString(StringTable.GetString2(29616)))

                        cNumDoc = CStr(sx_GetString(StringTable.GetString2(29648)))

                        u2 = CStr(sx_GetString(StringTable.GetString2(29592))).Trim

                        cRitornoData = CStr(sx_GetString(StringTable.GetString2(29676)))

                        Dim m As Boolean

                        m = True

                        ' The scan stops at the first blank slot, because numbers are stored
                        ' contiguously from index 1.
                        For r1 = 1 To UBound(aNumDoc)

                            If aNumDoc(r1) = cNumDoc Then
                                m = False
                                Exit For
                            End If

                            If aNumDoc(r1) = "" Then Exit For

                        Next

                        If m Then

                            ' The range bounds come from a1 and a2 and the tested date from the
                            ' record; all are split into day, month and year.
                            r1 = CInt(Val(Mid(u, 1, 2)))
                            r2 = CInt(Val(Mid(u, 4, 2)))
                            DataSele1 = CInt(Val(Mid(u, 7, 4)))

                            rKdateL1 = CInt(Val(Mid(u1, 1, 2)))
                            rKdateM1 = CInt(Val(Mid(u1, 4, 2)))
                            rKdateA1 = CInt(Val(Mid(u1, 7, 4)))

                            rFiltDd = CInt(Val(Mid(cRitornoData, 1, 2)))
                            rFiltMm = CInt(Val(Mid(cRitornoData, 4, 2)))
                            rFiltYy = CInt(Val(Mid(cRitornoData, 7, 4)))

                            ' ts is cleared before each IsDatePartsInRange call. Only ts = 1 together with
                            ' the matching type field admits the record.
                            ts = 0

                            Call DateChecks.IsDatePartsInRange(ts, rFiltYy, rFiltMm, rFiltDd, DataSele1, r2, r1, rKdateA1, rKdateM1, rKdateL1)

                            If ts = 1 And u2 = StringTable.GetString2(94598) Then

                                ' A number equal to the last one recorded is not searched again.
                                If Trim(x6y91) = "" Or Trim(x6y91) <> cNumDoc Then

                                    x6y91 = CStr(sx_GetString(StringTable.GetString2(29648)))

                                    ' The number goes into the first blank slot. When aNumDoc is
                                    ' full it is dropped and not counted.
                                    For r1 = 1 To UBound(aNumDoc)
                                        If aNumDoc(r1) = x6y91 Then Exit For
                                        If aNumDoc(r1) = "" Then
                                            aNumDoc(r1) = x6y91
                                            nCliaCausa += 1S
                                            Exit For
                                        End If
                                    Next

                                End If
                            End If
                        End If

                        Call sx_Skip(1)
                        If sx_Eof() Then Exit Do

                    Loop

                End If

                Call sx_CloseAll()

            End If

        Next

        ' Restores the archive key and file paths saved before the loop.
        AppState.ClientNote = aszOrd4
        AppState.ArchiveKey = AppState.ClientNote

        FileSetup.rll_setfile()
        CorreggiDocDalDataseTZ = nCliaCausa

    End Function
End Class
End Namespace
