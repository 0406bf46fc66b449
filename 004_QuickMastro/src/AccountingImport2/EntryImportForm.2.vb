' Drives a bank-statement import screen: the import button checks the path, bank code and
' portfolio code, writes both codes through the sx_ calls, runs BuildBalanceSheet, then picks a
' loader from the file-type combo. Each loader fills FlexEC and shares the _creditTotal and
' _debitTotal totals with the summary labels. After loading, rows are sorted on column 1,
' descriptions are filled unless _isInitialized is set, and column 12 is coloured by
' ColorEmptyRows. FilterGridRows later trims the loaded grid by text or by a number, and
' ConfirmDeleteRange asks before deleting a range.
Imports System.Text
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Formatting
Imports Resources2

Namespace AccountingImport2
Partial Friend Class EntryImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are two modes: when the combo text starts with string-table entry 1474, the filter
    ''' text is matched case-insensitively inside columns 3 and 4; otherwise the number in
    ''' txtEsclude1 is compared with column 4. A numeric filter of 0, including text that Val reads
    ''' as 0, exits without filtering.
    ''' </summary>
    Private Sub FilterGridRows(sender As Object, e As EventArgs) Handles cmdApplica.Click
        Dim RigaDaCanc As Integer, Iniziale As Integer
        If Not cmbTipoFile.Text.StartsWith(StringTable.GetString2(1474)) Then
            Iniziale = Val(txtEsclude1.Text)
            If Iniziale = 0 Then Exit Sub
        ElseIf txtEsclude1.Text.Trim = "" Then
            Exit Sub
        End If
        ' Prog only moves forward when a row is kept, because RemoveItem shifts the next row into
        ' the same index. For example, if rows A, B and C are loaded and A and B are removed, C is
        ' tested at index 0 after two removals.
        Dim Prog As Integer = 0
        With FlexEC
            .Visible = False
            RigaDaCanc = 1
            Do While Prog <= .RowCount - 1
                If cmbTipoFile.Text.StartsWith(StringTable.GetString2(1474)) And txtEsclude1.Text.Trim <> "" Then
                    Dim strConto As String = .TextMatrix(Prog, 4).Trim
                    Dim strDesConto As String = .TextMatrix(Prog, 3).Trim
                    ' With OptionEscludi checked, rows containing the text in either column are
                    ' removed; otherwise only rows containing it in at least one column stay. The
                    ' match uses TrimEnd only, so leading spaces in the filter take part in the
                    ' search.
                    If OptionEscludi.Checked Then
                        If strConto.IndexOf(txtEsclude1.Text.TrimEnd, StringComparison.OrdinalIgnoreCase) >= 0 Or strDesConto.IndexOf(txtEsclude1.Text.TrimEnd, StringComparison.OrdinalIgnoreCase) >= 0 Then
                            .RemoveItem(Prog)
                        Else
                            Prog += 1
                        End If
                    Else
                        If strConto.IndexOf(txtEsclude1.Text.TrimEnd, StringComparison.OrdinalIgnoreCase) < 0 AndAlso strDesConto.IndexOf(txtEsclude1.Text.TrimEnd, StringComparison.OrdinalIgnoreCase) < 0 Then
                            .RemoveItem(Prog)
                        Else
                            Prog += 1
                        End If
                    End If
                Else
                    ' Val reads only the leading numeric part of the cell, so "123abc" compares as
                    ' 123 and a non-numeric cell as 0.
                    Dim IValue As Integer = Val(.TextMatrix(Prog, 4))
                    ' OptionDiverseDa removes the rows that differ, keeping only equal values. The
                    ' other option removes the equal rows instead. With Iniziale 5 and rows 5 and
                    ' 7, the first keeps 5 and the second keeps 7.
                    If OptionDiverseDa.Checked Then
                        If Iniziale <> IValue Then
                            .RemoveItem(Prog)
                        Else
                            Prog += 1
                        End If
                    Else
                        If Iniziale = IValue Then
                            .RemoveItem(Prog)
                        Else
                            Prog += 1
                        End If
                    End If
                End If
            Loop
            .Visible = True
        End With
    End Sub

    Private Sub ConfirmDeleteRange(sender As Object, e As EventArgs) Handles CmdDeleteRegistrazioni.Click
        ' The prompt shows the start and end fields joined by a string-table separator.
        ' DefaultButton2 makes No the default, so only an explicit Yes reaches the parameterless
        ' overload.
        Dim stringaCanc As String = txtDeleteINI.Text & StringTable.GetString2(59918) & txtDeleteEND.Text
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(544498) & stringaCanc, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub
        ConfirmDeleteRange()
    End Sub

    Private Sub SendToBankDevice(sender As Object, e As EventArgs) Handles cmdImport.Click
        ' The data frame is hidden first and shown again only when the load leaves at least one
        ' row.
        FrameGrigliaDati.Visible = False
        If txtPercorsoEC.Text.Trim = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544652), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            Exit Sub
        End If
        If Trim$(txtCodBanca.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544724), 16, StringTable.GetString2(1720))
            Exit Sub
        End If
        If Trim$(txtCodPortafoglio.Text) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544784), 16, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The bank code goes in after sx_Go(2) and the portfolio code after sx_Go(3), each
        ' converted by ToDefaultBytes. sx_Close ends the sequence before the balance build starts.
        Data.BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
        Call sx_Go(2)
        Call sx_Replace(StringTable.GetString2(320666), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodBanca.Text))
        Call sx_Go(3)
        Call sx_Replace(StringTable.GetString2(320666), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodPortafoglio.Text))
        Call sx_Close()

        Dim iRT As Integer
        Dim strDataFiltro As String = txtDataFiltro2.Text
        ' iRT is read after the call; a value of 3 closes everything with sx_CloseAll and stops
        ' the import before any file is read.
        ProcessRunner.BalanceReports5.BuildBalanceSheet(iRT, strDataFiltro, StringTable.GetString2(480), False, False, False, False)
        If iRT = 3 Then
            Call sx_CloseAll()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544870), 16, StringTable.GetString2(544952))
            Exit Sub
        End If

        ' A loader returning False stops here, so LoadFilterList and the row check run only after
        ' a successful load. SelectedIndex 0 with no matching prefix loads nothing.
        If cmbTipoFile.SelectedIndex = 1 Then If Not LoadEcFile() Then Exit Sub
        If cmbTipoFile.SelectedIndex = 2 Then If Not LoadCsvFile() Then Exit Sub
        If cmbTipoFile.SelectedIndex = 3 Then If Not LoadImportFile() Then Exit Sub
        If cmbTipoFile.Text.StartsWith(StringTable.GetString2(1474)) Then If Not ImportBankStatement() Then Exit Sub


        LoadFilterList(-1)

        If FlexEC.RowCount - 1 >= 0 Then
            FrameGrigliaDati.Visible = True
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(202576), 64, StringTable.GetString2(1720))
        End If

    End Sub

    ''' <summary>
    ''' Paths whose upper-cased name ends with either of two string-table suffixes are rejected.
    ''' Otherwise the whole file is read into one string, and characters 2 and 3 (Mid is 1-based)
    ''' must equal a marker string before parsing.
    ''' </summary>
    Private Function LoadEcFile() As Boolean
        On Error GoTo gesErr

        Dim strContenuto As String, fnn As Short
        If txtPercorsoEC.Text.ToUpper.EndsWith(StringTable.GetString2(37214)) Or txtPercorsoEC.Text.ToUpper.EndsWith(StringTable.GetString2(38000)) Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544968), 16, StringTable.GetString2(1720))
            Return False
        End If


        fnn = FreeFile()

        FileOpen(fnn, txtPercorsoEC.Text, OpenMode.Input)
        strContenuto = InputString(fnn, LOF(fnn))
        FileClose(fnn)
        ' The totals are reset here; the labels below show their values after ImportRecords
        ' returns.
        _creditTotal = System.Convert.ToDecimal(0)
        _debitTotal = System.Convert.ToDecimal(0)

        If Mid$(strContenuto, 2, 2) = StringTable.GetString2(545022) Then
            ' A False result from ImportRecords only warns; the grid is still shown and the
            ' function goes on to return True.
            If Not ImportRecords(strContenuto) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(545030), 48, StringTable.GetString2(1720))
            End If
            FrameGrigliaDati.Visible = True
            SSTab1.SelectedIndex = 1
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(544968), 16, StringTable.GetString2(1720))
            Return False
        End If


        lblTotaleDEBITO.Text = AmountFormatter.FormatDecimal(_debitTotal, 2)
        lblTotaleCREDITO.Text = AmountFormatter.FormatDecimal(_creditTotal, 2)
        ' The net label is credit minus debit: credit 100 and debit 40 show 60.
        lblTOTALE.Text = AmountFormatter.FormatDecimal(_creditTotal - _debitTotal, 2)

        If Not _isInitialized Then
            FillRowDescriptions()
        End If

        ColorEmptyRows()
        SyncCausaliCells()

        Call FlexEC.Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)

        Return True
' The handler shows the error text, then Resume Next continues with the statement after the one
' that failed.
gesErr:
        MsgBoxOverrides.MsgBox(Err.Description, 16, StringTable.GetString2(1720)) : Resume Next


    End Function

    ''' <summary>
    ''' A semicolon-separated file is read into a temporary grid that needs at least 7 columns. An
    ''' optional eighth column (index 7) is kept only when its value is exactly 7 characters long.
    ''' </summary>
    Private Function LoadCsvFile() As Boolean
        On Error GoTo gesErr

        'Controllo che sia un file CSV
        Dim strCompletoRicerca As String = txtPercorsoEC.Text
        Dim cFrmtImp As UC_FLEXGRID.UC_DataGridView = New UC_FLEXGRID.UC_DataGridView()
        CsvSupport.ExcelExport.LoadFileIntoGrid(strCompletoRicerca, cFrmtImp, True, ";"c)

        If cFrmtImp.ColumnCount < 7 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(545174) & cFrmtImp.ColumnCount.ToString & StringTable.GetString2(545296), 16, StringTable.GetString2(1720))
            Return False
        End If

        _creditTotal = System.Convert.ToDecimal(0)
        _debitTotal = System.Convert.ToDecimal(0)

        ' Rows from any earlier load are cleared so the totals and the grid describe only this
        ' file.
        FlexEC.Clear()
        FlexEC.RowCount = 0


        Dim AbbinaCDC As Boolean = False

        With cFrmtImp
            For i As Integer = 0 To .RowCount - 1
                ' Padding with 10 spaces and cutting to 10 gives a fixed width: "12345" gets 5
                ' trailing spaces, and a 12-character value keeps its first 10.
                Dim DataContabile As String = Mid$(.TextMatrix(i, 0).Trim & Space(10), 1, 10)
                Dim dataDocumento As String = Mid$(.TextMatrix(i, 1).Trim & Space(10), 1, 10)
                Dim strConto As String = .TextMatrix(i, 2).Trim
                Dim strDesConto As String = .TextMatrix(i, 3).Trim
                Dim quota As String = .TextMatrix(i, 4).Trim
                Dim strCentroDiCosto As String = .TextMatrix(i, 5).Trim
                Dim strNota As String = .TextMatrix(i, 6).Trim
                Dim chiaveCDC As String = ""
                'Controllo che la colonna 7, se esiste, sia il centro di costo associato
                If .ColumnCount > 7 Then
                    chiaveCDC = .TextMatrix(i, 7).Trim
                    If chiaveCDC.Length = 7 Then
                        AbbinaCDC = True
                    Else
                        chiaveCDC = ""
                    End If
                End If

                Dim tipoRegistrazione As String = StringTable.GetString2(58)
                Dim strOut As String = ""
                ' A non-empty column 2 makes the row a debit priced from column 2; otherwise
                ' column 3 gives a credit. Two Replace calls strip one string-table token, then
                ' turn a second token into the first before Val parses.
                If strConto <> "" Then
                    'DEBITO
                    Dim strQuota As String = strConto.Replace(StringTable.GetString2(584), "")
                    strQuota = strQuota.Replace(StringTable.GetString2(17202), StringTable.GetString2(584))
                    tipoRegistrazione = StringTable.GetString2(64)
                    ' Amounts of 16 or more characters are skipped, so strOut stays empty and
                    ' neither total changes.
                    If strQuota.Trim.Length < 16 Then
                        ' Debits are stored negative, while _debitTotal accumulates their positive
                        ' amount. A 40 debit adds 40.
                        Dim dImport As Decimal = Val(strQuota) * -1
                        ' Str$ keeps a leading space for non-negative values and a minus sign for
                        ' negative ones.
                        strOut = Str$(dImport)
                        _debitTotal -= dImport
                    End If
                Else
                    'Credito
                    Dim strQuota As String = strDesConto.Replace(StringTable.GetString2(584), "")
                    strQuota = strQuota.Replace(StringTable.GetString2(17202), StringTable.GetString2(584))
                    If strQuota.Trim.Length < 16 Then
                        Dim dImport As Decimal = Val(strQuota)
                        strOut = Str$(dImport)
                        _creditTotal += dImport
                    End If
                End If

                ' Each CSV row is appended: column 3 gets the cost centre, 4 the quota, 5 the
                ' signed amount, 6 the type and 12 the checked code.
                Dim r As Integer = FlexEC.AddItem(StringTable.GetString2(8578), -1)
                FlexEC.TextMatrix(r, 1) = DataContabile
                FlexEC.TextMatrix(r, 2) = dataDocumento
                FlexEC.TextMatrix(r, 3) = strCentroDiCosto 'Lo carichiamo alla Colonna CENTROCOSTO
                FlexEC.TextMatrix(r, 4) = quota
                FlexEC.TextMatrix(r, 5) = strOut
                FlexEC.TextMatrix(r, 6) = tipoRegistrazione
                FlexEC.TextMatrix(r, 12) = chiaveCDC
            Next
        End With

        FrameGrigliaDati.Visible = True
        SSTab1.SelectedIndex = 1

        lblTotaleDEBITO.Text = AmountFormatter.FormatDecimal(_debitTotal, 2)
        lblTotaleCREDITO.Text = AmountFormatter.FormatDecimal(_creditTotal, 2)
        lblTOTALE.Text = AmountFormatter.FormatDecimal(_creditTotal - _debitTotal, 2)

        ' Column 1 is selected before the sort that orders rows on the same column.
        FlexEC.Col = 1
        FlexEC.ColSel = 1

        FlexEC.Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)

        'Ho pensato ad attivare la colonna 12 solo se sono riuscito ad interpretarla con il giusto formato
        If AbbinaCDC Then LookupRowCodes()

        If Not _isInitialized Then
            FillRowDescriptions()
        End If

        ' Colouring runs after the code lookup and descriptions, so it reflects the final column
        ' 12.
        ColorEmptyRows()
        SyncCausaliCells()

        Return True
gesErr:
        MsgBoxOverrides.MsgBox(Err.Description, 16, StringTable.GetString2(1720)) : Resume Next

    End Function
    ''' <summary>
    ''' Each row's column 12 gets ErrorCellColor when it is blank after trimming, and _debitColor
    ''' otherwise.
    ''' </summary>
    Private Sub ColorEmptyRows()
        Dim codColore As String
        With FlexEC
            For i As Integer = 0 To .RowCount - 1
                codColore = Trim(.TextMatrix(i, 12))
                If codColore = "" Then
                    .CellBack(i, 12, i, 12) = ErrorCellColor
                Else
                    .CellBack(i, 12, i, 12) = _debitColor
                End If
            Next
        End With

    End Sub
End Class
End Namespace
