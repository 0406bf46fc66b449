' GenerateReport fills the flexRegistro grid with one row per record of a filtered work table. A
' label chosen by CurrentStep is built into the filter text, and the run stops early if nothing
' matches or if ModeRouter returns 3. For each record it looks up a payment code in the Setting144
' area and slices fixed-position fields out of packed strings. It then walks nine numbered
' movement slots to build totals, reads registry details and appends a separator-joined row with
' styled combo cells. The method switches work areas often, so every read depends on the sx_Select
' that comes before it.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace FiscalExport
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs from start to finish in one call and leaves the grid kept or cleared depending on what
    ''' ValidateAndSaveRecords returns at the end.
    ''' </summary>
    Public Sub GenerateReport()

        ' These two calls run before any table is opened or filtered below.
        InitializeLookups()
        LoadFormData()

        Dim sQuery As String
        Dim xTIPO_STAMPA As String

        Dim sPagament As String
        Dim sNumero_doc As String
        Dim cData_doc As String
        Dim cCausale As String
        Dim sCodice_anag As String
        Dim sValore As String
        Dim sQuantita As String
        Dim sIdcond As String
        Dim sKo_valore As String
        Dim cIndice_pre As String
        Dim cIndice_Rigo As String
        Dim nnn As Integer
        Dim cTest_indice As String

        Dim cCausale_norm As String
        Dim cTipo_registrazione As String
        Dim cAnegre As String
        Dim cRegistra_ivato As String
        Dim cRegistra_ivatoPa As String
        Dim cRegistra_ivatoIf As String
        Dim cCausale_cg2 As String
        Dim cData_mast As String
        Dim cData_doc_db As String
        Dim cData_scad_db As String
        Dim cData_mast_g As String
        Dim cData_reg As String
        Dim cData_scad As String
        Dim cData_doc_g As String
        Dim sTipo_mov As String
        Dim cIndice_col As String
        Dim sKo_upper As Decimal
        Dim uTotale_Movimento As Decimal
        Dim nTotale_pred As Decimal
        Dim nTotale_agg As Decimal

        Dim sTest_mov As String
        Dim sMov_pre As String
        Dim cDay_mov As String
        Dim nImp_residuo As Decimal
        Dim sTest_mov_sup As String
        Dim cDescrizione_Orig As String
        Dim cImporto_dec As String
        Dim sSegno_mov As String
        Dim tb As String

        Dim cAnagForlif As String
        Dim cAnagCoNome As String
        Dim cCFanagrafica As String
        Dim cAnagPiva As String
        Dim cRag_soc As String
        Dim cDt_txt As String
        Dim cPI_txt As String
        Dim cCitta_txt As String

        Dim cImporto_pagato As String
        Dim cCausale_rd As String
        Dim cNumero_doc As String
        Dim cTipo_rd As String
        Dim cCodice_anag As String
        Dim cDecodifica_anag As String
        Dim cData_doc_rd As String
        Dim cRigo_rd As String
        Dim cCausale_cg As String
        Dim cNum_mov As String
        Dim cData_mast_rd As String
        Dim sDocumento As String
        Dim cDescrizione As String
        Dim cIndetraibile As String
        Dim cPos_clifor As String
        Dim cBuffer As String

        Dim nAgg_piu As Decimal
        Dim nAgg_meno As Decimal

        Dim nTask As Integer
        Dim nTag19 As Integer
        Dim nTotRighe As Integer
        Dim nErrore As Integer
        Dim nContaControPa As Integer

        ' These arrays are declared with an upper bound of 9, so they hold indices 0 to 9. The
        ' slot loops write at nnn (1 to 9) or at nSkip (nnn - 1, so 0 to 8); for example, nnn = 3
        ' gives nSkip = 2.
        Dim cNumero_Fatt(9) As String
        Dim cDescrizione_pa(9) As String
        Dim cTest_mov(9) As Accounting.RecordExporter.FixedCharLayoutOne

        nContaControPa = 0
        nErrore = 0

        ' This default remains in place when CurrentStep is not 1 to 4. Step 1 pads its label with
        ' three spaces, and steps 2 to 4 pad theirs with two.
        xTIPO_STAMPA = Resources2.StringTable.GetString2(132828) & Space(3)

        If CurrentStep = 1 Then
            xTIPO_STAMPA = Resources2.StringTable.GetString2(132828) & Space(3)
        ElseIf CurrentStep = 2 Then
            xTIPO_STAMPA = Resources2.StringTable.GetString2(132836) & Space(2)
        ElseIf CurrentStep = 3 Then
            xTIPO_STAMPA = Resources2.StringTable.GetString2(132846) & Space(2)
        ElseIf CurrentStep = 4 Then
            xTIPO_STAMPA = Resources2.StringTable.GetString2(132856) & Space(2)
        End If

        ' All three batch areas are opened before the filter, because later code selects them by
        ' their area numbers.
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        Data.BatchRunner.RunOrderedPageBatch("", True)
        Data.BatchRunner.OpenReportExtraColumnALTable("", True)

        ' The filter text is a fixed prefix, then the step label, then a fixed suffix.
        sQuery = Resources2.StringTable.GetString2(251548) & xTIPO_STAMPA & Resources2.StringTable.GetString2(1978)

        sx_SetFilter(sQuery)
        sx_GoTop()

        ' If the filtered set is empty, every area is closed and the user is warned before
        ' anything reaches the grid.
        If sx_Eof() <> 0 Then
            sx_CloseAll()
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(90196), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' nTag19 is set only when the row count is nonzero, and otherwise keeps its default of 0.
        ' For example, a HeaderRowHeight of 2 and 10 rows give 12.
        nTotRighe = CInt(sx_GetDouble(Resources2.StringTable.GetString2(134974)))
        If nTotRighe <> 0 Then nTag19 = SessionState.AppState.HeaderRowHeight + nTotRighe
        nTask = 0
        ' nTask is reset to 0 before the call and checked afterwards. A value of 3 closes the
        ' areas and the form without building any rows.
        ModeRouting.ModeRouter.ApplyMode(nTag19, nTask, Resources2.StringTable.GetString2(480))
        If nTask = 3 Then
            sx_CloseAll()
            Me.Close()
            Exit Sub
        End If

        ' The main loop walks this area. It is reselected before each skip because the body
        ' switches to other areas.
        sx_Select(Data.BatchRunner.LastIndexThird)
        sx_GoTop()

        Dim nSalta As Boolean
        Dim cCausale_cg_d(10) As String
        Dim cMov_fatt(10) As String
        Dim sDescrizione_Orig(10) As String

        ' The exit test sits at the bottom, so the body runs once before sx_Eof is checked.
        Do While True

            sPagament = sx_GetString(Resources2.StringTable.GetString2(134854))
            sNumero_doc = sx_GetString(Resources2.StringTable.GetString2(134900))
            cData_doc = sx_GetString(Resources2.StringTable.GetString2(134882))
            cCausale = sNumero_doc
            sCodice_anag = sx_GetString(Resources2.StringTable.GetString2(134958))
            sValore = sx_GetString(Resources2.StringTable.GetString2(134916))
            nTotRighe = CInt(sx_GetDouble(Resources2.StringTable.GetString2(134974)))
            sQuantita = CStr(nTotRighe + SessionState.AppState.HeaderRowHeight)

            sValore = Mid(sValore, 1, 1)
            ' The packed code holds a 7-character code at positions 1 to 7, a 9-character encoded
            ' amount at 8 to 16, and a one-character index at 17.
            sIdcond = Mid(sCodice_anag, 1, 7)

            Dim nSkip As Short
            Dim sWa_r As String

            sKo_valore = CStr(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sCodice_anag, 8, 9))))
            cIndice_pre = Mid(sCodice_anag, 17, 1)
            cIndice_Rigo = sx_GetString(Resources2.StringTable.GetString2(132866))
            ' Reads the nine numbered columns (prefix followed by 1 to 9) into cNumero_Fatt(1) to
            ' cNumero_Fatt(9).
            For nnn = 1 To 10 - 1
                nSkip = CShort(nnn - 1)
                cTest_indice = Resources2.StringTable.GetString2(134940) & Trim(Str(nnn))
                cNumero_Fatt(nnn) = sx_GetString(cTest_indice)
            Next
            sx_Select(Data.BatchRunner.Setting144)
            sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
            ' A payment code that is missing from Setting144 under this order closes every area,
            ' shows the normalized code in a dialog and closes the form, so no further records are
            ' processed.
            If sx_Seek(sPagament) = 0 Then
                sx_CloseAll()
                Dim m_fw As New Dialogs.MessageDialog
                m_fw.lblTesto.Text = Resources2.StringTable.GetString2(251568) & Formatting.AmountFormatter.NormalizeTextSafe(sPagament)
                m_fw.ShowDialog()
                Me.Close()
                Exit Sub
            End If

            sWa_r = sx_GetString(Resources2.StringTable.GetString2(135010))

            cCausale_norm = Formatting.AmountFormatter.NormalizeText(sWa_r)
            cTipo_registrazione = sx_GetString(Resources2.StringTable.GetString2(135128))
            cAnegre = sx_GetString(Resources2.StringTable.GetString2(135022)).Trim()
            cRegistra_ivato = sx_GetString(Resources2.StringTable.GetString2(134866))
            cRegistra_ivatoPa = sx_GetString(Resources2.StringTable.GetString2(134882))
            cRegistra_ivatoIf = sx_GetString(Resources2.StringTable.GetString2(132866))
            cCausale_cg2 = sx_GetString(Resources2.StringTable.GetString2(135036))

            cData_mast = sx_GetString(Resources2.StringTable.GetString2(135108))

            ' Each of these three lines splits an eight-character value into 2 + 2 + 4 pieces
            ' joined by the separator string. For example, "12345678" becomes "12", "34" and
            ' "5678" with the separator between them.
            cData_doc_db = Mid(cRegistra_ivato, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(cRegistra_ivato, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(cRegistra_ivato, 5, 4)
            cData_scad_db = Mid(cData_doc, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(cData_doc, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(cData_doc, 5, 4)
            cData_mast_g = Mid(cRegistra_ivatoPa, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(cRegistra_ivatoPa, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(cRegistra_ivatoPa, 5, 4)
            cData_reg = cData_doc_db
            cData_scad = cData_scad_db
            cData_doc_g = cData_mast_g

            sCodice_anag = sx_GetString(Resources2.StringTable.GetString2(135150))

            ' This uses the same packed layout as above. When position 17 is blank, the index
            ' falls back to the character at position 30.
            sTipo_mov = Mid(sCodice_anag, 1, 7)
            cIndice_col = Mid(sCodice_anag, 17, 1)
            If Trim(cIndice_col) = "" Then
                cIndice_col = Mid(sCodice_anag, 30, 1)
            End If
            sKo_upper = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(sCodice_anag, 8, 9)))

            sCodice_anag = sx_GetString(Resources2.StringTable.GetString2(135150))
            ' These totals restart for every record. nAgg_piu and nAgg_meno are never reset, so
            ' they keep accumulating across all records.
            uTotale_Movimento = 0
            nTotale_pred = 0
            nTotale_agg = 0

            Dim xAccount As New DateFormatter
            ' Handles the nine movement slots. Setting144 is reselected on every pass, so each
            ' slot field is read from that area whatever the previous pass's lookup call left
            ' selected.
            For nnn = 1 To 10 - 1
                nSkip = CShort(nnn - 1)

                sx_Select(Data.BatchRunner.Setting144)

                sTest_mov = Resources2.StringTable.GetString2(134930) & Trim(Str(nnn))
                sCodice_anag = sx_GetString(sTest_mov)

                sMov_pre = Mid(sCodice_anag, 1, 7)

                ' A slot whose first seven characters are all blank counts as empty and is cleared
                ' in the Else branch.
                If sMov_pre <> Space(Len(sMov_pre)) Then
                    cMov_fatt(nSkip) = Mid(sCodice_anag, 1, 7)

                    ' Slot layout: code at 1 to 7, encoded amount at 8 to 16, a three-character
                    ' value at 17 to 19, a nine-character value at 20 to 28, and a sign character
                    ' at 30.
                    cDay_mov = Formatting.AmountFormatter.DecodeAmountText(Mid(sCodice_anag, 8, 9))

                    cTest_mov(nnn).Part1 = CType(sMov_pre, Char())
                    cTest_mov(nnn).Part2 = CType(cDay_mov, Char())

                    nImp_residuo = Val(Mid(sCodice_anag, 17, 3))

                    sTest_mov_sup = Resources2.StringTable.GetString2(135162) & Trim(Str(nnn))

                    cDescrizione_Orig = sx_GetString(sTest_mov_sup).Trim()
                    ' Text that is not numeric, or that equals zero, takes the Else branch. That
                    ' branch copies the raw slices unchanged and adds nothing to nTotale_pred.
                    If Val(cDescrizione_Orig) <> 0 Then
                        cDescrizione_pa(nnn) = cDescrizione_Orig
                        cTest_mov(nnn).Part3 = CType(xAccount.Format(nImp_residuo, Resources2.StringTable.GetString2(30566)), Char())
                        cImporto_dec = Formatting.AmountFormatter.DecodeAmountText(Mid(sCodice_anag, 20, 9))
                        cTest_mov(nnn).Part4 = CType(cImporto_dec, Char())

                        ' The decoded amount is stored with two decimals, and the same amount is
                        ' added to nTotale_pred, which later reduces the paid amount.
                        sDescrizione_Orig(nnn) = Formatting.AmountFormatter.FormatDecimal(CDec(Val(cImporto_dec)), 2)
                        nTotale_pred = nTotale_pred + Val(cImporto_dec)
                    Else
                        cDescrizione_pa(nnn) = cDescrizione_Orig
                        cTest_mov(nnn).Part3 = CType(Mid(sCodice_anag, 17, 3), Char())
                        cTest_mov(nnn).Part4 = CType(Mid(sCodice_anag, 20, 9), Char())
                        sDescrizione_Orig(nSkip) = New String(cTest_mov(nnn).Part4)
                    End If
                    cTest_mov(nnn).Part6 = CType(Mid(sCodice_anag, 30, 1), Char())

                    sSegno_mov = Mid(sCodice_anag, 30, 1)

                    ' A sign character equal to the compared string adds the slot amount to
                    ' nAgg_piu; any other character adds it to nAgg_meno.
                    If sSegno_mov = Resources2.StringTable.GetString2(64) Then
                        ' Val returns 0 for text that is not numeric, as it does below.
                        nAgg_piu = nAgg_piu + Val(cDay_mov)
                    Else
                        nAgg_meno = nAgg_meno + Val(cDay_mov)
                    End If
                    nTask = 0
                    tb = sMov_pre
                    ' tb is seeded with the slot code before the call, and whatever it holds
                    ' afterwards is stored in cCausale_cg_d for that slot.
                    CodeUtils.RecordLookup.LoadRecordBatch(sMov_pre, tb, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), nTask, "", True)
                    cCausale_cg_d(nSkip) = tb
                    ' nTotale_agg adds every used slot's amount, whichever sign it carries.
                    nTotale_agg = nTotale_agg + Val(cDay_mov)
                Else
                    ' An empty slot has all its parts blanked, except Part5, which gets the grid's
                    ' empty-cell text.
                    cMov_fatt(nSkip) = ""
                    cTest_mov(nnn).Part1 = CType("", Char())
                    cTest_mov(nnn).Part2 = CType("", Char())
                    cTest_mov(nnn).Part3 = CType("", Char())
                    cDescrizione_pa(nnn) = ""
                    sDescrizione_Orig(nSkip) = ""
                    cTest_mov(nnn).Part4 = CType("", Char())
                    cTest_mov(nnn).Part5 = CType(SessionState.AppState.EmptyGridText, Char())
                    cNumero_Fatt(nSkip) = ""
                    cTest_mov(nnn).Part7 = CType("", Char())
                    cCausale_cg_d(nSkip) = ""
                End If
            Next nnn
            nSalta = False

            ' The row is flagged when the first three characters of cIndice_Rigo match one marker
            ' or the index character matches another. The flag swaps two of the row's column
            ' values below.
            If Mid(cIndice_Rigo, 1, 3) = Resources2.StringTable.GetString2(251614) Or cIndice_col = Resources2.StringTable.GetString2(46) Then
                nSalta = True
            Else
                nSalta = False
            End If

            sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ' FindRecord fills cAnagForlif and cAnagCoNome for the movement code, and the second
            ' value becomes the row's cAnagPiva column.
            CodeUtils.RecordLookup.FindRecord(sTipo_mov, cAnagForlif, cAnagCoNome, True)
            cCFanagrafica = sTipo_mov
            cAnagPiva = cAnagCoNome
            cRag_soc = ""

            sx_Select(Data.BatchRunner.RegistryArea)

            ' When the code is not found in the registry, all four details stay blank. A blank
            ' cRag_soc then counts as an error further down.
            If sx_Seek(sTipo_mov) <> 0 Then
                cDt_txt = sx_GetString(Resources2.StringTable.GetString2(31566))
                cPI_txt = sx_GetString(Resources2.StringTable.GetString2(31592))
                cRag_soc = sx_GetString(Resources2.StringTable.GetString2(31600))
                cCitta_txt = sx_GetString(Resources2.StringTable.GetString2(94182))
            Else
                cDt_txt = ""
                cPI_txt = ""
                cRag_soc = ""
                cCitta_txt = ""
            End If

            ' Str leaves a leading space for non-negative numbers before FormatCode receives them.
            ' When the registration type matches, nTotale_pred is subtracted first; for example,
            ' 100 - 30 gives 70.
            cImporto_pagato = FormatCode(Str(sKo_upper))

            If cTipo_registrazione = Resources2.StringTable.GetString2(106) Then cImporto_pagato = FormatCode(Str(sKo_upper - nTotale_pred))

            cCausale_rd = Resources2.StringTable.GetString2(1580)
            cNumero_doc = Resources2.StringTable.GetString2(16796)
            cTipo_rd = cData_reg
            cCodice_anag = Trim(cAnegre)
            cDecodifica_anag = ""
            cData_doc_rd = Resources2.StringTable.GetString2(162524)
            cRigo_rd = Resources2.StringTable.GetString2(162056)
            cCausale_cg = ""
            cNum_mov = cImporto_pagato
            cData_mast_rd = Resources2.StringTable.GetString2(54278)
            If nSalta = True Then
                cData_doc_rd = Resources2.StringTable.GetString2(162594)
                cData_mast_rd = Resources2.StringTable.GetString2(110500)
            End If

            ' CDate raises an exception if cData_reg cannot be parsed as a date under the current
            ' culture.
            If CDate(cData_reg) > CDate(cTipo_rd) Then cDecodifica_anag = Resources2.StringTable.GetString2(16796)

            ' sDocumento is taken from the first two characters of the constant in cRigo_rd, and
            ' it picks the cCausale_cg value below.
            sDocumento = Mid(cRigo_rd, 1, 2)

            If sDocumento = Resources2.StringTable.GetString2(161676) Then cCausale_cg = Resources2.StringTable.GetString2(250860)
            If sDocumento = Resources2.StringTable.GetString2(161724) And cCausale_rd = Resources2.StringTable.GetString2(8578) Then cCausale_cg = Resources2.StringTable.GetString2(250894)

            ' A blank company name sets the marker text and counts an error. A non-empty cPI_txt
            ' then sets the same marker and its own counter, so one row can be counted in both
            ' totals.
            If Trim(cRag_soc) = "" Then
                cDescrizione = Resources2.StringTable.GetString2(1580)
                nErrore = nErrore + 1
            Else
                cDescrizione = Resources2.StringTable.GetString2(8578)
            End If
            If Trim(cPI_txt) <> "" Then
                cDescrizione = Resources2.StringTable.GetString2(1580)
                nContaControPa = nContaControPa + 1
            End If

            cIndetraibile = ""
            cPos_clifor = ""

            ' The buffer joins 17 values with the separator string, filling grid columns 0 to 16
            ' in this order. Columns 17 to 20 are set separately after the row is added.
            cBuffer = cDescrizione & Resources2.StringTable.GetString2(11550) & cCodice_anag & Resources2.StringTable.GetString2(11550) & cData_reg & Resources2.StringTable.GetString2(11550) & cAnagPiva & Resources2.StringTable.GetString2(11550) & cCausale_rd
            cBuffer = cBuffer & Resources2.StringTable.GetString2(11550) & cPI_txt & Resources2.StringTable.GetString2(11550) & cTipo_rd & Resources2.StringTable.GetString2(11550) & cDecodifica_anag & Resources2.StringTable.GetString2(11550) & cData_doc_rd & Resources2.StringTable.GetString2(11550) & cRag_soc
            cBuffer = cBuffer & Resources2.StringTable.GetString2(11550) & cRigo_rd & Resources2.StringTable.GetString2(11550) & cCausale_cg & Resources2.StringTable.GetString2(11550) & cNum_mov & Resources2.StringTable.GetString2(11550) & cData_mast_rd & Resources2.StringTable.GetString2(11550) & cNumero_doc & Resources2.StringTable.GetString2(11550) & cIndetraibile & Resources2.StringTable.GetString2(11550) & cPos_clifor

            Dim nAddList As Integer

            ' Passing -1 appends the row. The index that comes back is used for the highlighting
            ' and cell styling below.
            nAddList = flexRegistro.AddItem(cBuffer, -1)

            ' Columns 17 to 20 are written at RowCount - 1, on the assumption that the appended
            ' row is the last one.
            flexRegistro.TextMatrix(flexRegistro.RowCount - 1, 17) = (flexRegistro.RowCount - 1).ToString(Resources2.StringTable.GetString2(894))
            flexRegistro.TextMatrix(flexRegistro.RowCount - 1, 18) = Resources2.StringTable.GetString2(30576)
            flexRegistro.TextMatrix(flexRegistro.RowCount - 1, 19) = Resources2.StringTable.GetString2(330)
            flexRegistro.TextMatrix(flexRegistro.RowCount - 1, 20) = Resources2.StringTable.GetString2(1580)
            ' Rows carrying the marker text have columns 0 to 4 painted with _highlightColor.
            If cDescrizione = Resources2.StringTable.GetString2(1580) Then
                flexRegistro.CellBack(nAddList, 0, nAddList, 4) = _highlightColor
            End If

            Dim clFonte As Color
            ' The background colour of column 4 is copied to each combo cell below, so highlighted
            ' rows stay uniform across those cells.
            clFonte = CType(flexRegistro, DataGridView).Rows(nAddList).Cells(4).Style.BackColor
            Dim cellC As Object

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(8), DataGridViewComboBoxCell)
            ' The property whose name is held in the string table is set late-bound to
            ' FlatStyle.Flat. The cast before it raises an exception if the cell is not a combo
            ' cell; this applies to columns 8, 10, 11 and 18 to 21.
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(8).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(10), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(10).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(11), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(11).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(18), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(18).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(19), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(19).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(20), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(20).Style.BackColor = clFonte

            cellC = CType(CType(flexRegistro, DataGridView).Rows(nAddList).Cells(21), DataGridViewComboBoxCell)
            CallByName(cellC, Resources2.StringTable.GetString2(250928), CallType.Let, FlatStyle.Flat)
            CType(flexRegistro, DataGridView).Rows(nAddList).Cells(21).Style.BackColor = clFonte

            ' The main area must be current again before sx_Skip, because the body last selected
            ' the registry area.
            sx_Select(Data.BatchRunner.LastIndexThird)

            sx_Skip(1)

            If sx_Eof() <> 0 Then Exit Do
        Loop
        ' All areas are closed before any summary message appears, whether the loop ended at end
        ' of file or not.
        sx_CloseAll()
        If nErrore > 0 Then MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(250950), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        ' Str inserts the count between two fixed texts, and its leading space for positive
        ' numbers appears in the message.
        If nContaControPa > 0 Then MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251150) & Str(nContaControPa) & Resources2.StringTable.GetString2(251224), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        ' A False result clears every row built above. The completion message after it is shown
        ' either way.
        If ValidateAndSaveRecords(False) = False Then flexRegistro.Clear()

        MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(251624), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

    End Sub

End Class
End Namespace
