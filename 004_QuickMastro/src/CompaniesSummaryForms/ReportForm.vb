' Builds two read-only summary grids from table files, one set of figures per non-blank cell text
' collected from another grid. CollectCellTexts fills pvtWork_List and NtProg. Form_Load sets
' FromExtFocus, so the next Activated runs BuildValueTables once. BuildValueTables resolves each
' entry to a file, reads its header fields, and calls CountDeterminations and SumMonthlyAmounts
' for quarterly counts and amounts. It then appends six rows per entry to FlexGrid and one row to
' flexGrid2, overwriting AppState.ClientNote per entry and restoring it at the end. The print and
' export buttons act on whichever grid the SSTab1 page shows.
Imports System.ComponentModel
Imports System.Math
Imports AmountTools
Imports Calculations
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports FileServices
Imports Formatting
Imports Resources2
Imports SessionState
Namespace CompaniesSummaryForms
Partial Friend Class ReportForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Copy of AppState.ClientNote taken at the start of BuildValueTables; used in the flexGrid2
	''' header and written back to AppState.ClientNote before each entry is processed.
	''' </summary>
	Private pvtNomeProcedura As String
    ''' <summary>
    ''' Trimmed, non-blank cell texts in row-major order; each one drives one block of rows in
    ''' BuildValueTables. It starts empty, so without a prior CollectCellTexts call no rows are
    ''' built.
    ''' </summary>
    Dim pvtWork_List As New List(Of String)
    ''' <summary>
    ''' Set by Form_Load and cleared by the first Activated event, so the tables are built once per
    ''' load rather than on every reactivation.
    ''' </summary>
    Dim FromExtFocus As Boolean
    ''' <summary>
    ''' Number of items in pvtWork_List, used as the divisor for the progress bar. It is only
    ''' divided by inside the loop, so an empty list never divides by zero.
    ''' </summary>
    Dim NtProg As Integer

	'=========================================================
	'   FUNZIONE CREAZIONE TABELLA VALUE
	'=========================================================
	Public Sub CollectCellTexts(ByVal rTable As UC_FLEXGRID.UC_DataGridView)
		Dim index As Integer
		Dim c As Integer
        ' A new list on each call, so repeated calls do not accumulate entries from earlier grids.
        pvtWork_List = New List(Of String)
		NtProg = 0

        With rTable
            For index = 0 To .RowCount - 1
                For c = 0 To .Cols - 1
                    If Trim(.TextMatrix(index, c)) <> "" Then
                        NtProg = NtProg + 1
                        pvtWork_List.Add(Trim(.TextMatrix(index, c)))
                    End If
                Next
            Next
        End With
	End Sub

	'=========================================================
	'   FUNZIONE CREAZIONE TABELLA VALUE
	'=========================================================
	Private Sub BuildValueTables()
        Dim codiceGruppoPrec As Object
        Dim xDescrGruppo As Object
        Dim xTipoRiga As Object
        Dim sTotPrev As String
        Dim sTotImp As String
        Dim totPrev As Object
        Dim totImp As Object
        Dim totAcc As Object
        Dim totDif As Object
        Dim totPre As Object
        Dim totIstr As Object
        Dim sImpDic88 As String
        Dim sPrevDic As String
        Dim sImpDic As String
        Dim sPrevQ4 As String
        Dim sPrevQ3 As String
        Dim sPrevQ2 As String
        Dim sPrevQ1 As String
        Dim sImpQ4 As String
        Dim sImpQ3 As String
        Dim sImpQ2 As String
        Dim sImpQ1 As String
        Dim impVarie As Decimal
        Dim impDic88 As Decimal
        Dim impDic As Decimal
        Dim prevDic As Decimal
        Dim nAcc1, nAcc2, nAcc3, nAcc4 As Integer
        Dim nDif1, nDif2, nDif3, nDif4 As Integer
        Dim nIstr1, nIstr2, nIstr3, nIstr4 As Integer
        Dim nPre1, nPre2, nPre3, nPre4 As Integer
        Dim desQ1, desQ2, desQ3, desQ4 As String
        Dim prevQ1, prevQ2, prevQ3, prevQ4 As Decimal
        Dim impQ1, impQ2, impQ3, impQ4 As Decimal
        Dim xCodCapitolo As String
        Dim xDes As String
        Dim codiceImpegno As Object
        Dim codiceGruppo As String
        Dim nsac As String
        Dim xCapitolo As String
        Dim Istruttoria As String
        Dim xTip As String
        Dim xRec As String
        Dim lastStep As Integer = 0
        Dim CSTDET As Integer
        Dim sTDET As String

		' Saved here and restored after the loop, because the loop writes AppState.ClientNote and
		' AppState.ArchiveKey for every entry.
		sTDET = AppState.ClientNote
        pvtNomeProcedura = AppState.ClientNote

		FrameStatusBar.Visible = True
		labeltop.Text = "Risultato Previsione di Determinazione di impegno: "
		labeltop.Text = StringTable.GetString2(130072)

		' Percentage is value over Maximum, truncated; for example, if Maximum were 20, a value of
		' 1 gives Int(5) and the label " 5 % Completato", where Str$ adds the leading space.
		ProgressBar.Value = 1
		labelfondo.Text = Str$(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " % Completato"
		' The build runs on the UI thread without yielding, so the form is repainted explicitly to
		' show progress.
		Refresh()

        With FlexGrid
            Dim nSizeFont As Integer = 8
            .IsOnHeaderClick_AvvisoRiordina = False
            .GridColor = Color.LightGray
            .SetGridStyle = 0
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 32
            .DefaultCellStyle.Font = New Font("Verdana", nSizeFont, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Verdana", nSizeFont)
            .RowHeadersDefaultCellStyle.Font = New Font("Verdana", nSizeFont)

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

            .ColumnCount = 15
            .RowCount = 1
			.ClearMergeCells(-1)
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AutoSize = False
            ' Dropping the row count to zero empties any rows from an earlier build; FixedRows = 1
            ' keeps the header row.
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0

            .HeaderTextValue(0, "Rec ")
            .HeaderTextValue(1, "Capitolo")
            .HeaderTextValue(2, "Impegno")
            .HeaderTextValue(3, "Descrizione")
            .HeaderTextValue(4, StringTable.GetString2(673716))
            .HeaderTextValue(5, "Previsione")
            .HeaderTextValue(6, "Prev. N.1")
            .HeaderTextValue(7, "Impegni")
            .HeaderTextValue(8, "Impegni Rim.")
            .HeaderTextValue(9, "Riaccert.")
            .HeaderTextValue(10, "Disp.")
            .HeaderTextValue(11, "Liq.da pagare")
            .HeaderTextValue(12, "Preimpegni N.1")
            .HeaderTextValue(13, "Preimpegni N.0")
            .HeaderTextValue(14, StringTable.GetString2(674022))

            ' Every column except 0 is first made right-aligned and 90 wide; the lines below then
            ' override the widths and alignments of the text columns.
            For nn As Integer = 1 To .Cols - 1
                .ColAlignment(nn) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(nn) = 90
            Next
            ' Columns 0 and 10 are hidden but still receive values from AddItem, so column
            ' positions in the row strings stay fixed.
            .ColHidden(0) = True
            .ColHidden(10) = True
            .ColWidth(1) = 270
            .ColWidth(2) = 110
            .ColWidth(3) = 110
            .ColWidth(4) = 110
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter

            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False	'Non modificare l'ordinde delle colonne
            .AllowUserToOrderColumns = False	'doppio comando perchè c'è un bug della microsoft
            ' Sorting is disabled on every column so the block of quarter rows, total and blank
            ' row for each entry stays together.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .MultiSelect = False

        End With

		' Second grid with six columns, holding one summary row per entry whose file exists.
		With flexGrid2
			.Clear()
			.RowCount = 0
			.Cols = 6
            .Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(.Font, 8)
			.ExtendLastCol = False
			.HeaderTextValue(0, "******")   'Id Request
			.HeaderTextValue(1, "Capitolo")
			.HeaderTextValue(2, "Impegno")
			.HeaderTextValue(3, "Preventivo")
			.HeaderTextValue(4, StringTable.GetString2(673716))
			' The header carries the procedure name captured from AppState.ClientNote above.
			.HeaderTextValue(5, "Preimpegni - " & pvtNomeProcedura)
			For nn As Integer = 1 To .Cols - 1
				.ColAlignment(nn) = DataGridViewContentAlignment.MiddleRight
				.ColWidth(nn) = 130
			Next
			.FixedCols = 0
			.FixedRows = 1

			.ColWidth(1) = 350
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		End With

        ' Counts entries processed, including those whose file is missing, so progress reaches 100
        ' percent at the end of the list.
        Dim Cont As Integer = 0
		'____________________________________________________________
		For Each Value In pvtWork_List

            Cont = Cont + 1
            ' Maps Cont/NtProg onto steps 1 to 20; e.g. Cont 3 of NtProg 7 gives Int(8.57) = 8,
            ' while Cont 1 of 50 gives 0 and is raised to 1. The bar is refreshed only when the
            ' step changes.
            CSTDET = CInt(Int(Cont / NtProg * 20))
            If CSTDET < 1 Then CSTDET = 1
            If lastStep <> CSTDET Then
                lastStep = CSTDET
                ProgressBar.Value = CSTDET
                labelfondo.Text = Str$(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & " % Completato"
                Me.Refresh()
            End If

			xRec = Value.Trim

			AppState.ClientNote = pvtNomeProcedura
			AppState.ArchiveKey = AppState.ClientNote
			AppState.SpacerThirty = xTip
			' File name is the first eight characters of the entry, trimmed, plus ".dbf"; padding
			' with Space(8) covers short values. Examples: "AB12" gives "AB12.dbf", and
			' "ABCDEFGHIJ" gives "ABCDEFGH.dbf".
			AppState.SpacerTwenty = Trim$(Mid$(Value & Space(8), 1, 8)) + ".dbf"
			Istruttoria = AppState.SpacerTwenty

			FileSetup.rll_setfile()

			' The existence test uses AppState.ReportKeyColumn after rll_setfile; when it fails,
			' the entry adds no row to either grid.
			If System.IO.File.Exists(AppState.ReportKeyColumn) Then
                BatchRunner.RunUnorderedBatch("", True)

                ' These fields come from the record current after RunUnorderedBatch; the area is
                ' closed before CountDeterminations and SumMonthlyAmounts open their own tables.
                xCapitolo = Apollo.ApolloAPI.sx_GetString("SECTION_CODE")
                nsac = Apollo.ApolloAPI.sx_GetString("SECTION_SAC")
                codiceGruppo = Apollo.ApolloAPI.sx_GetString("ODURE_CODE")
                codiceImpegno = Apollo.ApolloAPI.sx_GetString("CODICE_IMPEGNO")
                xDes = Apollo.ApolloAPI.sx_GetString("Esecutiva_impegno")
                Apollo.ApolloAPI.sx_Close()
                ' Keeps the raw section code for flexGrid2, because xCapitolo is rewritten into a
                ' label below and then blanked.
                xCodCapitolo = xCapitolo

                With FlexGrid
                    ' Every accumulator is zeroed per entry, because CountDeterminations and
                    ' SumMonthlyAmounts add to the ByRef arguments they receive rather than
                    ' assigning them.
                    impQ1 = 0
                    impQ2 = 0
                    impQ3 = 0
                    impQ4 = 0
                    prevQ1 = 0
                    prevQ2 = 0
                    prevQ3 = 0
                    prevQ4 = 0
                    desQ1 = Space(8)
                    desQ2 = Space(8)
                    desQ3 = Space(8)
                    desQ4 = Space(8)
                    nPre1 = 0
                    nPre2 = 0
                    nPre3 = 0
                    nPre4 = 0
                    nIstr1 = 0
                    nIstr2 = 0
                    nIstr3 = 0
                    nIstr4 = 0
                    nDif1 = 0
                    nDif2 = 0
                    nDif3 = 0
                    nDif4 = 0
                    nAcc1 = 0
                    nAcc2 = 0
                    nAcc3 = 0
                    nAcc4 = 0
                    CountDeterminations(nIstr1, nIstr2, nIstr3, nIstr4, nPre1, nPre2, nPre3, nPre4, nAcc1, nAcc2, nAcc3, nAcc4, nDif1, nDif2, nDif3, nDif4)
                    ' The December values are assigned, not summed, by SumMonthlyAmounts, but they
                    ' are reset here so a value never carries over to the next entry.
                    prevDic = 0
                    impDic = 0
                    impDic88 = 0
                    impVarie = 0
                    SumMonthlyAmounts(impQ1, impQ2, impQ3, impQ4, prevQ1, prevQ2, prevQ3, prevQ4, desQ1, desQ2, desQ3, desQ4, prevDic, impDic, impDic88)

                    ' Label is a prefix string, the entry's first eight characters, a separator
                    ' string and the section code, cut to 35 characters and trimmed.
                    xCapitolo = Trim(Mid(StringTable.GetString2(674158) & Trim(Mid(Value & Space(8), 1, 8)) & StringTable.GetString2(674164) & xCapitolo & Space(35), 1, 35))
                    xDes = Trim(xDes)
                    sImpQ1 = AmountFormatter.FormatDecimal(impQ1, 2)
                    sImpQ2 = AmountFormatter.FormatDecimal(impQ2, 2)
                    sImpQ3 = AmountFormatter.FormatDecimal(impQ3, 2)
                    sImpQ4 = AmountFormatter.FormatDecimal(impQ4, 2)
                    sPrevQ1 = AmountFormatter.FormatDecimal(prevQ1, 2)
                    sPrevQ2 = AmountFormatter.FormatDecimal(prevQ2, 2)
                    sPrevQ3 = AmountFormatter.FormatDecimal(prevQ3, 2)
                    sPrevQ4 = AmountFormatter.FormatDecimal(prevQ4, 2)
                    sImpDic = AmountFormatter.FormatDecimal(impDic, 2)
                    sPrevDic = AmountFormatter.FormatDecimal(prevDic, 2)
                    sImpDic88 = AmountFormatter.FormatDecimal(impDic88, 2)

                    ' Each quarter row is one string whose values are joined by the separator
                    ' string 11550, one value per column. The first row starts with the entry
                    ' label, and the counts are formatted with format string 1586.
                    .AddItem(xDes & StringTable.GetString2(11550) & xCapitolo & StringTable.GetString2(674172) & sImpQ1 & StringTable.GetString2(11550) & sPrevQ1 & StringTable.GetString2(11550) & desQ1 & StringTable.GetString2(11550) & _
                        nIstr1.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nPre1.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & _
                        nDif1.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nAcc1.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550), -1)
                    ' Only column 1 of the first quarter row is bolded, marking where each entry's
                    ' block starts.
                    .CellFont(.RowCount - 1, 1, .RowCount - 1, 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    ' Blanking the label makes the second to fourth quarter rows show no label in
                    ' that column.
                    xCapitolo = Space(25)
                    .AddItem(xDes & StringTable.GetString2(11550) & xCapitolo & StringTable.GetString2(674202) & sImpQ2 & StringTable.GetString2(11550) & sPrevQ2 & StringTable.GetString2(11550) & desQ2 & StringTable.GetString2(11550) & _
                        nIstr2.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nPre2.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & _
                        nDif2.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nAcc2.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550), -1)
                    .AddItem(xDes & StringTable.GetString2(11550) & xCapitolo & StringTable.GetString2(674232) & sImpQ3 & StringTable.GetString2(11550) & sPrevQ3 & StringTable.GetString2(11550) & desQ3 & StringTable.GetString2(11550) & _
                        nIstr3.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nPre3.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & _
                        nDif3.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nAcc3.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550), -1)
                    .AddItem(xDes & StringTable.GetString2(11550) & xCapitolo & StringTable.GetString2(674262) & sImpQ4 & StringTable.GetString2(11550) & sPrevQ4 & StringTable.GetString2(11550) & desQ4 & StringTable.GetString2(11550) & _
                        nIstr4.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nPre4.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & _
                        nDif4.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550) & nAcc4.ToString(StringTable.GetString2(1586)) & StringTable.GetString2(11550), -1)

                    ' Totals of the four quarterly counts; Str puts a leading space before
                    ' non-negative numbers, which Trim removes. For example, 1 + 2 + 0 + 3 gives
                    ' "6".
                    totIstr = Trim(Str(Val(nIstr1) + Val(nIstr2) + Val(nIstr3) + Val(nIstr4)))
                    totPre = Trim(Str(Val(nPre1) + Val(nPre2) + Val(nPre3) + Val(nPre4)))
                    totDif = Trim(Str(Val(nDif1) + Val(nDif2) + Val(nDif3) + Val(nDif4)))
                    totAcc = Trim(Str(Val(nAcc1) + Val(nAcc2) + Val(nAcc3) + Val(nAcc4)))
                    ' The Object variables hold Decimal sums, converted back with CDec before
                    ' formatting to two decimals.
                    totImp = impQ1 + impQ2 + impQ3 + impQ4
                    totPrev = prevQ1 + prevQ2 + prevQ3 + prevQ4
                    sTotImp = AmountFormatter.FormatDecimal(CDec(totImp), 2)
                    sTotPrev = AmountFormatter.FormatDecimal(CDec(totPrev), 2)

                    ' Total row: the total amounts and counts, followed by the four per-quarter
                    ' nAcc counts; the whole row is then bolded and column 2 is right-aligned.
                    .AddItem(CStr(xDes + StringTable.GetString2(674292) + sTotImp + StringTable.GetString2(11550) + sTotPrev + StringTable.GetString2(674328) + _
                        totIstr + StringTable.GetString2(11550) + totPre + StringTable.GetString2(11550) + totDif + StringTable.GetString2(11550) + _
                        totAcc + StringTable.GetString2(11550) + totAcc + StringTable.GetString2(11550) + _
                        nAcc1.ToString(StringTable.GetString2(1586)) + StringTable.GetString2(11550) + nAcc2.ToString(StringTable.GetString2(1586)) + StringTable.GetString2(11550) + _
                        nAcc3.ToString(StringTable.GetString2(1586)) + StringTable.GetString2(11550) + nAcc4.ToString(StringTable.GetString2(1586))), -1)
                    .CellAlign(.RowCount - 1, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleRight
                    .CellFont(.RowCount - 1, 0, .RowCount - 1, .ColumCount - 1, CInt(.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    ' Blank row separating entries, so each entry with an existing file occupies
                    ' exactly six FlexGrid rows.
                    .AddItem("", -1)
                End With

                With flexGrid2
                    ' The row type depends on whether the group code equals string 16796, and the
                    ' group description is suffixed with the current ClientNote.
                    If codiceGruppo = StringTable.GetString2(16796) Then
                        xTipoRiga = StringTable.GetString2(88)
                        xDescrGruppo = StringTable.GetString2(674346) & AppState.ClientNote
                    Else
                        xTipoRiga = StringTable.GetString2(112)
                        xDescrGruppo = StringTable.GetString2(674362) & AppState.ClientNote
                    End If
                    ' A group code that differs from the previous entry's gets a third marker.
                    ' codiceGruppoPrec starts as Nothing, which compares equal to an empty string,
                    ' so the first entry keeps its ordinary type.
                    If codiceGruppo <> codiceGruppoPrec And codiceGruppoPrec <> "" Then xTipoRiga = StringTable.GetString2(674384)
                    codiceGruppoPrec = codiceGruppo
                    ' One flexGrid2 row: type, raw section code, group description, December
                    ' commitment, December forecast, and the 88 percent figure.
                    .AddItem(CStr(xTipoRiga + StringTable.GetString2(11550) + xCodCapitolo + StringTable.GetString2(11550) + xDescrGruppo + StringTable.GetString2(11550) + _
                        sImpDic + StringTable.GetString2(11550) + sPrevDic + StringTable.GetString2(11550) + sImpDic88 + StringTable.GetString2(11550) + ""), -1)
                End With
			End If
		Next

        ' Restores the values saved before the loop; ArchiveKey mirrors ClientNote as it does
        ' inside the loop.
        AppState.ClientNote = sTDET
        AppState.ArchiveKey = AppState.ClientNote
        FrameStatusBar.Visible = False

	End Sub

    ''' <summary>
    ''' Counts records by quarter for three families: four tables feed nIstr, four feed nPre and one
    ''' feeds nAcc; nDif is then nAcc minus the other two. Each record's field 134882 is read as day
    ''' (characters 1-2), month (3-4) and year (5-8). The four range checks are tried in order, and
    ''' the first that sets le to 1 picks the counter, so a record is counted at most once per
    ''' table, or not at all.
    ''' </summary>
    Private Sub CountDeterminations(ByRef nIstr1 As Integer, ByRef nIstr2 As Integer, ByRef nIstr3 As Integer, ByRef nIstr4 As Integer, ByRef nPre1 As Integer, ByRef nPre2 As Integer, ByRef nPre3 As Integer, ByRef nPre4 As Integer, ByRef nAcc1 As Integer, ByRef nAcc2 As Integer, ByRef nAcc3 As Integer, ByRef nAcc4 As Integer, ByRef nDif1 As Integer, ByRef nDif2 As Integer, ByRef nDif3 As Integer, ByRef nDif4 As Integer)
        Dim xb_anno As String
        Dim xb_mese As String
        Dim xb_giorno As String
        Dim le As Integer
        Dim xb_data As String
        Dim xb_capitolo As String
        Dim nTentativi As Integer
        Dim Data As String

        ' Characters 7-10 of the current date text are taken as the year; e.g. "05/11/2024" gives
        ' "2024". CInt below raises an exception if they are not numeric.
        Data = Mid$(AppState.CurrentDateTimeText, 7, 4)

        Dim annoBilancioDimorobb As String = Mid$(AppState.CurrentDateTimeText, 7, 4)

        ' The four tables are opened in turn, scanned from the top to end of file and closed. The
        ' tag order set here does not affect the counts.
        For nTentativi = 1 To 4
            Select Case nTentativi
                Case 1 : BatchRunner.OpenReportBranchColumnTable("", True)
                Case 2 : BatchRunner.OpenReportSectionColumnTable("", True)
                Case 3 : BatchRunner.OpenReportRegionColumnTable("", True)
                Case 4 : BatchRunner.OpenReportOwnerColumnTable("", True)
            End Select
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("capitolo_impegno")) 'setta chiave prymaria
            Apollo.ApolloAPI.sx_GoTop()
            Do Until Apollo.ApolloAPI.sx_Eof
                xb_capitolo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                ' Rebuilds the value with separators, so the positions below (1, 4, 7) assume
                ' string 666 is one character long. Example: "15032024" gives day 15, month 3,
                ' year 2024.
                xb_data = Mid(xb_capitolo, 1, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 3, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 5, 4)
                le = 0
                xb_giorno = Mid(xb_data, 1, 2)
                xb_mese = Mid(xb_data, 4, 2)
                xb_anno = Mid(xb_data, 7, 4)
                le = 0
                ' The result comes back through le; CInt raises an exception for a blank or
                ' non-numeric date part, since these two families do not check first.
                DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(118928)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674426)), CInt(StringTable.GetString2(674434)))
                If le = 1 Then
                    nIstr1 = nIstr1 + 1
                Else
                    DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(674442)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(498116)), CInt(StringTable.GetString2(674434)))
                    If le = 1 Then
                        nIstr2 = nIstr2 + 1
                    Else
                        DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(498124)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674450)), CInt(StringTable.GetString2(674434)))
                        If le = 1 Then
                            nIstr3 = nIstr3 + 1
                        Else
                            DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(173948)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(291790)), CInt(StringTable.GetString2(674434)))
                            If le = 1 Then nIstr4 = nIstr4 + 1
                        End If
                    End If
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        Next

        ' Same quarter classification as above, applied to the four tables that feed the nPre
        ' counters.
        For nTentativi = 1 To 4
            Select Case nTentativi
                Case 1 : BatchRunner.OpenReportIdColumnTable("", True)
                Case 2 : BatchRunner.OpenReportNoteColumnTable("", True)
                Case 3 : BatchRunner.OpenReportTypeColumnTable("", True)
                Case 4 : BatchRunner.OpenReportCategoryColumnTable("", True)
            End Select

            Apollo.ApolloAPI.sx_GoTop()
            Do Until Apollo.ApolloAPI.sx_Eof
                xb_capitolo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                xb_data = Mid(xb_capitolo, 1, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 3, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 5, 4)
                le = 0
                xb_giorno = Mid(xb_data, 1, 2)
                xb_mese = Mid(xb_data, 4, 2)
                xb_anno = Mid(xb_data, 7, 4)
                le = 0
                DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(118928)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674426)), CInt(StringTable.GetString2(674434)))
                If le = 1 Then
                    nPre1 = nPre1 + 1
                Else
                    DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(674442)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(498116)), CInt(StringTable.GetString2(674434)))
                    If le = 1 Then
                        nPre2 = nPre2 + 1
                    Else
                        DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(498124)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674450)), CInt(StringTable.GetString2(674434)))
                        If le = 1 Then
                            nPre3 = nPre3 + 1
                        Else
                            DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(173948)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(291790)), CInt(StringTable.GetString2(674434)))
                            If le = 1 Then nPre4 = nPre4 + 1
                        End If
                    End If
                End If
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Apollo.ApolloAPI.sx_Close()
        Next

        ' Single table feeding nAcc; unlike the earlier loops, a record whose day part is blank or
        ' zero skips every check, so le stays 0 and it is not counted.
        BatchRunner.RunFinalScan("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do Until Apollo.ApolloAPI.sx_Eof
            xb_capitolo = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
            xb_data = Mid(xb_capitolo, 1, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 3, 2) & StringTable.GetString2(666) & Mid(xb_capitolo, 5, 4)
            le = 0
            xb_giorno = Mid(xb_data, 1, 2)
            xb_mese = Mid(xb_data, 4, 2)
            xb_anno = Mid(xb_data, 7, 4)
            le = 0
            If Val(xb_giorno) <> 0 Then DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(118928)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674426)), CInt(StringTable.GetString2(674434)))
            If le = 1 Then
                nAcc1 = nAcc1 + 1
            Else
                If Val(xb_giorno) <> 0 Then DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(674442)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(498116)), CInt(StringTable.GetString2(674434)))
                If le = 1 Then
                    nAcc2 = nAcc2 + 1
                Else
                    If Val(xb_giorno) <> 0 Then DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(498124)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(674450)), CInt(StringTable.GetString2(674434)))
                    If le = 1 Then
                        nAcc3 = nAcc3 + 1
                    Else
                        If Val(xb_giorno) <> 0 Then DateChecks.IsDatePartsInRange(le, CInt(xb_anno), CInt(xb_mese), CInt(xb_giorno), CInt(Data), CInt(StringTable.GetString2(173948)), CInt(StringTable.GetString2(118928)), CInt(annoBilancioDimorobb), CInt(StringTable.GetString2(291790)), CInt(StringTable.GetString2(674434)))
                        If le = 1 Then nAcc4 = nAcc4 + 1
                    End If
                End If
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()

        ' Difference per quarter, which can be negative; e.g. nAcc1 = 10, nPre1 = 3 and nIstr1 = 4
        ' give 3. Passing an integer through Str, Trim and CInt returns the same value.
        nDif1 = CInt(Trim(Str(nAcc1 - (nPre1 + nIstr1))))
        nDif2 = CInt(Trim(Str(nAcc2 - (nPre2 + nIstr2))))
        nDif3 = CInt(Trim(Str(nAcc3 - (nPre3 + nIstr3))))
        nDif4 = CInt(Trim(Str(nAcc4 - (nPre4 + nIstr4))))

        nAcc1 = CInt(Trim(Str(nAcc1)))
        nAcc2 = CInt(Trim(Str(nAcc2)))
        nAcc3 = CInt(Trim(Str(nAcc3)))
        nAcc4 = CInt(Trim(Str(nAcc4)))

        nPre1 = CInt(Trim(Str(nPre1)))
        nPre2 = CInt(Trim(Str(nPre2)))
        nPre3 = CInt(Trim(Str(nPre3)))
        nPre4 = CInt(Trim(Str(nPre4)))

        nIstr1 = CInt(Trim(Str(nIstr1)))
        nIstr2 = CInt(Trim(Str(nIstr2)))
        nIstr3 = CInt(Trim(Str(nIstr3)))
        nIstr4 = CInt(Trim(Str(nIstr4)))

    End Sub

    ''' <summary>
    ''' Reads twelve monthly records from one table and adds forecast and commitment into the
    ''' quarter totals. Commitment and available amounts are negated after reading, and a negative
    ''' commitment is clamped to 0. Each quarter keeps the description of its last month (3, 6, 9,
    ''' 12). December's forecast and commitment are returned separately, along with 88 percent of
    ''' that commitment.
    ''' </summary>
    Private Sub SumMonthlyAmounts(ByRef impQ1 As Decimal, ByRef impQ2 As Decimal, ByRef impQ3 As Decimal, ByRef impQ4 As Decimal, ByRef prevQ1 As Decimal, ByRef prevQ2 As Decimal, ByRef prevQ3 As Decimal, ByRef prevQ4 As Decimal, ByRef desQ1 As String, ByRef desQ2 As String, ByRef desQ3 As String, ByRef desQ4 As String, ByRef prevDic As Decimal, ByRef impDic As Decimal, ByRef impDic88 As Decimal)
        BatchRunner.OpenReportCodeColumnTable("", True)
        Dim disponibile As Object
        Dim semestre As Object
        Dim previsione As Decimal
        Dim Valore_N0 As Decimal
        Dim importo As Decimal
        '
        For mese As Integer = 1 To 12
            ' Record number is taken as the month, so the table opened by OpenReportCodeColumnTable must
            ' hold January to December as records 1 to 12 in that order.
            Apollo.ApolloAPI.sx_Go(mese)
            importo = CDec(Apollo.ApolloAPI.sx_GetDouble("IMPORTO_IMPEGNO"))
            Valore_N0 = CDec(Apollo.ApolloAPI.sx_GetDouble("IMPORTO_DISP_IMPEGNO"))
            previsione = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(674496)))
            semestre = Apollo.ApolloAPI.sx_GetString("DESCRIZIONE_TIPO_CRITERIO")
            ' Stored signs are flipped: a stored -500 becomes 500, while a stored 200 becomes -200
            ' and is clamped to 0 below before being added.
            importo = importo * -1
            Valore_N0 = Valore_N0 * -1
            disponibile = previsione - importo - Valore_N0
            If disponibile < 0 Then disponibile = 0
            If importo < 0 Then importo = 0
            ' Months 1-3, 4-6, 7-9 and 10-12 form quarters 1 to 4; each month falls into exactly
            ' one branch.
            If mese < 4 Then     '1,2,3
                prevQ1 = prevQ1 + previsione
                impQ1 = impQ1 + importo
                ' Overwritten each month, so the quarter ends with the description of its last
                ' month.
                desQ1 = CStr(semestre)
            End If
            If mese >= 4 And mese <= 6 Then
                prevQ2 = prevQ2 + previsione
                impQ2 = impQ2 + importo
                desQ2 = CStr(semestre)
            End If
            If mese >= 7 And mese <= 9 Then
                prevQ3 = prevQ3 + previsione
                impQ3 = impQ3 + importo
                desQ3 = CStr(semestre)
            End If
            If mese >= 10 And mese <= 12 Then
                prevQ4 = prevQ4 + previsione
                impQ4 = impQ4 + importo
                desQ4 = CStr(semestre)
            End If
            ' Assigned rather than summed: these are December's figures alone, after the
            ' commitment clamp.
            If mese = 12 Then
                prevDic = previsione
                impDic = importo
            End If
        Next
        ' sx_Close works on the selected area, so the area left by OpenReportCodeColumnTable is selected
        ' again before closing.
        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
        Apollo.ApolloAPI.sx_Close()

        ' Rounded to two decimals with the default to-even midpoint rule; e.g. 1234.56 gives
        ' 1086.4128, then 1086.41.
        impDic88 = Math.Round(impDic * 88 / 100, 2)
    End Sub

    ''' <summary>
    ''' Closes every open table area before closing the form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Apollo.ApolloAPI.sx_CloseAll()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fits the form to the main screen minus 100 pixels in height and 50 in width, capping the
    ''' width; e.g. a 1920x1080 screen gives 1600 by 980.
    ''' </summary>
    Public Sub SizeToScreen()
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 50
        If Me.Width > 1600 Then Me.Width = 1600
        AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Prints the grid on the selected tab page; any other page index does nothing.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Select Case SSTab1.SelectedIndex
            Case 0 : STAMPA(FlexGrid)
            Case 1 : STAMPA(flexGrid2)
        End Select
    End Sub

    ''' <summary>
    ''' Sends the grid to the print routine with a fixed title and a footer built from two AppState
    ''' values.
    ''' </summary>
    Private Sub STAMPA(ByRef workGrid As UC_FLEXGRID.UC_DataGridView)
        ExcelExport.PrintGridWithoutBackground(workGrid, True, Nothing, "PREVISIONE DI IMPEGNI: " & " VALUE DETERMINAZIONE Anno ", Nothing, Nothing, AppState.PaddedSpacer & " -   " & AppState.ImportNote, Nothing, True)
    End Sub
    ''' <summary>
    ''' Activated fires on every return to the form; the flag limits the build to the first one. The
    ''' grid is hidden while rows are added and shown again afterwards.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If FromExtFocus Then
            FromExtFocus = False
            FlexGrid.Visible = False
            BuildValueTables()
            FlexGrid.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Esc (code 27) closes the form; any other key is passed back unchanged.
    ''' </summary>
    Private Sub Form_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case 27 ' Esc
                Me.Close()
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Exports the grid on the selected tab page; any other page index does nothing.
    ''' </summary>
    Private Sub cmdXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdXLS.Click
        Select Case SSTab1.SelectedIndex
            Case 0 : Esporta(FlexGrid)
            Case 1 : Esporta(flexGrid2)
        End Select
    End Sub
    ''' <summary>
    ''' Suggests a file name built from "AbitRet", the tab index, and the day, month and year of the
    ''' current date; e.g. tab 1 on "05/11/2024" gives "AbitRet1_05112024". The grid is cloned
    ''' without hidden rows and given white backgrounds, then written with ExcelExport. The user is
    ''' offered to open the file if writing succeeded. With On Error Resume Next, any failing
    ''' statement is skipped and the method carries on.
    ''' </summary>
    Private Sub Esporta(ByRef workGrid As UC_FLEXGRID.UC_DataGridView)
        Dim Colore_sfondo As Integer
        Dim Colore_sfondo_fisso As Integer
        Dim SaveDlg As SaveFileDialog = New SaveFileDialog()
        SaveDlg.FileName = "AbitRet" & SSTab1.SelectedIndex & "_" & Mid$(AppState.CurrentDateTimeText, 1, 2) & Mid$(AppState.CurrentDateTimeText, 4, 2) & Mid$(AppState.CurrentDateTimeText, 7, 4)
        SaveDlg.Filter = "File (*.xls)|*.xls"
        On Error Resume Next
        Dim DialogRes As DialogResult = SaveDlg.ShowDialog()
        If (DialogRes = DialogResult.OK) And (SaveDlg.FileName.Trim <> "") Then
            Dim newGrid As UC_FLEXGRID.UC_DataGridView = New UC_FLEXGRID.UC_DataGridView
            With newGrid
                newGrid.Clone(workGrid)
                Dim row As Object
                ' Walks backwards so removing a row does not shift the indexes of rows not yet
                ' visited.
                For row = newGrid.RowCount - 1 To 0 Step -1
                    If Not newGrid.Rows(row).Visible Then
                        newGrid.Rows.RemoveAt(row)
                    End If
                Next
                ' The clone's colors are kept as OLE values, set to white for the export, and
                ' restored afterwards; workGrid's own colors are not changed here.
                Colore_sfondo = System.Drawing.ColorTranslator.ToOle(.BackColor)
                Colore_sfondo_fisso = System.Drawing.ColorTranslator.ToOle(.BackColorFixed)
                .BackColor = Color.White
                .BackColorFixed = Color.White

                Dim fName As String
                fName = UCase(Trim(SaveDlg.FileName))
                If fName <> "" Then
                    Dim saved As Boolean = ExcelExport.ExportGridToFile(SaveDlg.FileName, newGrid, False, "DETERMINAZIONE - ANNO FINANZIARIO: " & AppState.ImportPath, AppState.PaddedSpacer, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                    ' The question is asked only when the export returned True; DefaultButton2
                    ' makes No the default answer.
                    If saved AndAlso RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(SaveDlg.FileName, "")
                    End If
                End If
                .BackColor = System.Drawing.ColorTranslator.FromOle(Colore_sfondo)
                .BackColorFixed = System.Drawing.ColorTranslator.FromOle(Colore_sfondo_fisso)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Sizes the form and shows the year from characters 7-10 of the current date. It then sets the
    ''' flag so the first Activated event builds the tables.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SizeToScreen()
        labelANNOARCHIVI.Text = "ANNO FINANZIARIO: " & Mid$(AppState.CurrentDateTimeText, 7, 4)
        FromExtFocus = True
        FlexGrid.AllowUserToOrderColumns = False
    End Sub
End Class
End Namespace
