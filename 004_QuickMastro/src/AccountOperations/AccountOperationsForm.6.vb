' Builds the ledger movement grid from records read through the sx_ table functions. First the
' grid is laid out, with columns shown or hidden by the form's flags. Then each record on the
' filtered cursor that passes several checks becomes one tab-separated row, with its amount placed
' in the debit or credit text and added to running totals. The counterpart name comes from a
' second table and, when _flagSix is set, a company note from a third. Rows are added to
' GridLibGio in one call followed by a totals row, and rows dated outside the _filterTextOne to
' _endCode period are then removed.
Imports System.Math
Imports RalveTra.MsgBoxOverrides

Imports Apollo.ApolloAPI
Imports Calculations
Imports Data
Imports Dialogs
Imports Formatting
Imports ModeRouting
Imports RecordStore
Imports SessionState

Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form
    ' Row columns are tab separated (UC_DataGridView.AddItems). The transfer causals are the keys
    ' LoadLedgerReport compares; the two field names have no known text and hold their own name.
    Private Const SEPARATORE As String = vbTab
    ''' <summary>
    ''' Column names handed to sx_GetString: fld544 supplies the grid's document value and fld1286
    ''' the counterpart name.
    ''' </summary>
    Private Const fld544 As String = "fld544", fld1286 As String = "fld1286"
    Private ReadOnly NotaTras1 As String = Resources2.StringTable.GetString2(59224), NotaTras5 As String = Resources2.StringTable.GetString2(59232)
    Private ReadOnly NotaTras6 As String = Resources2.StringTable.GetString2(59242), NotaTras7 As String = Resources2.StringTable.GetString2(59252)
    Private ReadOnly NotaTras23 As String = Resources2.StringTable.GetString2(132828), NotaTras24 As String = Resources2.StringTable.GetString2(132836)
    Private ReadOnly NotaTras25 As String = Resources2.StringTable.GetString2(132846), NotaTras26 As String = Resources2.StringTable.GetString2(132856)
    Private ReadOnly NotaTras94 As String = Resources2.StringTable.GetString2(233792)
    ' Start number handed over by the journal book dialog; PopulateLedgerGrid filters the operator field by it.
    Public StartNumberText As Object
    ''' <summary>
    ''' An empty Sel_CodUte or Sel_CodVet means no filter on that value; a non-empty one drops every
    ''' record whose causal name or counterpart code differs from it.
    ''' </summary>
    Public Sub PopulateLedgerGrid(Optional ByVal Sel_CodUte As String = "", Optional ByVal Sel_CodVet As String = "")
        ' Hides the grid and shows the progress labels while data is prepared; on a normal run the
        ' grid is shown again only at the very end.
        cmdPrintAndBlock.Visible = False
        frame1.Visible = False
        GridLibGio.Visible = False
        labeltop.Visible = True
        labelfondo.Visible = True
        myProgressBar.Visible = True
        labeltop.Text = $"{"sto preparando i dati ..."}"
        myProgressBar.Value = 1
        ' Str adds a leading space for positive numbers, so with a Maximum of 100 the label reads
        ' " 1 %".
        labelfondo.Text = Str(Int(myProgressBar.Value / myProgressBar.Maximum * 100)) & " %"
        Me.Refresh()
        Dim mm1, mm2, aa1, aa2, gg1, gg2 As Int16
        Dim SDATAVAL, SDATAREG, SUSER, RIGA, SNUMDOC, SDATADOC, SCODCAU, SCLIFOR, SRAGSOC, SCODIVA1, STOTDARE, STOTAVERE, SSEGNO, SNOTE, TmpNameCaus As String
        Dim STANCOR, STOTDOC, ChiaveComm As Integer

        Dim SIMPONIBILE, SSOLDODARE, SSOLDOAVERE, STOTDAREA, STOTAVEREA As Decimal
        Dim SSOLD, SSOLDODARES, SSOLDOAVERES, STOTDARES, STOTAVERES, SSOLDODAREA, SSOLDOAVEREA As String
        Dim iRecno, jx As Integer
        Dim IX, FilValPREGAzi As Int16
        Dim WORK As RalveTra.DateFormatter


        WORK = New RalveTra.DateFormatter
        Me.Text = $"{"Movimenti da Data: "}{_filterTextOne}{" a Data: "}{_endCode}"
        ' The value is used as the font size in points, not as a number of columns.
        Dim colonne As Int32 = 9
        With GridLibGio
            .Height = Me.Height - .Top - StatusBar1.Height - 40
            .IsOnHeaderClick_AvvisoRiordina = True
            .ColumnHeadersHeight = 32
            .DefaultCellStyle.Font = New Font($"{"Arial"}", colonne, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font($"{"Arial"}", colonne)
            .RowHeadersDefaultCellStyle.Font = New Font($"{"Arial"}", colonne)
            .GridColor = Color.LightGray


            .SetGridStyle = 3

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False
            .RowHeadersVisible = False
            .ColumnHeadersVisible = True
            ' The grid is first sized to 20 columns and one row so the style settings apply, then
            ' cut to zero rows and the 13 columns the row strings fill.
            .ColumnCount = 20
            .RowCount = 1
            .ClearMergeCells()
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .RowCount = 0
            .Cols = 13
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 75
            .ColWidth(1) = 55
            .ColWidth(2) = 390
            .ColWidth(3) = 75
            .ColWidth(4) = 55
            .ColWidth(5) = 380
            .ColWidth(6) = 110
            .ColWidth(7) = 110
            .ColWidth(8) = 160 ' colonna note
            .ColWidth(9) = 65
            .ColWidth(10) = 120
            .ColWidth(11) = 120
            .ColWidth(12) = 500 'note azienda

            .HeaderTextValue(0, "DATA")
            .HeaderTextValue(1, "CAU")
            .HeaderTextValue(2, "CAUSALE")
            .HeaderTextValue(3, "REG.IVA")
            .HeaderTextValue(4, "N.DOC")
            .HeaderTextValue(5, "CLIENTE/FORNITORE")
            .HeaderTextValue(6, "DARE")
            .HeaderTextValue(7, "AVERE")
            .HeaderTextValue(8, "NOTE")
            .HeaderTextValue(9, "Data Doc")
            .HeaderTextValue(10, "Tot.Dare")
            .HeaderTextValue(11, "Tot.Avere")

            ' Columns 0 and 3 receive SDATADOC and SNUMDOC, both rebuilt below into
            ' slash-separated form.
            .Columns(0).ValueType = GetType(DateTime)
            .Columns(3).ValueType = GetType(DateTime)
            If Not _flagSeven Then
                .ColHidden(8) = True
            Else
                .ColHidden(8) = False
            End If

            If _flagSix Then
                .HeaderTextValue(12, "COMM.AZI") ' <-- colonna da cui prendo la nota fissa per la riga
                .ColHidden(12) = False
            Else
                .ColHidden(12) = True
            End If

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter ' data documento

            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter

            If Not _flagOne Then .ColHidden(1) = True
            If Not _flagFour Then .ColHidden(4) = True
            ' Opening from the detail view shows column 4 even when _flagFour would hide it;
            ' chkNumDoc has the final say after loading.
            If OpenedFromDetail Then .ColHidden(4) = False
            If Not _flagFive Then
                .ColHidden(10) = True
                .ColHidden(11) = True
            End If
            ' Column 9 is visible only when AppState.CacheMinutes equals 4.
            If AppState.CacheMinutes <> 4 Then .ColHidden(9) = True
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ExtendLastCol = False
        End With

        ' Debit and credit accumulators start from zero on each call, so a reload does not carry
        ' earlier totals.
        SSOLDODARE = 0
        SSOLDOAVERE = 0
        STOTDAREA = 0
        STOTAVEREA = 0
        FilValPREGAzi = 0


        AmountFormatter.RebuildRecordFile()
        ' The register and value dates are seeded from the filter field and _endCode and passed to
        ' the row loader with each record.
        SDATAREG = mskDataFiltro.Text
        SDATAVAL = _endCode
        BatchRunner.OpenReportTertiaryTable("", True)
        sx_GoTop()
        BatchRunner.ScanAlphaTags("", True)
        sx_SetOrder(sx_TagArea("t35ute-ordx"))
        ' Str(Val(...)) turns a non-numeric start number into 0 and gives positive numbers a
        ' leading space, so "12" yields "USEROPE =  12". The same expression feeds both
        ' sx_SetFilter and sx_Query.
        Dim StrFind As String = "USEROPE = " & Str(Val(StartNumberText)) & " .And. LEFT(SCODCHI+CODCAU,8) = " & Str(Val(_filterTextFour))
        sx_SetFilter(StrFind)
        Dim vRet As Integer = sx_Query(StrFind)


        Dim pNr As Integer = sx_QueryRecCount()
        iRecno = 1


        Dim mList_Row As New List(Of String)

        labeltop.Text = $"{"sto preparando i dati ..."}"
        Do
            ' The loop body switches to other table areas, so the main cursor is reselected before
            ' each end-of-file test.
            sx_Select(BatchRunner.AlphaCursor)

            If sx_Eof() Then Exit Do
            ' Per-record defaults are reset, so a value left over from the previous record cannot
            ' reach this row.
            SNUMDOC = Space(8)
            SDATADOC = Space(8)
            SIMPONIBILE = 0
            STANCOR = 0
            SSEGNO = "#"
            SNOTE = Space(5)
            SCODCAU = Space(25)
            SCLIFOR = Space(7)
            SRAGSOC = Space(25)
            SUSER = Space(25)

            Dim ValDocu As String = "Doc No"
            Dim NoteFix = "#"


            If Not sx_Eof() Then
                RecordLoader.MX_Estrai_Dati_Riga_Zero(SNUMDOC, SDATADOC, SCODCAU, SIMPONIBILE, SSEGNO, SNOTE, STANCOR, SDATAREG, SDATAVAL, FilValPREGAzi, SCLIFOR, SUSER, TmpNameCaus, NoteFix)

                sx_Select(BatchRunner.AlphaCursor)
                ValDocu = sx_GetString(fld544)
                ' An eight-character value is split into parts of 2, 2 and 4 characters joined by
                ' slashes; SNUMDOC gets the same treatment.
                SDATADOC = Mid(SDATADOC, 1, 2) & "/" & Mid(SDATADOC, 3, 2) & "/" & Mid(SDATADOC, 5, 4)
                SNUMDOC = Mid(SNUMDOC, 1, 2) & "/" & Mid(SNUMDOC, 3, 2) & "/" & Mid(SNUMDOC, 5, 4)
                If Sel_CodUte <> "" AndAlso Sel_CodUte <> TmpNameCaus.Trim() Then
                    STANCOR = 0
                End If


                If Sel_CodVet <> "" AndAlso Sel_CodVet <> SCLIFOR Then
                    STANCOR = 0      ' sel_codvet = VETTORI .. se è tipo lib.attiva passo solo il Cod.cliente da discriminare
                End If


                If _flagTwo Then
                    ' The causal name is padded or cut to five characters, and each transfer key
                    ' is padded with spaces to compare against that fixed-width form.
                    TmpNameCaus = Mid(TmpNameCaus & Space(5), 1, 5)
                    If TmpNameCaus = NotaTras1 & Space(3) Or TmpNameCaus = NotaTras5 & Space(2) Or TmpNameCaus = NotaTras6 & Space(2) Or TmpNameCaus = NotaTras7 & Space(2) Or TmpNameCaus = NotaTras23 & Space(3) Or TmpNameCaus = NotaTras24 & Space(2) Or TmpNameCaus = NotaTras25 & Space(2) Or TmpNameCaus = NotaTras26 & Space(2) Or TmpNameCaus = NotaTras94 & Space(3) Or TmpNameCaus = NotaTras24 & Space(2) Or TmpNameCaus = NotaTras25 & Space(2) Or TmpNameCaus = NotaTras26 & Space(2) Then
                        STANCOR = 0
                    End If
                End If
                ' STANCOR of zero marks the record as excluded, whether it came from the loader or
                ' from the user, counterpart or transfer checks above.
                If STANCOR = 0 Then
                    If FilValPREGAzi = 11 Then
                        sx_Select(BatchRunner.AlphaCursor)
                        sx_Skip(1)
                        iRecno += 1
                    End If
                    ' The jump lands past the shared cursor advance at the end of the body, so the
                    ' skip for the FilValPREGAzi value 11 has to be repeated here.
                    GoTo NOPRINT
                End If

                ' A negative amount is made positive and its sign flipped: -50 with sign "-"
                ' becomes 50 with an empty sign, while -50 with any other sign becomes 50 with
                ' "-".
                If SIMPONIBILE < 0 Then SIMPONIBILE = Abs(SIMPONIBILE) : If SSEGNO = "-" Then SSEGNO = "" Else SSEGNO = "-"
                ' Keeps one running balance on a single side. Example: debit 100, then 30 with "-"
                ' leaves debit 70; a further 200 with "-" exceeds the debit, giving credit 130 and
                ' debit 0.
                If SSOLDOAVERE = 0 And SSOLDODARE = 0 Then
                    If SSEGNO = "-" Then
                        SSOLDOAVERE = SIMPONIBILE
                        SSOLDODARE = 0
                    Else
                        SSOLDODARE = SIMPONIBILE
                        SSOLDOAVERE = 0
                    End If
                Else
                    If SSEGNO = "-" Then
                        If SSOLDODARE = 0 Then
                            SSOLDOAVERE = SSOLDOAVERE + SIMPONIBILE
                            SSOLDODARE = 0
                        Else
                            If SSOLDODARE > SIMPONIBILE Then
                                SSOLDODARE = SSOLDODARE - SIMPONIBILE
                                SSOLDOAVERE = 0
                            Else
                                SSOLDOAVERE = SIMPONIBILE - SSOLDODARE
                                SSOLDODARE = 0
                            End If
                        End If
                    Else
                        If SSOLDOAVERE = 0 Then
                            SSOLDODARE = SSOLDODARE + SIMPONIBILE
                            SSOLDOAVERE = 0
                        Else
                            If SSOLDOAVERE > SIMPONIBILE Then
                                SSOLDOAVERE = SSOLDOAVERE - SIMPONIBILE
                                SSOLDODARE = 0
                            Else
                                SSOLDODARE = SIMPONIBILE - SSOLDOAVERE
                                SSOLDOAVERE = 0
                            End If
                        End If
                    End If
                End If

                sx_Select(BatchRunner.AlphaCursor)
                SCODIVA1 = sx_GetString("COIVAOP")
                STOTDOC = sx_GetInteger("TOTDOCOP")


                sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' The counterpart code is looked up in the tertiary table; when it is not found
                ' the name stays blank and is trimmed away when the row is built.
                If sx_Seek(SCLIFOR) <> 0 Then
                    SRAGSOC = sx_GetString(fld1286).Trim()
                Else
                    SRAGSOC = Space(25)
                End If
                Dim SNOTEFISSA = ""
                ' The company note is read only when _flagSix is set and the record has a non-zero
                ' document total.
                If _flagSix And STOTDOC <> 0 Then
                    Dim Disp As Integer = 0

                    If STOTDOC <> 0 Then
                        ChiaveComm = AppState.HeaderRowHeight + STOTDOC
                    End If

                    ' Disp starts at 0 and is checked after the call; a result of 3 stops the
                    ' whole load.
                    Call ModeRouter.ApplyMode(ChiaveComm, Disp, "#")
                    If Disp = 3 Then
                        MsgBox("L'Azienda selezionata per quesio aggiornamento , non dispone del collegamento alla fattura." & vbCrLf &
                               "Imposta in Anagrafica Azienda il collegamento senza il quale non posso aggiornare i clienti fornitori !", vbExclamation, "")
                        sx_CloseAll()
                        ' Returning here closes all tables before any row reaches the grid, which
                        ' is left hidden.
                        Exit Sub
                    End If


                    sx_Select(BatchRunner.Setting144)
                    sx_SetOrder(sx_TagArea("t14azi-ord1"))

                    ' The company is found by the COIVAOP code read from the main cursor; if it is
                    ' missing everything is closed and loading stops.
                    If sx_Seek(SCODIVA1) = 0 Then
                        sx_CloseAll()

                        Dim MsgForm As New MessageDialog
                        MsgForm.lblTesto.Text = "Non trovo l'Azienda con codice n? : " & SCODIVA1
                        MsgForm.ShowDialog()
                        Exit Sub
                    Else
                        Dim SCH As String = sx_GetString("CHIAZI")
                        SNOTEFISSA = AmountFormatter.NormalizeText(SCH)

                    End If


                    ' The company table area is closed after the lookup and the main cursor
                    ' reselected, so the following reads come from the movement records again.
                    sx_Select(BatchRunner.Setting144)
                    sx_Close()

                    sx_Select(BatchRunner.AlphaCursor)
                End If

                SSOLDODARES = WORK.Format(SSOLDODARE, "###,###,###,##0.00")
                SSOLDOAVERES = WORK.Format(SSOLDOAVERE, "###,###,###,##0.00")

                ' A "-" sign puts the amount in the DARE text and the debit total, any other sign
                ' puts it in AVERE and the credit total; "#" fills the unused side.
                If SSEGNO = "-" Then
                    STOTDARE = WORK.Format(SIMPONIBILE, "###,###,###,##0.00")
                    STOTAVERE = "#"
                    STOTDAREA = STOTDAREA + SIMPONIBILE
                Else
                    STOTAVERE = WORK.Format(SIMPONIBILE, "###,###,###,##0.00")
                    STOTDARE = "#"
                    STOTAVEREA = STOTAVEREA + SIMPONIBILE
                End If
                ' The running difference of the two totals: debit 500 and credit 200 give 300.00.
                SSOLD = WORK.Format(STOTDAREA - STOTAVEREA, "###,###,###,##0.00")

                STOTDARES = WORK.Format(STOTDAREA, "###,###,###,##0.00")


                STOTAVERES = WORK.Format(STOTAVEREA, "###,###,###,##0.00")
                ' Thirteen tab-separated fields in column order: document date, causal code,
                ' causal text, number, note, code#name, DARE, AVERE, user, document value, the two
                ' running totals, company note.
                RIGA = SDATADOC & SEPARATORE & TmpNameCaus & SEPARATORE & SCODCAU.TrimEnd & SEPARATORE & SNUMDOC & SEPARATORE & SNOTE & SEPARATORE & SCLIFOR & "#" & SRAGSOC.TrimEnd & SEPARATORE & STOTDARE & SEPARATORE & STOTAVERE & SEPARATORE & SUSER.TrimEnd & SEPARATORE & ValDocu & SEPARATORE & STOTDARES & SEPARATORE & STOTAVERES & SEPARATORE & SNOTEFISSA

                ' Rows are collected and added to the grid in one call after the loop, not one
                ' record at a time.
                mList_Row.Add(RIGA)


            End If
            sx_Select(BatchRunner.AlphaCursor)
            ' The shared advance also happens only when FilValPREGAzi is 11.
            If FilValPREGAzi = 11 Then
                sx_Skip(1)
                iRecno += 1
            End If
            If sx_Eof() Then Exit Do

NOPRINT:
        Loop

        SSOLDODAREA = WORK.Format(STOTDAREA, "###,###,###,##0.00")
        SSOLDOAVEREA = WORK.Format(STOTAVEREA, "###,###,###,##0.00")
        ' The summary row is appended after every record row and carries only the overall debit
        ' and credit totals.
        mList_Row.Add("###" & SSOLDODAREA & SEPARATORE & SSOLDOAVEREA & SEPARATORE)
        ' All tables are closed before the grid is filled, so nothing below reads from them.
        sx_CloseAll()

        GridLibGio.AddItems(mList_Row)

        ' Applied after loading, the checkbox overrides the earlier _flagFour and OpenedFromDetail
        ' choice for column 4.
        If chkNumDoc.Checked = True Then
            GridLibGio.ColHidden(4) = True
        Else
            GridLibGio.ColHidden(4) = False
        End If


        Dim mm3, gg3, aa3 As Int16
        Dim cval1, cval2 As String

        cval1 = _filterTextOne
        cval2 = _endCode
        ' Both period bounds are read by position as day, month and year from dd/mm/yyyy text;
        ' gg3, mm3, aa3 hold the start and gg2, mm2, aa2 the end.
        gg3 = Val(Mid$(cval1, 1, 2))
        mm3 = Val(Mid$(cval1, 4, 2))
        aa3 = Val(Mid$(cval1, 7, 4))
        gg2 = Val(Mid$(cval2, 1, 2))
        mm2 = Val(Mid$(cval2, 4, 2))
        aa2 = Val(Mid$(cval2, 7, 4))

        With GridLibGio
            ' eliminare le date extra
            If .RowCount - 1 > 0 Then
                jx = 0
                ' The loop ends before the last row index, so the final row is never tested. A
                ' removal shifts the next row into jx, which is why jx only advances when a row is
                ' kept.
                Do Until .RowCount - 1 = jx
                    cval1 = .TextMatrix(jx, 0)
                    If IsDate(cval1) Then
                        gg1 = Val(Mid$(cval1, 1, 2))
                        mm1 = Val(Mid$(cval1, 4, 2))
                        aa1 = Val(Mid$(cval1, 7, 4))
                        IX = 0
                        ' If IsDatePartsInRange leaves IX at 0, the row's date is treated as
                        ' outside the period.
                        Call DateChecks.IsDatePartsInRange(IX, aa1, mm1, gg1, aa3, mm3, gg3, aa2, mm2, gg2)
                        If IX = 0 Then
                            .RemoveItem(jx)
                        Else
                            jx = jx + 1
                        End If
                    Else
                        ' Rows whose first column is not a date are kept without a range check.
                        jx = jx + 1
                    End If
                Loop
            End If
        End With


        labeltop.Visible = False
        labelfondo.Visible = False
        myProgressBar.Visible = False

        ' Row heights are fitted to displayed cells only after filling, so the wrapped note and
        ' name text is fully visible.
        GridLibGio.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells

        GridLibGio.Visible = True

    End Sub
End Class
End Namespace
