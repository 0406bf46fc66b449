' Maintains article price lists held in Apollo tables, using the FlexConti grid as the source.
' ApplyPriceChanges raises or lowers the prices shown in FlexConti by a percentage and writes them
' back. BrowseAndImportFile loads a semicolon-separated file into FlexImport, and
' SaveImportedPrices writes its price columns. RunFilteredImport fills FlexConti and exports it to
' a file. Every write path hides FlexConti behind a progress bar, opens the table through
' Data.BatchRunner, pads article codes with spaces to 13 characters before each seek, and ends by
' closing the table and calling NewSelectionClick to reset the selection.
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports SessionState
Imports ApolloFormatting

Namespace PriceListMaintenance
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' New price is old + old * percent / 100, rounded to AppState.PaymentTermsDays decimals; with
    ''' two decimals, 12.50 at 10 becomes 12.50 + 1.25 = 13.75. When the combo text equals
    ''' _extraPriceList, only grid column 3 is written, to a table sought by article code alone.
    ''' Otherwise columns from 4 are written, or the single column picked in cmbListino, to a table
    ''' sought by list code plus article code, inserting records that are missing.
    ''' </summary>
    Private Sub ApplyPriceChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCambiaPrezzi.Click
        Dim sCodart As String
        Dim sDestinazione As String
        Dim csPerc As Double
        Dim sondPerc As Decimal
        Dim caron As Decimal
        Dim ndata As Decimal
        Dim nriga As Integer
        Dim nFlexRow As Integer
        Dim nFlexcol As Integer
        Dim nIniCol As Integer
        Dim nFinecol As Integer
        Dim nCol As Integer
        Dim numriga As Integer
        Dim nPer As String
        Dim myTipo As String
        Dim nValo As Double
        Dim cValTrovato As String
        Dim sLetto As String
        Dim sListino As String
        Dim sCella As String
        ' An empty grid stops here, before the percentage is read or any confirmation is asked.
        If FlexConti.RowCount < 1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(213916), vbInformation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' Val reads only a leading number with a period as decimal separator, so "10,5" gives 10
        ' and "abc" gives 0. The zero check below rejects 0, and a negative value lowers prices.
        csPerc = Val(txtaliquota.Text)
        nPer = cmbListino.Text
        sDestinazione = ""
        If cmbListino.Visible = True Then
            ' The destination text is added to the confirmation only when a single list can be
            ' chosen in the combo.
            sDestinazione = StringTable.GetString2(213976) & nPer
        End If
        If csPerc = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(214156), vbInformation + vbOKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(214004) & CStr(csPerc) & StringTable.GetString2(214084) & sDestinazione, vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) <> vbYes Then
            Exit Sub
        End If
        ' The extra list can only be updated while the list combo is shown; otherwise the user is
        ' told and nothing is written.
        If nPer = _extraPriceList Then
            If cmbListino.Visible = False Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(214098), vbInformation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            Else
                FlexConti.Visible = False
                labeltop.Visible = True
                labelfondo.Visible = True
                ProgressBar.Visible = True
                labeltop.Text = StringTable.GetString2(130072)
                ProgressBar.Value = 1
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                Refresh()
                ' The progress denominator is rows minus one, kept at least 1. Since nriga starts
                ' at 3, the first row already shows a share: with 11 rows numriga is 10, so the
                ' first row shows 30%, and later rows are clamped at 100%.
                numriga = FlexConti.RowCount - 1
                If numriga = 0 Then
                    numriga = 1
                End If
                nriga = 3
                nFlexcol = 0
                nValo = -1
                Data.BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
                For nFlexRow = 0 To FlexConti.RowCount - 1
                    sCodart = Trim(FlexConti.TextMatrix(nFlexRow, 1))
                    'Progress Bar
                    If (nriga > 1) Or (nValo <> nFlexcol) Then
                        ' The percentage is clamped to 1..100, and the bar and label repaint only
                        ' when it differs from nValo. nValo starts at -1, so the first row always
                        ' repaints, and a long list repaints at most about a hundred times.
                        nFlexcol = Int(nriga / numriga * 100)
                        If nFlexcol = 0 Then
                            nFlexcol = 1
                        End If
                        If nFlexcol > 100 Then
                            nFlexcol = 100
                        End If
                        If nValo <> nFlexcol Then
                            ProgressBar.Maximum = 100
                            ProgressBar.Value = nFlexcol
                            labeltop.Text = StringTable.GetString2(130072)
                            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            nValo = nFlexcol
                            ProgressBar.Refresh()
                            labelfondo.Refresh()
                        End If
                    End If
                    nCol = 3
                    If sCodart <> "" Then
                        ' The cell is rewritten in formatted form and read back, so the percentage
                        ' is applied to the displayed, rounded value.
                        sCella = FlexConti.TextMatrix(nFlexRow, nCol)
                        FlexConti.TextMatrix(nFlexRow, nCol) = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(sCella))), AppState.PaymentTermsDays)
                        sCella = FlexConti.TextMatrix(nFlexRow, nCol)
                        caron = CDec(Val(AmountFormatter.NormalizeDecimalText(sCella)))
                        ' Padding to 13 characters matches the fixed-width article code stored in
                        ' the table.
                        sCodart = Mid(sCodart & Space(13), 1, 13)
                        ' Zero prices are skipped, so articles without a price keep none after the
                        ' change.
                        If caron <> 0 Then
                            ndata = CDec(CDbl(caron) * csPerc / 100)
                            ' Math.Round on a Decimal rounds halves to even, so 13.745 at two
                            ' decimals becomes 13.74, not 13.75.
                            sondPerc = Math.Round(caron + ndata, AppState.PaymentTermsDays)
                            If Apollo.ApolloAPI.sx_Seek(sCodart) Then
                                cValTrovato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                                ' The code read from the record is compared with the padded code,
                                ' so a successful seek only updates an exact article match.
                                If cValTrovato = sCodart Then
                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(28878), CDbl(sondPerc))
                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                        End If
                    End If
                    nriga = nriga + 1
                Next nFlexRow
                ' After the table is closed, the selection is reset and reloaded so the grid shows
                ' the stored prices.
                Apollo.ApolloAPI.sx_Close()
                NewSelectionClick(cmdNewSel, New System.EventArgs())
                ConfirmSelection(cmdSel, New System.EventArgs())
                MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), vbInformation + vbOKOnly, StringTable.GetString2(1720))
            End If
        Else
            FlexConti.Visible = False
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            labeltop.Text = StringTable.GetString2(130072)
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            Refresh()
            numriga = FlexConti.RowCount - 1
            If numriga = 0 Then
                numriga = 1
            End If
            nriga = 3
            nFlexcol = 0
            nValo = -1
            ' This branch works on the table opened by RunPrimaryIndexedBatch rather than the
            ' extra-column table.
            Data.BatchRunner.RunPrimaryIndexedBatch(StringTable.GetString2(70), True)
            For nFlexRow = 0 To FlexConti.RowCount - 1
                sCodart = Trim(FlexConti.TextMatrix(nFlexRow, 1))
                'Progress Bar
                If (nriga > 1) Or (nValo <> nFlexcol) Then
                    nFlexcol = Int(nriga / numriga * 100)
                    If nFlexcol = 0 Then
                        nFlexcol = 1
                    End If
                    If nFlexcol > 100 Then
                        nFlexcol = 100
                    End If
                    If nValo <> nFlexcol Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = nFlexcol
                        labeltop.Text = StringTable.GetString2(130072)
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                        nValo = nFlexcol
                        ProgressBar.Refresh()
                        labelfondo.Refresh()
                    End If
                End If
                ' With a visible combo, only column 4 + list number is processed, so list "2" maps
                ' to column 6. A number past the last column is skipped by the nCol < Cols check.
                If cmbListino.Visible = True Then
                    nIniCol = CInt(4 + Val(nPer))
                    nFinecol = CInt(4 + Val(nPer))
                Else
                    nIniCol = 4
                    nFinecol = FlexConti.Cols - 1
                End If
                If sCodart <> "" Then
                    For nCol = nIniCol To nFinecol
                        If nCol < FlexConti.Cols Then
                            sCella = FlexConti.TextMatrix(nFlexRow, nCol)
                            FlexConti.TextMatrix(nFlexRow, nCol) = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(sCella))), AppState.PaymentTermsDays)
                            ' The header is padded with 7 spaces before the first 7 characters are
                            ' taken. A short header such as "L1" gives "L1", and a longer one is
                            ' cut to 7 characters.
                            myTipo = FlexConti.Columns(nCol).HeaderText.ToString & Space(7)
                            sListino = Trim(myTipo.Substring(0, 7))
                            sCella = FlexConti.TextMatrix(nFlexRow, nCol)
                            caron = CDec(Val(AmountFormatter.NormalizeDecimalText(sCella)))
                            ' Repeating the padding for each column has no effect after the first
                            ' pass, since the code is already 13 characters long.
                            sCodart = Mid(sCodart & Space(13), 1, 13)
                            If caron <> 0 Then
                                ndata = CDec(CDbl(caron) * csPerc / 100)
                                sondPerc = Math.Round(caron + ndata, AppState.PaymentTermsDays)
                                ' The seek key is the list code padded to 7 characters followed by
                                ' the 13-character article code, 20 characters in all.
                                If Apollo.ApolloAPI.sx_Seek(Mid(sListino & Space(7), 1, 7) & sCodart) Then
                                    ' Starting at the sought record, consecutive records are
                                    ' updated while both the trimmed list field and the article
                                    ' field match. The loop stops at the first mismatch or at end
                                    ' of file.
                                    Do While Not Apollo.ApolloAPI.sx_Eof
                                        sLetto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(110632)).Trim()
                                        cValTrovato = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44398))
                                        If sLetto = sListino And cValTrovato = sCodart Then
                                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(31378), CDbl(sondPerc))
                                        Else
                                            Exit Do
                                        End If
                                        Apollo.ApolloAPI.sx_Skip(1)
                                    Loop
                                Else
                                    ' When no record exists for this list and article, a blank
                                    ' record is appended, its key fields are filled as bytes, the
                                    ' price is set and the record is committed.
                                    Apollo.ApolloAPI.sx_AppendBlank()
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110632), 1024, ByteConverter.ToDefaultBytes(sListino))
                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44398), 1024, ByteConverter.ToDefaultBytes(sCodart))
                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(31378), CDbl(sondPerc))
                                    Apollo.ApolloAPI.sx_Commit()
                                End If
                            End If
                        End If
                    Next nCol
                End If
                nriga = nriga + 1
            Next nFlexRow
            Apollo.ApolloAPI.sx_Close()
            NewSelectionClick(cmdNewSel, New System.EventArgs())
            ConfirmSelection(cmdSel, New System.EventArgs())
            MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), vbInformation + vbOKOnly, StringTable.GetString2(1720))
        End If
    End Sub
    Private Sub CloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Because nName is ByRef, the caller's variable is trimmed in place. An empty value returns 0;
    ''' any other text is converted implicitly to Double.
    ''' </summary>
    Private Function ParseNumeric(ByRef nName) As Double
        nName = Trim(nName)
        If nName <> "" Then
            ParseNumeric = nName
        Else
            Return 0
        End If
    End Function
    Private Sub ImportButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        BrowseAndImportFile()
    End Sub
    ''' <summary>
    ''' The On Error handler stays active while SaveImportedPrices runs, so errors raised there also
    ''' land here. The handler closes every table and shows FlexConti again.
    ''' </summary>
    Private Sub BrowseAndImportFile()
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim dRes As DialogResult
        With OpenFileDialog1
            .Filter = StringTable.GetString2(214202)
            .DefaultExt = StringTable.GetString2(214366)
            .Title = StringTable.GetString2(214376)
        End With
        On Error GoTo ImportazionePrezzi_Errore

        dRes = OpenFileDialog1.ShowDialog()
        If dRes = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName.Trim() <> "" Then
            Dim nfilename As String
            nfilename = OpenFileDialog1.FileName.Trim()
            ' FlexImport is emptied first so that rows and columns from an earlier import do not
            ' mix with the new file.
            FlexImport.RowCount = 0
            FlexImport.Cols = 0
            CsvSupport.ExcelExport.LoadFileIntoGrid(nfilename, FlexImport, True, ";"c)
            SaveImportedPrices()
        End If
        Exit Sub
ImportazionePrezzi_Errore:
        Apollo.ApolloAPI.sx_CloseAll()
        MsgBoxOverrides.MsgBox(StringTable.GetString2(214430), vbInformation + vbOKOnly, StringTable.GetString2(1720))
        FlexConti.Visible = True
    End Sub
    ''' <summary>
    ''' Each FlexImport row holds the article code in column 0 and prices from column 2 onward. Each
    ''' price column becomes its own list, whose key is a fixed prefix followed by the column index,
    ''' so column 2 yields prefix &amp; "2". With 5 columns, every row that has a code writes 3
    ''' prices.
    ''' </summary>
    Private Sub SaveImportedPrices()
        Dim nPr As Decimal
        Dim myStr As String
        Dim nCd As Decimal
        Dim ncol As Integer
        Dim sPer As String
        Dim sCodart As String
        Dim nriga As Integer
        Dim numriga As Integer
        Dim nvalo As Integer
        Dim sAzione As String
        Dim nFlexRow As Integer, nNumeroPrezziAggiornati As Integer, nFlexcol As Integer

        With FlexImport
            If .RowCount = 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(214556), vbInformation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            ' At least three columns are required: code, the second column, and one price.
            If .Cols - 1 < 2 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(214608), vbInformation + vbOKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
        End With
        ' Declining the confirmation restores the grid and writes nothing.
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(214838), vbQuestion + vbYesNo + vbDefaultButton2, StringTable.GetString2(1720)) <> vbYes Then
            FlexConti.Visible = True
            Exit Sub
        End If
        FlexConti.Visible = False
        With FlexImport
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            labeltop.Text = StringTable.GetString2(130072)
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            nNumeroPrezziAggiornati = 0
            Refresh()
            numriga = .RowCount - 1
            If numriga = 0 Then
                numriga = 1
            End If
            nriga = 3
            nFlexcol = 0
            nvalo = -1
            Data.BatchRunner.RunPrimaryIndexedBatch(StringTable.GetString2(70), True)
            For nFlexRow = 0 To .RowCount - 1
                sCodart = Trim(.TextMatrix(nFlexRow, 0))
                sPer = Trim(.TextMatrix(nFlexRow, 1))
                If (nriga > 1) Or (nvalo <> nFlexcol) Then
                    nFlexcol = Int(nriga / numriga * 100)
                    If nFlexcol = 0 Then
                        nFlexcol = 1
                    End If
                    If nFlexcol > 100 Then
                        nFlexcol = 100
                    End If
                    If nvalo <> nFlexcol Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = nFlexcol
                        labeltop.Text = StringTable.GetString2(130072)
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                        nvalo = nFlexcol
                        ProgressBar.Refresh()
                        labelfondo.Refresh()
                    End If
                End If
                If sCodart <> "" Then
                    sCodart = Mid(sCodart & Space(13), 1, 13)
                    ' The work area given by Data.BatchRunner.Counter64 is selected before each
                    ' row's seeks.
                    Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                    For ncol = 2 To .Cols - 1
                        myStr = .TextMatrix(nFlexRow, ncol)
                        ' Blank or non-numeric cells become 0 through Val, and are still written
                        ' and counted as updated prices.
                        nCd = CDec(Val(AmountFormatter.NormalizeDecimalText(myStr)))
                        sAzione = StringTable.GetString2(31362) & CStr(ncol)
                        nPr = Math.Round(nCd, AppState.PaymentTermsDays)
                        ' An existing record only has its price overwritten; a missing one is
                        ' appended with its list and article key fields.
                        If Apollo.ApolloAPI.sx_Seek(sAzione & sCodart) Then
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(31378), CDbl(nPr))
                        Else
                            Apollo.ApolloAPI.sx_AppendBlank()
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(110632), 1024, ByteConverter.ToDefaultBytes(sAzione))
                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(44398), 1024, ByteConverter.ToDefaultBytes(sCodart))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(31378), CDbl(nPr))
                        End If
                        Apollo.ApolloAPI.sx_Commit()
                        ' The total shown at the end counts every cell written, one per price
                        ' column of each row that has a code.
                        nNumeroPrezziAggiornati = nNumeroPrezziAggiornati + 1
                    Next ncol
                End If
                nriga = nriga + 1
            Next nFlexRow
            ' All tables are closed before the selection is reset and the count is reported.
            Apollo.ApolloAPI.sx_CloseAll()
            NewSelectionClick(cmdNewSel, New System.EventArgs())
            MsgBoxOverrides.MsgBox(StringTable.GetString2(215040) & CStr(nNumeroPrezziAggiornati) & StringTable.GetString2(215120), vbInformation + vbOKOnly, StringTable.GetString2(1720))
        End With
        FlexConti.Visible = True
    End Sub
    ''' <summary>
    ''' Resets the screen for a new choice: frameTop is re-enabled and shown, the grid is rebuilt
    ''' and cleared, the group lists are refilled, and OptListini becomes the default option.
    ''' </summary>
    Private Sub NewSelectionClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewSel.Click
        frameTop.Enabled = True
        SetupPriceListGrid()
        FlexConti.Clear()
        frameTop.Visible = True
        FillGroupLists()
        OptListini.Checked = True
        OptListini.Focus()
    End Sub

    ''' <summary>
    ''' Frame2 is shown before the checks run, so it stays visible even when a check fails. A
    ''' customer selection needs txtCliente, and a group selection needs cmbGruppo. Only then does
    ''' RefreshListing reload the grid.
    ''' </summary>
    Private Sub ConfirmSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSel.Click
        Frame2.Visible = True
        If OptCliente_.Checked = True Then
            If Trim(txtCliente.Text) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(215142), vbExclamation + vbOKOnly, StringTable.GetString2(53912))
                txtCliente.Focus()
                Exit Sub
            End If
        End If
        If OptGruppoClienti.Checked = True Then
            If Trim(cmbGruppo.Text) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(215244), vbExclamation + vbOKOnly, StringTable.GetString2(53912))
                cmbGruppo.Focus()
                Exit Sub
            End If
        End If
        RefreshListing()
    End Sub
#Region " CARICAMENTO FORM "


    ''' <summary>
    ''' The form stays hidden while the grid is set up, filled with price rows and given its price
    ''' columns. ExportGridToFile then writes whatever FlexConti holds after these steps to cArch.
    ''' </summary>
    Public Sub RunFilteredImport(ByVal cArch As String, ByVal VariazionePerc As Boolean)
        Me.Visible = False
        SetupPriceListGrid()
        FlexConti.Visible = False
        ImportPriceRows()
        BuildPriceColumns()
        CsvSupport.ExcelExport.ExportGridToFile(cArch, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
    End Sub


#End Region

End Class
End Namespace
