' Builds the declaration form's tab pages and grids from configuration flags and open data tables.
' LoadTabValues writes each monthly and quarterly tab's number, drops the tabs whose character in
' the flag strings _codeFormatA and _codeFormatB is not "1", and fills the header fields. It then
' opens the report tables, fills the month-12 and quarter-4 grids through FillGridRows, and may
' copy quarter 4 into quarter 5 and extend it. Finally it closes the tables and recalculates
' totals when both grids were filled.
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports mrTextbox
Imports Microsoft.Web.WebView2.Core
Imports Data
Imports SessionState

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits System.Windows.Forms.Form

    ' Month numbers of the VP tabs; a tab's character in the month flags is "1" when it is used.
    Private Const MESE_GENNAIO As String = "1", MESE_FEBBRAIO As String = "2", MESE_MARZO As String = "3", MESE_APRILE As String = "4"
    Private Const MESE_MAGGIO As String = "5", MESE_GIUGNO As String = "6", MESE_LUGLIO As String = "7", MESE_AGOSTO As String = "8"
    Private Const MESE_SETTEMBRE As String = "9", MESE_OTTOBRE As String = "10", MESE_NOVEMBRE As String = "11", MESE_DICEMBRE As String = "12"
    ' Payment frequency handed to FillGridRows: "S" monthly, "C" quarterly.
    Private Const VERSAMENTOMENSILE As String = "S", VERSAMENTOTRIMESTRALE As String = "C"

    Private Sub LoadTabValues()
        txtMeseVP1.Text = MESE_GENNAIO
        txtMeseVP2.Text = MESE_FEBBRAIO
        txtMeseVP3.Text = MESE_MARZO
        txtMeseVP4.Text = MESE_APRILE
        txtMeseVP5.Text = MESE_MAGGIO
        txtMeseVP6.Text = MESE_GIUGNO
        txtMeseVP7.Text = MESE_LUGLIO
        txtMeseVP8.Text = MESE_AGOSTO
        txtMeseVP9.Text = MESE_SETTEMBRE
        txtMeseVP10.Text = MESE_OTTOBRE
        txtMeseVP11.Text = MESE_NOVEMBRE
        txtMeseVP12.Text = MESE_DICEMBRE

        'Cancellazione Tab non attivi
        '*********************************************
        If Mid(_codeFormatA, 1, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_1)
        ' Mid returns an empty string when the position lies past the end of the string. A flag
        ' string shorter than twelve characters therefore removes the trailing tabs. For example,
        ' "000000000001" keeps only _Tab_VP_12.
        If Mid(_codeFormatA, 2, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_2)
        If Mid(_codeFormatA, 3, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_3)
        If Mid(_codeFormatA, 4, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_4)
        If Mid(_codeFormatA, 5, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_5)
        If Mid(_codeFormatA, 6, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_6)
        If Mid(_codeFormatA, 7, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_7)
        If Mid(_codeFormatA, 8, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_8)
        If Mid(_codeFormatA, 9, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_9)
        If Mid(_codeFormatA, 10, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_10)
        If Mid(_codeFormatA, 11, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_11)
        If Mid(_codeFormatA, 12, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_VP_12)

        'Trimestri
        txtTrimestreTrim1.Text = MESE_GENNAIO
        txtTrimestreTrim2.Text = MESE_FEBBRAIO
        txtTrimestreTrim3.Text = MESE_MARZO
        txtTrimestreTrim4.Text = MESE_APRILE
        txtTrimestreTrim5.Text = MESE_MAGGIO


        ' The progressive number comes from GetNextNumber, called with a wildcard built on the
        ' archive key. It fills the header's unique-progressive field.
        Dim sFileSel As String = AppState.ArchiveKey + "*.*"
        Dim sProgressivoUnivoco As String
        sProgressivoUnivoco = GetNextNumber(sFileSel)


        '*******************
        ' ****  Testata  ***
        '*******************

        txtCodPaese.Text = StringTable.GetString2(8586)
        txtIdentificativoSogg.Text = txtCodFiscaleContrib.Text
        txtTipologiaFile.Text = "1"
        txtProgressivoUnivoco.Text = sProgressivoUnivoco


        Dim i, Mese As Integer
        ' Takes four characters starting at position 7 of the currency code. For "ABCDEFGHIJ" this
        ' gives "GHIJ", and Mid(AnnoImposta, 3, 2) is then "IJ", which the next line compares with
        ' ClientNote.
        Dim AnnoImposta As String = Mid(AppState.CurrencyCode, 7, 4)
        Dim sSQL As String

        ' When the unit matches the table string or the two-character suffix differs from
        ' ClientNote, a per-client file is opened. Its index is stored in LastIndexFourth, which
        ' the reads and closes below select. Otherwise the report code column table is opened
        ' instead.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(AnnoImposta, 3, 2) <> AppState.ClientNote Then
            sSQL = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(AnnoImposta, 3, 2)
            BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(sSQL, "", StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportCodeColumnTable("", True)
        End If

        BatchRunner.OpenReportExtraColumnAATable("", True)

        'sezione VP
        '****************************************************************************************************
        Dim Ritorno As String = ""

        'VP12
        '*****
        If _hasPendingChanges Then
            i = 1
            Mese = 12
            FillGridRows(i, Mese, VERSAMENTOMENSILE)
            ' Month 12's flag reuses MESE_GENNAIO as the "1" marker. When the flag is set, cell
            ' (11,3) of the filled grid is overwritten with "2".
            If Mid(_codeFormatA, 12, 1) = MESE_GENNAIO Then gridVP12.TextMatrix(11, 3) = MESE_FEBBRAIO
        End If


        'Trimestrali
        '************
        If _isAlternateLayout Then
            i = 1
            Mese = 4
            FillGridRows(i, Mese, VERSAMENTOTRIMESTRALE)
        End If
        ' Either quarter 4 or quarter 5 being active sets the same cell of gridTRIM4. Quarter 5
        ' needs it because its grid is copied from gridTRIM4 below.
        If _isAlternateLayout Then
            If Mid(_codeFormatB, 4, 1) = MESE_GENNAIO Then gridTRIM4.TextMatrix(11, 3) = MESE_FEBBRAIO
            If Mid(_codeFormatB, 5, 1) = MESE_GENNAIO Then gridTRIM4.TextMatrix(11, 3) = MESE_FEBBRAIO
        End If


        'Aggiunta riga annuale

        If _isAlternateLayout Then
            If Mid(_codeFormatB, 5, 1) = MESE_GENNAIO Then

                'Copia del Trimestre 4 in Trimestre 5
                '************************************
                Dim iRow, iCol As Integer
                With gridTRIM4
                    ' The loop copies every cell of gridTRIM4 except row 5, so gridTRIM5 must
                    ' already have at least as many rows and columns as gridTRIM4.
                    For iRow = 0 To .RowCount - 1
                        For iCol = 0 To .ColumnCount - 1
                            If iRow = 5 Then Continue For

                            gridTRIM5.TextMatrix(iRow, iCol) = gridTRIM4.TextMatrix(iRow, iCol)
                        Next
                    Next
                End With

                'Aggiunta riga annuale
                With gridTRIM5
                    .TextMatrix(12, 3) = " "
                    .TextMatrix(12, 5) = " "

                    ' Rows are added only when the last row index is below 14. This keeps a later
                    ' call from appending the annual block a second time. A 14-row grid gains rows
                    ' 14 to 19: a blank row, the heading and four code rows.
                    If .RowCount - 1 < 14 Then
                        gridTRIM5.ClearMergeCells(-1)
                        gridTRIM5.AddItem(" ", -1)
                        gridTRIM5.AddItem("5. SOMME A DEBITO VERSATE CON IL MOD F24", -1)
                        Dim sTemp As String = "1985"
                        gridTRIM5.AddItem("  " & sTemp & "  |" & sTemp, -1)
                        sTemp = "1986"
                        gridTRIM5.AddItem("  " & sTemp & "  |" & sTemp, -1)
                        sTemp = "1988"
                        gridTRIM5.AddItem("  " & sTemp & "  |" & sTemp, -1)
                        sTemp = "1989"
                        gridTRIM5.AddItem("  " & sTemp & "  |" & sTemp, -1)

                        ' The merge, colour and font ranges start at row 15 and assume the six
                        ' rows above were appended to a 14-row grid. Rows 16 to 19 hold the four
                        ' code rows.
                        gridTRIM5.SetMergeCells(16, 1, 2)
                        gridTRIM5.SetMergeCells(17, 1, 2)
                        gridTRIM5.SetMergeCells(18, 1, 2)
                        gridTRIM5.SetMergeCells(19, 1, 2)
                        gridTRIM5.CellFore(15, 1, 19, 2) = Color.FromArgb(64, 64, 64)
                        gridTRIM5.CellFont(15, 1, 19, 2, 7) = FontStyle.Regular
                        gridTRIM5.CellBack(15, 1, 19, .ColumnCount - 1) = _highlightColor
                    End If

                    gridTRIM5.TextMatrix(10, 5) = " "
                    gridTRIM5.CellBack(10, 5, 10, 5) = .RowHeadersDefaultCellStyle.BackColor
                    gridTRIM5.CellAlign(10, 5, 10, 5) = DataGridViewContentAlignment.MiddleCenter
                    gridTRIM5.TextMatrix(14, 2) = "IMPOSTA/CREDITO (da T1, col. 3, rigo 14)"
                    gridTRIM5.CellFont(14, 2, 14, 2, 7) = FontStyle.Regular
                    gridTRIM5.CellBack(14, 0, 14, .ColumnCount - 1) = _highlightColor
                End With

                'Caricamento T5 (sempre perchè è una riga sempre visibile)
                '**********************************************************
                Dim slab As Double

                ' The per-client area opened earlier is selected and positioned before record 5's
                ' amount and code are read.
                sx_Select(BatchRunner.LastIndexFourth)
                sx_Go(5)
                slab = sx_GetDouble("imp")
                Ritorno = sx_GetString("BV").Trim

            End If
        End If
        ' Both areas are closed whether or not they were read. Each is selected first because
        ' sx_Close acts on the selected area.
        sx_Select(BatchRunner.LastIndexFourth)
        sx_Close()

        sx_Select(BatchRunner.ReportExtraColumnAAArea)
        sx_Close()

        ' Totals are recalculated only when both the month-12 and the quarterly grids were filled
        ' above.
        If _hasPendingChanges And _isAlternateLayout Then UpdateTotals()

        ' Without a declarant fiscal code, the role code is cleared.
        If Me.txtCodFiscaleDichiarante.Text.Trim = "" Then Me.txtCodCaricaDic.Text = ""

        ' A non-blank intermediary fiscal code ticks the signature box. When the intermediary
        ' radio button is chosen, it also sets the commitment date to today.
        If Me.txtCodFiscaleIntermediario.Text.Trim <> "" Then
            Me.chkFirmaInterm.Checked = True
            If Me.RB_PredInterm.Checked = True Then Me.txtDataImpegno.Text = Today.ToShortDateString
        End If

        '******************
        'cancella tab non attivi

        If Mid(_codeFormatB, 1, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_TRIM_1)
        ' Quarterly tabs are removed only here, after their grids have been filled and copied, so
        ' inactive grids are still populated. Quarter 4's grid is filled even when its own tab is
        ' removed, because quarter 5 copies from it.
        If Mid(_codeFormatB, 2, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_TRIM_2)
        If Mid(_codeFormatB, 3, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_TRIM_3)
        If Mid(_codeFormatB, 4, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_TRIM_4)
        If Mid(_codeFormatB, 5, 1) <> MESE_GENNAIO Then ssTabPage1.TabPages.Remove(_Tab_TRIM_5)

        '******************


    End Sub

End Class
End Namespace
