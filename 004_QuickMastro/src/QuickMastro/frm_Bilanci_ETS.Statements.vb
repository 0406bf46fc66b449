' The parts of the third-sector (ETS) statements form that were lost, written from its callers
' (Accounting2.MainForm: New, SSTabCEE, Resize_Form, Elabora) and from the handlers and fields it keeps:
' the controls and a plain InitializeComponent, the saved cash/bank slots, the company-data check and
' Elabora, which totals the period's accounts and fills the four statements. Each statement grid has
' two halves of five columns (statement line, account, description, amount, blank): balance sheet
' (debit balances | credit balances of classes 1-2), management report (charges class 3 | income
' class 4, with the result), figurative items (classes 5-9), and the cash report (payments | receipts
' of classes 3-4, then the closing balance of each cash/bank slot account).
Imports Apollo.ApolloAPI
Imports Resources2

Namespace QuickMastro
Partial Public Class frm_Bilanci_ETS
    ''' <summary>
    ''' The slot code boxes are read-only. LoadSlots fills them, and Elabora reads them as the cash
    ''' and bank accounts of the cash report.
    ''' </summary>
    Public WithEvents txtCodCASSA As TextBox
    Public WithEvents txtCodBanca1 As TextBox
    Public WithEvents txtCodBanca2 As TextBox
    Public WithEvents txtCodBanca3 As TextBox
    Public WithEvents txtCodBanca4 As TextBox
    Public WithEvents txtCodBanca5 As TextBox
    Private ReadOnly passwordsblocco As String = StringTable.GetString2(70)

    Private Enum cDatiObbligatoriEnum
        BilancioCEE
    End Enum

    ''' <summary>Company-record fields (the table RunUnorderedBatch opens) by their meaning.</summary>
    Private NotInheritable Class Enumeratore
        ''' <summary>
        ''' The enum's order indexes the key array in Campo, so a member that is added or moved
        ''' needs a matching key at the same position.
        ''' </summary>
        Public Enum TabellaAzienda
            Descrizione
            Frazione
            Comune
            Provincia
            Indirizzo
            RagioneSociale
            CodiceFiscale
            PartitaIVA
            CodicePostale
        End Enum
        Public Shared Function Campo(field As TabellaAzienda) As String
            Dim keys() As Integer = {79050, 104140, 104088, 104096, 104080, 79050, 695140, 104112, 104104}
            Return StringTable.GetString2(keys(field))
        End Function
    End Class

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        CommonDialogSave = New SaveFileDialog()
        SSTabCEE = New TabControl With {.Location = New Point(0, 96), .Size = New Size(1000, 504), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
        FlexSP = New UC_FLEXGRID.UC_DataGridView
        flexRendiconto = New UC_FLEXGRID.UC_DataGridView
        flexFigurativi = New UC_FLEXGRID.UC_DataGridView
        flexRendiCassa = New UC_FLEXGRID.UC_DataGridView
        Dim titles() As String = {"Stato patrimoniale", "Rendiconto gestionale", "Costi e proventi figurativi", "Rendiconto per cassa"}
        Dim grids() As UC_FLEXGRID.UC_DataGridView = {FlexSP, flexRendiconto, flexFigurativi, flexRendiCassa}
        For i As Integer = 0 To 3
            Dim page As New TabPage(titles(i))
            grids(i).Dock = DockStyle.Fill
            grids(i).ReadOnly = True
            grids(i).AllowUserToAddRows = False
            page.Controls.Add(grids(i))
            SSTabCEE.TabPages.Add(page)
        Next
        AddHandler flexRendiCassa.CellClick, AddressOf OnFlexRendiCassaCellClick

        txtCodCASSA = New TextBox : txtDeskCassa = New TextBox
        txtCodBanca1 = New TextBox : txtDeskBanca1 = New TextBox
        txtCodBanca2 = New TextBox : txtDeskBanca2 = New TextBox
        txtCodBanca3 = New TextBox : txtDeskBanca3 = New TextBox
        txtCodBanca4 = New TextBox : txtDeskBanca4 = New TextBox
        txtCodBanca5 = New TextBox : txtDeskBanca5 = New TextBox
        Dim codes() As TextBox = {txtCodCASSA, txtCodBanca1, txtCodBanca2, txtCodBanca3, txtCodBanca4, txtCodBanca5}
        Dim desks() As TextBox = {txtDeskCassa, txtDeskBanca1, txtDeskBanca2, txtDeskBanca3, txtDeskBanca4, txtDeskBanca5}
        Dim pick() As MouseEventHandler = {AddressOf HandleSelectFirstPageClick, AddressOf OnBank1MouseClick, AddressOf OnBank2MouseClick, AddressOf OnBank3MouseClick, AddressOf OnBank4MouseClick, AddressOf OnBank5MouseClick}
        Dim clear() As MouseEventHandler = {AddressOf OnCashSecondaryClick, AddressOf OnBank1SecondaryClick, AddressOf OnBank2SecondaryClick, AddressOf OnBank3SecondaryClick, AddressOf OnBank4SecondaryClick, AddressOf OnBank5SecondaryClick}
        For i As Integer = 0 To 5
            Dim x As Integer = 4 + (i Mod 3) * 330, y As Integer = 4 + (i \ 3) * 26
            codes(i).SetBounds(x, y, 70, 22) : codes(i).ReadOnly = True
            desks(i).SetBounds(x + 72, y, 180, 22) : desks(i).ReadOnly = True
            Dim bPick As New Button With {.Text = "...", .Bounds = New Rectangle(x + 254, y, 30, 22)}
            Dim bClear As New Button With {.Text = "X", .Bounds = New Rectangle(x + 286, y, 30, 22)}
            AddHandler bPick.MouseClick, pick(i)
            AddHandler bClear.MouseClick, clear(i)
            Controls.AddRange({codes(i), desks(i), bPick, bClear})
        Next

        Dim actions() As Tuple(Of String, MouseEventHandler) = {
            Tuple.Create("Elabora periodo...", CType(AddressOf HandleProcessClick, MouseEventHandler)),
            Tuple.Create("Elabora esercizio", CType(AddressOf Command3_MouseDown, MouseEventHandler)),
            Tuple.Create("Esporta PDF", CType(AddressOf HandleExportClick, MouseEventHandler)),
            Tuple.Create("Esporta...", CType(AddressOf OnHelpClick, MouseEventHandler))}
        For i As Integer = 0 To actions.Length - 1
            Dim b As New Button With {.Text = actions(i).Item1, .Bounds = New Rectangle(4 + i * 130, 60, 126, 28)}
            AddHandler b.MouseClick, actions(i).Item2
            Controls.Add(b)
        Next
        Controls.Add(SSTabCEE)
        ClientSize = New Size(1000, 600)
        Name = "frm_Bilanci_ETS"
        StartPosition = FormStartPosition.CenterScreen
        AddHandler Load, AddressOf OnFormLoad
    End Sub

    ''' <summary>Fits the statements' tabs to the form below the slot and command rows.</summary>
    Public Sub Resize_Form()
        ' The tabs start 96 pixels down, below the slot rows at y 4 and 30 and the command row at
        ' y 60, which is 28 high. The height never drops under 100, so a client height of 150
        ' still gives 100.
        SSTabCEE.SetBounds(0, 96, ClientSize.Width, Math.Max(100, ClientSize.Height - 96))
    End Sub

    ''' <summary>Company data the export needs: the company name. A missing one is reported and gives False.</summary>
    Private Function IsDatiOk(what As cDatiObbligatoriEnum) As Boolean
        Dim name As String = ""
        ' Only the company table's first record is read. When the table does not open, name stays
        ' empty, the missing-name message is shown and the function returns False.
        If Data.BatchRunner.RunUnorderedBatch("", True) Then
            sx_Go(1)
            name = sx_GetString(Enumeratore.Campo(Enumeratore.TabellaAzienda.RagioneSociale)).Trim
            sx_Close()
        End If
        If name = "" Then MsgBox("Ragione sociale dell'ente mancante nei dati aziendali.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        Return name <> ""
    End Function

    ''' <summary>Reads the saved cash (record 1) and bank (records 2-6) slot codes.</summary>
    Private Sub LoadSlots()
        Dim codes() As TextBox = {txtCodCASSA, txtCodBanca1, txtCodBanca2, txtCodBanca3, txtCodBanca4, txtCodBanca5}
        If Data.BatchRunner.OpenReportAmountColumnTable("", False) Then
            For i As Integer = 0 To 5
                ' Records are matched to slots by position. With fewer than six records the
                ' remaining boxes keep their current text: three records fill the cash box and the
                ' first two banks.
                If sx_RecCount() > i Then
                    sx_Go(i + 1)
                    codes(i).Text = sx_GetString(StringTable.GetString2(410766)).Trim
                End If
            Next
            sx_Close()
        End If
    End Sub

    Private Shared Sub PrepareGrid(grid As UC_FLEXGRID.UC_DataGridView, left As String, right As String)
        grid.Clear()
        ' Columns 0-4 are the left half and 5-9 the right, matching the side * 5 offset in
        ' FillHalf. Columns 4 and 9 get no header and no data.
        grid.ColumnCount = 10
        grid.RowCount = 0
        Dim heads() As String = {"Voce", "Conto", left, "Importo", "", "Voce", "Conto", right, "Importo", ""}
        For c As Integer = 0 To 9
            grid.HeaderTextValue(c, heads(c))
        Next
        grid.ColumnHeadersVisible = True
    End Sub

    ''' <summary>Writes rows into one half (side 0 left, 1 right), adding rows as needed, then the half's total.</summary>
    Private Shared Function FillHalf(grid As UC_FLEXGRID.UC_DataGridView, side As Integer, rows As IEnumerable(Of String()), totalLabel As String) As Decimal
        ' Both halves share the grid rows, and RowCount only grows. A left half of 3 accounts plus
        ' its total uses rows 0-3; a right half of 1 account plus total then writes rows 0-1
        ' without shrinking the grid.
        Dim r As Integer = 0, total As Decimal = 0
        ' The appended total row has only four cells. Its amount is Nothing, so it is replaced
        ' with the running total, formatted.
        For Each row In rows.Concat({New String() {"", "", totalLabel, Nothing}})
            If row(3) Is Nothing Then row(3) = Formatting.AmountFormatter.FormatDecimalPlaces(total, 2)
            If r >= grid.RowCount Then grid.RowCount = r + 1
            For c As Integer = 0 To 3
                grid.TextMatrix(r, side * 5 + c) = row(c)
            Next
            ' Totals add the raw amount in cell 4, not the formatted text in cell 3. The label
            ' test keeps the four-cell total row from being read at index 4.
            If row(2) <> totalLabel Then total += CDec(Val(row(4)))
            r += 1
        Next
        Return total
    End Function

    ''' <summary>Totals the accounts of the period (the financial year, or a period asked when askPeriod) and
    ''' fills the four statements. Unattended, the statements are exported as PDF files and no message is shown.
    ''' Returns False when the period prompt is cancelled or no account has movements.</summary>
    Public Function Elabora(askPeriod As Boolean, unattended As Boolean) As Boolean
        ' Slot codes are reloaded on each run, so the cash report always uses the saved accounts.
        LoadSlots()
        Dim testa As Integer = 0
        ' fine starts as the current date text and is passed, together with testa, to the balance
        ' builder. A testa of 3 after the call ends the run with False before any grid is touched.
        Dim fine As String = SessionState.AppState.CurrentDateTimeText
        Dim saldi As Dictionary(Of String, strcFaSaldi) = ProcessRunner.BalanceReports5.BuildBalanceSheet(testa, fine, If(askPeriod, StringTable.GetString2(52), ""), False, askPeriod, False, pubIsFromMenu)
        If testa = 3 Then Return False
        ' The end-of-period text is kept in pubDataBilancio and also stamps the exported file
        ' names.
        pubDataBilancio = fine

        ' Chart of accounts: description and statement line (CEE1) of each account.
        Dim chart As New Dictionary(Of String, String())
        If Data.BatchRunner.OpenReportTertiaryTable("", False) Then
            sx_GoTop()
            Do While sx_Eof() = 0
                ' Entries are keyed by the trimmed account code, and a code seen twice keeps its
                ' last record. Each entry holds the description at index 0 and the statement line
                ' at index 1.
                chart(sx_GetString(StringTable.GetString2(649000)).Trim) = {sx_GetString(StringTable.GetString2(46662)).Trim, sx_GetString(StringTable.GetString2(131688)).Trim}
                sx_Skip(1)
            Loop
            sx_Close()
        End If
        ' A null result or no balances ends the run here with False. Unattended runs skip the
        ' message.
        If saldi Is Nothing OrElse saldi.Count = 0 Then
            If Not unattended Then MsgBox("Nessun movimento nel periodo.", MsgBoxStyle.Information, StringTable.GetString2(1720))
            Return False
        End If

        ' One row per account: line, account, description, formatted amount, raw amount; net = debit - credit.
        Dim rowsOf = Function(pick As Func(Of String, Decimal, Boolean), sign As Integer) As IEnumerable(Of String())
                         ' Accounts whose net is zero are dropped. pick sees the trimmed code and
                         ' the net, debit minus credit.
                         Return saldi.Values.Where(Function(s) s.Amount8 - s.Amount9 <> 0 AndAlso pick(s.strConto.Trim, s.Amount8 - s.Amount9)).
                             Select(Function(s)
                                        ' An account missing from the chart falls back to its own
                                        ' description and an empty statement line.
                                        Dim info() As String = If(chart.ContainsKey(s.strConto.Trim), chart(s.strConto.Trim), {s.strDeskConto, ""})
                                        ' A sign of -1 shows credit balances as positive: a net of
                                        ' -250 on the liabilities side shows as 250.00.
                                        Dim amount As Decimal = sign * (s.Amount8 - s.Amount9)
                                        ' Str writes the raw amount with a point as decimal
                                        ' separator, which Val in FillHalf reads back.
                                        Return New String() {info(1), s.strConto.Trim, info(0), Formatting.AmountFormatter.FormatDecimalPlaces(amount, 2), Str(amount)}
                                    End Function).OrderBy(Function(r) r(0) & r(1)).ToList()
                     End Function
        ' The class is the first digit of the account. A code that does not start with a digit
        ' gives 0, which the class <= 2 test of the balance sheet takes in.
        Dim cls = Function(conto As String) CInt(Val(Microsoft.VisualBasic.Left(conto, 1)))

        PrepareGrid(FlexSP, "Attivo", "Passivo")
        ' Classes up to 2 are split by sign: debit balances on the left as Attivo, credit balances
        ' on the right.
        FillHalf(FlexSP, 0, rowsOf(Function(c, n) cls(c) <= 2 AndAlso n > 0, 1), "Totale attivo")
        FillHalf(FlexSP, 1, rowsOf(Function(c, n) cls(c) <= 2 AndAlso n < 0, -1), "Totale passivo")

        PrepareGrid(flexRendiconto, "Oneri e costi", "Proventi e ricavi")
        ' Class 3 and class 4 rows are taken whatever their sign, so a class 4 account with a
        ' debit net shows as a negative income.
        Dim oneri As Decimal = FillHalf(flexRendiconto, 0, rowsOf(Function(c, n) cls(c) = 3, 1), "Totale oneri e costi")
        Dim proventi As Decimal = FillHalf(flexRendiconto, 1, rowsOf(Function(c, n) cls(c) = 4, -1), "Totale proventi e ricavi")
        ' The result row goes one row past the longer half, in the right half's description and
        ' amount columns. Income of 1200 and charges of 1000 give Avanzo 200.00, and equal totals
        ' also read as Avanzo.
        flexRendiconto.RowCount += 1
        flexRendiconto.TextMatrix(flexRendiconto.RowCount - 1, 7) = If(proventi >= oneri, "Avanzo d'esercizio", "Disavanzo d'esercizio")
        flexRendiconto.TextMatrix(flexRendiconto.RowCount - 1, 8) = Formatting.AmountFormatter.FormatDecimalPlaces(proventi - oneri, 2)

        PrepareGrid(flexFigurativi, "Costi figurativi", "Proventi figurativi")
        FillHalf(flexFigurativi, 0, rowsOf(Function(c, n) cls(c) >= 5 AndAlso n > 0, 1), "Totale costi figurativi")
        FillHalf(flexFigurativi, 1, rowsOf(Function(c, n) cls(c) >= 5 AndAlso n < 0, -1), "Totale proventi figurativi")

        PrepareGrid(flexRendiCassa, "Uscite", "Entrate")
        ' Payments and receipts repeat the class 3 and class 4 rows of the management report.
        FillHalf(flexRendiCassa, 0, rowsOf(Function(c, n) cls(c) = 3, 1), "Totale uscite")
        FillHalf(flexRendiCassa, 1, rowsOf(Function(c, n) cls(c) = 4, -1), "Totale entrate")
        Dim slots() As TextBox = {txtCodCASSA, txtCodBanca1, txtCodBanca2, txtCodBanca3, txtCodBanca4, txtCodBanca5}
        Dim desks() As TextBox = {txtDeskCassa, txtDeskBanca1, txtDeskBanca2, txtDeskBanca3, txtDeskBanca4, txtDeskBanca5}
        ' start is one row past the last, so setting RowCount to it leaves a blank separator row
        ' before the slot lines.
        Dim start As Integer = flexRendiCassa.RowCount + 1
        ' Non-empty slot codes are kept in slot order: cash first, then banks 1-5.
        Dim cash = slots.Where(Function(t) t.Text.Trim <> "").Select(Function(t) t.Text.Trim).ToList()
        For i As Integer = 0 To 5
            ' Descriptions are refreshed only for codes found in the chart; the other boxes keep
            ' their text.
            If chart.ContainsKey(slots(i).Text.Trim) Then desks(i).Text = chart(slots(i).Text.Trim)(0)
        Next
        flexRendiCassa.RowCount = start
        Dim cashTotal As Decimal = 0
        For Each conto In cash
            Dim s As strcFaSaldi = Nothing
            ' A slot with no balance in the period still gets a line showing 0.00. Slot amounts
            ' keep the debit-minus-credit sign.
            Dim amount As Decimal = If(saldi.TryGetValue(conto, s), s.Amount8 - s.Amount9, 0)
            cashTotal += amount
            flexRendiCassa.RowCount += 1
            flexRendiCassa.TextMatrix(flexRendiCassa.RowCount - 1, 1) = conto
            flexRendiCassa.TextMatrix(flexRendiCassa.RowCount - 1, 2) = If(chart.ContainsKey(conto), chart(conto)(0), "")
            flexRendiCassa.TextMatrix(flexRendiCassa.RowCount - 1, 3) = Formatting.AmountFormatter.FormatDecimalPlaces(amount, 2)
        Next
        flexRendiCassa.RowCount += 1
        flexRendiCassa.TextMatrix(flexRendiCassa.RowCount - 1, 2) = "Cassa e banche a fine periodo"
        flexRendiCassa.TextMatrix(flexRendiCassa.RowCount - 1, 3) = Formatting.AmountFormatter.FormatDecimalPlaces(cashTotal, 2)

        If unattended Then
            Dim names() As String = {"Rendiconto_CEE_", "Rendiconto_di_Cassa_", "Rendiconto_Figurativi_", "Rendiconto_finanziario_"}
            Dim grids() As UC_FLEXGRID.UC_DataGridView = {FlexSP, flexRendiconto, flexFigurativi, flexRendiCassa}
            ' Slash, dot and dash are removed, so the end-date text becomes digits only in the
            ' file name.
            Dim stamp As String = fine.Replace("/", "").Replace(".", "").Replace("-", "")
            For i As Integer = 0 To 3
                ' Each file name pairs with the grid at the same index and is prefixed by the
                ' default file name.
                CsvSupport.ExcelExport.ExportGridToFile(SessionState.AppState.DefaultFileName & names(i) & stamp & ".pdf", grids(i), False, Text, "", "", "", "", Nothing, False, 0, "", False, -1, 0)
            Next
        End If
        Return True
    End Function
End Class
End Namespace
