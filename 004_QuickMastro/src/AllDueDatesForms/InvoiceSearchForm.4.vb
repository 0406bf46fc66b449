' Lets the user pick an account, find it in the FlexConti grid, export or print the grid, and add
' per-account subtotal rows to it. The mskConto Validating handler runs an account lookup that
' passes its inputs and results through the shared SessionState.AppState fields. It then copies
' the chosen code into the mask and AccountText, which SearchAndShowRow reads as its search text.
' GroupRowsByCode rewrites column 0 with a composite key, sorts on it and scans the sorted rows to
' insert totals. Printing works on a clone of the grid and a temporary file that is deleted after
' use.
Imports System.ComponentModel
Imports Resources2

Namespace AllDueDatesForms
Partial Friend Class InvoiceSearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Search text for SearchAndShowRow; OpenPartySelector sets it from the lookup result, and it
    ''' is public, so code outside the form can read or set it.
    ''' </summary>
    Public AccountText$
    ''' <summary>
    ''' Calls the grid's FindRow with the trimmed AccountText, scrolls the result into view, gives
    ''' it focus and makes it the current row.
    ''' </summary>
    Public Sub SearchAndShowRow()

        Dim conta As Integer

        ' A grid with exactly one row is left untouched.
        If FlexConti.RowCount = 1 Then Exit Sub

        With FlexConti

            Dim s$ = Trim(AccountText)

            ' Val returns 0 for empty or non-numeric text, so "" or "abc" takes this branch and
            ' sorts column 0 ascending before the search, while "1234" searches without sorting;
            ' Visible is switched off around the sort.
            If Val(s) = 0 Then
                .Visible = False
                DirectCast(FlexConti, DataGridView).Sort(DirectCast(FlexConti, DataGridView).Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                .Visible = True
                conta = .FindRow(s, -1, 6, False, False)
            Else
                .Visible = False
                .Visible = True
                conta = .FindRow(s, -1, 6, False, False)
            End If

            If conta > 0 Then .ShowCell(conta, 0) Else .ShowCell(1, 0)
            .Focus()


            If .RowCount >= 1 Then .Row = If(conta > 0, conta, 0)

        End With

    End Sub

    ''' <summary>
    ''' Sets ExitCode to 27 only when the close reason is UserClosing; closes for any other reason
    ''' leave ExitCode as it was.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If e.CloseReason = CloseReason.UserClosing Then ' usercloseing
            Me.ExitCode = 27
        End If


    End Sub
    ''' <summary>
    ''' Runs only for non-blank input; it prepares eight filter codes in AppState from the two
    ''' checkboxes, calls the lookup, then reads the result back from AppState rather than from the
    ''' lookup form.
    ''' </summary>
    Private Sub OpenPartySelector(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating


        If Trim(mskConto.Text) <> "" Then

            Dim returnedKey As Integer
            Dim returnedDescription As String

            Dim lookupForm As New AccountLookup.AccountLookupForm

            lookupForm.ActionCode = ""

            SessionState.AppState.LookupFlag = False

            If chkFornitori.Checked Then
                SessionState.AppState.FilterCode1 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode2 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode3 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode4 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode5 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode6 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode7 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode8 = StringTable.GetString2(16802)
                lookupForm.ActionCode = StringTable.GetString2(330)
            End If

            ' Order matters: when both boxes are checked this block overwrites the supplier
            ' settings, and the next block overwrites both with a mix (codes 1-4 from 16796, codes
            ' 5-8 from 16802) and its own ActionCode.
            If chkClienti.Checked Then
                SessionState.AppState.FilterCode1 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode2 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode3 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode4 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode5 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode6 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode7 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode8 = StringTable.GetString2(16796)
                lookupForm.ActionCode = StringTable.GetString2(58)
            End If

            If chkClienti.Checked And chkFornitori.Checked Then
                lookupForm.ActionCode = StringTable.GetString2(61580)
                SessionState.AppState.FilterCode1 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode2 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode3 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode4 = StringTable.GetString2(16796)
                SessionState.AppState.FilterCode5 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode6 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode7 = StringTable.GetString2(16802)
                SessionState.AppState.FilterCode8 = StringTable.GetString2(16802)
                SessionState.AppState.LookupFlag = False
            Else
                SessionState.AppState.LookupFlag = False
            End If

            ' Seeds the lookup with the typed code and clears the description, so any description
            ' found afterwards comes from this lookup and not from an earlier one.
            SessionState.AppState.CurrentCode = Trim(mskConto.Text)
            SessionState.AppState.CurrentDescription = ""

            If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then

                If SessionState.AppState.CurrentDescription = StringTable.GetString2(30560) Then ' era vuoto e ha premuto ESCAPE
                    lookupForm.ShowDialog(Me)
                End If

            End If

            ' The form can be disposed before the results are read because the results live in
            ' AppState.
            lookupForm.Close()
            lookupForm.Dispose()

            returnedDescription = SessionState.AppState.CurrentDescription
            returnedKey = SessionState.AppState.LastKeyCode


            ' Whatever code the lookup left in CurrentCode (the typed text if it changed nothing)
            ' becomes both the mask text and the search text.
            mskConto.Text = SessionState.AppState.CurrentCode
            Me.AccountText = SessionState.AppState.CurrentCode


        End If

    End Sub

    ''' <summary>
    ''' Shared click handler for eight status panels: it takes the first three characters of the
    ''' label, uppercased, and calls a method by name on a late-bound object, with an argument
    ''' chosen by that prefix.
    ''' </summary>
    Private Sub StatusLabelClick(sender As Object, e As EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click, _StatusBar1_Panel7.Click, _StatusBar1_Panel8.Click


        Dim browser As Object
        Dim prefix As Object

        ' The object is created on every click, even when neither condition below matches.
        browser = CreateObject(StringTable.GetString2(87654), "")

        With CType(sender, ToolStripStatusLabel)

            ' Padding with three spaces keeps Mid safe for short labels; for example, "ab" becomes
            ' "AB ".
            prefix = UCase(Mid$(.Text.Trim & Space(3), 1, 3))
            If prefix = StringTable.GetString2(87684) Then CallByName(browser, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
            ' Second rule: the first character must match a table string, and characters 2-3 must
            ' give a positive Val; for example, "x12" gives 12 and passes, while "x0 " gives 0 and
            ' fails.
            If Mid$(prefix, 1, 1) = StringTable.GetString2(330) And Val(Mid$(prefix, 2, 2)) > 0 Then CallByName(browser, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87728) & Trim(prefix) & StringTable.GetString2(87734))

        End With

    End Sub

    ''' <summary>
    ''' Keeps only values whose Val lies between 1 and 4; Val reads leading digits, so "3x" and
    ''' "2.5" stay as typed, while "", "0", "5" and "abc" clear the field.
    ''' </summary>
    Private Sub ValidateRegisterNumber(sender As Object, e As CancelEventArgs) Handles txtNumReg.Validating

        Dim regText As Object = txtNumReg.Text

        If Val(regText) = 0 Or Val(regText) > 4 Then txtNumReg.Text = ""

    End Sub
    ''' <summary>
    ''' Counts rows whose trimmed column 16 equals a table string; with no match it shows a message,
    ''' otherwise it calls PrintReport(True).
    ''' </summary>
    Private Sub CheckRowsPresent(sender As Object, e As EventArgs) Handles cmdContabProvv.Click

        Dim i As Integer, conta As Integer = 0

        For i = 0 To FlexConti.RowCount - 1
            If Trim(FlexConti.TextMatrix(i, 16)) = StringTable.GetString2(8578) Then conta = conta + 1
        Next

        If conta < 1 Then
            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(680086), MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else

            PrintReport(True)

        End If

    End Sub

    Private Sub ExportGridToFile(sender As Object, e As EventArgs) Handles cmdXLS.Click

        Dim saveDialog As New SaveFileDialog

        ' The default name appends characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, skipping
        ' positions 3 and 6, so the separators at those positions are dropped.
        saveDialog.FileName = SessionState.AppState.DefaultFileName & StringTable.GetString2(680150) & Mid$(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid$(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid$(SessionState.AppState.CurrentDateTimeText, 7, 4)
        saveDialog.Filter = StringTable.GetString2(45016)
        saveDialog.Title = StringTable.GetString2(16970)
        ' From here on, any runtime error moves on to the next statement, so a failing dialog or
        ' export ends the handler without an error message.
        On Error Resume Next
        Dim answer As System.Windows.Forms.DialogResult = saveDialog.ShowDialog()
        If answer = DialogResult.OK And saveDialog.FileName.Trim() <> "" Then
            If CsvSupport.ExcelExport.ExportGridToFile(saveDialog.FileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' 4 + 256 + 32 means Yes/No buttons, second button as the default, and the
                ' question icon; the file is opened only on Yes.
                If (RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), 4 + 256 + 32, StringTable.GetString2(1720)) = MsgBoxResult.Yes) Then
                    AmountTools.AppHelpers.OpenFileExternally(saveDialog.FileName, "")
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Hides columns 15, 16, 19 and 20, builds a sort key in column 0, sorts, then scans the rows
    ''' in order, summing column 9 for each 7-character account and appending a total row and a
    ''' second row each time the account changes.
    ''' </summary>
    Private Sub GroupRowsByCode(ByRef grid As UC_FLEXGRID.UC_DataGridView)

        Dim rowIndex As Integer

        rowIndex = 0
        ProgressBar.Style = ProgressBarStyle.Marquee
        ProgressBar.Value = 30
        labeltop.Text = ""
        labelfondo.Text = StringTable.GetString2(130072)

        With grid

            .Visible = False

            .ColHidden(15) = True
            .ColHidden(16) = True
            .ColHidden(19) = True
            .ColHidden(20) = True

            .CellBack(0, 0, .RowCount - 1, .ColumCount - 1) = Color.White


            For rowIndex = 0 To .RowCount - 1

                Dim _data1$ = .TextMatrix(rowIndex, 1) & Space(8)
                Dim _data2 = .TextMatrix(rowIndex, 2) & Space(8)
                Dim _conto$ = .TextMatrix(rowIndex, 11) & Space(7)

                ' The key is the 7-character account from column 11, then column 2 and column 1
                ' each rearranged from positions 1-2/4-5/7-8 into 7-8/4-5/1-2; for example,
                ' "11/22/33" becomes "332211". The space padding keeps Mid in range on short
                ' cells.
                Dim sortKey$ = Mid(_conto$, 1, 7) & Mid(_data2, 7, 2) & Mid(_data2, 4, 2) & Mid(_data2, 1, 2) & Mid(_data1, 7, 2) & Mid(_data1, 4, 2) & Mid(_data1, 1, 2)
                .TextMatrix(rowIndex, 0) = sortKey$

            Next

            .SuspendLayout()
            grid.Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)

            .ResumeLayout()
            Me.Refresh()


            Dim _conto_memory As String = StringTable.GetString2(189192)
            Dim _conto_memory_Descr As String = ""
            Dim _tot_dare As Decimal = 0
            Dim xlast As Integer = 0
            rowIndex = 0
            ' lastRow is captured once, so the scan bound does not grow as rows are added inside
            ' the loop.
            Dim lastRow As Integer = .RowCount - 1

            ' The scan runs only with at least two rows; with zero or one row, no totals are
            ' added.
            If rowIndex < lastRow Then
                While True

                    If rowIndex Mod 15 = 0 Then
                        Me.Refresh()
                        ProgressBar.Refresh()
                    End If

                    Dim descr$ = If(rowIndex <= lastRow, .TextMatrix(rowIndex, 0), "")
                    Dim _conto$ = (descr & Space(7)).Substring(0, 7)


                    ' Rows without a full 7-character code are skipped and reset the running
                    ' total, except at lastRow, which always goes on to the grouping logic.
                    If (_conto$.Trim = "" Or _conto$.Trim.Length <> 7) And rowIndex < lastRow Then

                        rowIndex = rowIndex + 1
                        _tot_dare = 0

                    Else

                        If _conto_memory = StringTable.GetString2(189192) Then

                            _conto_memory = _conto$
                            _conto_memory_Descr = descr

                        End If

                        If _conto_memory = _conto$ And rowIndex <= lastRow Then


                            _conto_memory_Descr = descr

                            ' TOTALE DARE CONTO -------------
                            Try

                                Dim _conto2 As String = .TextMatrix(rowIndex, 2)
                                Dim _numberdoc = .TextMatrix(rowIndex, 4)
                                ' Strips one table string and replaces another with the first, so
                                ' that Val, which reads only a leading number, can parse the
                                ' amount.
                                Dim _importo$ = .TextMatrix(rowIndex, 9).Replace(StringTable.GetString2(584), "")
                                _importo = _importo.Replace(StringTable.GetString2(17202), StringTable.GetString2(584))

                                _tot_dare = _tot_dare + Val(_importo$)

                            Catch ex As Exception

                            End Try

                            rowIndex = rowIndex + 1

                        Else

                            ' On an account change, rowIndex is not advanced, so the same row is
                            ' read again on the next pass and counted in the new group.
                            _conto_memory = _conto$

                            ' No total is emitted when the change happens at row 0.
                            If rowIndex > 0 Then


                                Dim totalRow As Integer = .AddItem(_conto_memory_Descr & StringTable.GetString2(680196), -1)

                                .TextMatrix(totalRow, 8) = StringTable.GetString2(27600)
                                .TextMatrix(totalRow, 9) = _tot_dare.ToString(StringTable.GetString2(1490))

                                .CellBack(totalRow, 0, totalRow, .ColumCount - 1) = Color.WhiteSmoke
                                Dim blankRow As Object = .AddItem(_conto_memory_Descr & StringTable.GetString2(680204), -1)

                                .CellBack(blankRow, 0, blankRow, .ColumCount - 1) = Color.White


                            End If

                            _tot_dare = 0
                            _conto_memory_Descr = descr

                            If rowIndex > lastRow Or _conto$.Trim.Length <> 7 Then Exit While

                        End If

                        xlast = rowIndex

                    End If


                End While
            End If


        End With


        ' A second sort on column 0 runs after the totals and extra rows have been added.
        grid.Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)

        Me.Refresh()

        grid.Visible = True
        grid.Refresh()


    End Sub

    ''' <summary>
    ''' Runs only when the license check returns True; it clones FlexConti, reads header fields from
    ''' record 1, writes the clone to a temporary workbook, prints it and deletes it.
    ''' </summary>
    Private Sub PrintGridReport(sender As Object, e As EventArgs) Handles cmdPrint.Click

        If Activation.LicenseChecks.IsFieldEditable(StringTable.GetString2(104054), False) = True Then
            Dim Numero, Causale, Nominativo, Indirizzo, Font_DY, Riferimento As String

            Dim aLayout As UC_FLEXGRID.UC_DataGridView = New UC_FLEXGRID.UC_DataGridView()

            aLayout.SetGridStyle = 0
            aLayout.Clone(FlexConti)

            Dim Output As String

            ' The random name's extension is replaced with a table string, the file goes in the
            ' temp folder, and any existing file at that path is removed first.
            Output = System.IO.Path.GetRandomFileName

            Output = System.IO.Path.GetFileNameWithoutExtension(Output) + StringTable.GetString2(268026)
            Output = System.IO.Path.GetTempPath + Output
            If System.IO.File.Exists(Output) Then System.IO.File.Delete(Output)

            Data.BatchRunner.RunUnorderedBatch("", True)


            Apollo.ApolloAPI.sx_Go(1)

            Causale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()

            Riferimento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
            Numero = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
            Nominativo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
            Indirizzo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
            Font_DY = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()

            Dim Layout_StampaArch As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim
            Dim Layout_Tipo_Fattura As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
            Dim Layout_Tipo_Fattura2 As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim
            Dim Layout_Tipo_Riga_O As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim


            Apollo.ApolloAPI.sx_Close()

            With FlexConti

                Dim TEMPO_OVER As Boolean = True

                Dim K As Integer = 0

                Dim NumeroDocumento$ = "", RiferimentoDocumento$ = ""

                Dim Layout_intestazione As String = ""

                Dim Layout_PLF1 As String = ""

                RiferimentoDocumento = StringTable.GetString2(593110)

                ' An empty grid exits here, before any file has been written.
                If .RowCount = 0 Then Exit Sub

                Layout_intestazione = StringTable.GetString2(104234) & Riferimento & StringTable.GetString2(104250) & Numero & StringTable.GetString2(59918)


                Dim TextSerieDoc$ = ""

                Dim TextNumeroDoc$ = ""

                If Numero.Trim() <> "" Then TextNumeroDoc = StringTable.GetString2(104250) & Numero

                If Riferimento.Trim() <> "" Then TextSerieDoc = StringTable.GetString2(252540) & Riferimento


                Dim Note_Layout = ""

                Dim Progressivo = 0

                Dim Codice_causale As String = Causale
                Dim Layout_TestataDoc As String = RiferimentoDocumento

                Dim ClienteFornitoreani_descr As String = ""
                Dim ClienteFornitoreani_aCapo As Integer = 1

                Dim anno_movimento As String = ""

                ' Joins the name and trimmed archive layout, then the address and Font_DY, using
                ' the same table separator.
                Dim ClienteFornitoreani_sede As String = Trim(Nominativo & StringTable.GetString2(480) & Layout_StampaArch) & StringTable.GetString2(480) & Indirizzo & StringTable.GetString2(480) & Font_DY

                Progressivo = Progressivo + 1


                ' The sheet is written from the clone aLayout, not from the live grid.
                CsvSupport.ExcelExport.SaveGridToSheet(Output,
                                                        aLayout,
                                                        Progressivo,
                                                        TEMPO_OVER,
                                                        Codice_causale, Layout_TestataDoc,
                                                        ClienteFornitoreani_descr, ClienteFornitoreani_sede,
                                                        Layout_intestazione, Layout_PLF1,
                                                        True, 1, ClienteFornitoreani_aCapo,
                                                        anno_movimento, 0)

                If Output <> "" Then

                    ' Printing happens only if the save step actually created the file, and that
                    ' file is deleted right after printing.
                    If System.IO.File.Exists(Output) Then
                        Dim NewStruttPage = CsvSupport.ExcelExport.PrintExcelFile(Output, ClienteFornitoreani_aCapo, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, False, TEMPO_OVER, "")
                        ClienteFornitoreani_aCapo = NewStruttPage
                        System.IO.File.Delete(Output)
                    End If

                End If

            End With

        Else
        End If

    End Sub

End Class
End Namespace
