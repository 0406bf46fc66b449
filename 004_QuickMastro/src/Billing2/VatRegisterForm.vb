' Lists VAT register entries for customers or suppliers in a grid and lets the user pick one entry
' or several. LoadRegisterRows scans a pair of yearly files for each year between the years in
' mskData1 and mskData2. It keeps the records that pass the date, amount, account code, operation
' code and text filters, works out the taxable and tax amounts, and adds the collected lines to
' the grid. While it runs it switches the shared SessionState.ClientNote and ArchiveKey to each
' year, then restores them. The confirm handlers copy grid columns into the public Selected*
' fields and SelectedRows, then hide the form.
Option Strict Off
Option Explicit On

Imports Apollo
Imports Resources2

Namespace Billing2
Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Guards the Shown handler, so the full initial load and the resize run only the first time
    ''' the form is shown.
    ''' </summary>
    Dim LoadOK As Boolean = True
    ''' <summary>
    ''' Read by LoadRegisterRows when it builds the grid, so it must be set before the form is
    ''' shown. True shows the check column 0 and the confirm button, and confirmation collects every
    ''' checked row. False hides them, and confirmation takes only the current row.
    ''' </summary>
    Public IsSelectionMode As Boolean = False
    ''' <summary>
    ''' Output fields filled by ConfermaSelezione_43_da_WorkSheet from grid columns 10, 4, 2, 1 and
    ''' 9 of the chosen row. Esc clears SelectedDocumentNumber, so an empty value means nothing was
    ''' picked.
    ''' </summary>
    Public SelectedKey As String
    Public SelectedDocumentNumber As String
    Public SelectedDate As String
    Public SelectedRegistrationDate As String
    Public SelectedReference As String
    ''' <summary>
    ''' Set to False in the constructor. When True, every matching record goes through the VAT code
    ''' table lookup in LoadRegisterRows, and records whose "k4" value is "9" are dropped.
    ''' </summary>
    Public LoadCliFornitore_da_DB As Boolean
    Private StartColumns As Short
    Private wrkcolumns As Short
    Dim ColTest(30) As Double
    ''' <summary>
    ''' Filled only by the confirm logic, one RecordRow per accepted grid row. Nothing in this form
    ''' clears the list, so entries from earlier confirmations stay in it.
    ''' </summary>
    Public SelectedRows As New List(Of ControlTheming.AppUtilities.RecordRow)

    Public Sub New()
        InitializeComponent()
        ' Theme and status bar styling come first, then the two date masks get their starting text
        ' from session state. LoadRegisterRows later reads years from those masks at character
        ' positions 7 to 10.
        ControlTheming.AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)
        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)
        LoadCliFornitore_da_DB = False
        mskData1.Text = SessionState.AppState.CurrencyCode
        mskData2.Text = SessionState.AppState.CurrentDateTimeText
    End Sub


