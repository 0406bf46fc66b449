' Builds a balance listing of accounts in GridConti, filtered by an account-code prefix, and lets
' the user export it to Excel or print it. Pressing OK runs three steps in order: InitGrid resets
' the grid layout, CaricaSaldi loads two posted balance batches and the account table and appends
' one text line per account plus category header lines, and ShowHeaderRows unhides hidden header
' rows that have a matching detail row. The IsRefreshing flag is set only around that OK sequence,
' so CaricaSaldi skips its progress-bar steps on that path. On the first Shown event the grid is
' prepared and BalanceProcessor.RebalanceAccounts runs once. Printing reads its header and footer
' texts from a record opened by BatchRunner and hands the grid to ClassPrintGriglia.
Imports System.ComponentModel
Imports QuickMastro
Imports Data
Imports AccountBalancing
Imports SessionState
Imports ControlTheming
Imports AmountTools
Imports CsvSupport


Namespace BalanceReports4
''' <summary>
''' A full-screen form whose grid rows are built as text lines by CaricaSaldi, and whose keys F2 and
''' F4 re-sort those rows.
''' </summary>
Friend Class BalanceReportForm
	Inherits System.Windows.Forms.Form

#Region "DIMENSION FORM GRAFICA"

    Private Declare Function TextOut Lib "gdi32"  Alias "TextOutA"(ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer


#End Region

#Region "GESTIONE MULTIUTENZA"
    'variabili locali x controllo modifiche contemporanee
    Public pubLockObject As Object
	Public ReportTitle As String
	Public PageNumber As Short
	Private mintLockState As Short
	Public IsPrinting As Boolean
	'variabile che determina l'aggiornamento solo della riga del GridConti
	Public IsRefreshing As Boolean
    ''' <summary>
    ''' Starts True so that the one-time setup in Form_Shown runs only on the first showing.
    ''' </summary>
    Private mblnFirstShow As Boolean = True

#End Region

    ''' <summary>
    ''' InitializeComponent must run first because every later call touches its controls. The form
    ''' stays hidden while it is resized and its colours and status bar are styled.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Visible = False
        DimensionaForm()
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

    Private Sub DimensionaForm()
        ' The form is sized to the main screen minus a margin. For example, a screen 1080 pixels
        ' high gives a form 1050 pixels high, and a 1920-pixel width gives 1910.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 30
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        Dim rect As System.Drawing.Rectangle
        rect = AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub

#Region "BASE"
    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Shows the grid again on every activation, because the load and header steps hide it while
	''' they run.
	''' </summary>
	Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		GridConti.Visible = True
	End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division drops the key code in the low bits and keeps the modifier flags. For
        ' example, Shift+F2 has KeyData &H10071, which gives 1.
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)
        Select Case KeyCode

            Case System.Windows.Forms.Keys.F2 'elenco PdC
                With GridConti
                    Dim I As Object
                    For I = 0 To .RowCount - 1
                    Next I
                    ' Puts the selection on the first cell before sorting, so the sort starts from
                    ' a known position.
                    .ColSel = 0
                    .Col = 0
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    ' Sorts ascending on column 0 with the grid hidden. This avoids repainting
                    ' during the sort, and the cursor then returns to row 0, column 0.
                    .Sort_Manuale(New Integer() {0}, ListSortDirection.Ascending, 0)
                    .Row = 0
                    .Col = 0
                    .Visible = True
                    KeyCode = 0
                End With

            Case System.Windows.Forms.Keys.F4 'elenco PdC
                With GridConti
                    ' F4 works like F2, but sorts on column 2 (the "Cod" column).
                    .ColSel = 2
                    .Col = 2
                    .RowSel = 0
                    .Row = 0
                    .Visible = False
                    .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)
                    .Row = 0
                    .Col = 0
                    .Visible = True
                    KeyCode = 0
                End With
        End Select
    End Sub

	Private Sub Form_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		' Esc (code 27) closes the form.
		If KeyAscii = 27 Then
			Me.Close()
		End If

		' The character is written back unchanged. Only a zero code is marked as handled, so no
		' other key is swallowed.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

	Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Resets GridConti to 14 columns. Columns 6, 8, 9 and 10 hold decimal amounts. Columns 5, 7
    ''' and 11 are D/A markers. Columns 1, 12 and 13 are hidden.
    ''' </summary>
    Private Sub InitGrid()
        Dim I As Short
        With GridConti
            .Clear()
            .RowCount = 0
            .ColumnCount = 14

            ' Every column starts left-aligned. The next loop and the overrides below set the
            ' final alignment: columns 6, 8, 9 and 10 end up right-aligned, while 7 and 11 end up
            ' centered.
            For I = 0 To 13
                .ColAlignment(I) = DataGridViewContentAlignment.MiddleLeft
            Next I
            For I = 6 To 11
                .ColAlignment(I) = DataGridViewContentAlignment.MiddleRight
            Next I

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter 'numero riga
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter 'Codice
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter 'Codice
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter 'Codice
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(0) = 35 'numero riga 
            .ColWidth(1) = 35 'codice 
            .ColWidth(2) = 40 'codice 
            .ColWidth(3) = 40 'codice 
            .ColWidth(4) = 300
            .ColWidth(5) = 50
            .ColWidth(6) = 110 'Dare Inizio Periodo
            .ColWidth(7) = 45
            .ColWidth(8) = 110 'Avere Inizio Periodo
            .ColWidth(9) = 110 'Dare progressivo Periodo
            .ColWidth(10) = 110 'Avere progressivo Periodo
            .ColWidth(11) = 45 'D/A
            .ColWidth(12) = 250 'Intestazione
            .ColWidth(13) = 250 'Intestazione lunga

            .ColHidden(1) = True
            .ColHidden(12) = True
            .ColHidden(13) = True

            .DecimalSeparator = "." 'visualizza grid come file csv!
            .ColDataType(6) = GetType(System.Decimal)
            .ColDataType(8) = GetType(System.Decimal)
            .ColDataType(9) = GetType(System.Decimal)
            .ColDataType(10) = GetType(System.Decimal)
            ' Amounts show a thousands group and two decimals. For example, 1234.5 becomes
            ' 1,234.50 under an English culture.
            .ColNumFormat(6) = "##,##0.00"
            .ColNumFormat(8) = "##,##0.00"
            .ColNumFormat(9) = "##,##0.00"
            .ColNumFormat(10) = "##,##0.00"

            .HeaderTextValue(0, "N")
            .HeaderTextValue(1, "")
            .HeaderTextValue(2, "Cod")
            .HeaderTextValue(3, "Sub")
            .HeaderTextValue(4, "Descrizione Conto")
            .HeaderTextValue(5, "D/A")
            .HeaderTextValue(6, "Dare Inizio Periodo")
            .HeaderTextValue(7, "D/A")
            .HeaderTextValue(8, "Avere Inizio Periodo")
            .HeaderTextValue(9, "Dare progressivo Periodo")
            ' This header spans two lines and ends with the currency symbol from AppState.
            .HeaderTextValue(10, "Avere Progressivo Periodo" & vbNewLine & "al " & AppState.CurrencySymbol)
            .HeaderTextValue(11, "D/A")
            .HeaderTextValue(12, "Descrizione")
            .HeaderTextValue(13, "Intestazione")

            ' Row 0 is the single fixed header row, and no columns are frozen.
            .FixedRows = 1
            .FixedCols = 0

            .ExtendLastCol = False

            .ScrollTrack = True


            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .[ReadOnly] = False
            .MultiSelect = False
            ' Although ReadOnly is False, the user cannot edit cells, because editing is allowed
            ' only from code.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            Dim intFontSize As Integer = 10

            .SetGridStyle = 1

            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", intFontSize - 2)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", intFontSize)

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False
            ' Clicking a header never sorts. The only sorts are the F2 and F4 keys.
            For Each colonna As DataGridViewColumn In .Columns
                colonna.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ScrollBars = ScrollBars.Both

        End With
    End Sub

    ''' <summary>
    ''' Hides the grid and raises IsRefreshing for the whole rebuild. The order matters: the layout
    ''' must be reset before CaricaSaldi appends rows, and ShowHeaderRows needs those rows in place.
    ''' </summary>
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        GridConti.Visible = False
        Me.Refresh()
        IsRefreshing = True
        InitGrid()
        CaricaSaldi()
        ShowHeaderRows()
        IsRefreshing = False
        GridConti.Visible = True
    End Sub

    ''' <summary>
    ''' Makes two passes over posted balances, storing non-zero amounts in parallel arrays. It then
    ''' walks the account table, looks up each account's two amount pairs, computes the displayed
    ''' values and gathers every output line in v_add before adding them all to the grid at once.
    ''' </summary>
    Private Sub CaricaSaldi()
        GridConti.Visible = False
        GroupBoxBar.Visible = True
        Me.Refresh()
        Dim myTypePdC As String
        Dim myPdcDescr As String
        Dim myPdcDACR As String
        Dim myPdcIntestaz As String
        Dim myDareInizioPeriodo As String
        Dim myAvereInizioPeriodo As String
        Dim myMovimentoPeriodo As String
        Dim myPdcNote As String
        Dim myPdcTelefono As String
        Dim myPdcEmail As String
        Dim myTypeDACR As String
        Dim myDescrDACR As String
        Dim myDareProgressivo As String
        Dim myAvereProgressivo As String
        Dim myStringSC As String
        Dim myTypeSC As String
        Dim myMovimentoDareProgressivo As String
        Dim myMovimentoAvereProgressivo As String
        Dim myMovimentoTot As String
        Dim myTypeTot As String
        Dim myTotMovimentoDareProgr As String
        Dim myTotMovimentoAvereProgr As String

        Dim myMovimentoDare As Decimal
        Dim myMovimentoAvere As Decimal
        Dim mySubContoDare As Decimal
        Dim mySubContoAvere As Decimal
        Dim myImportoDareProgressivo As Decimal
        Dim myImportoAvereProgressivo As Decimal
        Dim myMovimentoTotD3 As Decimal
        Dim myMovimentoTotA3 As Decimal
        Dim t As Integer
        Dim intContaRecord As Integer
        Dim intUltimoRefresh As Integer

        Dim prevAccount As String = ""
        Dim OldPdcCategoria As Integer = -1
        Dim myTotDareProgr As Decimal = 0
        Dim myTotAvereProgr As Decimal = 0
        Dim progRecord As Integer
        Dim SingPdC As New DateFormatter

        If Not IsRefreshing Then ProgressBar1.Value = 10

        ' Entries are stored from index 1, so index 0 stays empty. A batch with more than 90000
        ' non-zero accounts would raise an IndexOutOfRangeException.
        Dim scPdcAccount(90000) As String
        Dim scPdcAccountProgr(90000) As String
        Dim scImportoDare(90000) As Decimal
        Dim scImportoAvere(90000) As Decimal
        Dim scImportoDareProgr(90000) As Decimal
        Dim scImportoAvereProgr(90000) As Decimal

        ' Posts the opening balances before the tertiary table is opened and queried. The loop
        ' below reads the fields CONTO, DARE and AVERE from the current record set.
        BalanceProcessor.PostTransactions("SALDI_INIZIO")
        BatchRunner.OpenReportTertiaryTable("", True)
        Apollo.ApolloAPI.sx_Query("")
        Dim strSQLQuery As String = "Select Mis_Ord_PdC,Conto_Prima_2Lettere+Left_Str(Conto_Secondaria,6),Saldo_D_Inizio_Per,Saldo_A_Inizio_Per,D_Fin_Per_Prg,A_Fin_Per_Prg,D_Mese00_Prg,A_Mese00_Prg from tax_movconttaxriep"

        Dim intFindLinea As Integer = Apollo.ApolloAPI.sx_Query(strSQLQuery)
        Dim intCodiceRecCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()

        'leggo i saldi tutti
        Dim Conta As Integer = 0
        Dim Conta2 As Integer = 0
        Dim StrAccount As String
        Dim curImportoDare As Decimal
        Dim curImportoAvere As Decimal
        ' Moves by record number, starting at 1, until Eof. Only accounts with a non-zero debit or
        ' credit are kept, packed into consecutive slots. For example, records A(0,0), B(100,0)
        ' and C(0,50) leave B at slot 1, C at slot 2 and Conta2 = 2.
        Do
            Conta += 1
            Apollo.ApolloAPI.sx_Go(Conta)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
            StrAccount = Apollo.ApolloAPI.sx_GetString("CONTO").Trim() 'conto completo 12 caratteri

            curImportoDare = CDec(Apollo.ApolloAPI.sx_GetDouble("DARE"))
            curImportoAvere = CDec(Apollo.ApolloAPI.sx_GetDouble("AVERE"))

            If curImportoDare <> 0 Or curImportoAvere <> 0 Then
                Conta2 += 1
                scPdcAccount(Conta2) = StrAccount 'chiave saldo 12 caratteri
                scImportoDare(Conta2) = curImportoDare
                scImportoAvere(Conta2) = curImportoAvere
            End If
        Loop
        Apollo.ApolloAPI.sx_Close()

        GridConti.Visible = False
        Me.Refresh()

        ' This is the upper bound of the opening-balance lookup loop further down.
        Dim mymaxArrayImportoAccount As Integer = Conta2

        ' This second pass repeats the same steps for the progressive balances, filling the
        ' ...Progr arrays.
        BalanceProcessor.PostTransactions("SALDI_PROGRESSIVI")
        BatchRunner.OpenReportTertiaryTable("", True)
        Apollo.ApolloAPI.sx_Query("")
        strSQLQuery = "Select Mis_Ord_PdC,Conto_Prima_2Lettere+Left_Str(Conto_Secondaria,6),Saldo_D_Inizio_Per,Saldo_A_Inizio_Per,D_Fin_Per_Prg,A_Fin_Per_Prg,D_Mese00_Prg,A_Mese00_Prg from tax_movconttaxriep"

        intFindLinea = Apollo.ApolloAPI.sx_Query(strSQLQuery)
        intCodiceRecCount = Apollo.ApolloAPI.sx_QueryRecCount()

        'leggo i saldi progressivi
        Conta = 0
        Conta2 = 0
        Do
            Conta += 1
            Apollo.ApolloAPI.sx_Go(Conta)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
            StrAccount = Apollo.ApolloAPI.sx_GetString("CONTO").Trim() 'conto completo 12 caratteri

            curImportoDare = CDec(Apollo.ApolloAPI.sx_GetDouble("DARE"))
            curImportoAvere = CDec(Apollo.ApolloAPI.sx_GetDouble("AVERE"))

            If curImportoDare <> 0 Or curImportoAvere <> 0 Then
                Conta2 += 1
                scPdcAccountProgr(Conta2) = StrAccount 'chiave saldo 12 caratteri
                scImportoDareProgr(Conta2) = curImportoDare
                scImportoAvereProgr(Conta2) = curImportoAvere
            End If
        Loop
        Apollo.ApolloAPI.sx_Close()


        Dim mymaxArrayImportoProgrAccount As Integer = Conta2

        ' Starting at 0 forces a header line before the first account, because the header test
        ' also fires when OldPdcCategoria is 0.
        OldPdcCategoria = 0

        ' Opens the output text table (searched later for category descriptions), runs the ordered
        ' capture and opens the account table "PDC".
        BatchRunner.OpenReportOutputTextTable("", True)
        BatchRunner.RunOrderedCapture("", True)
        BatchRunner.OpenReportTertiaryTable("PDC", True)
        ' Deletes every record that seeks on a key of seven spaces, packing after each deletion,
        ' until none is left. This happens before the scan starts.
        Do While Apollo.ApolloAPI.sx_Seek(Space(7))
            Apollo.ApolloAPI.sx_Delete()
            Apollo.ApolloAPI.sx_Pack()
        Loop
        Apollo.ApolloAPI.sx_GoTop()
        progRecord = Apollo.ApolloAPI.sx_RecCount()

        If Not IsRefreshing Then ProgressBar1.Value = 1
        intContaRecord = 0
        intUltimoRefresh = -1

        Dim myPdcAccount As String
        ' Makes the progress bar repaint about every 2% of records. For example, with 1000 records
        ' the threshold is 20, so repaints happen at counts 20, 41, 62 and so on.
        Dim threshold As Integer = CInt(progRecord / 50)

        Dim v_add As New List(Of String)

        Do
            If Not IsRefreshing Then
                If intUltimoRefresh + threshold < intContaRecord Then
                    intUltimoRefresh = intContaRecord
                    ProgressBar1.Refresh()
                End If
            End If

            ' The account work area is reselected before the Eof test, because the description
            ' seek below switches to another area.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            myPdcAccount = Apollo.ApolloAPI.sx_GetString("CONTO")

            ' The filter is a prefix test on the account code, and an empty filter keeps every
            ' account. For example, the filter "12" keeps "1234567" and skips "1334567".
            Dim StrFiltro As String = Trim(txtFiltro.Text)

            If Mid(myPdcAccount, 1, Len(StrFiltro)) = StrFiltro Or StrFiltro = "" Then

                myPdcIntestaz = Apollo.ApolloAPI.sx_GetString("DESCRIZIONE")
                ' Splits the account code by position. For example, "1234567" gives type "1",
                ' category "23" and code "4567".
                myTypePdC = Mid(myPdcAccount, 1, 1)
                myPdcDescr = Mid(myPdcAccount, 2, 2)
                myPdcDACR = Mid(myPdcAccount, 4, 4)

                myDareInizioPeriodo = Apollo.ApolloAPI.sx_GetString("DA_INIZIO")
                myAvereInizioPeriodo = CStr(Apollo.ApolloAPI.sx_GetDouble("AV_INIZIO"))
                myMovimentoPeriodo = CStr(Apollo.ApolloAPI.sx_GetDouble("MOVIMENTO"))
                myPdcNote = Apollo.ApolloAPI.sx_GetString("NOTE")
                myPdcTelefono = Apollo.ApolloAPI.sx_GetString("TELEFONO")
                myPdcEmail = Apollo.ApolloAPI.sx_GetString("EMAIL")
                myMovimentoDare = CDec(Apollo.ApolloAPI.sx_GetDouble("DARE"))
                myMovimentoAvere = CDec(Apollo.ApolloAPI.sx_GetDouble("AVERE"))

                ' Looks up the type plus category in the output text table to get TIPO and DESCR
                ' for the header line. Both stay blank when the seek fails.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportOutputTextArea)
                myTypeDACR = ""
                myDescrDACR = ""
                If Apollo.ApolloAPI.sx_Seek(myTypePdC & myPdcDescr) Then
                    myTypeDACR = Apollo.ApolloAPI.sx_GetString("TIPO").Trim()
                    myDescrDACR = Apollo.ApolloAPI.sx_GetString("DESCR").Trim()
                End If

                myDareProgressivo = ""
                myAvereProgressivo = ""

                mySubContoDare = 0
                mySubContoAvere = 0
                myImportoDareProgressivo = 0
                myImportoAvereProgressivo = 0

                ' Linear search: the first match wins. An account with no stored entry keeps 0 on
                ' both sides. The search cost grows with accounts × entries.
                For t = 0 To mymaxArrayImportoAccount
                    If scPdcAccount(t) = myPdcAccount Then
                        mySubContoDare = scImportoDare(t)
                        mySubContoAvere = scImportoAvere(t)
                        Exit For
                    End If
                Next

                For t = 0 To mymaxArrayImportoProgrAccount
                    If scPdcAccountProgr(t) = myPdcAccount Then
                        myImportoDareProgressivo = scImportoDareProgr(t)
                        myImportoAvereProgressivo = scImportoAvereProgr(t)
                        Exit For
                    End If
                Next

                ' The totals add the opening and progressive amounts on each side.
                myMovimentoTotD3 = mySubContoDare + myImportoDareProgressivo
                myMovimentoTotA3 = mySubContoAvere + myImportoAvereProgressivo

                ' The opening column shows the larger side with its marker, not the net amount,
                ' and a tie goes to "D". For example, D 100 and A 40 show "100.00 D".
                If mySubContoDare >= mySubContoAvere Then
                    myStringSC = mySubContoDare.ToString("##,##0.00")
                    myTypeSC = "D"
                Else
                    myStringSC = mySubContoAvere.ToString("##,##0.00")
                    myTypeSC = "A"
                End If

                myMovimentoDareProgressivo = myImportoDareProgressivo.ToString("##,##0.00")
                myMovimentoAvereProgressivo = myImportoAvereProgressivo.ToString("##,##0.00")

                Dim myMovimentoTotD2 As Decimal = 0
                ' The net balance is the difference of the two totals, placed on the larger side.
                ' For example, D 300 and A 450 give "150.00 A". Equal totals give "0.00 D".
                If myMovimentoTotD3 >= myMovimentoTotA3 Then
                    myMovimentoTotD2 = myMovimentoTotD3 - myMovimentoTotA3
                    myMovimentoTot = (myMovimentoTotD3 - myMovimentoTotA3).ToString("##,##0.00")
                    myTypeTot = "D"
                Else
                    myMovimentoTotD2 = myMovimentoTotA3 - myMovimentoTotD3
                    myMovimentoTot = (myMovimentoTotA3 - myMovimentoTotD3).ToString("##,##0.00")
                    myTypeTot = "A"
                End If

                Dim myPrintPdC As Boolean = True
                ' When chkSaldiZero is checked, accounts whose net total is zero are left out.
                If chkSaldiZero.Checked Then
                    If myMovimentoTotD2 = 0 Then
                        myPrintPdC = False
                    End If
                End If

                ' An account is listed unless it was excluded above, or its description is "NO
                ' DETTAGLIO" and both of its totals are zero.
                If myPrintPdC And (Trim("NO DETTAGLIO") <> Trim(myPdcIntestaz) Or (myMovimentoTotD3 <> 0 Or myMovimentoTotA3 <> 0)) Then

                    With GridConti
                        ' A header line is emitted when the numeric category changes, when the
                        ' type character changes, or while the last category value is 0. Val("05")
                        ' and Val("5") count as the same category.
                        If OldPdcCategoria <> Val(myPdcDescr) Or OldPdcCategoria = 0 Or prevAccount <> myTypePdC Then
                            v_add.Add(myTypePdC & " " & myPdcDescr & " Def. " & myTypeDACR & " " & myDescrDACR)
                            OldPdcCategoria = CInt(Val(myPdcDescr))
                            prevAccount = myTypePdC
                        End If

                        Dim valore As String

                        ' All fields are joined by single spaces into one line. The last two
                        ' fields are always empty at this point, so each line ends with spaces.
                        valore = myTypePdC & " " & myPdcDescr & " " & myPdcDACR & " " & myPdcIntestaz & " " & myDareInizioPeriodo & " " & myStringSC & " " & myTypeSC & " " & myMovimentoDareProgressivo & " " & myMovimentoAvereProgressivo & " " & myMovimentoTot & " " & myTypeTot & " " & myDareProgressivo & " " & myAvereProgressivo

                        v_add.Add(valore)
                    End With
                End If
            End If


            ' Advances the account table. The Eof test here ends the loop right after the last
            ' record.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            Apollo.ApolloAPI.sx_Skip(1)
            intContaRecord += 1
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
        Loop

        myTotMovimentoDareProgr = myTotDareProgr.ToString("##,##0.00")
        myTotMovimentoAvereProgr = myTotAvereProgr.ToString("##,##0.00")

        With GridConti
            ' Adds every gathered line in one call after the scan, instead of one row at a time.
            .AddItems(v_add, -1)
        End With

        With GridConti
        End With

        ' Closes all work areas opened by the two passes and the account scan.
        Apollo.ApolloAPI.sx_CloseAll()

        GridConti.Visible = True
        GroupBoxBar.Visible = False
    End Sub

    Private Sub cmdXLS_Click(sender As System.Object, e As System.EventArgs) Handles cmdXLS.Click


        Dim dlg As New SaveFileDialog
        With dlg
            ' The default name appends characters 1–2, 4–5 and 7–10 of CurrentDateTimeText,
            ' skipping the separators at positions 3 and 6.
            .FileName = AppState.DefaultFileName & "-TAX2-CP" & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            .Filter = "Excel Files (*.xlsx)|*.xlsx"

            ' From here on a runtime error jumps to the end of the method, where its message is
            ' shown.
            On Error GoTo err_xls


            Dim dr As DialogResult = dlg.ShowDialog
            ' Exports only when the user confirms and the file name is not blank.
            If dr = Windows.Forms.DialogResult.OK And dlg.FileName.Trim <> "" Then
                Dim percorsoFile As String = dlg.FileName


                ' The file is written from the grid as it currently stands. Only a successful
                ' export offers to open it, with No as the default answer.
                If ExcelExport.ExportGridToFile(percorsoFile, GridConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox("Visualizza il foglio Excel ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Attenzione") = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(dlg.FileName, "")
                    End If
                End If
            End If


        End With


        ' Stops the normal path before it reaches the error handler.
        Exit Sub
err_xls:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, "Attenzione")
    End Sub

    ''' <summary>
    ''' Runs once per form instance. The refresh lets the empty grid paint before RebalanceAccounts
    ''' runs.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If mblnFirstShow Then
            mblnFirstShow = False
            Me.txtFiltro.Text = ""
            InitGrid()
            Me.Refresh()
            Call BalanceProcessor.RebalanceAccounts()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' For each hidden row whose column 3 is blank, paints it WhiteSmoke and searches the later
    ''' rows for the same column 0 and column 2 text. The first match unhides it. Any runtime error
    ''' ends the method silently and skips the final Visible = True, but cmdOK_Click shows the grid
    ''' afterwards anyway.
    ''' </summary>
    Private Sub ShowHeaderRows()
        On Error GoTo err_above

        Dim i As Integer
        Dim j As Integer

        Dim ValC0RiTot0RiTot2 As String
        Dim ValC0RiTot3 As String
        Dim ValC0RiTot As String

        Dim valC2RiTot3 As String
        Dim valC2 As String
        Dim valC3 As String

        With GridConti
            .Visible = False
            Me.Refresh()
            ' Lets the hidden grid and the form repaint before the row scan, which is quadratic in
            ' the worst case.
            System.Windows.Forms.Application.DoEvents() 'REPAINT

            For j = 0 To .RowCount - 1

                'legge i valori del riepilogo
                ValC0RiTot = Trim(.get_TextMatrix(j, 0))
                valC2 = Trim(.get_TextMatrix(j, 2))
                valC3 = Trim(.get_TextMatrix(j, 3))


                'intestazione conto
                If valC3 = "" And Not .Rows(j).Visible Then
                    .CellBack(j, 0, j, .ColumnCount - 1) = System.Drawing.Color.WhiteSmoke
                    For i = j + 1 To .RowCount - 1

                        'legge i valori del dettaglio
                        ValC0RiTot0RiTot2 = Trim(.get_TextMatrix(i, 0))
                        valC2RiTot3 = Trim(.get_TextMatrix(i, 2))
                        ValC0RiTot3 = Trim(.get_TextMatrix(i, 3))

                        If Not .Rows(j).Visible And ValC0RiTot0RiTot2 = ValC0RiTot Then
                            If valC2RiTot3 = valC2 Then
                                .RowHidden(j) = False
                                Exit For
                            End If
                        End If

                    Next i
                    ' Keeps the UI responsive between header rows during the long inner search.
                    Application.DoEvents()
                End If


            Next j
            .Visible = True
        End With

        Me.Refresh()
        Exit Sub
