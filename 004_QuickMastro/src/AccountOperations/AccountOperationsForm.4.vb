' Builds a ledger report of recorded entries in GridLibGio by scanning an Apollo table from a
' start date, filtering rows, keeping running balances and totals, and then pruning rows outside a
' date range. LoadLedgerReport first lays out the grid's fifteen columns, with visibility driven
' by the form's flags, then walks the cursor in BatchRunner.AlphaCursor, pulling each row through
' RecordLoader and looking up descriptions in the tertiary and Setting144 areas. Each kept row
' becomes one "¤"-separated string; a totals line is appended and all rows are loaded at once. A
' second pass bands rows by column 4 and removes rows whose registration date falls outside
' _filterTextOne to _endCode.
Imports Calculations
Imports Data
Imports Dialogs
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports RecordStore
Imports Resources2
Imports SessionState

Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits Form

    ''' <summary>
    ''' S and S1 are optional filters: when non-empty, only rows whose trimmed codCli equals S and
    ''' whose untrimmed cpaCli equals S1 are kept.
    ''' </summary>
    Public Sub LoadLedgerReport(Optional ByVal S As String = "",
                                       Optional ByVal S1 As String = "")

        Dim nHidden As Integer
        Dim tb As Integer
        ' Brackets are needed because MyClass is a Visual Basic keyword; this formatter turns
        ' amounts and counters into display text throughout the method.
        Dim [myClass] = New DateFormatter()

        ' When opened from a detail view, the whole build below is replaced by PopulateLedgerGrid
        ' with the same filters.
        If OpenedFromDetail Then
            Call PopulateLedgerGrid(S, S1)
            Exit Sub
        End If

        Dim yyMmdd, dbg_NumRaggr As String
        Dim cdnTes, des1 As String
        Dim kDare As Decimal
        Dim stmp As String
        Dim tipoMov As String
        Dim cpaCli, DesPAg As String
        Dim cau_docum, cau_regmv, vf, rag_soc2, DesTes, Tes2 As String
        Dim Check2 As Integer
        Dim codCli2 As String
        Dim gg_doc1, mm_doc1, aa_doc1, gg_doc2, mm_doc2, aa_doc2 As Integer

        Dim vv1, vv2, vv3, vv4 As Decimal

        ' The grid stays hidden while rows are built and filtered, and only the progress widgets
        ' show; the early Exit Sub paths below return with it still hidden.
        GridLibGio.Visible = False

        labeltop.Visible = True
        labelfondo.Visible = True
        myProgressBar.Visible = True
        labeltop.Text = "elaborazione righe"
        Me.Refresh()
        Me.Text = "Movimenti inseriti in Prima nota da " & _filterTextOne & " a " & _endCode

        With GridLibGio
            .AllowUserToOrderColumns = True
            .DecimalSeparator = ","
            .GridColor = Color.LightGray
            .SetGridStyle = 1
            Dim d As Integer = 9
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 32
            .DefaultCellStyle.Font = New Font("Tahoma", d, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", d)
            .RowHeadersDefaultCellStyle.Font = New Font("Tahoma", d)
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            ' The grid is first sized to 20 columns and emptied, then reduced to the 15 columns
            ' that match the 15 fields of each row string built in the loop.
            .ColumnCount = 20
            .RowCount = 1
            .ClearMergeCells(-1)

            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .RowCount = 0
            .Cols = 15
            .FixedRows = 1
            .FixedCols = 0

            .ColWidth(0) = 82
            .ColWidth(1) = 56
            .ColWidth(2) = 400
            .ColWidth(3) = 82
            .ColWidth(4) = 56
            .ColWidth(5) = 345
            .ColWidth(6) = 90
            .ColWidth(7) = 90
            .ColWidth(8) = 185
            .ColWidth(9) = 50
            .ColWidth(10) = 105
            .ColWidth(11) = 105
            .ColWidth(12) = 65
            .ColWidth(13) = 60
            .ColWidth(14) = 38

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Columns 0 and 3 receive dd/mm/yyyy text and columns 6, 7, 10 and 11 formatted
            ' amounts; these types and N2 formats affect sorting and display.
            .ColDataType(0) = GetType(DateTime)
            .ColDataType(3) = GetType(DateTime)

            .ColDataType(6) = GetType(Double)
            .ColDataType(7) = GetType(Double)
            .ColDataType(10) = GetType(Double)
            .ColDataType(11) = GetType(Double)

            .ColNumFormat(6) = "N2"
            .ColNumFormat(7) = "N2"
            .ColNumFormat(10) = "N2"
            .ColNumFormat(11) = "N2"

            .HeaderTextValue(0, "Registraz.")
            .HeaderTextValue(1, "Contab.")
            .HeaderTextValue(2, "Causale")
            .HeaderTextValue(3, "Data documento")
            .HeaderTextValue(4, "Num.")
            .HeaderTextValue(5, "Intestazione")
            .HeaderTextValue(6, "       Dare")
            .HeaderTextValue(7, "      Avere")
            .HeaderTextValue(8, "   Controcontabilizzazione")
            .HeaderTextValue(9, "Agenti")
            .HeaderTextValue(10, "Dare Val.")
            .HeaderTextValue(11, "Avere Val.")

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

            ' Each optional column is shown only when its flag is set; column 4 is decided again
            ' after loading by chkNumDoc, which overrides _flagFour.
            If Not _flagSeven Then
                .ColHidden(8) = True
            Else
                .ColHidden(8) = False
            End If

            If _flagSix Then
                .HeaderTextValue(12, "+ Impon.")
                .ColHidden(12) = False
            Else
                .ColHidden(12) = True
            End If

            If _flagTen Then
                .HeaderTextValue(13, "% IVA")
                .ColHidden(13) = False
            Else
                .ColHidden(13) = True
            End If

            If _flagEight Then
                .HeaderTextValue(14, "Imp.")
                .ColHidden(14) = False
            Else
                .ColHidden(14) = True
            End If

            If Not _flagOne Then
                .ColHidden(1) = True                                         'data contabilizzazione
            End If

            If Not _flagFour Then
                .ColHidden(4) = True
            End If

            If Not _flagFive Then
                .ColHidden(10) = True
                .ColHidden(11) = True
            End If

            ' The Agenti column is visible only when AppState.CacheMinutes is exactly 4.
            If AppState.CacheMinutes <> 4 Then
                .ColHidden(9) = True
            End If

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.Automatic
            Next

        End With

        ' vv1 and vv2 hold the running balance split by side, while vv3 and vv4 accumulate the
        ' Cr_N/C and other amounts separately.
        vv1 = 0
        vv2 = 0
        vv3 = 0
        vv4 = 0
        Dim cnt_Bozze As Short = 0

        AmountFormatter.RebuildRecordFile()

        ' The scan starts from the date typed in mskDataFiltro, while the date range applied after
        ' loading comes from _filterTextOne and _endCode.
        dbg_NumRaggr = mskDataFiltro.Text

        stmp = _endCode
        BatchRunner.OpenReportTertiaryTable("", True)

        Apollo.ApolloAPI.sx_GoTop()
        BatchRunner.ScanAlphaTags("", True)

        ' The record count is used only to scale the progress bar.
        Dim cntMax As Integer = Apollo.ApolloAPI.sx_RecCount()

        ' The dd/mm/yyyy filter is reordered into a yyyymmdd key; for "05/03/2021" the seek tries
        ' "20210305", then "202103", then "2021", and starts at the top if none is found.
        If Apollo.ApolloAPI.sx_Seek(Mid(dbg_NumRaggr, 7, 4) & Mid(dbg_NumRaggr, 4, 2) & Mid(dbg_NumRaggr, 1, 2)) = False Then
            If Apollo.ApolloAPI.sx_Seek(Mid(dbg_NumRaggr, 7, 4) & Mid(dbg_NumRaggr, 4, 2)) = False Then
                If Apollo.ApolloAPI.sx_Seek(Mid(dbg_NumRaggr, 7, 4)) = False Then
                    Apollo.ApolloAPI.sx_GoTop()
                End If
            End If
        End If

        Dim ctr As Integer = 1
        Dim prgrss As Int32
        Dim prgrss_setold As Int32

        Dim codCli As String
        Dim nProg As Integer = 0
        Dim listaRef As List(Of String) = New List(Of String)

        Dim dtgLib1 As UC_FLEXGRID.UC_DataGridView

        Dim nFace As Integer

        ' Loop exit happens only on end of file, checked both at the top and the bottom of each
        ' pass.
        Do While True

            'progress bar -----------------------------------
            If ctr > 1 Or prgrss <> prgrss_setold Then

                ' Progress is not computed on the very first pass, where ctr is 1 and both
                ' progress values are 0; afterwards it is clamped to 1..100, e.g. ctr 250 of 1000
                ' gives 25.
                prgrss = Int((ctr / cntMax) * 100)
                If prgrss = 0 Then
                    prgrss = 1
                End If
                If prgrss > 100 Then
                    prgrss = 100
                End If

                ' The bar and label are redrawn only when the whole percentage changes, to keep
                ' refreshes down on large tables.
                If prgrss <> prgrss_setold Then
                    myProgressBar.Maximum = 100
                    myProgressBar.Value = prgrss
                    labeltop.Text = "elaborazione righe"
                    Dim lblText1 As String = Str(Int((myProgressBar.Value / myProgressBar.Maximum) * 100)) + "%"
                    labelfondo.Text = lblText1

                    prgrss_setold = prgrss

                    myProgressBar.Refresh()
                    labelfondo.Refresh()

                End If
            End If
            'fine progress bar ----------------------------------------------

            Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do

            ' Every per-row field is reset to a blank placeholder so values from the previous
            ' record cannot leak into this one.
            vf = Space(8)
            yyMmdd = Space(8)
            kDare = 0
            nHidden = 0
            tipoMov = StringTable.GetString2(480)
            cau_regmv = Space(5)
            des1 = Space(25)
            cpaCli = Space(7)
            DesPAg = Space(25)
            cau_docum = Space(25)
            cdnTes = StringTable.GetString2(360)
            codCli2 = StringTable.GetString2(480)

            If Not Apollo.ApolloAPI.sx_Eof() Then
                ' cnt_Bozze travels through an Integer local and is copied back; the value left
                ' there (11) decides whether this routine advances the cursor.
                Dim istmp_cdntes As Integer = cnt_Bozze

                RecordLoader.MX_Estrai_Dati_Riga_Zero(vf, yyMmdd, des1, kDare, tipoMov, cau_regmv, nHidden, dbg_NumRaggr, stmp, istmp_cdntes, cpaCli, cau_docum, codCli, codCli2)
                cnt_Bozze = istmp_cdntes

                ' AlphaCursor is reselected before reading cdnTes so the field comes from that
                ' area whatever area the loader left selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)

                cdnTes = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(318028))

                ' Both dates arrive as eight characters ddmmyyyy and are reformatted, e.g.
                ' "05032021" becomes "05/03/2021".
                yyMmdd = Mid(yyMmdd, 1, 2) & "/" & Mid(yyMmdd, 3, 2) & "/" & Mid(yyMmdd, 5, 4)

                vf = Mid(vf, 1, 2) & "/" & Mid(vf, 3, 2) & "/" & Mid(vf, 5, 4)

                ' Setting nHidden to 0 marks the row as skipped; the same flag is used by the S,
                ' S1 and _flagTwo filters.
                If S <> "" Then
                    If S <> codCli.Trim Then
                        nHidden = 0
                    End If
                End If

                If S1 <> "" Then
                    If S1 <> cpaCli Then
                        nHidden = 0
                    End If
                End If

                ' With _flagTwo, codCli is padded or cut to five characters so it can be compared
                ' against the fixed codes, each padded with spaces to the same width.
                If _flagTwo Then
                    codCli = Mid(codCli & Space(5), 1, 5)
                    If codCli = StringTable.GetString2(59224) & Space(3) Or codCli = StringTable.GetString2(59232) & Space(2) Or codCli = StringTable.GetString2(59242) & Space(2) Or codCli = StringTable.GetString2(59252) & Space(2) Or codCli = StringTable.GetString2(132828) & Space(3) Or codCli = StringTable.GetString2(132836) & Space(2) Or codCli = StringTable.GetString2(132846) & Space(2) Or codCli = StringTable.GetString2(132856) & Space(2) Or codCli = StringTable.GetString2(233792) & Space(3) Or codCli = StringTable.GetString2(132836) & Space(2) Or codCli = StringTable.GetString2(132846) & Space(2) Or codCli = StringTable.GetString2(132856) & Space(2) Then
                        nHidden = 0
                    End If
                End If

                If nHidden = 0 Then
                    ' A skipped row moves the cursor only when the loader left 11 in cnt_Bozze;
                    ' otherwise the position stays where the loader put it.
                    If cnt_Bozze = 11 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        ctr = ctr + 1
                    End If
                    Continue Do
                End If

                ' A negative amount is shown as positive with its movement type flipped between
                ' "Cr_N/C" and the other type.
                If kDare < 0 Then           'ex nota di credito
                    kDare = Math.Abs(kDare)
                    If tipoMov = "Cr_N/C" Then
                        tipoMov = StringTable.GetString2(46)
                    Else
                        tipoMov = "Cr_N/C"
                    End If
                End If

                ' vv1 and vv2 form one balance where at most one side is non-zero; a new amount on
                ' the opposite side is netted off, e.g. vv2 = 100 and a Cr_N/C of 30 gives vv2 =
                ' 70, while a Cr_N/C of 150 gives vv1 = 50 and vv2 = 0.
                If vv1 = 0 And vv2 = 0 Then
                    If tipoMov = "Cr_N/C" Then
                        vv1 = kDare
                        vv2 = 0
                    Else
                        vv2 = kDare
                        vv1 = 0
                    End If
                Else
                    If tipoMov = "Cr_N/C" Then
                        If vv2 = 0 Then
                            vv1 = vv1 + kDare
                            vv2 = 0
                        Else
                            ' Equal amounts fall to the Else branch and zero both sides, so the
                            ' next row starts a fresh balance through the first branch.
                            If vv2 > kDare Then
                                vv2 = vv2 - kDare
                                vv1 = 0
                            Else
                                vv1 = kDare - vv2
                                vv2 = 0
                            End If
                        End If
                    Else
                        If vv1 = 0 Then
                            vv2 = vv2 + kDare
                            vv1 = 0
                        Else
                            If vv1 > kDare Then
                                vv1 = vv1 - kDare
                                vv2 = 0
                            Else
                                vv2 = kDare - vv1
                                vv1 = 0
                            End If
                        End If
                    End If
                End If

                ' Tes2, Check2 and rag_soc2 are read from the main area; Check2 decides the
                ' counter-posting lookup and rag_soc2 the marker in the last column.
                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)

                Tes2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                Check2 = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
                rag_soc2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(97532))
                rag_soc2 = rag_soc2.Trim

                ' The payment description is looked up by cpaCli in the tertiary area; a miss
                ' leaves 25 blanks, which TrimEnd later removes.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Apollo.ApolloAPI.sx_Seek(cpaCli) Then
                    DesPAg = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    DesPAg = DesPAg.Trim
                Else
                    DesPAg = Space(25)
                End If

                Dim decContrTotale As String = ""

                ' The counter-posting lookup runs only when _flagSix is set and the row has a
                ' non-zero Check2.
                If _flagSix And Check2 <> 0 Then

                    nFace = 0
                    If Check2 <> 0 Then
                        ' The mode code passed to ApplyMode is AppState.HeaderRowHeight offset by
                        ' Check2.
                        tb = AppState.HeaderRowHeight + Check2
                    End If
                    Call ModeRouter.ApplyMode(tb, nFace, StringTable.GetString2(480))
                    ' An nFace result of 3 aborts the whole report after closing all areas, so no
                    ' rows are loaded into the grid.
                    If nFace = 3 Then
                        MsgBoxOverrides.MsgBox("Controcontabilizzazione mancante", MsgBoxStyle.Exclamation, "")
                        Apollo.ApolloAPI.sx_CloseAll()

                        Exit Sub
                    End If

                    ' Setting144 is searched through its t4cod1 tag for Tes2; a miss closes every
                    ' area and aborts the report after showing the code in a dialog.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("t4cod1"))
                    If Apollo.ApolloAPI.sx_Seek(Tes2) = False Then
                        Apollo.ApolloAPI.sx_CloseAll()

                        Dim fContrTesNo As New MessageDialog
                        fContrTesNo.lblTesto.Text = "Codice controcontabilizzazione (" & Tes2
                        fContrTesNo.ShowDialog()

                        Exit Sub
                    Else

                        ' The found text is normalised and kept for column 12; Setting144 is
                        ' closed and AlphaCursor reselected so the scan continues in the right
                        ' area.
                        decContrTotale = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                        DesTes = AmountFormatter.NormalizeText(decContrTotale)
                        decContrTotale = DesTes
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Close()
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                    End If

                End If

                Dim vis_ivaNo As String
                Dim danew As String
                Dim impDare As String
                Dim impAvere As String
                Dim Davern As String
                Dim Aanew As String
                Dim aVern As String
                Dim Nrprg As String

                vis_ivaNo = [myClass].Format(vv1, StringTable.GetString2(554766))
                danew = [myClass].Format(vv2, StringTable.GetString2(554766))

                ' Each amount goes to exactly one of the Dare or Avere cells and is added to the
                ' matching total, vv3 or vv4.
                If tipoMov = "Cr_N/C" Then
                    impDare = [myClass].Format(kDare, StringTable.GetString2(554766))
                    impAvere = StringTable.GetString2(480)
                    vv3 = vv3 + kDare
                Else
                    impAvere = [myClass].Format(kDare, StringTable.GetString2(554766))
                    impDare = StringTable.GetString2(480)
                    vv4 = vv4 + kDare
                End If

                ' Aanew and aVern carry the running totals of vv3 and vv4 into columns 10 and 11
                ' of each row.
                Davern = [myClass].Format(vv3 - vv4, StringTable.GetString2(554766))
                Aanew = [myClass].Format(vv3, StringTable.GetString2(554766))
                aVern = [myClass].Format(vv4, StringTable.GetString2(554766))
                ' nProg counts only the rows actually added, so skipped records do not consume a
                ' number.
                nProg = nProg + 1
                Nrprg = [myClass].Format(nProg, StringTable.GetString2(88506))

                Dim Ul_Val As String = ""
                ' The last column gets "E" only when rag_soc2 is non-blank after trimming.
                If rag_soc2 <> "" Then
                    Ul_Val = "E"
                End If

                ' Field order sets column order: registration date, codCli, des1, document date,
                ' cau_regmv, cpaCli with DesPAg, Dare, Avere, cau_docum, cdnTes, the two running
                ' totals, the counter-posting text, the row number and the marker.
                listaRef.Add(yyMmdd & "¤" & codCli & "¤" & des1.TrimEnd & "¤" & vf & "¤" & cau_regmv & "¤" & cpaCli & StringTable.GetString2(480) & DesPAg.TrimEnd & "¤" & impDare & "¤" & impAvere & "¤" & cau_docum.TrimEnd & "¤" & cdnTes & "¤" & Aanew & "¤" & aVern & "¤" & decContrTotale & "¤" & Nrprg & "¤" & Ul_Val)
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)

            ' After a kept row the cursor is advanced here under the same cnt_Bozze = 11 rule as
            ' for skipped rows.
            If cnt_Bozze = 11 Then

                Apollo.ApolloAPI.sx_Skip(1)
                ctr = ctr + 1

            End If

            If Apollo.ApolloAPI.sx_Eof() Then Exit Do

        Loop
        '--------

        Dim Davern0 As String
        Dim Aanew0 As String

        ' The grand totals are the final vv3 and vv4, taken before the date pruning below, so they
        ' include rows that pass may remove.
        Davern0 = [myClass].Format(vv3, StringTable.GetString2(554766))
        Aanew0 = [myClass].Format(vv4, StringTable.GetString2(554766))

        ' Counting separators, "Totale" lands in column 2 and the two totals in columns 10 and 11,
        ' the same columns as the running totals.
        listaRef.Add("¤¤Totale  ¤¤¤¤¤¤¤¤" & Davern0 & "¤" & Aanew0 & "¤")

        Apollo.ApolloAPI.sx_CloseAll()

        ' Rows are added in one call after the separators are turned into tabs, and all Apollo
        ' areas are closed just before that.
        GridLibGio.AddItems(listaRef.ConvertAll(Function(r) r.Replace("¤", vbTab)), -1)

        ' The checkbox has the final say on column 4, whatever _flagFour set earlier.
        If chkNumDoc.Checked = True Then
            GridLibGio.ColHidden(4) = True
        Else
            GridLibGio.ColHidden(4) = False
        End If

        '----------------------------------------
        'colorazione righe raggruppate

        dbg_NumRaggr = _filterTextOne
        stmp = _endCode

        ' Both range ends are parsed as dd/mm/yyyy into day, month and year for IsDatePartsInRange.
        gg_doc1 = Val(Mid(dbg_NumRaggr, 1, 2))
        mm_doc1 = Val(Mid(dbg_NumRaggr, 4, 2))
        aa_doc1 = Val(Mid(dbg_NumRaggr, 7, 4))

        gg_doc2 = Val(Mid(stmp, 1, 2))
        mm_doc2 = Val(Mid(stmp, 4, 2))
        aa_doc2 = Val(Mid(stmp, 7, 4))

        dtgLib1 = GridLibGio
        With dtgLib1
            ' The pass runs only when there are more than two rows, and its loop stops before the
            ' last row so the totals line is never coloured or removed.
            If .RowCount - 1 > 1 Then

                Dim iRow As Integer = 0
                ' TesOld starts from a fixed string so the first row usually counts as a change
                ' and switches the colour to grey.
                Dim TesOld As String = StringTable.GetString2(8578)
                Dim coloreBianco As Color = Color.White
                Dim coloreGrigio As Color = Color.FromArgb(240, 240, 240)
                Dim coloreRiga As Color = coloreBianco

                Do While iRow < .RowCount - 1

                    des1 = .TextMatrix(iRow, 0)                    '--> DATA di Registrazione

                    Dim Tes_Old As String = .TextMatrix(iRow, 4)
                    ' Consecutive rows with the same column 4 value share a colour, and the colour
                    ' alternates between white and light grey each time that value changes.
                    If Tes_Old <> TesOld Then
                        TesOld = Tes_Old
                        If coloreRiga = coloreBianco Then
                            coloreRiga = coloreGrigio
                        Else
                            coloreRiga = coloreBianco
                        End If
                    End If

                    ' The row is coloured before the date test, so a row removed next still
                    ' switched the band colour.
                    .CellBack(iRow, 0, iRow, .ColumCount - 1) = coloreRiga

                    If IsDate(des1) = True Then
                        Dim gg_doc As Integer
                        Dim mm_doc As Integer
                        Dim aa_doc As Integer
                        Dim DtToc_aaaammgg_num As Integer

                        gg_doc = Val(Mid(des1, 1, 2))
                        mm_doc = Val(Mid(des1, 4, 2))
                        aa_doc = Val(Mid(des1, 7, 4))

                        DtToc_aaaammgg_num = 0
                        ' IsDatePartsInRange leaves DtToc_aaaammgg_num at 0 when the row date is
                        ' outside the parsed range, and that outcome removes the row.
                        DateChecks.IsDatePartsInRange(DtToc_aaaammgg_num, aa_doc, mm_doc, gg_doc, aa_doc1, mm_doc1, gg_doc1, aa_doc2, mm_doc2, gg_doc2)
                        If DtToc_aaaammgg_num = 0 Then
                            ' iRow is not advanced after a removal because the following row moves
                            ' into the same index; rows whose column 0 is not a date are always
                            ' kept.
                            .RemoveItem(iRow)
                        Else
                            iRow = iRow + 1
                        End If
                    Else
                        iRow = iRow + 1
                    End If

                Loop

            End If
        End With

        '----------------------------------------
        labeltop.Visible = False
        labelfondo.Visible = False
        myProgressBar.Visible = False
        ' Row heights are auto-sized only after all rows are in place, and only for the displayed
        ' cells, before the grid is shown again.
        GridLibGio.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCells

        GridLibGio.Visible = True

    End Sub

End Class
End Namespace