#Region "inizio form fermata"


    ''' <summary>
    ''' Sizes the form from the main screen bounds, leaving 100 pixels of height and 10 of width.
    ''' Width is capped at 1400. For example, a 1920x1080 screen gives 980 high and 1910 wide, and
    ''' the width is then cut to 1400.
    ''' </summary>
    Private Sub ResizeToScreen()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        If Me.Width > 1400 Then
            Me.Width = 1400
        End If
        ControlTheming.AppUtilities.PositionForm((Me), 0, 0, True)
    End Sub

    Private Sub VatRegisterForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        gridRegIVA.Focus()
    End Sub

    Private Sub VatRegisterForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        LoadRegisterRows(txtCliente.Text)
    End Sub

    Private Sub btnConfermaSelezione_Click(sender As Object, e As EventArgs) Handles btnConfermaSelezione.Click
        ConfermaSelezione_43_da_WorkSheet()
    End Sub

    Private Sub cmdAnnulla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Esc (ASCII 27) clears SelectedDocumentNumber, resets SelectedDate to the current date text
    ''' and closes the form, so callers see an empty document number. Other keys are written back
    ''' unchanged and are marked handled only when their code is 0.
    ''' </summary>
    Private Sub VatRegisterForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            SelectedDocumentNumber = ""
            SelectedDate = SessionState.AppState.CurrentDateTimeText
            Me.Close()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch for the given account code (an empty code means all
    ''' accounts). The filter frames are disabled and the grid hidden until the load ends, so the
    ''' user cannot start a second load or confirm half-loaded data.
    ''' </summary>
    Public Sub LoadRegisterRows(ByVal codCliente As String)
        Dim modo As Integer

        FrameFiltro.Enabled = False
        FrameConferma.Enabled = False
        gridRegIVA.Visible = False
        labeltop.Visible = True
        labelfondo.Visible = True

        labeltop.Text = ""
        labelfondo.Text = "Attendere prego"
        myProgressBar.Visible = True
        Me.Refresh()

        SelectedDocumentNumber = ""
        SelectedDate = ""
        txtCliente.Text = codCliente

        Dim wiva As String
        Dim PrevImp As String
        Dim Colonna As String
        Dim CustName As String
        Dim CodModifica As String
        Dim key0 As String
        Dim Recn As Integer
        Dim pdata As String
        Dim wtipo As String
        Dim AryTest As Decimal
        Dim I As Integer
        Dim KeyDesc As String
        Dim CodIva As String
        Dim OcodIva As String
        Dim DesCli As String
        Dim PrevCustName As String
        Dim Suff2 As String
        Dim ImportoDoc As Decimal
        Dim CorSS As String
        Dim wNumOrd As Integer
        Dim NumOrd As Integer
        Dim wDesc As String
        Dim NumDoc As String
        Dim Suff As String
        Dim cliforSel As String
        Dim importo As Decimal

        Dim DDataReg As Integer
        Dim MDataReg As Integer
        Dim YDataReg As Integer
        Dim dDataDoc As Integer
        Dim mDataDoc As Integer
        Dim yDataDoc As Integer
        Dim AnnoDoc As String
        Dim hasdatareg As Integer
        Dim wDataFat As String
        Dim wDataReg As String
        Dim Datareg As String
        Dim DataDoc As String
        Dim WdataCorr As String
        Dim CliDati As String
        Dim Codop As String
        Dim ricercaC9 As String
        Dim wrecN As Integer
        Dim res As Integer
        Dim PrevFilePartite As String
        Dim pnumFattura As String
        Dim nIscr As Integer
        Dim PrevclfoCODE As String
        Dim g As String
        Dim C As Integer
        Dim K As Integer
        Dim Modifica9 As String, ModificaNOFAE As String, ModificaOperazione As String, ModificaNOFAE2 As String
        Dim OKtoinsert As Boolean
        Dim MyFiltroTesto As String
        Dim DataIniz_int As Integer, DataFine_int As Integer
        Dim wFILTRO As String

        ' First pass sets the 13 column layout. Column 0 is the Boolean check column, columns 1
        ' and 2 are dates, and columns 10 and 11 are hidden. The confirm logic reads columns 1, 2,
        ' 3, 4, 9 and 10 by index, so the layout must stay in step with it.
        Dim WmyGrid = gridRegIVA
        With WmyGrid
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .ColumnHeadersHeight = 32
            .RowTemplate.MinimumHeight = 30

            .ColumnCount = 13
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(1) = GetType(DateTime)
            .ColDataType(2) = GetType(DateTime)


            .HeaderTextValue(1, "Data Registr.")
            .HeaderTextValue(2, "Data Docum.")
            If OptCliente.Checked Then
                .HeaderTextValue(3, "Cliente")
            Else
                .HeaderTextValue(3, "Fornitore")
            End If
            .HeaderTextValue(4, "Num.Doc.")
            .HeaderTextValue(5, "Descrizione")
            .HeaderTextValue(6, "Imponibile")
            .HeaderTextValue(7, "Iva")
            .HeaderTextValue(8, "Importo")
            .HeaderTextValue(9, "Tp.Doc.")
            .HeaderTextValue(10, "CodiceOpI")
            .HeaderTextValue(11, "CodiceOpK")
            .HeaderTextValue(12, "NCliente")
            .ColHidden(10) = True
            .ColHidden(11) = True

            .ColWidth(0) = 50
            .ColWidth(1) = 80
            .ColWidth(2) = 80
            .ColWidth(3) = 70
            .ColWidth(4) = 60
            .ColWidth(5) = 400
            .ColWidth(6) = 120
            .ColWidth(7) = 100
            .ColWidth(8) = 120
            .ColWidth(9) = 60
            .ColWidth(12) = 200

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter

        End With

        '
        WmyGrid.Row = 1
        ' Second pass sets behaviour. Cells are edited only from code, clicking selects whole
        ' rows, and column sorting is turned off because rows are sorted once by code after
        ' loading.
        With WmyGrid
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .[ReadOnly] = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
            Dim FontSize As Integer = 8
            .SetGridStyle = 6
            .AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            .ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", FontSize)
            .RowHeadersDefaultCellStyle.Font = New Font("Tahoma", FontSize)
            .DefaultCellStyle.Font = New Font("Tahoma", FontSize + 1)

            ' Built-in header sorting would reorder rows after the red row indexes in righe have
            ' been worked out, so every column is made not sortable.
            For I = 0 To .ColumnCount - 1
                .Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
            Next I


            If Not IsSelectionMode Then
                .ColHidden(0) = True
                btnConfermaSelezione.Visible = False
            Else
                btnConfermaSelezione.Visible = True
            End If

        End With
        '
        Dim Modifica(4) As String

        ' Sets the four operation codes a record must match, one set for customers and another for
        ' suppliers. For customers only, each of the four extra column tables is opened in turn.
        ' Modifica(K) becomes "Nessun Vuoti" when the table is empty or its first record's field
        ' is "No9" or blank. Modifica is read later only in the customer branch, so for suppliers
        ' it stays unfilled.
        If OptCliente.Checked Then
            'VARIABILI PER RAGGRUPPAMENTI X TIPO OPERAZIONE
            ModificaNOFAE2 = StringTable.GetString2(132828)
            ModificaOperazione = StringTable.GetString2(132836)
            ModificaNOFAE = StringTable.GetString2(132846)
            Modifica9 = StringTable.GetString2(132856)

            For K = 1 To 4
                Modifica(K) = ""
                Select Case K
                    Case 1
                        Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                    Case 2
                        Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                    Case 3
                        Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                    Case 4
                        Data.BatchRunner.OpenReportExtraColumnATTable("", True)
                End Select
                ' The count is read before going to record 1, and a count of 0 takes the same
                ' "Nessun Vuoti" result as a blank field. Each table is closed before the next one
                ' is opened.
                C = ApolloAPI.sx_RecCount()
                ApolloAPI.sx_Go(1)

                If C > 0 Then
                    g = ApolloAPI.sx_GetString(StringTable.GetString2(29592)).Trim()
                    If g = "No9" Or g = "" Then
                        Modifica(K) = "Nessun Vuoti"
                    End If
                Else
                    Modifica(K) = "Nessun Vuoti"
                End If
                ApolloAPI.sx_Close()
            Next K
        Else
            'VARIABILI PER RAGGRUPPAMENTI X TIPO OPERAZIONE
            ModificaNOFAE2 = StringTable.GetString2(59224)
            ModificaOperazione = StringTable.GetString2(59232)
            ModificaNOFAE = StringTable.GetString2(59242)
            Modifica9 = StringTable.GetString2(59252)
        End If
        '
        MyFiltroTesto = UCase(Trim(txtFiltroTesto.Text))
        '
        DataIniz_int = CInt(Val(Mid(mskData1.Text, 7, 4)))
        ' Years are taken from characters 7 to 10 of both masks. For example, "01/01/2021" and
        ' "31/12/2023" give the years 2021 to 2023. If the end year comes before the start year,
        ' only the start year is scanned.
        DataFine_int = CInt(Val(Mid(mskData2.Text, 7, 4)))
        If DataFine_int < DataIniz_int Then
            DataFine_int = DataIniz_int
        End If
        '
        PrevclfoCODE = SessionState.AppState.ClientNote
        ' From here on, any runtime error shows its message and carries on with the next
        ' statement, so a failed record or file does not stop the whole load. The ClientNote value
        ' saved just above is put back after the loop.
        On Error GoTo ErrHand
        Dim lst As List(Of String)
        Dim righe As List(Of Integer)
        Dim Ymyclass As QuickMastro.DateFormatter
        Dim IvaBloccate As Decimal, ImpBloccato As Decimal
        Dim hasIVABloccata As Boolean
        Dim CustID As String
        Dim DocCode As Object
        Dim key As String, idsave As String
        Dim ImportoRiga As Decimal
        Dim wNome As String
        Dim wimp As Decimal
        Dim CodFlf As String, LineTrbl As String
        Dim idxRiga As Integer
        ' One pass per year. The two-digit year suffix, for example "21" from 2021, names both
        ' yearly .idb files. A year is skipped unless both files exist.
        For nIscr = DataIniz_int To DataFine_int
            pnumFattura = Mid(nIscr.ToString("0000"), 3, 2)
            SessionState.AppState.ReportOutputText = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportSourceText & pnumFattura & ".idb"
            '
            pnumFattura = Mid(nIscr.ToString("0000"), 3, 2)
            PrevFilePartite = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportNotesText & pnumFattura & ".idb"
            '
            If System.IO.File.Exists(SessionState.AppState.ReportOutputText) And System.IO.File.Exists(PrevFilePartite) Then
                SessionState.AppState.ClientNote = pnumFattura
                SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
                '
                Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, False, False, False)
                Data.BatchRunner.ProcessMainBatch("", True)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("2"))

                ' With an account code given, the open area is restricted with a "codser = "
                ' filter and query. With an empty code, the scan covers every record.
                If Trim(codCliente) <> "" Then
                    wFILTRO = "codser = " & codCliente & ""
                    ApolloAPI.sx_SetFilter(wFILTRO)
                    res = ApolloAPI.sx_Query(wFILTRO)
                    wrecN = ApolloAPI.sx_QueryRecCount()
                End If
                '
                ricercaC9 = ModificaNOFAE2
                ' The scan starts at the first key equal to the first operation code and runs to
                ' the end of the file. Records with other operation codes are then rejected one by
                ' one by the check below.
                If ApolloAPI.sx_Seek(ricercaC9) <> 0 Then
                    lst = New List(Of String)()
                    righe = New List(Of Integer)()

                    Do While ApolloAPI.sx_Eof() = 0
                        Codop = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        CliDati = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                        WdataCorr = Mid(CliDati, 1, 7)
                        Datareg = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        DataDoc = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        ' Both raw dates are stored as ddmmyyyy and turned into dd.mm.yyyy. For
                        ' example, "15032023" becomes "15.03.2023". Datareg, DataDoc and AnnoDoc
                        ' are then reused for the day, month and year of the document date, not of
                        ' the registration date.
                        wDataReg = Mid(Datareg, 1, 2) & "." & Mid(Datareg, 3, 2) & "." & Mid(Datareg, 5, 4)
                        wDataFat = Mid(DataDoc, 1, 2) & "." & Mid(DataDoc, 3, 2) & "." & Mid(DataDoc, 5, 4)
                        hasdatareg = 0
                        Datareg = CStr(Val(Mid(wDataFat, 1, 2)))
                        DataDoc = CStr(Val(Mid(wDataFat, 4, 2)))
                        AnnoDoc = CStr(Val(Mid(wDataFat, 7, 4)))
                        ' The lower bound comes from mskData1 and the upper bound from mskData2,
                        ' read as dd/mm/yyyy at positions 1-2, 4-5 and 7-10.
                        dDataDoc = CInt(Val(Mid(mskData1.Text, 1, 2)))
                        mDataDoc = CInt(Val(Mid(mskData1.Text, 4, 2)))
                        yDataDoc = CInt(Val(Mid(mskData1.Text, 7, 4)))
                        DDataReg = CInt(Val(Mid(mskData2.Text, 1, 2)))
                        MDataReg = CInt(Val(Mid(mskData2.Text, 4, 2)))
                        YDataReg = CInt(Val(Mid(mskData2.Text, 7, 4)))

                        ' hasdatareg starts at 0 and is passed first. The code after this treats
                        ' the value 1 as the document date lying inside the range.
                        Calculations.DateChecks.IsDatePartsInRange(hasdatareg, CInt(AnnoDoc), CInt(DataDoc), CInt(Datareg), yDataDoc, mDataDoc, dDataDoc, YDataReg, MDataReg, DDataReg)

                        ' The record's amount is the decoded 9 characters at positions 8 to 16 of
                        ' the data field. The first 7 characters (WdataCorr) are the account code
                        ' compared with txtCliente.
                        importo = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(CliDati, 8, 9))))
                        '
                        If hasdatareg = 1 Then
                            ' The amount range applies only when the upper amount is above 0. For
                            ' example, with 0 and 500, an amount of 620 turns hasdatareg back to
                            ' 0. A blank or zero upper bound turns the amount filter off.
                            If Val(mskImporto2.Text) > 0 Then
                                If (importo >= Val(mskImporto1.Text)) And (importo <= Val(mskImporto2.Text)) Then
                                    hasdatareg = 1
                                Else
                                    hasdatareg = 0
                                End If
                            End If
                        End If
                        '
                        cliforSel = Trim(Codop)
                        ' A record is kept only if it passes the date and amount checks, if its
                        ' account code matches txtCliente or txtCliente is blank, and if its
                        ' trimmed operation code equals one of the four codes.
                        Ymyclass = New QuickMastro.DateFormatter()
                        If hasdatareg = 1 And (WdataCorr = Trim(txtCliente.Text) Or Trim(txtCliente.Text) = "") And (ModificaNOFAE2 = cliforSel Or ModificaOperazione = cliforSel Or ModificaNOFAE = cliforSel Or Modifica9 = cliforSel) Then
                            Suff = Mid(CliDati, 17, 1)
                            ' NumDoc is formatted from the same 9 encoded characters as importo,
                            ' with two decimals. CliDati is then re-read from a different field,
                            ' which later positions refer to.
                            NumDoc = Ymyclass.Format(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(CliDati, 8, 9))), "###########0.00")
                            CliDati = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                            wDesc = ApolloAPI.sx_GetString(StringTable.GetString2(134916)).Trim()
                            NumOrd = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                            ' wNumOrd adds the session HeaderRowHeight to the stored order number
                            ' before it is passed to ModeRouter.ApplyMode, which sets modo.
                            wNumOrd = NumOrd + SessionState.AppState.HeaderRowHeight
                            wDesc = Mid(wDesc, 1, 1)
                            '
                            CorSS = Mid(CliDati, 1, 7)
                            ImportoDoc = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(CliDati, 8, 9))))
                            Suff2 = Mid(CliDati, 17, 1)
                            PrevCustName = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                            DesCli = PrevCustName
                            OcodIva = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            CodIva = Formatting.AmountFormatter.NormalizeTextSafe(OcodIva)

                            OKtoinsert = True
                            KeyDesc = ""
                            IvaBloccate = 0
                            ImpBloccato = 0
                            hasIVABloccata = False
                            ' A record counts as having blocked amounts when the first character
                            ' of its description matches one of three codes and its order number
                            ' is not zero. Such records, records whose operation code starts with
                            ' the first customer code, and every record when
                            ' LoadCliFornitore_da_DB is True go through the VAT table lookup.
                            If (Trim(wDesc) = StringTable.GetString2(100) Or Trim(wDesc) = StringTable.GetString2(58) Or Trim(wDesc) = StringTable.GetString2(396)) And (NumOrd <> 0) Then
                                hasIVABloccata = True
                            End If
                            If LoadCliFornitore_da_DB Or Codop.StartsWith(StringTable.GetString2(132828)) Or hasIVABloccata Then
                                ModeRouting.ModeRouter.ApplyMode(wNumOrd, modo, StringTable.GetString2(70))
                                ' Mode 3 skips the VAT table. Otherwise the VAT code is looked up
                                ' in the Setting144 area. A missing code only gives a warning, and
                                ' the record can still be listed, with KeyDesc left empty.
                                If Not (modo = 3) Then
                                    ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("1"))
                                    If ApolloAPI.sx_Seek(Formatting.AmountFormatter.FormatNumberText(CodIva)) = 0 Then
                                        ApolloAPI.sx_Close()
                                        QuickMastro.MsgBoxOverrides.MsgBox("Manca codice:" & CodIva & " Iva in Tabella, validare.", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                    Else
                                        KeyDesc = ApolloAPI.sx_GetString("k4").Trim()
                                        If LoadCliFornitore_da_DB Then
                                            If KeyDesc = "9" Then
                                                OKtoinsert = False
                                            End If
                                        End If
                                        If (Trim(wDesc) = StringTable.GetString2(100) Or Trim(wDesc) = StringTable.GetString2(58) Or Trim(wDesc) = StringTable.GetString2(396)) And (NumOrd <> 0) Then
                                            ' For blocked records, the nine line amounts
                                            ' (positions 20 to 28 of each line field) are summed.
                                            ' With the first code, only lines whose key lacks
                                            ' "Contropartita" go into IvaBloccate. With the other
                                            ' two codes, every line goes into ImpBloccato. Both
                                            ' sums are subtracted from the tax amount below.
                                            For I = 1 To 9
                                                key = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(I))))
                                                CliDati = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(I)))
                                                idsave = ApolloAPI.sx_GetString(StringTable.GetString2(30308) & Trim(Str(I))).Trim()
                                                ImportoRiga = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(CliDati, 20, 9))))
                                                If Trim(wDesc) = StringTable.GetString2(100) Then
                                                    If Not key.Contains("Contropartita") Then
                                                        IvaBloccate = IvaBloccate + ImportoRiga
                                                    End If
                                                End If
                                                If Trim(wDesc) = StringTable.GetString2(58) Or Trim(wDesc) = StringTable.GetString2(396) Then
                                                    ImpBloccato = ImpBloccato + ImportoRiga
                                                End If
                                            Next I
                                        End If
                                    End If
                                    ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                    ApolloAPI.sx_Close()
                                End If
                            End If
                            'Ricerca Testo filtro
                            ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            ' With a filter text, the record is listed only if the upper-cased
                            ' name or one of its nine line names contains the text. The search
                            ' stops at the first match.
                            If MyFiltroTesto <> "" Then
                                OKtoinsert = False
                                If InStr(1, UCase(PrevCustName), MyFiltroTesto, CompareMethod.Text) > 0 Then
                                    OKtoinsert = True
                                Else
                                    For I = 1 To 9
                                        wNome = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(I))))
                                        If InStr(1, wNome, MyFiltroTesto, CompareMethod.Text) > 0 Then
                                            OKtoinsert = True
                                            Exit For
                                        End If
                                    Next I
                                End If
                            End If
                            CustID = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(135248)))
                            DocCode = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(135280)))
                            ' For suppliers with chkNoFAE ticked, a record is dropped when its
                            ' code field contains a given value, the late-bound call on DocCode
                            ' returns True, and the description code matches. DocCode is an Object
                            ' so that CallByName can be used on it.
                            If OKtoinsert AndAlso OptFornitori.Checked AndAlso chkNoFAE.Checked Then
                                If (CustID.Contains(StringTable.GetString2(622698)) AndAlso CallByName(DocCode, StringTable.GetString2(622710), CallType.Get, StringTable.GetString2(495526), CompareMethod.Text)) And wDesc = StringTable.GetString2(360) Then
                                    OKtoinsert = False
                                End If
                            End If

                            If OKtoinsert Then
                                AryTest = 0
                                wtipo = ""
                                pdata = OcodIva
                                ' The first four characters of the operation code pick wtipo.
                                ' Padding with four spaces keeps Mid at four characters when the
                                ' code is shorter. A code that matches no case leaves wtipo empty.
                                Select Case Mid(Codop & Space(4), 1, 4)
                                    Case StringTable.GetString2(318334), StringTable.GetString2(318564)
                                        wtipo = StringTable.GetString2(318382)
                                    Case StringTable.GetString2(318346), StringTable.GetString2(318576)
                                        wtipo = StringTable.GetString2(318390)
                                    Case StringTable.GetString2(318358), StringTable.GetString2(318588)
                                        wtipo = StringTable.GetString2(318398)
                                    Case StringTable.GetString2(318370), StringTable.GetString2(318600)
                                        wtipo = StringTable.GetString2(318406)
                                End Select
                                ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                Recn = ApolloAPI.sx_RecNo()
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("6"))
                                ' The lookup key for the taxable amount depends on the mode. With
                                ' inventory tracking and a "zz" tag, the key is the raw VAT code
                                ' plus two spaces. Otherwise customers use ResolveAccountCode
                                ' padded to 34 characters, and suppliers use the trimmed VAT code
                                ' followed by BuildCodeKey.
                                If OptCliente.Checked Then
                                    ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                    If SessionState.AppState.IsInventoryTracked And ApolloAPI.sx_TagArea("zz") > 0 Then
                                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("zz"))
                                        key0 = pdata & Space(2)
                                    Else
                                        ' Val of an empty or non-numeric wtipo is 0, so
                                        ' Modifica(0) is used, and the loop above never assigns
                                        ' that element.
                                        CodModifica = Modifica(CInt(Val(wtipo)))
                                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("2"))
                                        CustName = AmountTools.AppHelpers.ResolveAccountCode(DesCli & Space(34), wtipo, CodModifica, SessionState.AppState.ClientNote)
                                        key0 = Mid(CustName & Space(34), 1, 34)
                                    End If
                                Else
                                    ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                    If SessionState.AppState.IsInventoryTracked And ApolloAPI.sx_TagArea("zz") > 0 Then
                                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("zz"))
                                        key0 = pdata & Space(2)
                                    Else
                                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("6"))
                                        key0 = ClinicLedger.LedgerOperations.BuildCodeKey(DesCli, wtipo)
                                        key0 = Trim(pdata & key0)
                                    End If
                                End If
                                ' If the key is not found, AryTest stays 0. In that case the whole
                                ' record amount is treated as tax, minus any blocked sums.
                                If ApolloAPI.sx_Seek(key0) <> 0 Then
                                    Colonna = StringTable.GetString2(135150)
                                    CliDati = ApolloAPI.sx_GetString(Colonna)
                                    AryTest = CDec(Val(Formatting.AmountFormatter.DecodeAmountText(Mid(CliDati, 8, 9))))
                                End If
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("2"))
                                ApolloAPI.sx_Go(Recn)
                                PrevImp = Ymyclass.Format(AryTest, "###########0.00")
                                ' The tax is the record amount minus the taxable amount, minus
                                ' blocked VAT, minus blocked taxable, each step rounded to 2
                                ' decimals. For example, 1220.00 - 1000.00 - 0 - 0 gives 220.00.
                                wimp = Math.Round((importo - AryTest) - IvaBloccate, 2)
                                wimp = Math.Round(wimp - ImpBloccato, 2)
                                wiva = Ymyclass.Format(wimp, "###########0.00")

                                ' When the customer ID is blank, the last field falls back to the
                                ' document code text.
                                CodFlf = CustID
                                If CodFlf.Trim() = "" Then
                                    CodFlf = CStr(DocCode)
                                End If
                                ' Twelve values are joined with the same separator after a leading
                                ' prefix. Their order must match the grid columns that the confirm
                                ' logic reads by index.
                                LineTrbl = StringTable.GetString2(48970) & wDataFat & StringTable.GetString2(11550) & wDataReg & StringTable.GetString2(11550) & WdataCorr & StringTable.GetString2(11550) & CodIva & StringTable.GetString2(11550) & PrevCustName.TrimEnd() & StringTable.GetString2(11550) & NumDoc & StringTable.GetString2(11550) & PrevImp & StringTable.GetString2(11550) & wiva & StringTable.GetString2(11550) & SessionState.AppState.ClientNote & StringTable.GetString2(11550) & Codop & StringTable.GetString2(11550) & KeyDesc & StringTable.GetString2(11550) & CodFlf
                                lst.Add(LineTrbl)
                                ' idxRiga is the grid row this entry will take once this year's
                                ' list is appended after the rows of earlier years.
                                idxRiga = gridRegIVA.RowCount + lst.Count - 1
                                ' Rows from a year whose suffix differs from the ClientNote held
                                ' when the load started are shown in red.
                                If PrevclfoCODE <> SessionState.AppState.ClientNote Then
                                    righe.Add(idxRiga)
                                End If
                            End If
                        End If
                        ApolloAPI.sx_Skip(1)
                    Loop
                    '
                    gridRegIVA.AddItems(lst, -1)
                    ' Rows are added after the scan of each year and only then coloured, because
                    ' the red indexes refer to row positions that exist only once AddItems has
                    ' run.
                    For Each nRiga As Integer In righe
                        gridRegIVA.CellFore(nRiga, 0, nRiga, gridRegIVA.ColumnCount - 1) = Color.Red
                    Next
                End If
            End If
            ' Every work area is closed at the end of each year, so the next year opens its own
            ' pair of files.
            ApolloAPI.sx_CloseAll()
        Next nIscr
        ' The saved ClientNote goes back into session state, and ArchiveKey and rll_setfile are
        ' set from it again, so code run after this form sees the original year's files.
        SessionState.AppState.ClientNote = PrevclfoCODE

        SessionState.AppState.ArchiveKey = SessionState.AppState.ClientNote
        FileServices.FileSetup.rll_setfile()
        gridRegIVA.Visible = True

        With gridRegIVA
            If gridRegIVA.RowCount > 0 Then
                ' When any rows were loaded, they are sorted by columns 1, 2 and 4 ascending, and
                ' the first row's column 1 becomes the current cell.
                .Sort_Manuale(New Integer() {1, 2, 4}, System.ComponentModel.ListSortDirection.Ascending, 0)
                .CurrentCell = gridRegIVA.Item(1, 0)
                .Focus()
            End If
        End With


        FrameFiltro.Enabled = True
        FrameConferma.Enabled = True

        Exit Sub
' Reached from any runtime error after On Error. Resume Next goes back to the statement after the
' one that failed, so the scan goes on and the frames are re-enabled at the end.
ErrHand:
        QuickMastro.MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        Resume Next
    End Sub

    ''' <summary>
    ''' In selection mode, the checked rows (column 0 equal to the value CellClick writes) become
    ''' RecordRows. When CacheMinutes is 4, only rows with the same column 3 account as the first
    ''' checked row are accepted. Other rows are skipped, with one warning for all of them. In
    ''' normal mode, only the current row is taken.
    ''' </summary>
    Private Sub ConfermaSelezione_43_da_WorkSheet()
        With gridRegIVA
            If IsSelectionMode Then
                Dim isOKOK = False
                ' "@" marks that no checked row has been seen yet. The first checked row's column
                ' 3 value then becomes the one the later rows are compared with.
                Dim wStore9 As String = "@"
                For wrow As Integer = 0 To .RowCount - 1
                    Dim stchecked As String = .TextMatrix(wrow, 0)
                    If stchecked = StringTable.GetString2(8578) Then
                        Dim wklifo As String = .TextMatrix(wrow, 3)
                        If wStore9 = "@" Then wStore9 = wklifo
                        If SessionState.AppState.CacheMinutes = 4 AndAlso wStore9 <> wklifo Then
                            If Not isOKOK Then
                                isOKOK = True
                                QuickMastro.MsgBoxOverrides.MsgBox("ATTENZIONE sono presenti clienti/fornitori diversi nella tua selezione!", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            End If
                        Else
                            Dim wli As ControlTheming.AppUtilities.RecordRow = New ControlTheming.AppUtilities.RecordRow()
                            wli.Title = .TextMatrix(wrow, 4)
                            wli.Category = .TextMatrix(wrow, 2)
                            wli.Status = .TextMatrix(wrow, 1)
                            wli.Remarks = .TextMatrix(wrow, 9)
                            wli.Code = Trim(.TextMatrix(wrow, 10))
                            SelectedRows.Add(wli)
                        End If
                    End If
                Next
                ' The form is hidden, not closed, only when at least one row was accepted.
                ' Otherwise it stays visible with a warning.
                If SelectedRows.Count = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Attenzione nessuna fattura selezionata!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    Me.Visible = False
                End If
            Else
                ' Single pick: the current row's columns 4, 2, 1, 9 and 10 fill the public fields
                ' and one RecordRow. The form is hidden only when the document number is not
                ' blank.
                Dim wRow As Integer = .CurrentCell.RowIndex
                SelectedDocumentNumber = .TextMatrix(wRow, 4)
                SelectedDate = .TextMatrix(wRow, 2)
                SelectedRegistrationDate = .TextMatrix(wRow, 1)
                SelectedReference = .TextMatrix(wRow, 9)
                SelectedKey = Trim(.TextMatrix(wRow, 10))
                '
                Dim sel = New ControlTheming.AppUtilities.RecordRow()
                sel.Title = .TextMatrix(wRow, 4)
                sel.Category = .TextMatrix(wRow, 2)
                sel.Status = .TextMatrix(wRow, 1)
                sel.Remarks = .TextMatrix(wRow, 9)
                sel.Code = Trim(.TextMatrix(wRow, 10))
                SelectedRows.Add(sel)
                '
                If Trim(SelectedDocumentNumber) <> "" Then
                    Me.Visible = False
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox("Attenzione nessuna fattura selezionata!", MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Account lookup: slashes in the code become underscores (for example "AB/12" becomes
    ''' "AB_12"), and that value is put in CurrentCode. CurrentDescription is set to "DONBS" as a
    ''' marker. If LookupItemCode returns an empty result and the marker is still there, the lookup
    ''' dialog is shown. Whatever CurrentCode holds afterwards is written back to txtCliente.
    ''' </summary>
    Private Sub CercaClientei43()
        Dim strcl = txtCliente.Text
        strcl = Replace(strcl, "/", "_", 1, , CompareMethod.Binary)
        '
        '
        Dim intF As New AccountLookup.AccountLookupForm
        SessionState.AppState.CurrentCode = strcl
        SessionState.AppState.CurrentDescription = "DONBS"
        ' The action code tells the lookup form whether to search customers or suppliers,
        ' following the radio button.
        If OptCliente.Checked = True Then
            intF.ActionCode = StringTable.GetString2(58)
        Else
            intF.ActionCode = StringTable.GetString2(330)
        End If
        If intF.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = "DONBS" Then
                intF.ShowDialog(Me)
            End If
        End If
        txtCliente.Text = SessionState.AppState.CurrentCode
        intF.Close()
        intF.Dispose()
        '
    End Sub

    ''' <summary>
    ''' Runs the account lookup only when the text is not blank. Cancel is written back unchanged,
    ''' so leaving the field is never blocked.
    ''' </summary>
    Private Sub txtCliente_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        If Trim(txtCliente.Text) <> "" Then
            CercaClientei43()
        End If

        eventArgs.Cancel = Cancel
    End Sub
    Private Sub gridRegIVA_CellContentClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick

    End Sub
    ''' <summary>
    ''' Double-click confirms only in single pick mode. In selection mode, clicks toggle checks
    ''' instead. A double-click on the header row (index -1) is ignored.
    ''' </summary>
    Private Sub gridRegIVA_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick
        If IsSelectionMode Then Exit Sub
        If eventArgs.RowIndex >= 0 Then
            ConfermaSelezione_43_da_WorkSheet()
        End If
    End Sub
    ''' <summary>
    ''' The static flag stops a nested Shown call from reloading while a load is running. Together
    ''' with LoadOK, this means the resize and the unfiltered load happen only once.
    ''' </summary>
    Private Sub VatRegisterForm_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
        Static Dim_txtCliente_Enter As Boolean = False
        If Not Dim_txtCliente_Enter And LoadOK Then
            ResizeToScreen()
            LoadOK = False
            Dim_txtCliente_Enter = True
            LoadRegisterRows("")
            Dim_txtCliente_Enter = False
        End If
    End Sub

    ''' <summary>
    ''' Enter confirms whenever a current cell exists. It is marked handled so the grid does not
    ''' also move to the next row.
    ''' </summary>
    Private Sub gridRegIVA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles gridRegIVA.KeyPress
        If (eventArgs.KeyChar = Convert.ToChar(13)) And (gridRegIVA.CurrentCell Is Nothing = False) Then
            ConfermaSelezione_43_da_WorkSheet()
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A click in column 0 toggles the cell between the checked value and the unchecked value.
    ''' EndEdit then commits the change to the cell straight away.
    ''' </summary>
    Private Sub gridRegIVA_CellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellClick
        Dim riga As Integer = eventArgs.RowIndex
        Dim col As Integer = eventArgs.ColumnIndex
        If (eventArgs.ColumnIndex = 0) Then
            Dim presente As String = gridRegIVA.TextMatrix(riga, 0)
            Dim da_mettere As String = StringTable.GetString2(8578)
            If (presente <> StringTable.GetString2(8578)) Then
                da_mettere = StringTable.GetString2(8578)
            Else
                da_mettere = StringTable.GetString2(1580)
            End If
            gridRegIVA.TextMatrix(riga, 0) = da_mettere
            gridRegIVA.EndEdit()
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Sets column 0 of every row to "-1" when the box is ticked, or to the unchecked value when it
    ''' is cleared. The confirm logic counts a row as checked only when its text equals its own
    ''' checked value.
    ''' </summary>
    Private Sub chkSelAll_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSelAll.CheckedChanged

        Dim c As String = StringTable.GetString2(1580)
        If chkSelAll.Checked Then
            c = CStr(-1)
        End If

        With gridRegIVA
            For wRow As Integer = 0 To .RowCount - 1
                .TextMatrix(wRow, 0) = c
            Next
        End With
    End Sub
End Class
End Namespace
