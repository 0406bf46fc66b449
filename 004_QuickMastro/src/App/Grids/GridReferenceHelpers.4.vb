' Builds three report grids on the accounting form from stored records, then appends a totals row
' to each. First it collects a list of accepted codes from one table and two comparison codes from
' another, runs the preparation batches, and gives all three grids the same 15-column layout.
' Then, for each mode code in the requested range, it applies the mode, walks the Setting144
' records from a start key derived from datainizio, and decodes fixed-width detail fields. Each
' record whose document date falls within the range gets one row per filled detail slot, placed in
' one of the three grids. Every sx_ call works on the currently selected work area, so the code
' reselects an area after each lookup in another one.
Imports Apollo.ApolloAPI

Namespace App.Grids
Partial Module GridReferenceHelpers

    ''' <summary>
    ''' datainizio and datafine are read by character position (1-2, 4-5, 7-10), so they must be
    ''' laid out as dd?mm?yyyy. A trimestre of 0 runs every mode code from 17 to 24; any other value
    ''' runs that single code only. f is the form whose three grids are cleared and refilled.
    ''' </summary>
    Public Sub FillIntrastatReport(ByRef f As AccountingUi.AccountingMainForm, ByVal datainizio As String, ByVal datafine As String, ByVal trimestre As Short)

        ' The progress form is created hidden. It is shown only once the record loop first changes
        ' the percentage, and it is closed both at the end and on the early exit after ApplyMode.
        Dim frmctlInc As New ProgressDialogs.ProgressForm
        Dim TotTotale, TotImposta, TotImponibile, totale, iva, imp, x, x3, x2, x1, ValImportoSplit, ValImp1, ValImp2 As Object
        Dim DescrIva, CAUS_IVA, DescrRefr As String
        Dim AliquotaIVA As Object
        Dim CodiceIvaX As String
        Dim VarNumAvere, k, DareAvere, ImportoSplitTot, TOT_IMPONIBILE, ImpostaTotaleSplit, ValacqAL, ValacqDAL, ContaR As Object
        Dim KK As Integer
        Dim ValImpNeg As Decimal
        Dim ValImponCampo, ValN_PROT, ValCampoN_PROT As String
        Dim NumeroProt As Boolean
        Dim val239, RECORD_D, SegnoImporto, RigaIva, ValCampoRifAgl, ValData2_REG As String
        Dim j As Integer
        Dim ValD_DATA_DOC1, ValD_DESC1, ValD_DOC, ValV_DOC, ValDataDoc, ValDataFattura, ValDataReg As String
        Dim ContaRighe, ContDb, PercX, NumberX, LenDbf As Integer
        Dim REFRAGLI, V_DESC, V_DATA_DOC1 As String
        Dim D_IMPO_IMPON As Decimal
        Dim D_IVA, D_CODC2, D_DATA_DOC2, D_DATA_DOC1, D_DESC2, D_DESC1, V_DATA_REG, V_DOC, D_SEZ, D_CODC1, D_DOC As String
        Dim i, ContaC, ContFattura, ContRec, val132 As Integer
        Dim RECORD_D_SHOW As String
        Dim Contap_Iva As Integer
        Dim RECORD_D_END, RECORD_D_INIT As Object
        Dim ContFatt As Integer
        Dim Space_7 As String
        Dim Is_IVA_SP, Is_IVA_INTRA As Boolean
        Dim ClientePar As String
        Dim val1, val2, val3, val4, val5, val6, val7, val8, val9, val10, val11, val12, val13, val14, val15 As String
        Dim CodiceIVADichiarazioneVS, CodiceIVAFatturaVS As String
        Dim ListaCodIVA() As String
        Dim ContListaIVA As Integer
        Dim DesListaIVA As String

        ' Picks a resource text by trimestre. Codes 16 to 24 each have their own text, code 24
        ' switches to another text when the archive flag is set, and any other value keeps the
        ' default.
        DesListaIVA = Resources2.StringTable.GetString2(1186198)
        If trimestre > 0 Then
            Select Case trimestre
                Case 16 : DesListaIVA = Resources2.StringTable.GetString2(1186276)
                Case 17 : DesListaIVA = Resources2.StringTable.GetString2(1186358)
                Case 18 : DesListaIVA = Resources2.StringTable.GetString2(1186454)
                Case 19 : DesListaIVA = Resources2.StringTable.GetString2(1186550)
                Case 20 : DesListaIVA = Resources2.StringTable.GetString2(1186646)
                Case 21 : DesListaIVA = Resources2.StringTable.GetString2(1186742)
                Case 22 : DesListaIVA = Resources2.StringTable.GetString2(1186836)
                Case 23 : DesListaIVA = Resources2.StringTable.GetString2(1186930)
                Case 24
                    DesListaIVA = Resources2.StringTable.GetString2(1187024)
                    If SessionState.AppState.IsArchiveEnabled Then
                        DesListaIVA = Resources2.StringTable.GetString2(1187118)
                    End If
            End Select
        End If
        ' Codes are stored from slot 1 upward with no gaps, and the code check further down stops
        ' at the first blank slot. Slot 0 is never written; the list grows past 100 codes as needed.
        ReDim ListaCodIVA(100)

        ' Scans every record of the date-column table. A record adds its trimmed first field to
        ' ListaCodIVA only when its last field equals a fixed resource marker and the first field
        ' is not blank. A rejected record leaves the counter unchanged, so the next record
        ' overwrites the filler value put in that slot.
        Call Data.BatchRunner.OpenReportDateColumnTable("", True)
        ContListaIVA = 1
        Call sx_Select(Data.BatchRunner.ReportDateColumnArea)
        Call sx_GoTop()
        Do While Not sx_Eof()
            ' The array grows by exactly one slot at a time, and only when the counter passes the
            ' current upper bound. With the initial ReDim to 100, the first growth happens at the
            ' 101st accepted code.
            If ContListaIVA > UBound(ListaCodIVA) Then ReDim Preserve ListaCodIVA(ContListaIVA)
            ListaCodIVA(ContListaIVA) = Resources2.StringTable.GetString2(480)
            Call sx_Select(Data.BatchRunner.ReportDateColumnArea)
            val1 = sx_GetString(Resources2.StringTable.GetString2(135564)).Trim
            val2 = sx_GetString(Resources2.StringTable.GetString2(135572)).Trim
            val3 = sx_GetString(Resources2.StringTable.GetString2(30632)).Trim
            val4 = sx_GetString(Resources2.StringTable.GetString2(135772))
            val5 = sx_GetString(Resources2.StringTable.GetString2(135780))
            val6 = sx_GetString(Resources2.StringTable.GetString2(135802))
            val7 = sx_GetString(Resources2.StringTable.GetString2(385282))
            val8 = sx_GetString(Resources2.StringTable.GetString2(30402))
            val9 = sx_GetString(Resources2.StringTable.GetString2(385306))
            val10 = sx_GetString(Resources2.StringTable.GetString2(385328))
            val11 = sx_GetString(Resources2.StringTable.GetString2(385342))
            val12 = sx_GetString(Resources2.StringTable.GetString2(385362))
            val13 = sx_GetString(Resources2.StringTable.GetString2(385382))
            val14 = sx_GetString(Resources2.StringTable.GetString2(385400)).Trim
            val15 = sx_GetString(Resources2.StringTable.GetString2(1114254)).Trim
            ' Of the fifteen fields read above, only val1 and val15 decide whether a code is kept.
            If val15 = Resources2.StringTable.GetString2(106) And val1 <> "" Then
                ListaCodIVA(ContListaIVA) = val1
                ContListaIVA = ContListaIVA + 1
            End If
            Call sx_Skip(1)
        Loop
        Call sx_Close()
        ' Only record 1 of the amount-column table is read. Its two codes are later compared with
        ' a record's header code and its first detail code to decide which records go to
        ' flexINTRA_INV_FAI.
        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Call sx_Go(1)
        CodiceIVADichiarazioneVS = sx_GetString(Resources2.StringTable.GetString2(410398)).Trim
        CodiceIVAFatturaVS = sx_GetString(Resources2.StringTable.GetString2(410442)).Trim
        Call sx_Close()
        ' These preparation steps run in this order, before the grids are reset and before the
        ' per-mode loop starts reading Setting144.
        Call Data.BatchRunner.RunOrderedPageBatch("", True)
        Call Data.BatchRunner.OpenReportTertiaryTable("", True)
        Call Data.BatchRunner.PrepareTables("", True)
        Call DataImport2.DataImporter.UpdatePriceSequences()

        ' All three grids get the same 15 columns. Column 0 is a hidden Boolean and column 13 is
        ' hidden. Columns 8 to 10 hold the right-aligned amounts that are totalled at the end, and
        ' column 5 must be non-blank for a row to count. Because the rows are built with one
        ' shared field order, all three grids must keep this column layout.
        With f.flexINTRA_ACQ
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .RowHeadersDefaultCellStyle.Font = .DefaultCellStyle.Font
            .Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ColumnHeadersHeight = 35
            .IsNewTable = False
            .FixedCols = 0 : .FixedRows = 1
            .ColumnCount = 15
            .RowCount = 0 : .SetGridStyle = 0
            .ClearMergeCells(-1)
            .ColWidth(0) = 50 : .ColDataType(0) = GetType(Boolean)
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(1) = 55
            .ColWidth(2) = 55
            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColWidth(5) = 60
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(6) = 400 : .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(7) = 120 : .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(8) = 100 : .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(9) = 100 : .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(10) = 100 : .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(11) = 80 : .ColAlignment(11) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(12) = 220 : .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(13) = 55 : .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(14) = 60 : .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColHidden(13) = True
            .ColHidden(0) = True
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(678748))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(210158))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(259062))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(1187216))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(518552))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(580298))
            ' The headers for amount columns 8 to 10 differ from the ones used by flexINTRA_VEN
            ' and flexINTRA_INV_FAI. Those two grids share a single header set.
            .HeaderTextValue(8, Resources2.StringTable.GetString2(1187240))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(1187282))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(1187318))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(46732))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(671804))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(1187352))
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
        ' This grid is sized through Cols rather than ColumnCount and, unlike flexINTRA_ACQ, gets
        ' no ClearMergeCells or SetGridStyle call. Otherwise its setup mirrors the grid above.
        With f.flexINTRA_VEN
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .RowHeadersDefaultCellStyle.Font = .DefaultCellStyle.Font
            .Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .ColumnHeadersHeight = 35
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .IsNewTable = False
            .FixedCols = 0 : .FixedRows = 1
            .Cols = 15
            .RowCount = 0
            .ColWidth(0) = 50 : .ColDataType(0) = GetType(Boolean)
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(1) = 55
            .ColWidth(2) = 55
            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColWidth(5) = 60
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(6) = 400 : .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(7) = 120 : .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(8) = 100 : .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(9) = 100 : .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(10) = 100 : .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(11) = 80 : .ColAlignment(11) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(12) = 220 : .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(13) = 55 : .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(14) = 60 : .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColHidden(13) = True
            .ColHidden(0) = True
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(678748))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(210158))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(259062))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(1187216))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(518552))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(580298))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(1187368))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(1187408))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(1187442))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(46732))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(671804))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(1187352))
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
        End With
        ' This grid has the same layout and headers as flexINTRA_VEN. Only the routing test
        ' further down decides whether a record's rows land here or there.
        With f.flexINTRA_INV_FAI
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .Font = New Font(Resources2.StringTable.GetString2(26250), 8)
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .RowHeadersDefaultCellStyle.Font = .DefaultCellStyle.Font
            .IsNewTable = False
            .FixedCols = 0 : .FixedRows = 1
            .Cols = 15
            .RowCount = 0
            .ColumnHeadersHeight = 35
            .ColWidth(0) = 50 : .ColDataType(0) = GetType(Boolean)
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(1) = 55
            .ColWidth(2) = 55
            .ColWidth(3) = 70
            .ColWidth(4) = 70
            .ColWidth(5) = 60
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(6) = 400 : .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(7) = 120 : .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(8) = 100 : .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(9) = 100 : .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(10) = 100 : .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(11) = 80 : .ColAlignment(11) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(12) = 220 : .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
            .ColWidth(13) = 55 : .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColWidth(14) = 60 : .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
            .ColHidden(13) = True
            .ColHidden(0) = True
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(678748))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(210158))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(259062))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(1187216))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(518552))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(580298))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(1187368))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(1187408))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(1187442))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(247838))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(46732))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(671804))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(1187352))
            .RowHeadersDefaultCellStyle.BackColor = Color.LightGray
            .FixedCols = 0
        End With
        Space_7 = Space(7)
        ContFatt = 0

        ' With trimestre 0 the loop makes eight passes (17 through 24 inclusive). Otherwise it
        ' makes one pass with the given code as both start and end.
        If trimestre = 0 Then
            RECORD_D_INIT = 17
            RECORD_D_END = 24
        Else
            RECORD_D_INIT = trimestre
            RECORD_D_END = trimestre
        End If

        ' The arrays are dimensioned to 10 and 80 but are filled from index 1 only (slots 1-9 and
        ' 1-80), so index 0 is never used.
        Dim TipoRegistro(10), DettVendite(10), DettAcquisti(10), DettFattureDaEmettere(10), DettSplitPayment(10), ListaIVADet(10), AliquoteIvaDet(10) As String
        Dim AliquotaIvaDetSp(80), ImpostaTot(80) As Decimal
        Dim ImponibileTot(10) As Decimal
        Dim ImponibileTotSp(80), ImpostaTotSp(80) As Decimal
        Dim NumeroDetDar(80), NreDetDar(80), ContaDare(80) As String
        Dim ImpostaSp(80), ImponibileSp(80) As Decimal
        Dim refrAgliSp(80) As String
        Dim ClientFromPar(10) As String
        ' Every amount shown in the grids and every total goes through this formatter's
        ' VB_DECIMAL_ROUND, using the same resource rounding argument.
        Dim oMyClass As New RalveTra.DateFormatter

        For Contap_Iva = RECORD_D_INIT To RECORD_D_END
            ' Computes the mode label shown in the last column and in the progress text. Codes
            ' 17-20 map to 1-4 and codes above 20 map to code minus 20, both formatted with a
            ' resource pattern. For example, 18 gives 2 and 23 gives 3. A code of 16 or lower gets
            ' the resource text itself.
            If Contap_Iva > 16 And Contap_Iva < 21 Then
                RECORD_D_SHOW = (Contap_Iva - 16).ToString(Resources2.StringTable.GetString2(1580))
            Else
                If Contap_Iva > 16 Then
                    RECORD_D_SHOW = (Contap_Iva - 20).ToString(Resources2.StringTable.GetString2(1580))
                Else
                    RECORD_D_SHOW = Resources2.StringTable.GetString2(1580)
                End If
            End If
            ' ContFatt is reset to 0 before each call. If it is 3 after ApplyMode returns, the
            ' whole method stops: all areas are closed and the grids keep only the rows added by
            ' earlier passes, with no totals rows.
            val132 = Contap_Iva
            ContFatt = 0
            Call ModeRouting.ModeRouter.ApplyMode(val132, ContFatt, "")
            If ContFatt = 3 Then
                Call sx_CloseAll()
                frmctlInc.Close()
                Exit Sub
            End If
            ' Positions Setting144 on its tagged order, trying progressively shorter keys taken
            ' from datainizio. For text laid out as dd/mm/yyyy the keys are yyyymmdd, then yyyymm,
            ' then yyyy, and finally the top of the table. A non-zero sx_Seek result counts as
            ' found. Records before the position are never read, and records after datafine are
            ' still read but rejected by the date check below.
            Call sx_Select(Data.BatchRunner.Setting144)
            Call sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(46454)))
            Call sx_Select(Data.BatchRunner.Setting144)
            If sx_Seek(Mid(datainizio, 7, 4) & Mid(datainizio, 4, 2) & Mid(datainizio, 1, 2)) = 0 Then
                Call sx_Select(Data.BatchRunner.Setting144)
                If sx_Seek(Mid(datainizio, 7, 4) & Mid(datainizio, 4, 2)) = 0 Then
                    Call sx_Select(Data.BatchRunner.Setting144)
                    If sx_Seek(Mid(datainizio, 7, 4)) = 0 Then
                        Call sx_Select(Data.BatchRunner.Setting144)
                        Call sx_GoTop()
                    End If
                End If
            End If
            ' These buffers are reset once per pass, and their blank widths match the Mid slices
            ' that fill them: 7 for the code, 3, 9 and 9. The row loop treats a code slot equal to
            ' seven spaces as empty.
            ContRec = -1
            ContFattura = 0
            ContaC = 0
            For i = 1 To 9
                DettVendite(i) = Space(3)
                DettFattureDaEmettere(i) = Space(30)
                DettSplitPayment(i) = Space(7)
                ListaIVADet(i) = Resources2.StringTable.GetString2(64)
                ImponibileTot(i) = 0
                DettAcquisti(i) = Space(9)
                TipoRegistro(i) = Space(9)
                AliquoteIvaDet(i) = Resources2.StringTable.GetString2(360)
                ClientFromPar(i) = ""
            Next i
            For i = 1 To 80
                NreDetDar(i) = Space(3)
                ImponibileTotSp(i) = 0
                ImpostaTotSp(i) = 0
                NumeroDetDar(i) = Resources2.StringTable.GetString2(480)
                ImpostaTot(i) = 0
                AliquotaIvaDetSp(i) = 0
                ContaDare(i) = ""
                ImponibileSp(i) = 0
                ImpostaSp(i) = 0
                refrAgliSp(i) = ""
            Next i
            Is_IVA_SP = False
            Is_IVA_INTRA = False
            D_DOC = Space(5)
            D_CODC1 = Space(25)
            D_SEZ = Space(2)
            V_DOC = Space(30)
            V_DATA_REG = Space(7)
            D_DESC1 = Space(30)
            D_DESC2 = Space(5)
            D_DATA_DOC1 = Space(8)
            D_DATA_DOC2 = Space(8)
            D_CODC2 = Space(25)
            D_IVA = Space(7)
            D_IMPO_IMPON = 0
            D_DATA_DOC1 = SessionState.AppState.CurrentDateTimeText
            D_DATA_DOC2 = SessionState.AppState.CurrentDateTimeText
            V_DATA_DOC1 = Space(7)
            V_DESC = Space(30)
            REFRAGLI = Resources2.StringTable.GetString2(480)
            ' Setting144 is closed at the end of each pass, so each pass depends on the area being
            ' open again after ApplyMode returns.
            Call sx_Select(Data.BatchRunner.Setting144)
            LenDbf = sx_RecCount()
            NumberX = 0
            PercX = 0
            ContDb = 0
            ' The body processes the current record before any end-of-file test. The test after
            ' each skip is the only way out of the loop.
            Do While True
                ContaRighe = ContaRighe + 1
                NumberX = NumberX + 1
                ' Redraws the progress form only when the clamped percentage changes. ContDb
                ' starts at 0, so the first record never redraws. With 400 records, the second
                ' record gives Int(0.5) = 0, which is clamped to 1 and differs from 0, so the form
                ' is shown. Records 3 to 7 stay at 1 and cause no redraw.
                If NumberX > 1 Or PercX <> ContDb Then
                    PercX = Int((NumberX / LenDbf) * 100)
                    If PercX = 0 Then
                        PercX = 1
                    End If
                    If PercX > 100 Then
                        PercX = 100
                    End If
                    If PercX <> ContDb Then
                        frmctlInc.ProgressBar.Maximum = 100
                        frmctlInc.ProgressBar.Value = PercX
                        frmctlInc.labeltop.Text = Resources2.StringTable.GetString2(1185500) & RECORD_D_SHOW

                        ' The bottom label recomputes the same percentage from the bar's value and
                        ' maximum (value / 100 * 100), followed by a resource suffix.
                        frmctlInc.labelfondo.Text = Str(Int((frmctlInc.ProgressBar.Value / frmctlInc.ProgressBar.Maximum) * 100)) & Resources2.StringTable.GetString2(118050)
                        ContDb = PercX
                        frmctlInc.Show()
                        frmctlInc.Refresh()
                    End If
                End If
                ' Reset for every record, so a record whose lookup below fails keeps the fixed
                ' resource value rather than the previous record's reference.
                REFRAGLI = Resources2.StringTable.GetString2(480)
                Call sx_Select(Data.BatchRunner.Setting144)
                Dim sDataR As String = sx_GetString(Resources2.StringTable.GetString2(135010))
                ValDataReg = Formatting.AmountFormatter.NormalizeText(sDataR)
                ValDataFattura = sx_GetString(Resources2.StringTable.GetString2(134854))
                ValDataDoc = Formatting.AmountFormatter.NormalizeTextSafe(ValDataFattura)
                D_DESC2 = sx_GetString(Resources2.StringTable.GetString2(135022))
                ValV_DOC = sx_GetString(Resources2.StringTable.GetString2(134866))
                ValD_DOC = sx_GetString(Resources2.StringTable.GetString2(134882))
                D_CODC2 = sx_GetString(Resources2.StringTable.GetString2(132866))
                ValD_DESC1 = sx_GetString(Resources2.StringTable.GetString2(135036))
                ValD_DATA_DOC1 = sx_GetString(Resources2.StringTable.GetString2(1181406))
                ClientePar = sx_GetString(Resources2.StringTable.GetString2(135128)).Trim
                ' Looks up the invoice field in LastIndexThird. On a hit it reads the reference
                ' and nine numbered fields, named by a resource prefix plus digits 1 to 9. On a
                ' miss, DettFattureDaEmettere keeps whatever the last successful lookup left in
                ' it.
                Call sx_Select(Data.BatchRunner.LastIndexThird)
                If sx_Seek(ValDataFattura) <> 0 Then
                    REFRAGLI = sx_GetString(Resources2.StringTable.GetString2(134916)).Trim
                    For j = 1 To 9
                        ValCampoRifAgl = Resources2.StringTable.GetString2(134940) & Trim(Str(j))
                        DettFattureDaEmettere(j) = sx_GetString(ValCampoRifAgl)
                    Next j
                End If
                ' The lookup changed the selected area, so Setting144 must be reselected before
                ' more of its fields are read.
                Call sx_Select(Data.BatchRunner.Setting144)
                ' Each 8-character date field is split into 2, 2 and 4 characters with a resource
                ' separator in between, so ddmmyyyy becomes dd?mm?yyyy. D_DATA_DOC1, built from
                ' ValD_DOC, is the date that the range filter checks.
                ValData2_REG = Mid(ValD_DATA_DOC1, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ValD_DATA_DOC1, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ValD_DATA_DOC1, 5, 4)
                D_DATA_DOC2 = Mid(ValV_DOC, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ValV_DOC, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ValV_DOC, 5, 4)
                D_DATA_DOC1 = Mid(ValD_DOC, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(ValD_DOC, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(ValD_DOC, 5, 4)
                ' The header line is fixed-width. Characters 1-7 are the code (D_IVA), 8-16 are an
                ' encoded amount that DecodeAmountText turns into text for Val, 17 is a sign
                ' character and 18-31 are kept in RECORD_D. The sign character is copied to val239
                ' for the sign rules below.
                RigaIva = sx_GetString(Resources2.StringTable.GetString2(135150))
                D_IVA = Mid(RigaIva, 1, 7)
                Val14 = Mid(RigaIva, 8, 9)
                D_IMPO_IMPON = Val(Formatting.AmountFormatter.DecodeAmountText(Val14))
                SegnoImporto = Mid(RigaIva, 17, 1)
                RECORD_D = Mid(RigaIva, 18, 14)
                val239 = Mid(RigaIva, 17, 1)
                NumeroProt = False
                ' Each of the nine detail slots has a protocol field and a line field, both named
                ' by a resource prefix plus the slot digit. In the line field, characters 1-7 are
                ' the code, 8-16 the encoded amount, 17-19 and 20-28 further fields, 29 a
                ' single-character field and 30 a flag.
                For j = 1 To 9
                    ValCampoN_PROT = Resources2.StringTable.GetString2(135162) & Trim(Str(j))
                    ValN_PROT = sx_GetString(ValCampoN_PROT).Trim
                    ClientFromPar(j) = ValN_PROT
                    ValImponCampo = Resources2.StringTable.GetString2(134930) & Trim(Str(j))
                    RigaIva = sx_GetString(ValImponCampo)
                    DettSplitPayment(j) = Mid(RigaIva, 1, 7)
                    ImponibileTot(j) = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(RigaIva, 8, 9)))
                    DettVendite(j) = Mid(RigaIva, 17, 3)
                    TipoRegistro(j) = Mid(RigaIva, 20, 9)
                    ' Characters 20-28 are decoded as an amount only when the slot's protocol
                    ' field reads as a positive number. Otherwise they are kept raw. Both forms
                    ' are later read back through Val.
                    If Val(ClientFromPar(j)) > 0 Then
                        DettAcquisti(j) = Formatting.AmountFormatter.DecodeAmountText(Mid(RigaIva, 20, 9))
                    Else
                        DettAcquisti(j) = Mid(RigaIva, 20, 9)
                    End If
                    AliquoteIvaDet(j) = Mid(RigaIva, 29, 1)
                    ListaIVADet(j) = Mid(RigaIva, 30, 1)

                    ' Modes 17 to 20 flip the slot's sign when the header sign character equals
                    ' resource 64 and again when the slot flag equals resource 46. Other modes use
                    ' the same two tests with the two resources swapped. When both tests match,
                    ' the flips cancel: 100 becomes -100 and then 100 again.
                    If val132 > 16 And val132 < 21 Then
                        If val239 = Resources2.StringTable.GetString2(64) Then
                            ImponibileTot(j) = ImponibileTot(j) * -1
                            ' DettAcquisti holds text, so negation goes through Val and Str, and
                            ' Trim removes the leading blank that Str puts before non-negative
                            ' numbers. A zero amount is left as it was.
                            If Val(DettAcquisti(j)) <> 0 Then
                                ValImpNeg = Val(DettAcquisti(j)) * -1
                                DettAcquisti(j) = Trim(Str(ValImpNeg))
                            End If
                        End If
                        If ListaIVADet(j) = Resources2.StringTable.GetString2(46) Then
                            ImponibileTot(j) = ImponibileTot(j) * -1
                            If Val(DettAcquisti(j)) <> 0 Then
                                ValImpNeg = Val(DettAcquisti(j)) * -1
                                DettAcquisti(j) = Trim(Str(ValImpNeg))
                            End If
                        End If
                    Else
                        ' Outside modes 17 to 20, a record is marked when any of its slots'
                        ' protocol codes matches a collected code. The scan stops at the first
                        ' blank list slot. In modes 17 to 20 the flag always stays False for the
                        ' record.
                        If ValN_PROT <> "" Then
                            For KK = 1 To UBound(ListaCodIVA)
                                If Trim(ListaCodIVA(KK)) = "" Then
                                    Exit For
                                End If
                                If Trim(ListaCodIVA(KK)) = ValN_PROT Then
                                    NumeroProt = True
                                End If
                            Next KK
                        End If

                        If val239 = Resources2.StringTable.GetString2(46) Then
                            ImponibileTot(j) = ImponibileTot(j) * -1
                            If Val(DettAcquisti(j)) <> 0 Then
                                ValImpNeg = Val(DettAcquisti(j)) * -1
                                DettAcquisti(j) = Trim(Str(ValImpNeg))
                            End If
                        End If

                        If ListaIVADet(j) = Resources2.StringTable.GetString2(64) Then
                            ImponibileTot(j) = ImponibileTot(j) * -1
                            If Val(DettAcquisti(j)) <> 0 Then
                                ValImpNeg = Val(DettAcquisti(j)) * -1
                                DettAcquisti(j) = Trim(Str(ValImpNeg))
                            End If
                        End If
                    End If
                Next j
                ' A record qualifies only when the first two characters of D_DATA_DOC1 pass
                ' IsFormattedCode, the text is a valid date, and the date lies between datainizio
                ' and datafine, with both bounds included.
                ContaR = 0
                If AmountTools.AppHelpers.IsFormattedCode(Mid(D_DATA_DOC1, 1, 2)) Then
                    If IsDate(D_DATA_DOC1) = True Then
                        If AmountTools.AppHelpers.ParseDate(D_DATA_DOC1, False) >= AmountTools.AppHelpers.ParseDate(datainizio, False) And AmountTools.AppHelpers.ParseDate(D_DATA_DOC1, False) <= AmountTools.AppHelpers.ParseDate(datafine, False) Then
                            ContaR = 1
                        End If
                    End If
                End If
                ' A record whose reference differs from resource 58 also needs a matched protocol
                ' code. Because modes 17 to 20 never set NumeroProt, those modes keep only records
                ' whose reference equals resource 58.
                If REFRAGLI <> Resources2.StringTable.GetString2(58) Then
                    If Not NumeroProt Then
                        ContaR = 0
                    End If
                End If
                If ContaR = 1 Then
                    ' Shortens each dd?mm?yyyy date to eight characters by joining characters 1-6
                    ' with characters 9-10, the last two digits of the year. For example,
                    ' dd/mm/yyyy becomes dd/mm/yy.
                    ValacqDAL = Mid(D_DATA_DOC1, 1, 6) + Mid(D_DATA_DOC1, 9, 2)
                    ValacqAL = Mid(D_DATA_DOC2, 1, 6) + Mid(D_DATA_DOC2, 9, 2)
                    ImpostaTotaleSplit = 0
                    TOT_IMPONIBILE = 0
                    ImportoSplitTot = 0
                    ' Every amount of the record is multiplied by DareAvere. It becomes -1 only
                    ' when the first three characters of D_CODC2 equal a fixed resource text.
                    DareAvere = 1
                    If Mid(D_CODC2, 1, 3) = Resources2.StringTable.GetString2(251614) Then
                        DareAvere = -1
                    End If
                    ' Each non-empty slot becomes one grid row. A zero second amount is replaced
                    ' by a resource text before its value is read again below.
                    For k = 1 To 9
                        If DettSplitPayment(k) <> Space(7) Then
                            VarNumAvere = Space(13)
                            TOT_IMPONIBILE = TOT_IMPONIBILE + ImponibileTot(k)
                            ImportoSplitTot = ImportoSplitTot + Val(DettAcquisti(k))
                            If Val(DettAcquisti(k)) = 0 Then
                                DettAcquisti(k) = Resources2.StringTable.GetString2(1580)
                            End If
                            CodiceIvaX = Trim(DettSplitPayment(k))
                            AliquotaIVA = 0
                            DescrRefr = ""
                            CAUS_IVA = ""
                            DescrIva = ""
                            ' The slot's code description comes from ReportTertiaryTableArea, and
                            ' the reason code and text come from VatReasonArea keyed by the header
                            ' code. On a miss, the blanks set just above are shown instead.
                            Call sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                            If sx_Seek(CodiceIvaX) <> 0 Then
                                DescrIva = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
                            End If
                            Call sx_Select(Data.BatchRunner.VatReasonArea)
                            If sx_Seek(D_IVA) <> 0 Then
                                DescrRefr = sx_GetString(Resources2.StringTable.GetString2(31592)).Trim
                                CAUS_IVA = sx_GetString(Resources2.StringTable.GetString2(31582)).Trim
                            End If
                            Call sx_Select(Data.BatchRunner.LastIndexThird)
                            ValImp2 = Str(ImponibileTot(k) * DareAvere)
                            ValImp1 = Str(Val(DettAcquisti(k)) * DareAvere)
                            ValImportoSplit = Str((ImponibileTot(k) + Val(DettAcquisti(k))) * DareAvere)
                            ' The three shown amounts are the slot amount, the second amount and
                            ' their sum, each multiplied by DareAvere and then rounded. For
                            ' example, 100 and 22 with DareAvere -1 give -100, -22 and -122 before
                            ' rounding.
                            ValImp2 = oMyClass.VB_DECIMAL_ROUND(ImponibileTot(k) * DareAvere, Resources2.StringTable.GetString2(60400))
                            ValImp1 = oMyClass.VB_DECIMAL_ROUND(Val(DettAcquisti(k)) * DareAvere, Resources2.StringTable.GetString2(60400))
                            ValImportoSplit = oMyClass.VB_DECIMAL_ROUND((ImponibileTot(k) + Val(DettAcquisti(k))) * DareAvere, Resources2.StringTable.GetString2(60400))
                            ' And binds tighter than Or here, so the test means code 16, or codes
                            ' 21 to 24. Those records go to flexINTRA_INV_FAI when the header code
                            ' and the code in slot 1 (not slot k) match the two codes read
                            ' earlier, and to flexINTRA_VEN otherwise. All other codes go to
                            ' flexINTRA_ACQ. Since the test uses slot 1, every slot of a record
                            ' lands in the same grid.
                            If Contap_Iva = 16 Or Contap_Iva > 20 And Contap_Iva < 25 Then
                                If Mid(D_IVA, 1, 7) = CodiceIVADichiarazioneVS And Mid(DettSplitPayment(1), 1, 7) = CodiceIVAFatturaVS Then
                                    ' The row is a leading empty cell for column 0 followed by
                                    ' separator-delimited fields for columns 1-14 in this order:
                                    ' registration date, document date, the two short dates,
                                    ' header code, D_CODC2 (at most 50 characters), reason, the
                                    ' three amounts, slot code, its description, the hidden
                                    ' reference, and the mode label.
                                    f.flexINTRA_INV_FAI.AddItem("" & Resources2.StringTable.GetString2(11550) + ValDataReg + Resources2.StringTable.GetString2(11550) + ValDataDoc + Resources2.StringTable.GetString2(11550) + Mid(ValacqDAL, 1, 8) + Resources2.StringTable.GetString2(11550) + Mid(ValacqAL, 1, 8) + Resources2.StringTable.GetString2(11550) + D_IVA + Resources2.StringTable.GetString2(11550) + Mid(D_CODC2, 1, 50) + Resources2.StringTable.GetString2(11550) + CAUS_IVA + DescrRefr + Resources2.StringTable.GetString2(11550) + ValImp2 + Resources2.StringTable.GetString2(11550) + ValImp1 + Resources2.StringTable.GetString2(11550) + ValImportoSplit + Resources2.StringTable.GetString2(11550) + CodiceIvaX + Resources2.StringTable.GetString2(11550) + DescrIva + Resources2.StringTable.GetString2(11550) + REFRAGLI + Resources2.StringTable.GetString2(11550) + RECORD_D_SHOW, -1)
                                Else
                                    f.flexINTRA_VEN.AddItem("" & Resources2.StringTable.GetString2(11550) + ValDataReg + Resources2.StringTable.GetString2(11550) + ValDataDoc + Resources2.StringTable.GetString2(11550) + Mid(ValacqDAL, 1, 8) + Resources2.StringTable.GetString2(11550) + Mid(ValacqAL, 1, 8) + Resources2.StringTable.GetString2(11550) + D_IVA + Resources2.StringTable.GetString2(11550) + Mid(D_CODC2, 1, 50) + Resources2.StringTable.GetString2(11550) + CAUS_IVA + DescrRefr + Resources2.StringTable.GetString2(11550) + ValImp2 + Resources2.StringTable.GetString2(11550) + ValImp1 + Resources2.StringTable.GetString2(11550) + ValImportoSplit + Resources2.StringTable.GetString2(11550) + CodiceIvaX + Resources2.StringTable.GetString2(11550) + DescrIva + Resources2.StringTable.GetString2(11550) + REFRAGLI + Resources2.StringTable.GetString2(11550) + RECORD_D_SHOW, -1)
                                End If
                            Else
                                f.flexINTRA_ACQ.AddItem("" & Resources2.StringTable.GetString2(11550) + ValDataReg + Resources2.StringTable.GetString2(11550) + ValDataDoc + Resources2.StringTable.GetString2(11550) + Mid(ValacqDAL, 1, 8) + Resources2.StringTable.GetString2(11550) + Mid(ValacqAL, 1, 8) + Resources2.StringTable.GetString2(11550) + D_IVA + Resources2.StringTable.GetString2(11550) + Mid(D_CODC2, 1, 50) + Resources2.StringTable.GetString2(11550) + CAUS_IVA + DescrRefr + Resources2.StringTable.GetString2(11550) + ValImp2 + Resources2.StringTable.GetString2(11550) + ValImp1 + Resources2.StringTable.GetString2(11550) + ValImportoSplit + Resources2.StringTable.GetString2(11550) + CodiceIvaX + Resources2.StringTable.GetString2(11550) + DescrIva + Resources2.StringTable.GetString2(11550) + REFRAGLI + Resources2.StringTable.GetString2(11550) + RECORD_D_SHOW, -1)
                            End If
                        End If
                    Next k
                End If
                ' Setting144 must be selected again before the skip, because the lookups moved the
                ' current area. The end-of-file test right after the skip is what ends the pass.
                Call sx_Select(Data.BatchRunner.Setting144)
                Call sx_Skip(1)
                If sx_Eof() Then
                    Exit Do
                End If

            Loop
            Call sx_Select(Data.BatchRunner.Setting144)
            Call sx_Close()
        Next Contap_Iva
        ' Closes every remaining area once all passes are done, the same as on the early exit.
        Call sx_CloseAll()

        ' Sums columns 8 to 10 over rows from index 2 onward whose column 5 is not blank, so rows
        ' 0 and 1 never count. Val reads only a leading number with a period as the decimal point,
        ' so cell text must take that form to be summed in full. The sums come from the unrounded
        ' text, so a total can differ from the sum of the rounded cells by rounding residue.
        With f.flexINTRA_ACQ
            x1 = 0 : x2 = 0 : x3 = 0

            x = 2
            Do Until x > .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    x1 = x1 + (Val(.TextMatrix(x, 8)))
                    x2 = x2 + (Val(.TextMatrix(x, 9)))
                    x3 = x3 + (Val(.TextMatrix(x, 10)))
                End If
                x = x + 1
            Loop
            ' Rewrites the same qualifying cells with their rounded values. This happens after the
            ' summing loop, so the totals do not depend on this step.
            For x = 2 To .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    imp = Val(.TextMatrix(x, 8))
                    iva = Val(.TextMatrix(x, 9))
                    totale = Val(.TextMatrix(x, 10))
                    .TextMatrix(x, 8) = CType(oMyClass.VB_DECIMAL_ROUND(imp, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 9) = CType(oMyClass.VB_DECIMAL_ROUND(iva, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 10) = CType(oMyClass.VB_DECIMAL_ROUND(totale, Resources2.StringTable.GetString2(60400)), String)
                End If
            Next x
            TotImponibile = oMyClass.VB_DECIMAL_ROUND(x1, Resources2.StringTable.GetString2(60400))
            TotImposta = oMyClass.VB_DECIMAL_ROUND(x2, Resources2.StringTable.GetString2(60400))
            TotTotale = oMyClass.VB_DECIMAL_ROUND(x3, Resources2.StringTable.GetString2(60400))
            ' The totals row is appended only after the sums are taken, so it never counts toward
            ' its own totals. Its first field joins a resource label with both range dates.
            .AddItem(Resources2.StringTable.GetString2(1187474) & datainizio & Resources2.StringTable.GetString2(59918) & datafine & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) + TotImponibile + Resources2.StringTable.GetString2(11550) + TotImposta + Resources2.StringTable.GetString2(11550) + TotTotale + Resources2.StringTable.GetString2(11550), -1)
        End With

        ' Same totalling as above, applied to flexINTRA_INV_FAI with its own label resource.
        With f.flexINTRA_INV_FAI
            x1 = 0 : x2 = 0 : x3 = 0

            x = 2
            Do Until x > .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    x1 = x1 + (Val(.TextMatrix(x, 8)))
                    x2 = x2 + (Val(.TextMatrix(x, 9)))
                    x3 = x3 + (Val(.TextMatrix(x, 10)))
                End If
                x = x + 1
            Loop
            For x = 2 To .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    imp = Val(.TextMatrix(x, 8))
                    iva = Val(.TextMatrix(x, 9))
                    totale = Val(.TextMatrix(x, 10))
                    .TextMatrix(x, 8) = CType(oMyClass.VB_DECIMAL_ROUND(imp, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 9) = CType(oMyClass.VB_DECIMAL_ROUND(iva, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 10) = CType(oMyClass.VB_DECIMAL_ROUND(totale, Resources2.StringTable.GetString2(60400)), String)
                End If
            Next x
            TotImponibile = oMyClass.VB_DECIMAL_ROUND(x1, Resources2.StringTable.GetString2(60400))
            TotImposta = oMyClass.VB_DECIMAL_ROUND(x2, Resources2.StringTable.GetString2(60400))
            TotTotale = oMyClass.VB_DECIMAL_ROUND(x3, Resources2.StringTable.GetString2(60400))
            .AddItem(Resources2.StringTable.GetString2(1187526) & datainizio & Resources2.StringTable.GetString2(59918) & datafine & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) + TotImponibile + Resources2.StringTable.GetString2(11550) + TotImposta + Resources2.StringTable.GetString2(11550) + TotTotale + Resources2.StringTable.GetString2(11550), -1)
        End With

        ' Same totalling again for flexINTRA_VEN. All three grids get a totals row even when no
        ' record was routed to them, in which case the row shows rounded zeros.
        With f.flexINTRA_VEN
            x1 = 0 : x2 = 0 : x3 = 0

            x = 2
            Do Until x > .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    x1 = x1 + (Val(.TextMatrix(x, 8)))
                    x2 = x2 + (Val(.TextMatrix(x, 9)))
                    x3 = x3 + (Val(.TextMatrix(x, 10)))
                End If
                x = x + 1
            Loop
            For x = 2 To .RowCount - 1
                If Trim(.TextMatrix(x, 5)) <> "" Then
                    imp = Val(.TextMatrix(x, 8))
                    iva = Val(.TextMatrix(x, 9))
                    totale = Val(.TextMatrix(x, 10))
                    .TextMatrix(x, 8) = CType(oMyClass.VB_DECIMAL_ROUND(imp, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 9) = CType(oMyClass.VB_DECIMAL_ROUND(iva, Resources2.StringTable.GetString2(60400)), String)
                    .TextMatrix(x, 10) = CType(oMyClass.VB_DECIMAL_ROUND(totale, Resources2.StringTable.GetString2(60400)), String)
                End If
            Next x
            TotImponibile = oMyClass.VB_DECIMAL_ROUND(x1, Resources2.StringTable.GetString2(60400))
            TotImposta = oMyClass.VB_DECIMAL_ROUND(x2, Resources2.StringTable.GetString2(60400))
            TotTotale = oMyClass.VB_DECIMAL_ROUND(x3, Resources2.StringTable.GetString2(60400))
            .AddItem(Resources2.StringTable.GetString2(1187600) & datainizio & Resources2.StringTable.GetString2(59918) & datafine & Resources2.StringTable.GetString2(11550) & Resources2.StringTable.GetString2(11550) + TotImponibile + Resources2.StringTable.GetString2(11550) + TotImposta + Resources2.StringTable.GetString2(11550) + TotTotale + Resources2.StringTable.GetString2(11550), -1)
        End With
        ' Closes the progress form on the normal path. The early exit after ApplyMode closes it on
        ' its own.
        frmctlInc.Close()
    End Sub

End Module
End Namespace
