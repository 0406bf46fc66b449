' Sets up a form for importing and posting accounting entries. The constructor makes sure a
' per-client causali file exists, loads it into flexCausali, reads bank and portfolio account
' codes through the Apollo API, and resolves their descriptions with RecordLookup. FlexEC holds
' the entry rows. Column 0 marks a row with "." or "-", and columns 12–13 carry the portfolio code
' and description. The button handlers assign the portfolio account to unassigned rows, gate
' posting behind confirmations, and add or remove causali rows. ConfigureGrids must run before the
' file is loaded into flexCausali, because it resets that grid's rows and columns.
Imports Activation
Imports CodeUtils
Imports ControlTheming
Imports CsvSupport
Imports Data
Imports QuickMastro
Imports SessionState

Namespace AccountingImport2
Partial Class EntryImportForm
    Inherits System.Windows.Forms.Form

    Dim _appTitle As String = Resources2.StringTable.GetString2(543518)
    Dim _selectedFilter As String = ""

    Public Sub New()
        InitializeComponent()

        Dim fSourceConfig As String
        Dim fPrevConfig As String
        Dim fTemp As String
        Dim fDestConfig As String

        '--- stato iniziale richiesto dalla form stessa
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        ' This is the default source for the causali file, built from client code, region and a
        ' string-table suffix. It is replaced only when a file for the previous ClientNote exists.
        fSourceConfig = AppState.ClientCode & AppState.ClientRegion & Resources2.StringTable.GetString2(543548)
        ' The destination path joins client code, region, SpacerTwenty, a string-table piece,
        ' ClientNote and ".pdf". It is kept in _causaliFilePath, which both the load below and the
        ' rewrite in RemoveCausaleRow use.
        fDestConfig = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & Resources2.StringTable.GetString2(543570) & AppState.ClientNote & ".pdf"
        _causaliFilePath = fDestConfig
        ' Dir returns "" when the file is absent, so the copy runs only while no file exists for
        ' the current ClientNote. An existing file is never overwritten here.
        If Dir(fDestConfig) = "" Then
            ' The previous number is Val(ClientNote) - 1, formatted with a string-table format.
            ' For example, ClientNote "12" gives 11 before formatting. A non-numeric ClientNote
            ' makes Val return 0, which gives -1.
            fTemp = (Val(AppState.ClientNote) - 1).ToString(Resources2.StringTable.GetString2(498))
            fPrevConfig = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & Resources2.StringTable.GetString2(543570) & fTemp & ".pdf"
            If Dir(fPrevConfig) <> "" Then fSourceConfig = fPrevConfig
            ' The copy overwrites the destination. If the chosen source file does not exist,
            ' File.Copy throws and the form is never built.
            IO.File.Copy(fSourceConfig, fDestConfig, True)
        End If
        RefreshModelloLists()

        FrameGrigliaDati.Visible = False
        SSTab1.SelectedIndex = 0

        ' These light red and light green colours are kept in fields for cell highlighting, not
        ' applied here.
        ErrorCellColor = Color.FromArgb(255, 204, 203) ' rosso
        _debitColor = Color.FromArgb(175, 227, 191) ' verde

        UpdateFileStatus()
        FitToScreen()

        txtDataFiltro1.Text = AppState.CurrencyCode
        txtDataFiltro2.Text = AppState.CurrencySymbol
        txtDeleteINI.Text = AppState.CurrencySymbol
        txtDeleteEND.Text = AppState.CurrencySymbol

        BatchRunner.OpenReportAmountColumnTable("", True)
        '--- carica
        Dim sCodPort As String
        Dim sCodBanca As String

        ' Records 2 and 3 of the Apollo table are read in turn for their CodConto values. Both
        ' reads must happen before sx_Close.
        Apollo.ApolloAPI.sx_Go(2)
        sCodBanca = Apollo.ApolloAPI.sx_GetString("CodConto")

        Apollo.ApolloAPI.sx_Go(3)
        sCodPort = Apollo.ApolloAPI.sx_GetString("CodConto")
        Apollo.ApolloAPI.sx_Close()

        txtCodBanca.Text = sCodBanca
        txtCodPortafoglio.Text = sCodPort

        ' An empty argument configures both grids. This sets flexCausali to zero data rows, so it
        ' has to precede LoadFileIntoGrid.
        ConfigureGrids("")

        ' The causali file is semicolon-delimited. The constructor later relies on column 0
        ' (number), column 3 (code) and column 4 (description).
        ExcelExport.LoadFileIntoGrid(_causaliFilePath, flexCausali, True, ";"c)
        With flexCausali
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColWidth(1) = 600
            .ColWidth(4) = 320
        End With

        BatchRunner.OpenReportTertiaryTable("", True)

        ' carico descrizioni conto
        Dim sCodConto As String
        Dim sCodRet As String
        Dim sDesConto As String = Nothing

        sCodConto = txtCodPortafoglio.Text
        ' FindRecord returns the resolved code and description through its arguments, so sCodRet
        ' is reset to the code before each lookup.
        sCodRet = sCodConto
        RecordLookup.FindRecord(sCodConto, sCodRet, sDesConto, True)
        txtDeskPortafoglio.Text = sDesConto

        sCodConto = txtCodBanca.Text
        sCodRet = sCodConto
        RecordLookup.FindRecord(sCodConto, sCodRet, sDesConto, True)
        txtDeskBanca.Text = sDesConto

        Dim iCnt As Integer
        Dim sCnt As String
        Dim Cod As String
        Dim des As String
        With flexCausali
            ' For each causali row, the numeric value in column 0 is reformatted, and the code in
            ' column 3 is replaced by the resolved code and its description. A row with a blank
            ' code skips the lookup and ends with a blank code and an empty description.
            For iCnt = 0 To .RowCount - 1
                Cod = Trim(.TextMatrix(iCnt, 3))
                sCodRet = Cod
                sCnt = Trim(.TextMatrix(iCnt, 0))
                ' Only positive numbers are reformatted. For example, "7" becomes Val 7 and is
                ' then formatted, while "0", blank or non-numeric text is left as read.
                If Val(sCnt) > 0 Then .TextMatrix(iCnt, 0) = Val(sCnt).ToString(Resources2.StringTable.GetString2(498))
                des = ""
                If Cod <> "" Then RecordLookup.FindRecord(Cod, sCodRet, des, True)
                .TextMatrix(iCnt, 3) = sCodRet
                .TextMatrix(iCnt, 4) = des
            Next
        End With

        Apollo.ApolloAPI.sx_Close()

        ' _isInitialized ends False unless CacheMinutes is 4 or ReportOwnerText is "1920". In that
        ' case the euro notice is shown and the flag becomes True.
        _isInitialized = False

        If AppState.CacheMinutes = 4 Or AppState.ReportOwnerText = "1920" Then
            MsgBox("Attenzione - EURO utilizzato", vbInformation, "ATTENZIONE")
            _isInitialized = True
        End If

    End Sub

    ''' <summary>
    ''' sgriglia selects the grid to configure: "FlexEC", "flexCausali", or "" for both. The
    ''' comparison is case-sensitive, and any other value changes nothing.
    ''' </summary>
    Private Sub ConfigureGrids(Optional ByVal sgriglia As String = "")

        With FlexEC
            If sgriglia = "FlexEC" Or sgriglia = "" Then

                .IsOnHeaderClick_AvvisoRiordina = False
                .DefaultCellStyle.Font = New Font("lucida console", 8, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font("lucida console", 8)
                .RowHeadersDefaultCellStyle.Font = New Font("lucida console", 8)
                .GridColor = Color.LightGray
                .SetGridStyle = 3

                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ScrollBars = ScrollBars.Both
                .MultiSelect = False

                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ExtendLastCol = False

                .RowHeadersVisible = False
                .ColumnHeadersVisible = True

                ' ColumnCount and RowCount are set again further down. The final shape is 14
                ' columns, one fixed header row and zero data rows.
                .ColumnCount = 20
                .RowCount = 1
                .ClearMergeCells(-1)

                .ReadOnly = False

                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False

                .AutoSize = False

                ' Rows are cleared here, so any FlexEC data present before a reconfiguration is
                ' discarded.
                .RowCount = 0
                .Cols = 14
                .FixedRows = 1
                .FixedCols = 0

                .ColDataType(0) = GetType(Boolean)

                .ColDataType(1) = GetType(Date)
                .ColDataType(2) = GetType(Date)

                ' Both date columns show day/month and a two-digit year.
                .Columns(1).DefaultCellStyle.Format = "dd/MM/yy"
                .Columns(2).DefaultCellStyle.Format = "dd/MM/yy"

                .HeaderTextValue(0, "*")
                .HeaderTextValue(1, "Data Reg")
                .HeaderTextValue(2, "Data Scad")
                .HeaderTextValue(3, "Descrizione")
                .HeaderTextValue(4, "Num Riferimento")
                .HeaderTextValue(5, "Importo")
                .HeaderTextValue(6, "Tipo")
                .HeaderTextValue(7, "Codice")
                .HeaderTextValue(8, "Conto Cliente/Fornitore")
                .HeaderTextValue(9, "Conto Costo")
                .HeaderTextValue(10, "Conto Banca")
                .HeaderTextValue(11, "Veicolo")
                .HeaderTextValue(12, "CodPort")
                .HeaderTextValue(13, "Conto portafoglio")

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight

                .ColWidth(0) = 30
                .ColWidth(1) = 80
                .ColWidth(2) = 80
                .ColWidth(3) = 250
                .ColWidth(4) = 80
                .ColWidth(5) = 90
                .ColWidth(6) = 60
                .ColWidth(7) = 120
                .ColWidth(8) = 90
                .ColWidth(9) = 120
                .ColWidth(10) = 120
                .ColWidth(11) = 90
                .ColWidth(12) = 60
                .ColWidth(13) = 220

                ' campi nascosti
                .ColHidden(8) = True
                .ColHidden(9) = True
                .ColHidden(10) = True
                .ColHidden(11) = True

                ' The four columns hidden above are shown again only by DetailCheckChanged, when
                ' chkDettaglio is ticked.
                .ExtendLastCol = False
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 30
                .CausesValidation = False

            End If

            If sgriglia = "flexCausali" Or sgriglia = "" Then
                ' This local alias points at the same flexCausali control. Setting it to Nothing
                ' at the end clears only the alias, not the grid.
                Dim myFlexCausali As UC_FLEXGRID.UC_DataGridView

                myFlexCausali = flexCausali

                ' Unlike FlexEC, flexCausali has the header-click notice turned on.
                myFlexCausali.IsOnHeaderClick_AvvisoRiordina = True

                myFlexCausali.DefaultCellStyle.Font = New Font("lucida console", 8, FontStyle.Regular)
                myFlexCausali.ColumnHeadersDefaultCellStyle.Font = New Font("lucida console", 8)
                myFlexCausali.RowHeadersDefaultCellStyle.Font = New Font("lucida console", 8)
                myFlexCausali.GridColor = Color.LightGray
                myFlexCausali.SetGridStyle = 3

                myFlexCausali.AllowUserToOrderColumns = False

                myFlexCausali.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                myFlexCausali.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                myFlexCausali.ScrollBars = ScrollBars.Both
                myFlexCausali.ReadOnly = False
                myFlexCausali.MultiSelect = False

                myFlexCausali.EditMode = DataGridViewEditMode.EditOnKeystroke
                myFlexCausali.SelectionMode = DataGridViewSelectionMode.CellSelect
                myFlexCausali.DefaultCellStyle.WrapMode = DataGridViewTriState.True

                myFlexCausali.ExtendLastCol = False

                myFlexCausali.RowHeadersVisible = False
                myFlexCausali.ColumnHeadersVisible = True

                myFlexCausali.ColumnCount = 5
                myFlexCausali.RowCount = 1
                myFlexCausali.ClearMergeCells(-1)

                myFlexCausali.ReadOnly = False

                myFlexCausali.BorderStyle = BorderStyle.FixedSingle
                myFlexCausali.ScrollBars = ScrollBars.Both

                myFlexCausali.AllowUserToOrderColumns = False
                myFlexCausali.AllowUserToAddRows = False
                myFlexCausali.AllowUserToDeleteRows = False

                myFlexCausali.AutoSize = False

                myFlexCausali.RowCount = 0
                ' The five columns match the indexes 0–4 that the constructor reads and rewrites
                ' after loading the file.
                myFlexCausali.Cols = 5
                myFlexCausali.FixedRows = 1
                myFlexCausali.FixedCols = 0

                myFlexCausali.ColumnHeadersHeight = 26
                myFlexCausali.RowTemplate.Height = 28

                myFlexCausali.HeaderTextValue(0, "Trasferim")
                myFlexCausali.HeaderTextValue(1, "Descrizione")
                myFlexCausali.HeaderTextValue(2, "Seg")
                myFlexCausali.HeaderTextValue(3, "CodPort")
                myFlexCausali.HeaderTextValue(4, "Conto portafoglio")

                myFlexCausali.ColWidth(0) = 55
                myFlexCausali.ColWidth(1) = 240
                myFlexCausali.ColWidth(2) = 50
                myFlexCausali.ColWidth(3) = 60
                myFlexCausali.ColWidth(4) = 300

                Dim col As DataGridViewColumn
                ' Turning off sorting on every column stops header clicks from reordering rows.
                ' The on-screen order is the order ExportGridToFile writes back after a deletion.
                For Each col In myFlexCausali.Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                myFlexCausali = Nothing

            End If
        End With
    End Sub

    ''' <summary>
    ''' The state of chkDettaglio decides whether FlexEC columns 8–11 are shown or hidden.
    ''' </summary>
    Private Sub DetailCheckChanged(sender As Object, e As EventArgs) Handles chkDettaglio.CheckStateChanged
        With FlexEC
            If chkDettaglio.Checked = False Then
                .ColHidden(8) = True
                .ColHidden(9) = True
                .ColHidden(10) = True
                .ColHidden(11) = True
            Else
                .ColHidden(8) = False
                .ColHidden(9) = False
                .ColHidden(10) = False
                .ColHidden(11) = False
            End If
        End With
    End Sub

    Private Sub SelectAllRowsChanged(sender As Object, e As EventArgs) Handles chkSelDesel.CheckStateChanged
        ' The visibility check skips state changes raised while the form is still being built, and
        ' the row check skips an empty grid.
        If Me.Visible = True And FlexEC.RowCount > 0 Then

            Dim iCnt As Integer
            Dim car As String = "-"

            ' A checked box writes "." into column 0 of every row and an unchecked box writes "-".
            ' These are the same markers that AssignPortfolioToRows and ConfirmUnassignedRows use.
            If chkSelDesel.Checked Then
                car = "."
            End If

            With FlexEC
                For iCnt = 0 To .RowCount - 1
                    .TextMatrix(iCnt, 0) = car
                Next
            End With
        End If

    End Sub

    Private Sub AddCausaleRow(sender As Object, e As EventArgs) Handles cmdAdd.Click
        With flexCausali
            ' A new row is added only when the last row's column 0 is filled in, so repeated
            ' clicks do not stack empty rows. Either way, the last row is scrolled into view and
            ' its first cell is selected.
            If Trim(.TextMatrix(.RowCount - 1, 0)) <> "" Then
                .AddItem("", -1)
            End If
            .TopRow = .RowCount - 1
            flexCausali(0, .RowCount - 1).Selected = True
            .Col = 0
        End With
    End Sub

    Private Sub AssignPortfolioToRows(sender As Object, e As EventArgs) Handles cmdApplicaContoPort.Click
        ' The default button is No. Only rows with a blank column 12 receive the portfolio code
        ' and description and are marked "."; rows that already have a code are left untouched.
        If MsgBox("Confermi l' applicazione del conto portafoglio ai trasferimenti ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = vbYes Then
            Dim iCnt As Integer
            Dim sPFCod As String
            Dim sPFDes As String

            sPFCod = txtCodPortafoglio.Text
            sPFDes = txtDeskPortafoglio.Text

            With FlexEC
                For iCnt = 0 To .RowCount - 1
                    If Trim(.TextMatrix(iCnt, 12)) = "" Then
                        .TextMatrix(iCnt, 0) = "."
                        .TextMatrix(iCnt, 12) = sPFCod
                        .TextMatrix(iCnt, 13) = sPFDes
                    End If
                Next
            End With

            ' Row colouring is refreshed after the assignment so that it matches the new column 12
            ' contents.
            ColorEmptyRows()

        End If
    End Sub

    ''' <summary>
    ''' Every row with a blank column 12 is marked "-" and counted. The function returns True when
    ''' no such row exists, or when the user agrees to continue. For example, 3 blank rows produce a
    ''' prompt containing " 3", because Str adds a leading space to positive numbers.
    ''' </summary>
    Private Function ConfirmUnassignedRows() As Boolean
        Dim Ritorno As Boolean = False
        Dim iCnt As Integer
        Dim nCntR As Integer = 0
        With FlexEC
            For iCnt = 0 To .RowCount - 1
                If Trim(.TextMatrix(iCnt, 12)) = "" Then
                    .TextMatrix(iCnt, 0) = "-"
                    nCntR = nCntR + 1
                End If
            Next
        End With

        If nCntR > 0 Then
            If MsgBox("Sono presenti " & Str(nCntR) & " righe senza riferimento conosento Portafoglio." & vbCrLf &
                      "Vuoi ugualmente andare avanti ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATTENZIONE") = vbYes Then
                Ritorno = True
            End If
        Else
            Ritorno = True
        End If

        Return Ritorno
    End Function

    ''' <summary>
    ''' Posting needs three passes in order: LicenseChecks.IsFieldEditable, a confirmation whose
    ''' default is No, and ConfirmUnassignedRows. Only then does PostAccountingEntries run.
    ''' </summary>
    Private Sub SaveAfterConfirm(sender As Object, e As EventArgs) Handles cmdContabilizza.Click
        If LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(544256), False) Then
            If MsgBox(Resources2.StringTable.GetString2(544302), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = vbYes Then
                If ConfirmUnassignedRows() Then
                    PostAccountingEntries()
                End If
            End If
        End If
    End Sub

    Private Sub RemoveCausaleRow(sender As Object, e As EventArgs) Handles cmdDelete.Click

        Dim iCnt As Integer
        Dim Str As String
        With flexCausali
            ' The row to delete is taken from the current cell of flexCausali.
            iCnt = .CurrentCell.RowIndex
            ' Any data row can be deleted here. A negative row index shows the "nothing to delete"
            ' message instead.
            If iCnt >= 0 Then
                ' The confirmation text shows the row's number and description from columns 0 and
                ' 1.
                Str = .TextMatrix(iCnt, 0) & " - " & .TextMatrix(iCnt, 1)
                If MsgBox("Confermi la cancellazione di : " & vbCrLf & Str, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATTENZIONE") = vbYes Then
                    .RemoveItem(iCnt)
                    ' The whole grid is rewritten to _causaliFilePath, so a deletion lasts beyond
                    ' this session. Rows added with cmdAdd are not written by this handler.
                    ExcelExport.ExportGridToFile(_causaliFilePath, flexCausali, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
                End If

            Else
                MsgBox("Nessuna causale da cancellare", vbInformation, "ATTENZIONE")
            End If
        End With
    End Sub

End Class
End Namespace
