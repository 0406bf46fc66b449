' Shows a ledger grid that can be printed, exported, sorted and used to open the source document
' of a row. The grid is filled either by LoadGrid, from a ledger viewer form, or by LoadReport,
' from a query string. Each loader sets bStampaDaQuery, and STAMPA reads that flag to choose what
' it prints. With the flag set, STAMPA copies the rows into a temporary nine-column grid grouped
' by code; otherwise it prints the on-screen grid as it is. Double-click, F10, the status bar
' panels, the export buttons and header sorting all act on FlexGridMastri after it has been
' loaded.
Imports Apollo
Imports QuickMastro
Imports Resources2

Namespace GridReports2
Partial Friend Class ReportForm
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Public settings the caller fills before loading or printing. ShowHeader is passed to the
    ''' grid builder in LoadReport. ReportTitle and ReportSubtitle go into every group heading of
    ''' the query print. ShowGridTitle picks the print title, while ShowLastColumn and
    ''' HidePriceColumn decide which columns are visible.
    ''' </summary>
    Public ReportTitle As String
    Public ReportSubtitle As String
    Public ReportCode As String
    Public ReportDate As String
    Public LeftMargin As Double
    Public RightMargin As Double
    Public ShowGridTitle As Boolean
    Public ShowLastColumn As Boolean
    Public SortOrder As String
    Public ShowHeader As Boolean
    Public FilterText As String
    Public GroupName As String
    Public ShowTotals As Boolean
    Public ShowPageNumbers As Boolean
    Public LandscapeMode As Boolean
    Public HidePriceColumn As Boolean
	Public ShowFooter As Boolean
    ''' <summary>
    ''' True after LoadReport and False after LoadGrid; STAMPA uses it to choose between the grouped
    ''' query print and printing the on-screen grid directly.
    ''' </summary>
    Private bStampaDaQuery As Boolean
    Private sQueryStampa As String 'contiene la query da stampare
    ''' <summary>
    ''' One ascending/descending toggle per column, indices 0 to 40; every entry starts False, so
    ''' the first header double-click on a column sorts it ascending.
    ''' </summary>
    Dim columnSortAscending(40) As Boolean
	''' <summary>
	''' Builds the form: applies theming and status bar styling, then sets the grid to 12 columns
	''' with 2 header rows and no auto-sizing, hidden until a loader fills it, and finally sizes the
	''' form to the screen.
	''' </summary>
	Public Sub New()
		
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
		AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        With FlexGridMastri
            .ColumnHeadersHeight = 34
            Dim con_DimFontFlexGrid As Integer
            con_DimFontFlexGrid = 9
            ' All three grid fonts use the family named by string table entry 26250 at 9 points;
            ' STAMPA later switches to 10 points of the same family for printing.
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), con_DimFontFlexGrid, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), con_DimFontFlexGrid)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), con_DimFontFlexGrid)
            .SetGridStyle = 3
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .Clear()
            .RowCount = 0
            .Cols = 12
            .HeaderRows = 2
            .FixedCols = 0
            .Visible = False
        End With
		CTriggerSetup_Renamed()
		
	End Sub
    ''' <summary>
    ''' Sizes the form from the main screen bounds and places it at the top-left corner. For
    ''' example, a 1920 by 1080 screen gives a width of 1910, capped to 1400, and a height of 1020;
    ''' a 1280-wide screen gives 1270.
    ''' </summary>
    Private Sub CTriggerSetup_Renamed()
        '-----------------------------------------------------------------
        'il form ha la risoluzione verticale massimizzata
        '-----------------------------------------------------------------
        Dim altezza As Integer
        Dim larghezza As Integer

        larghezza = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        If larghezza > 1400 Then larghezza = 1400

        altezza = (SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height) - 60

        Me.Height = altezza
        Me.Width = larghezza
        ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)


    End Sub
    ''' <summary>
    ''' Prints the loaded grid, then closes the form. newPage is compared with string entry 106: a
    ''' match puts seven blank rows before each group, anything else puts two. bChkNPage turns the
    ''' bottom-right page number on or off.
    ''' </summary>
    Public Sub STAMPA(newPage As String, Optional ByVal bChkNPage As Boolean = True, Optional ByVal sNumPage As String = "1")
        Dim iconta As Integer
        Dim SCodArt As String
        Dim sDesArt As String
        Dim Sdalle As String
        Dim sPiedePagina As String
        Dim sCodSezione As String
        Dim sCodSotSez As String
        Dim q1 As String
        Dim r1 As String
        Dim Doc As String
        Dim Cod As String


        '-----------------------------------------------------------------
        'se esistono mettere l'anno e se la causale riguarda il magazzino
        'stampa nel piedone del grafico
        '-----------------------------------------------------------------
        Global.Data.BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        Dim sAnno As String = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
        sCodSezione = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
        sCodSotSez = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
        q1 = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
        r1 = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
        Doc = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
        ApolloAPI.sx_Close()

        ' When a code is blank, its label is cleared so that no prefix is printed without a value.
        ' The three parts are still joined by entry 45662, so separators remain even when both
        ' codes are empty.
        Dim sCausale As String = StringTable.GetString2(104250) & sCodSotSez
        Dim sSezione As String = StringTable.GetString2(104234) & sCodSezione
        If sCodSotSez.Trim = "" Then sCausale = ""
        If sCodSezione.Trim = "" Then sSezione = ""

        Dim sAnno_Causa As String = Trim(sAnno) & StringTable.GetString2(45662) & sSezione & StringTable.GetString2(45662) & sCausale

        ' The current header and cell fonts, each row's back colour and each column width are
        ' saved here. The restore loop after printing puts them back, so these captures must
        ' happen before the 10-point font and the width changes below.
        Dim SaveFont As Font = FlexGridMastri.RowHeadersDefaultCellStyle.Font
        Dim SaveFont2 As Font = FlexGridMastri.DefaultCellStyle.Font
        Dim ArrayColor(FlexGridMastri.RowCount) As System.Drawing.Color
        Dim ArrayCol(FlexGridMastri.ColumnCount) As Long
        For iconta = 0 To FlexGridMastri.ColumnCount - 1
            ArrayCol(iconta) = FlexGridMastri.GetColWidth(iconta)
        Next iconta
        Dim SavestyleGriglia As New DataGridViewCellStyle
        SavestyleGriglia = New DataGridViewCellStyle
        SavestyleGriglia = FlexGridMastri.DefaultCellStyle
        FlexGridMastri.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 10)
        SavestyleGriglia = FlexGridMastri.DefaultCellStyle

        'SETACOLORI BIANCHI:
        Dim numRecord As Long
        ' Sets every row's background to white for printing. On the first row only, each column is
        ' narrowed to 80% of its width (for example 100 becomes 80) and its header is set in bold.
        ' numCell advances only on that first row, so each column is changed once.
        For numRecord = 0 To FlexGridMastri.RowCount - 1
            ArrayColor(numRecord) = FlexGridMastri.Rows(numRecord).DefaultCellStyle.BackColor
            FlexGridMastri.Rows(numRecord).DefaultCellStyle.BackColor = Color.White
            Dim numCell As Integer = 0
            For Each oneCell As DataGridViewCell In FlexGridMastri.Rows(numRecord).Cells
                If numRecord = 0 Then
                    FlexGridMastri.ColWidth(numCell) = FlexGridMastri.GetColWidth(numCell) * 0.8
                    FlexGridMastri.Columns(numCell).HeaderCell.Style.Font = New Font(StringTable.GetString2(26250), 10, FontStyle.Bold)
                    numCell = numCell + 1
                End If
            Next
        Next

        ' Query path: the source rows are rebuilt into a separate print grid, grouped by the first
        ' seven characters of column 0.
        If bStampaDaQuery Then
            Dim titoloSTAMPA As String
            titoloSTAMPA = Me.Text
            If ShowGridTitle = True Then
                titoloSTAMPA = StringTable.GetString2(625132)
            Else
                titoloSTAMPA = StringTable.GetString2(461328)
            End If

            ' Temporary grid that only exists for printing. Columns 0 and 1 are dates and columns
            ' 4 to 6 are right-aligned decimals. It is disposed right after Print returns.
            Dim FlexGridStampaGiacenzePV As New UC_FLEXGRID.UC_DataGridView
            With FlexGridStampaGiacenzePV
                '9 colonne
                .IsNewTable = True
                .ColumnCount = 9
                .DefaultCellStyle.Font = FlexGridMastri.DefaultCellStyle.Font
                .Font = FlexGridMastri.DefaultCellStyle.Font
                .ColDataType(0) = GetType(System.DateTime)
                .ColDataType(1) = GetType(System.DateTime)
                .Columns(0).DefaultCellStyle.Format = StringTable.GetString2(1114)
                .Columns(1).DefaultCellStyle.Format = StringTable.GetString2(1114)
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .BorderStyle = BorderStyle.None
                .CellBorderStyle = DataGridViewCellBorderStyle.None
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

                .Clear()
                .ClearMergeCells(-1)
                .ClearRowsBorder(-1)
                .ClearColumnsBorder(-1)
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                ' Rows are not auto-sized while the print grid is being filled; AllCells is
                ' switched back on after the loop, so row heights are computed once over the final
                ' content.
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False

                .RowCount = 0
                ' Column 3 is shown when HidePriceColumn is True and hidden when it is False;
                ' column 8 follows ShowLastColumn directly.
                If HidePriceColumn = True Then
                    .ColHidden(3) = False
                Else
                    .ColHidden(3) = True
                End If
                If ShowLastColumn = True Then  ' FacoltaStampaLotto 
                    .ColHidden(8) = False
                Else
                    .ColHidden(8) = True
                End If
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight

                .ColWidth(0) = 80
                .ColWidth(1) = 80
                .ColWidth(2) = 440
                .ColWidth(3) = 70
                .ColWidth(4) = 100
                .ColWidth(5) = 100
                .ColWidth(6) = 100
                .ColWidth(7) = 200
                .ColWidth(8) = 70


                .DecimalSeparator = StringTable.GetString2(17202)
                .ColDataType(4) = GetType(Decimal)
                .ColDataType(5) = GetType(Decimal)
                .ColDataType(6) = GetType(Decimal)
                sPiedePagina = StringTable.GetString2(625192)
            End With
            Dim COD_Precedente As String
            Dim DescrizionePadre As String
            Dim AnnoCausale As String

            COD_Precedente = ""
            DescrizionePadre = ""
            AnnoCausale = ""

            ' Only rows whose first seven characters of column 0 are not blank are copied; all
            ' other rows are skipped here. A change in that seven-character prefix starts a new
            ' group. For example, "ABC1234X" and "ABC1234Y" share the prefix "ABC1234" and stay in
            ' the same group.
            For iconta = 0 To FlexGridMastri.RowCount - 1
                If Not Trim(Mid(FlexGridMastri.TextMatrix(iconta, 0), 1, 7)) = "" Then
                    'SIAMO SULLA RIGA COD_ARTICOLO
                    If Not COD_Precedente = Trim(Mid(FlexGridMastri.TextMatrix(iconta, 0), 1, 7)) Then   'IL PROCESSO RICONOSCE IL CODICE IN DUE O 1 RIGA
                        ' Order within a new group: spacer rows, then a heading row shaded
                        ' WhiteSmoke that joins the code, the description, ReportTitle and
                        ' ReportSubtitle, then a row holding the footer text from entry 625192.
                        COD_Precedente = Trim(Mid(FlexGridMastri.TextMatrix(iconta, 0), 1, 7))
                        'INSERISCO UNA RIGA VUOTA
                        If newPage = StringTable.GetString2(106) Then
                            'STAMPA ESTESA
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                        Else
                            'STAMPA COMPATTO
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                            FlexGridStampaGiacenzePV.AddItem(StringTable.GetString2(480), -1)
                        End If
                        Cod = FlexGridMastri.TextMatrix(iconta, 0)
                        sDesArt = FlexGridMastri.TextMatrix(iconta, 1)
                        DescrizionePadre = Cod
                        AnnoCausale = sDesArt
                        SCodArt = Cod & StringTable.GetString2(480) & sDesArt
                        Sdalle = StringTable.GetString2(386766) & SCodArt & StringTable.GetString2(11550) & StringTable.GetString2(625432) & ReportTitle & StringTable.GetString2(367462) & ReportSubtitle
                        FlexGridStampaGiacenzePV.AddItem(Sdalle, -1)
                        Dim rigaCorrente As Integer
                        ' AddItem appends at the end, so RowCount - 1 is the row just added; the
                        ' shading is applied to that row across all columns.
                        rigaCorrente = FlexGridStampaGiacenzePV.RowCount - 1
                        FlexGridStampaGiacenzePV.CellBack(rigaCorrente, 0, rigaCorrente, FlexGridStampaGiacenzePV.ColumnCount - 1) = System.Drawing.Color.WhiteSmoke
                        FlexGridStampaGiacenzePV.AddItem(sPiedePagina, -1)
                    End If
                    ' Source columns 2 to 10 are joined into one line with entry 11550 between the
                    ' values, so each data row of the group becomes one row in the print grid.
                    ' Columns 4 and 9 are trimmed.
                    Sdalle = FlexGridMastri.TextMatrix(iconta, 2) & StringTable.GetString2(11550) & FlexGridMastri.TextMatrix(iconta, 3) & StringTable.GetString2(11550)
                    Sdalle = Sdalle & Trim(FlexGridMastri.TextMatrix(iconta, 4)) & StringTable.GetString2(11550) & FlexGridMastri.TextMatrix(iconta, 5) & StringTable.GetString2(11550)
                    Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta, 6) & StringTable.GetString2(11550) & FlexGridMastri.TextMatrix(iconta, 7) & StringTable.GetString2(11550)
                    Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta, 8) & StringTable.GetString2(11550) & Trim(FlexGridMastri.TextMatrix(iconta, 9)) & StringTable.GetString2(11550)
                    Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta, 10)

                    FlexGridStampaGiacenzePV.AddItem(Sdalle, -1)
                    ' When the next source row has a blank seven-character prefix, a closing row
                    ' is added. It takes column 2 of the current row and columns 6 to 8 of that
                    ' next row, and it is shaded from column 2 to the last column.
                    If Trim(Mid(FlexGridMastri.TextMatrix(iconta + 1, 0), 1, 7)) = "" Then
                        DescrizionePadre = ""
                        AnnoCausale = ""

                        Sdalle = StringTable.GetString2(625446) & FlexGridMastri.TextMatrix(iconta, 2)
                        Sdalle = Sdalle & StringTable.GetString2(386766)
                        Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta + 1, 6) & StringTable.GetString2(11550)
                        Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta + 1, 7) & StringTable.GetString2(11550)
                        Sdalle = Sdalle & FlexGridMastri.TextMatrix(iconta + 1, 8)
                        FlexGridStampaGiacenzePV.AddItem(Sdalle, -1)
                        Dim rigaCorrente As Integer
                        rigaCorrente = FlexGridStampaGiacenzePV.RowCount - 1
                        FlexGridStampaGiacenzePV.CellBack(rigaCorrente, 2, rigaCorrente, FlexGridStampaGiacenzePV.ColumnCount - 1) = System.Drawing.Color.WhiteSmoke
                    End If
                End If
            Next

            FlexGridStampaGiacenzePV.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            FlexGridStampaGiacenzePV.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            For Each col As DataGridViewColumn In FlexGridStampaGiacenzePV.Columns
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                col.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            Next
            Dim IndiceColonna As Integer = 0
            Dim NumeraPAgine As Boolean = False

            Dim Print As ClassPrintGriglia

            ' The printer receives the temporary grid with its own page numbering switched off;
            ' the bottom-right page number is controlled only by bChkNPage. The title goes in the
            ' middle of the header, and year, section and causale go in the left footer.
            Print = New ClassPrintGriglia(FlexGridStampaGiacenzePV, NumeraPAgine, Nothing, IndiceColonna, "")

            If bChkNPage = True Then Print.pubShowNumPage_BottomRight = True Else Print.pubShowNumPage_BottomRight = False
            Print.pubHeaderMiddle = titoloSTAMPA
            Print.pubFooterLeft = sAnno_Causa
            Print.Print(True)
            FlexGridStampaGiacenzePV.Dispose()
        Else
            ' LoadGrid path: the on-screen grid is printed directly, with a white background and
            ' wrapped text so that rows grow to fit their content.
            With FlexGridMastri.DefaultCellStyle
                .BackColor = Color.White
                .WrapMode = DataGridViewTriState.True
            End With
            FlexGridMastri.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

            Dim IndiceColonna As Integer = 0
            Dim NumeraPAgine As Boolean = False
            Dim Print As ClassPrintGriglia

            Print = New ClassPrintGriglia(FlexGridMastri, NumeraPAgine, Nothing, IndiceColonna, "")

            If bChkNPage = True Then Print.pubShowNumPage_BottomRight = True Else Print.pubShowNumPage_BottomRight = False
            Print.pubHeaderMiddle = Me.Text
            Print.pubFooterLeft = sAnno_Causa
            Print.Print(True)
        End If
        ' Restores the saved state. Each row gets its back colour from ArrayColor; on the first
        ' row, column widths come back from ArrayCol and header fonts from SaveFont. Every cell
        ' gets SaveFont2 as its own style font.
        For numRecord = 0 To FlexGridMastri.RowCount - 1
            FlexGridMastri.Rows(numRecord).DefaultCellStyle.BackColor = ArrayColor(numRecord)
            For i As Integer = 0 To FlexGridMastri.ColumnCount - 1
                If numRecord = 0 Then
                    FlexGridMastri.ColWidth(i) = CInt(ArrayCol(i))
                    FlexGridMastri.Columns(i).HeaderCell.Style.Font = SaveFont
                End If
                FlexGridMastri.Rows(numRecord).Cells(i).Style.Font = SaveFont2
            Next
        Next
        'Chiudi qui la maschera di stampa prima di ritornare alla Scrittura Manuale.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the source document of the selected row. Column 5 holds the document; a blank value or
    ''' no current cell ends the method. Characters 9 and 10 of column 2 must equal
    ''' SessionState.AppState.ClientNote; for example, a column 2 text whose 9th and 10th characters
    ''' are "XY" is opened only when ClientNote is "XY". Otherwise a warning is shown.
    ''' </summary>
    Private Sub OpenWarehouseDocument()
        ' QUESTA SUB PERMETTE DI APRIRE LA CONTABILITA DI MAGAZZINO COI DATI DELLA RIGA E DELLO ARTICOLO DA 
        ' CUI SI E PARTITI
        ' SE LA RIGA HA COME CAUSALE DI MAGAZZINO GLI ULTIMI 2 ANNI AVVISO DISABILITATO
        ' LA PROVENINEZA PUO ESSERE CONTABILITA ARTICOLO O DDT MAGAZZINO
        Dim SCAUSALE As String
        Dim SDOCUMENTO As String
        Dim iconto As Integer
        With FlexGridMastri
            If .CurrentCell Is Nothing Then Exit Sub
            iconto = .CurrentCell.RowIndex
            SDOCUMENTO = .TextMatrix(iconto, 5)
            SCAUSALE = .TextMatrix(iconto, 2)
        End With
        If Trim(SDOCUMENTO) = "" Then Exit Sub
        If Mid(SCAUSALE, 9, 2) = SessionState.AppState.ClientNote Then
            DocumentLauncher.DocumentDispatcher.OpenDocumentLoop(SDOCUMENTO)
        Else
            MsgBoxOverrides.MsgBox(StringTable.GetString2(514564), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End If
    End Sub
    ''' <summary>
    ''' F10 runs the same column 2 check as OpenWarehouseDocument without the blank-document test.
    ''' On a match the form is hidden, the document is opened through OpenFileWithOptions, and the
    ''' form is closed.
    ''' </summary>
    Private Sub ReportForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' KeyData holds the modifier flags above the low 16 bits, so integer division by 65536
        ' maps Shift, Control and Alt to 1, 2 and 4.
        Dim Shift As Short = eventArgs.KeyData \ 65536
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F10
                Dim SCAUSALE As String
                Dim SDOCUMENTO As String
                With FlexGridMastri
                    If .CurrentCell Is Nothing Then Exit Sub
                    SDOCUMENTO = .TextMatrix(.CurrentCell.RowIndex, 5)
                    SCAUSALE = .TextMatrix(.CurrentCell.RowIndex, 2)
                End With
                ' ACCEDE ALLA CONTABILITA DI MAGAZZINO
                If Mid(SCAUSALE, 9, 2) = SessionState.AppState.ClientNote Then
                    Me.Visible = False
                    DocumentLauncher.DocumentDispatcher.OpenFileWithOptions(SDOCUMENTO, False, False, False)
                    Me.Close()
                Else
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(514564), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                End If
                KeyCode = 0
        End Select
    End Sub
    Private Sub ReportForm_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            ' The key character is compared with Keys.Escape, whose value 27 matches the Escape
            ' character code. Setting KeyAscii to 0 marks the key as handled, so it is not passed
            ' on after the form closes.
            Case System.Windows.Forms.Keys.Escape
                KeyAscii = 0
                Me.Close()
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Fills the grid from the given ledger viewer form and makes STAMPA print the on-screen grid.
    ''' The grid is made visible before the check; an error code of 3 shows a message and returns
    ''' False, and any other code returns True.
    ''' </summary>
    Public Function LoadGrid(ByRef oCmd As LedgerViewer.LedgerForm) As Boolean

        bStampaDaQuery = False

        Dim sError As Integer
        Call LedgerReports.LedgerGridModule.PopulateLedgerGrid(sError, "", oCmd)

        FlexGridMastri.AutoResizeRows()
        FlexGridMastri.Visible = True
        If sError = 3 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(463398), MsgBoxStyle.Information, StringTable.GetString2(1720))
            ' ABBANDONA
            Return False
        End If
        Return True 'OK
    End Function
    ''' <summary>
    ''' Fills the grid from sQuery through the grid builder and makes STAMPA use the grouped print.
    ''' Column 5 is hidden when HidePriceColumn is False. An error code of 3 shows a message, but
    ''' the grid stays visible and nothing is returned to the caller.
    ''' </summary>
    Public Sub LoadReport(ByVal sQuery As String)
        'affinamento query

        Dim sError As Short : sError = 0
        bStampaDaQuery = True
        sQueryStampa = sQuery
        Call FlexGridReports2.GridReportBuilder.LoadLedgerGrid(sError, sQueryStampa, ShowHeader, Me)

        If HidePriceColumn = False Then        'escludo forzatamente i codici con giacenza nulla
            FlexGridMastri.ColHidden(5) = True
        Else
            FlexGridMastri.ColHidden(5) = False
        End If
        FlexGridMastri.AutoResizeRows()
        FlexGridMastri.Visible = True
        If sError = 3 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(463398), MsgBoxStyle.Information, StringTable.GetString2(1720))
            ' ABBANDONA
        End If

    End Sub

    ''' <summary>
    ''' The first three characters of the clicked panel's text are padded with spaces and
    ''' uppercased, so short text still yields three characters. Each match calls a method by name
    ''' on a late-bound object from entry 87654. The second test also needs characters two and three
    ''' to parse to a positive number: "07" gives 7, while "00" or blanks give 0 and are skipped.
    ''' </summary>
    Private Sub StatusBarPanel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _StatusBar1_Panel1.Click, _StatusBar1_Panel2.Click, _StatusBar1_Panel3.Click, _StatusBar1_Panel4.Click, _StatusBar1_Panel5.Click
        Dim Pannello As ToolStripStatusLabel = CType(eventSender, ToolStripStatusLabel)
        Dim SMDL As String

        Dim MSG As Object
        MSG = CreateObject(StringTable.GetString2(87654), "")
        SMDL = UCase(Mid(Pannello.Text.Trim & Space(3), 1, 3))
        If SMDL = StringTable.GetString2(87684) Then
            CallByName(MSG, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87714))
        End If

        If Mid(SMDL, 1, 1) = StringTable.GetString2(330) And Val(Mid(SMDL, 2, 2)) > 0 Then
            CallByName(MSG, StringTable.GetString2(87694), CallType.Method, StringTable.GetString2(87728) & Trim(SMDL) & StringTable.GetString2(87734))
        End If
    End Sub


    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the grid with header text built from the current record. The suggested file name is
    ''' the default name, then entry 625484, then characters 1 to 2, 4 to 5 and 7 to 10 of the
    ''' current date-time text, leaving out the characters at positions 3 and 6.
    ''' </summary>
    Private Sub PdfButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PdfButton.Click
        Dim sf As New SaveFileDialog
        Dim result As DialogResult
        sf.FileName = SessionState.AppState.DefaultFileName & StringTable.GetString2(625484) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        sf.Filter = StringTable.GetString2(103976)
        sf.Title = StringTable.GetString2(16970)
        ' From here on, any runtime error in this handler is skipped and execution continues with
        ' the next statement.
        On Error Resume Next
        result = sf.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK And Not sf.FileName.Trim = "") Then

            Dim Sbh As String
            Dim Sbh1 As String

            Dim sAnno As String
            Dim sCodSezione As String
            Dim sCodSotSez As String
            Dim q1 As String
            Dim r1 As String
            Dim s1 As String
            Dim sCampo7 As String
            Dim sCampo8 As String
            Dim sCampo9 As String
            Dim sCausale As String
            Dim SSezione As String

            '-----------------------------------------------------------------
            'se esistono mettere l'anno e se la causale riguarda il magazzino
            'stampa nel piedone del grafico
            '-----------------------------------------------------------------
            Global.Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            sAnno = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
            sCodSezione = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
            sCodSotSez = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
            q1 = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
            r1 = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
            s1 = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
            sCampo7 = ApolloAPI.sx_GetString(StringTable.GetString2(104120)).Trim
            sCampo8 = ApolloAPI.sx_GetString(StringTable.GetString2(104130)).Trim
            sCampo9 = ApolloAPI.sx_GetString(StringTable.GetString2(104140)).Trim
            ApolloAPI.sx_Close()

            Dim paginaOR As Boolean = True  'See,Portrait,=0,Landscape,=1;"Orientation"
            Dim NumCopie As Integer = 0     '24,Integer,1,"Numero Copie"
            Dim MyStringSoggetto As String = "" '24,Text20,=,"Autore"

            Sbh1 = StringTable.GetString2(625512)
            sCausale = ""
            SSezione = ""
            If sCodSotSez.Trim <> "" Then
                sCausale = StringTable.GetString2(104250) & sCodSotSez
            End If
            If sCodSezione.Trim <> "" Then
                SSezione = StringTable.GetString2(252540) & sCodSezione
            End If
            ' The header holds the year, then on a new line the section and causale labels
            ' followed by q1 and r1. Empty codes add nothing because their labels stay blank.
            Sbh = sAnno & Environment.NewLine & SSezione & sCausale & StringTable.GetString2(59918) & Trim(q1) & StringTable.GetString2(480) & r1

            Dim NomeFileDaCreare As String = sf.FileName
            Dim NumeriRiga As Boolean = True      'False non appare, True appare

            ' The export includes row numbers. When it reports success, the user is asked whether
            ' to open the file, with No as the default button.
            Dim msgEsito As Boolean = CsvSupport.ExcelExport.ExportGridToFile(NomeFileDaCreare, FlexGridMastri, False, Sbh, Sbh1, Nothing, Nothing, Nothing, Nothing, paginaOR, NumCopie, MyStringSoggetto, NumeriRiga, -1, 0)
            If msgEsito = True Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(sf.FileName, "")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same flow as PdfButton_Click with a different file filter, but the export has no header or
    ''' footer text and no row numbers.
    ''' </summary>
    Private Sub XlsButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles XlsButton.Click
        Dim sf As New SaveFileDialog
        Dim result As DialogResult
        sf.FileName = SessionState.AppState.DefaultFileName & StringTable.GetString2(625484) & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        sf.Filter = StringTable.GetString2(45016)
        sf.Title = StringTable.GetString2(16970)
        On Error Resume Next
        result = sf.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK And Not sf.FileName.Trim = "") Then

            Dim NomeFilePDF As String = sf.FileName
            Dim NumeriRiga As Boolean = False      'False non appare, True appare

            Dim msgEsito As Boolean = CsvSupport.ExcelExport.ExportGridToFile(NomeFilePDF, FlexGridMastri, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", NumeriRiga, -1, 0)
            If msgEsito = True Then
                If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AmountTools.AppHelpers.OpenFileExternally(sf.FileName, "")
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' A RowIndex below 0 means the column header was double-clicked, and that is not treated as a
    ''' request to open a document.
    ''' </summary>
    Private Sub FlexGridMastri_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellDoubleClick
        With eventArgs
            If .RowIndex < 0 Then Exit Sub
        End With
        ' ACCEDE ALLA CONTABILITA DI MAGAZZINO
        OpenWarehouseDocument()
    End Sub

    Private Sub FlexGridMastri_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexGridMastri.CellContentClick

    End Sub

    ''' <summary>
    ''' Each double-click on a header flips that column's entry in columnSortAscending and sorts by
    ''' that column alone, alternating between ascending and descending.
    ''' </summary>
    Private Sub FlexGridMastri_ColumnHeaderMouseDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FlexGridMastri.ColumnHeaderMouseDoubleClick
        If columnSortAscending(eventArgs.ColumnIndex) = False Then
            columnSortAscending(eventArgs.ColumnIndex) = True
            FlexGridMastri.Sort_Manuale(New Integer() {eventArgs.ColumnIndex}, System.ComponentModel.ListSortDirection.Ascending, 0)
        Else
            columnSortAscending(eventArgs.ColumnIndex) = False
            FlexGridMastri.Sort_Manuale(New Integer() {eventArgs.ColumnIndex}, System.ComponentModel.ListSortDirection.Descending, 0)
        End If
    End Sub

    Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" (
        ByVal hdc As Integer,
        ByVal x As Integer,
        ByVal y As Integer,
        ByVal lpString As String,
        ByVal nCount As Integer) As Integer

    ''' <summary>
    ''' Follows the Win32 LOGFONT layout, with the face name marshalled inline as a fixed
    ''' 32-character array, so it can be passed by reference to CreateFontIndirectA.
    ''' </summary>
    Private Structure LogFont
        Dim Height As Integer
        Dim Width As Integer
        Dim Escapement As Integer
        Dim Orientation As Integer
        Dim Weight As Integer
        Dim Italic As Byte
        Dim Underline As Byte
        Dim StrikeOut As Byte
        Dim CharSet As Byte
        Dim OutPrecision As Byte
        Dim ClipPrecision As Byte
        Dim Quality As Byte
        Dim PitchAndFamily As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=32)>
        <VBFixedString(32)>
        Dim FaceName() As Char
    End Structure

    Private Declare Function SetTextColor Lib "gdi32" Alias "SetTextColor" (
        ByVal hdc As Integer,
        ByVal crColor As Integer) As Integer

    Private Declare Function SetFontSize Lib "gdi32" Alias "SetFontSize" (
        ByVal hdc As Integer,
        ByVal nSize As Integer) As Integer

    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (
        ByRef lpLogFont As LogFont) As Integer

    Private Declare Function SelectObject Lib "gdi32" Alias "SelectObject" (
        ByVal hdc As Integer,
        ByVal hObject As Integer) As Integer

    Private Declare Function DeleteObject Lib "gdi32" Alias "DeleteObject" (
        ByVal hObject As Integer) As Integer


End Class
End Namespace