err_above:
    End Sub

    ''' <summary>
    ''' RunUnorderedBatch must run first, because every field read below comes from the record it
    ''' leaves current. That record is closed before the print texts are built.
    ''' </summary>
    Private Sub btnStampa_Click(sender As Object, e As System.EventArgs) Handles btnStampa.Click
        Call BatchRunner.RunUnorderedBatch("", True)

        Dim UltimaDataDiStampa As String
        Dim UltimoProgressivoDiStampa As String
        Dim UltimaDataDiconservazione As String
        Dim UltimoProgressivoDiconservazione As String
        Dim NumFase As String
        Dim DescrSocieta As String = Apollo.ApolloAPI.sx_GetString("DESCR").Trim()
        NumFase = Apollo.ApolloAPI.sx_GetString("NUM_FASE").Trim
        UltimoProgressivoDiconservazione = Apollo.ApolloAPI.sx_GetString("PRG_CONS").Trim
        UltimaDataDiconservazione = Apollo.ApolloAPI.sx_GetString("DATA_CONS").Trim
        UltimoProgressivoDiStampa = Apollo.ApolloAPI.sx_GetString("PRG_STAMPA").Trim
        UltimaDataDiStampa = Apollo.ApolloAPI.sx_GetString("DATA_STAMPA").Trim
        Dim myTypeDACR As String = Apollo.ApolloAPI.sx_GetString("TIPO_DACR").Trim()
        Dim OldDataDiStampa As String = Apollo.ApolloAPI.sx_GetString("OLD_DATA_STAMPA").Trim()
        Dim OldProgressivoDiStampa As String = Apollo.ApolloAPI.sx_GetString("OLD_PRG_STAMPA").Trim()
        Apollo.ApolloAPI.sx_Close()
        Dim DescVar As String = "Sessione  " & UltimoProgressivoDiconservazione & " Riga: " & NumFase & " " & UltimaDataDiconservazione & " | " & UltimoProgressivoDiStampa & " | " & UltimaDataDiStampa

        Dim x_escludi As Boolean = True
        Dim intModoStampa As Integer = 1
        Dim strHeaderLeft As String = ""
        Dim strHeaderMiddle As String = ""
        Dim strFooterMiddle As String = ""
        Dim strFooterLeft As String = ""
        Dim strFooterRight As String = ""
        ' The left footer joins the trimmed company description, the conservation date and the
        ' print progressive. The middle footer is built from NumFase and the conservation
        ' progressive.
        strFooterLeft = Trim(DescrSocieta) & " - " & Trim(UltimaDataDiconservazione) & " | " & UltimoProgressivoDiStampa
        strHeaderMiddle = "Scheda Contabile"
        strFooterMiddle = "scheda_" & NumFase & "_" & UltimoProgressivoDiconservazione & " "

        Dim printer As ClassPrintGriglia
        ' The printer receives GridConti itself, so it prints exactly the rows and columns
        ' currently loaded.
        printer = New ClassPrintGriglia(GridConti, x_escludi, Nothing, intModoStampa, "")
        printer.pubHeaderLeft = strHeaderLeft
        printer.pubHeaderMiddle = strHeaderMiddle
        printer.pubFooterMiddle = strFooterMiddle
        printer.pubFooterLeft = strFooterLeft
        printer.pubFooterRight = strFooterRight

        printer.Print(True)

    End Sub


End Class

End Namespace
