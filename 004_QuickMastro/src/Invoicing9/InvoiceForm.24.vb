' Two InvoiceForm routines move line quantities between the invoice grid and database tables
' through the sx_ work-area calls. ExportGridRows deletes the stored rows for one codice, numero
' and tipo, handing the grouping values it removed to DistinctValueReports. It then writes one row
' per coded line of the grid's current document block and runs the distinct report.
' SubtractStockLines walks the source records that match the number in InvoiceNumberBox and
' subtracts each line's quantity from a per-SearchMode field of the ReportExtraColumnAF table.
' Both switch work areas often, so each read or write depends on the sx_Select or open call before
' it.
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two passes over the same table: the first removes the existing rows for this codice,
    ''' numero and tipo, and the second rewrites them from the grid.
    ''' </summary>
    Private Sub ExportGridRows(ByVal codice As String, ByVal numero As String, ByVal tipo As String)

        Dim x_qt As Decimal
        Dim str_cart As String
        Dim str_origine As String
        Dim k As Integer
        Dim i As Integer
        Dim j As Integer
        Dim y As Integer
        Dim riga_inizio As Integer
        Dim riga_doc As Integer
        Dim str_riga_inizio As String
        Dim riga_fine_doc As Integer
        Dim str_riga_fine As String
        ' Holds the grouping values of the deleted rows, filled from index 0; the empty string in
        ' slot 0 marks that nothing has been collected yet.
        Dim matX(10000) As String
        Dim mat(,) As String
        Dim n_matX As Integer
        Dim n_query As Integer
        Dim prg As Integer
        Dim b_desc2 As String
        Dim x_desc1 As String
        Dim x_desc2 As String
        Dim x_desc3 As String
        Dim x_raggrup As String

        matX(0) = ""

        Call Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
        sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
        ' The filter is built from all three arguments, so only rows of this one document are
        ' queried and deleted.
        Dim str_filtro As String = StringTable.GetString2(62956) & codice & StringTable.GetString2(62982) & numero & StringTable.GetString2(63026) & tipo & StringTable.GetString2(97556)
        sx_SetFilter(str_filtro)

        n_query = sx_Query(str_filtro)
        n_matX = sx_QueryRecCount()
        If n_matX > 0 Then
            prg = 0
            Do While sx_Eof() = 0
                x_desc1 = sx_GetString(StringTable.GetString2(61510)).Trim
                x_desc2 = sx_GetString(StringTable.GetString2(61490)).Trim
                x_desc3 = sx_GetString(StringTable.GetString2(61528)).Trim
                x_raggrup = sx_GetString(StringTable.GetString2(61448))
                ' A new slot opens only when the value differs from the one before it, so the
                ' sequence A, A, B, A is stored as A, B, A.
                If matX(prg) = "" Then
                    matX(prg) = x_raggrup
                Else
                    If matX(prg) <> x_raggrup Then
                        prg += 1
                        matX(prg) = x_raggrup
                    End If
                End If
                ' Each matching row is deleted as it is read; sx_Pack after the loop then removes
                ' the deleted rows from the table.
                sx_Delete()
                sx_Skip(1)
            Loop
            sx_Pack()
        End If
        sx_Close()

        ' str_cart records whether the rows are written as invoice rows or as the alternative
        ' type; the same choice later picks the quantity field.
        If optFattura.Checked = True Then
            str_cart = StringTable.GetString2(54286)
        Else
            str_cart = StringTable.GetString2(94856)
        End If

        Call AmountReconciliation.DistinctValueReports.LoadDistinctValues(str_cart, numero, tipo, codice, matX)


        ' The balance import runs only when at least one grouping value was collected.
        If Trim(matX(0)) <> "" Then
            Call AmountReconciliation.DistinctValueReports.Mondo_ImportaSaldo_sub(matX)
        End If

        ' Room for 1001 lines; only columns 0 (code) and 1 (quantity text) are used.
        ReDim mat(1000, 4)

        With flexFatture

            riga_inizio = .Row
            If riga_inizio > 0 Then

                riga_doc = 0
                ' Walks upward from the selected row to the nearest row whose column 0 holds a
                ' value other than the two marker strings; that row heads the document.
                For i = riga_inizio To 1 Step -1
                    str_riga_inizio = .TextMatrix(i, 0)
                    If str_riga_inizio <> "" And str_riga_inizio <> StringTable.GetString2(30530) And str_riga_inizio <> StringTable.GetString2(31160) Then
                        riga_doc = i
                        Exit For
                    End If
                Next

                If riga_doc > 0 Then
                    i = riga_doc + 1
                    riga_fine_doc = 0
                    ' Scans downward past the marker rows; the first other row ends the block.
                    ' Header at row 5 with markers at rows 6 and 7 and an empty row 8 gives rows 5
                    ' to 7.
                    Do
                        str_riga_fine = .TextMatrix(i, 0)
                        If str_riga_fine <> StringTable.GetString2(30530) And str_riga_fine <> StringTable.GetString2(31160) Then
                            riga_fine_doc = i - 1
                            Exit Do
                        End If
                        i += 1
                    Loop

                    y = 0
                    For i = riga_doc To riga_fine_doc
                        str_origine = .TextMatrix(i, 1)
                        ' Only lines whose column 1 contains the marker are exported; up to 15
                        ' characters after it become the code.
                        k = InStr(1, str_origine, StringTable.GetString2(59996))
                        If k > 0 Then
                            mat(y, 0) = Mid(str_origine, k + Len(StringTable.GetString2(59996)), 15)
                            mat(y, 1) = .TextMatrix(i, 2)
                            y += 1
                        End If
                    Next

                    Call Data.BatchRunner.OpenNextNumeroLockFileTable(StringTable.GetString2(70), True)
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
                    For j = 0 To y - 1

                        ' Pads or truncates the code to exactly 15 characters so it matches the
                        ' key width: "AB12" becomes "AB12" followed by 11 spaces.
                        b_desc2 = Mid(Trim(mat(j, 0)) & Space(15), 1, 15)
                        x_qt = Val(Formatting.AmountFormatter.NormalizeDecimalText(mat(j, 1)))

                        ' A base record keyed by the code plus a fixed suffix must exist; without
                        ' it the line is reported and skipped.
                        If sx_Seek(b_desc2 & StringTable.GetString2(1194)) = 0 Then
                            MsgBox(StringTable.GetString2(61358) & b_desc2, vbCritical, StringTable.GetString2(1720))
                        Else
                            Call DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61422))

                            ' An existing row for this code and str_cart is updated in place;
                            ' otherwise a blank row is appended.
                            If sx_Seek(b_desc2 & str_cart) = 0 Then
                                sx_AppendBlank()
                            End If

                            Call DatabaseAccess.LedgerDatabase.TransferRecord(StringTable.GetString2(61434))

                            ' Writes the same code and document fields that the first pass
                            ' filtered on, so a later run finds and replaces these rows.
                            Call sx_Replace(StringTable.GetString2(61448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(b_desc2))
                            Call sx_Replace(StringTable.GetString2(61470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(str_cart))
                            Call sx_Replace(StringTable.GetString2(61490), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numero))
                            Call sx_Replace(StringTable.GetString2(61510), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codice))
                            Call sx_Replace(StringTable.GetString2(61528), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipo))

                            If optFattura.Checked = True Then
                                Call sx_PutDouble(StringTable.GetString2(61562), x_qt)
                            Else
                                Call sx_PutDouble(StringTable.GetString2(61546), x_qt)
                            End If

                            Call sx_Commit()

                        End If
                    Next
                    sx_Close()

                    ' The report runs only after the second pass has been closed.
                    Call AmountReconciliation.DistinctValueReports.RunDistinctReport(str_cart, numero, tipo, codice)
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Subtracts the quantities of a document's lines, looked up by the number typed in
    ''' InvoiceNumberBox, from stock fields chosen by SearchMode.
    ''' </summary>
    Private Sub SubtractStockLines()

        Call Data.BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)

        Dim N_DOC As String = Trim(InvoiceNumberBox.Text)

        If N_DOC <> "" Then

            ' SearchMode 1 to 4 opens one of four source tables; any other value opens none here.
            Select Case SearchMode
                Case 1
                    Call Data.BatchRunner.OpenReportExtraColumnADTable("", True)
                Case 2
                    Call Data.BatchRunner.AcquireOrderLock("")
                Case 3
                    Call Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
                Case 4
                    Call Data.BatchRunner.RunScanSequence("", True)
            End Select

            If sx_Seek(N_DOC) = 0 Then
                Call sx_CloseAll()
                ' The warning is suppressed while _isBusy is set; the tables are closed in either
                ' case.
                If _isBusy = False Then
                    MsgBox(StringTable.GetString2(62906) & N_DOC, vbExclamation, StringTable.GetString2(1720))
                End If
                Exit Sub
            End If

            Dim x_prg As Integer
            Dim y As Integer
            Dim PAROLA As String

            x_prg = 1

            Do While True

                PAROLA = sx_GetString(StringTable.GetString2(29616)).Trim

                ' Stops at the first record for another document. x_prg starts at 1 and grows by
                ' 15 per record, so at most 98 records are processed (1 + 15 × 97 = 1456).
                If PAROLA = N_DOC And x_prg < 1465 Then

                    Dim x_key As String
                    Dim b_desc1 As String
                    Dim b_desc3 As String
                    Dim z As String
                    Dim k As Integer
                    Dim x_doc As String
                    Dim x_qt As Decimal
                    Dim x_qtom As Decimal

                    z = sx_GetString(StringTable.GetString2(61138))

                    ' Reads 16 numbered line fields per record; k runs 1 to 16 whatever x_prg is.
                    For y = x_prg To x_prg + 15

                        ' The source area must be reselected on each pass because the update below
                        ' leaves ReportExtraColumnAF current.
                        Select Case SearchMode
                            Case 1
                                Call sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                            Case 2
                                Call sx_Select(Data.BatchRunner.Setting68)
                            Case 3
                                Call sx_Select(Data.BatchRunner.QuaternaryCursor)
                            Case 4
                                Call sx_Select(Data.BatchRunner.ScanCursor)
                        End Select

                        k = 1 + (y - x_prg)
                        x_doc = sx_GetString(StringTable.GetString2(29806) + k.ToString(StringTable.GetString2(498)))

                        ' The first 13 characters, padded with spaces, form the key looked up in
                        ' ReportExtraColumnAF.
                        x_key = Mid(x_doc & Space(13), 1, 13)

                        If Trim(x_key) <> "" And Trim(x_key) <> Trim(StringTable.GetString2(31160)) And Trim(x_key) <> Trim(StringTable.GetString2(30530)) Then

                            ' The quantity is the 7 characters from position 161; a shorter line
                            ' gives an empty string and Val returns 0.
                            x_qt = Val(Mid(x_doc, 161, 7))

                            Call sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)

                            If sx_Seek(x_key) <> 0 Then

                                ' The field name is the prefix plus the SearchMode digit; for
                                ' example, SearchMode 2 uses the prefix followed by "2".
                                If z = StringTable.GetString2(54286) Then
                                    b_desc3 = StringTable.GetString2(61256) + Trim(SearchMode.ToString)

                                    x_qtom = sx_GetDouble(b_desc3)
                                    Call sx_PutDouble(b_desc3, x_qtom - x_qt)
                                Else
                                    b_desc1 = StringTable.GetString2(61206) + Trim(SearchMode.ToString)

                                    x_qtom = sx_GetDouble(b_desc1)
                                    Call sx_PutDouble(b_desc1, x_qtom - x_qt)
                                End If

                                Call sx_Commit()

                            End If
                        End If
                    Next
                Else
                    Exit Do
                End If

                ' The source area is selected again so that sx_Skip and sx_Eof advance the
                ' document records, not ReportExtraColumnAF.
                Select Case SearchMode
                    Case 1
                        Call sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                    Case 2
                        Call sx_Select(Data.BatchRunner.Setting68)
                    Case 3
                        Call sx_Select(Data.BatchRunner.QuaternaryCursor)
                    Case 4
                        Call sx_Select(Data.BatchRunner.ScanCursor)
                End Select

                sx_Skip(1)

                If sx_Eof() <> 0 Then Exit Do

                x_prg += 15

            Loop
        End If

        ' Every route through the method ends by closing all open tables, including when no number
        ' was entered.
        Call sx_CloseAll()

    End Sub

End Class
End Namespace
