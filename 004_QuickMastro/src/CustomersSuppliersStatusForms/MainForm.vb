' Builds a four-tab window listing suppliers (codes starting with "F") and customers (codes
' starting with "C"), with their invoice totals, monthly figures and up to three earlier years.
' The user can print the visible grid or save it as a spreadsheet or PDF. The constructor lays out
' and hides the grids, then loads the supplier pair and the customer pair in turn. Each load reads
' the current report table through the sx_ table API and then the yearly archive files. Cells are
' first written as raw Str text, and a second pass reads them back with Val and rewrites them
' formatted. Row counters kept during loading bound that second pass, and the selected tab index
' decides which grid is shown, printed or exported.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Data
Imports AmountTools
Imports ControlTheming
Imports ProgressDialogs
Imports CsvSupport
Imports DataMaintenance
Imports Checkup.Sync
Imports SessionState

Namespace CustomersSuppliersStatusForms
''' <summary>
''' Tab indexes map to grids as 0 suppliers, 1 supplier detail, 2 customers, 3 customer detail. The
''' same mapping is repeated in the tab, print, spreadsheet and PDF handlers, so adding or moving a
''' tab means changing all of them together.
''' </summary>
Friend Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Counts the supplier rows appended to FlexGridFornitori during the current-table pass;
    ''' FormattaAnaliticaFornitori uses it as the upper row bound when it rewrites that grid.
    ''' </summary>
    Private countFornitori As Integer               ' contatore fornitori
    Private countClienti As Integer                 ' contatore clienti
    ''' <summary>
    ''' Counts every supplier detail row, both the current-year rows and the earlier-year rows
    ''' inserted from archives, so it can be larger than countFornitori; it bounds the reformatting
    ''' pass over FlexGridForniAnalitiche.
    ''' </summary>
    Private countFornitoriAnalitica As Integer      ' contatore analitica fornitori
    Private countClientiAnalitica As Integer        ' contatore analitica clienti
    ''' <summary>
    ''' Receives the packed colour value from RGB in SetupScreen; it is public, so other code can
    ''' read it.
    ''' </summary>
    Public GridBackColor As Double

    ''' <summary>
    ''' The order matters: SetupScreen must clear and size the grids before the two load passes add
    ''' rows, and suppliers are loaded before customers. Each pass opens and closes the report table
    ''' on its own, so neither depends on the other's cursor position.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Call SetupScreen()

        ' ImportResults runs only when the stored value read back differs from the literal
        ' compared here; when they match, loading goes straight on with the data already present.
        If DatabaseMaintenance.ReadStoredValue() <> "106" Then CheckupSync.ImportResults()

        ' The progress window is only a status display for the two load passes. It is shown before
        ' each pass and hidden at the end, and its bar is never advanced beyond the value 1.
        Dim wait As New ProgressForm

        wait.Text = "Elaborazione in Corso ..."
        wait.labeltop.Text = "Creazione Tabelle Clienti/Fornitori"
        wait.ProgressBar.Value = 1
        ' The percentage is value / Maximum * 100, truncated by Int and turned to text by Str,
        ' which adds a leading space for non-negative numbers; with a Maximum of 100 and a value
        ' of 1 the label reads " 1%".
        wait.labelfondo.Text = Str(Int(wait.ProgressBar.Value / wait.ProgressBar.Maximum * 100)) & "%"
        wait.Refresh()
        wait.Show()
        ' A second Refresh after Show lets the window paint its text before the long synchronous
        ' load blocks the UI thread.
        wait.Refresh()

        ' Fills FlexGridFornitori and FlexGridForniAnalitiche; if no supplier is found it shows a
        ' message and returns early, leaving both grids hidden.
        Call Carica_FlexGridFornitori()

        wait.labeltop.Text = "Saldo Iniziale e Movimenti Fornitori/Clienti "
        wait.ProgressBar.Value = 1
        wait.labelfondo.Text = Str(Int(wait.ProgressBar.Value / wait.ProgressBar.Maximum * 100)) & "%"
        wait.Refresh()
        wait.Show()

        ' Fills the customer pair the same way. The customer pass reuses the progress window but
        ' runs independently of the supplier result, so customers load even if the supplier pass
        ' returned early.
        Call Carica_FlexGridClienti()

        ' Hidden rather than closed; the window is not referenced again after the constructor
        ' ends.
        wait.Hide()
    End Sub

    ''' <summary>
    ''' Sizes the form to the main menu's screen area and puts all four grids into an empty, hidden
    ''' state before any data is loaded.
    ''' </summary>
    Private Sub SetupScreen()

        ' The 30- and 10-pixel margins keep the form slightly smaller than the screen bounds held
        ' by the main menu form.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 30
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10

        Dim formBounds As System.Drawing.Rectangle
        formBounds = AppUtilities.PositionForm(Me, 0, 0, True)

        ' The column counts set here are temporary; each load pass sets its final column count (17
        ' for detail grids, 11 for summary grids) before adding headers.
        With FlexGridFornitori
            .Clear()
            .RowCount = 0
            .Cols = 4
            .FixedRows = 1
            .FixedCols = 0
            .Visible = False
        End With

        'SETTO FLEXGRID CLIENTI
        With FlexGridClienti
            .Clear()
            .RowCount = 0
            .Cols = 4
            .FixedRows = 1
            .FixedCols = 0
            .Visible = False
        End With

        'SETTO FLEXGRID ANALITICA CLIENTI
        With FlexGridClientiAnalitiche
            .Clear()
            .RowCount = 0
            .Cols = 16
            .FixedRows = 1
            .FixedCols = 0
            .Visible = False
        End With

        'SETTO FLEXGRID ANALITICA FORNITORI
        With FlexGridForniAnalitiche
            .Clear()
            .RowCount = 0
            .Cols = 4
            .FixedRows = 1
            .FixedCols = 0
            .Visible = False
        End With

        ' RGB packs the three components into one integer, stored here in a Double field.
        GridBackColor = RGB(245, 245, 245)

        ' Repeats the hidden state set in each With block above; SSTab_Click later makes exactly
        ' one grid visible.
        FlexGridFornitori.Visible = False
        FlexGridForniAnalitiche.Visible = False
        FlexGridClienti.Visible = False
        FlexGridClientiAnalitiche.Visible = False

    End Sub

    ''' <summary>
    ''' Prints the grid for the selected tab, with a subtitle built from date-range, code-range and
    ''' name fields read from the first record of whatever table BatchRunner leaves selected.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        ' Must run before sx_Go, because the field reads below depend on the table and work area
        ' this call prepares.
        Call BatchRunner.RunUnorderedBatch("", True)

        ' Moves to record 1, so the subtitle always reflects the first record only.
        Apollo.ApolloAPI.sx_Go(1)
        '----------- Data
        Dim Data1 As String = Apollo.ApolloAPI.sx_GetString("Data1").Trim
        Dim Data2 As String = Apollo.ApolloAPI.sx_GetString("Data2").Trim
        Dim CodiceMinimo As String = Apollo.ApolloAPI.sx_GetString("CodiceMinimo").Trim
        Dim CodiceMassimo As String = Apollo.ApolloAPI.sx_GetString("CodiceMassimo").Trim
        Dim RagioneSociale1 As String = Apollo.ApolloAPI.sx_GetString("RagioneSociale1").Trim
        Dim RagioneSociale2 As String = Apollo.ApolloAPI.sx_GetString("RagioneSociale2").Trim
        ' The table is closed straight after reading the six values; nothing later in this handler
        ' touches it.
        Apollo.ApolloAPI.sx_Close()

        Dim titolo As String = Me.Text
        ' Each part is concatenated with fixed separators; for example Data1 "A", Data2 "B", codes
        ' "C1" and "C9" and name "X" give "A al B          Codici da: C1 a C9 a X".
        ' RagioneSociale2 is read but not used in the text.
        Dim Sottotitolo As String = Trim(Data1) & " al " & Data2 & _
                                "          Codici da: " & CodiceMinimo & " a " & Trim(CodiceMassimo) & _
                                " a " & RagioneSociale1

        ' An index outside 0–3 matches no case, and nothing is printed.
        Select Case Me.SSTab.SelectedIndex
            Case 0
                Call ExcelExport.PrintGridToPrinter(Me.FlexGridFornitori, True, Sottotitolo, titolo, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)
            Case 1
                Call ExcelExport.PrintGridToPrinter(Me.FlexGridForniAnalitiche, True, Sottotitolo, titolo, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)
            Case 2
                Call ExcelExport.PrintGridToPrinter(Me.FlexGridClienti, True, Sottotitolo, titolo, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)
            Case 3
                Call ExcelExport.PrintGridToPrinter(Me.FlexGridClientiAnalitiche, True, Sottotitolo, titolo, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)
        End Select
    End Sub

    Private Sub cmdUscita_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUscita.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the form; every other key passes through unchanged.
    ''' </summary>
    Private Sub MainForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyAscii As Short = Asc(eventArgs.KeyChar)
        If keyAscii = System.Windows.Forms.Keys.Escape Then
            keyAscii = 0
            Me.Close()
        Else
        End If
        ' Writing the key back as Chr(0) and setting Handled stops the Escape keystroke from
        ' reaching other handlers; for other keys the original character is written back as it
        ' was.
        eventArgs.KeyChar = Chr(keyAscii)
        If keyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Calls the tab handler directly so the grid for the starting tab becomes visible when the
    ''' form first shows, without waiting for a tab change.
    ''' </summary>
    Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SSTab_Click(SSTab, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Makes exactly one grid visible, the one whose tab index matches SelectedIndex (0–3). An
    ''' index outside that range hides all four. The four tests are independent, so the order of the
    ''' blocks does not matter.
    ''' </summary>
    Private Sub SSTab_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab.SelectedIndexChanged
        Static lastTabIndex As Short = SSTab.SelectedIndex
        If Me.SSTab.SelectedIndex = 0 Then
            FlexGridFornitori.Visible = True
        Else
            FlexGridFornitori.Visible = False
        End If
        If Me.SSTab.SelectedIndex = 1 Then
            FlexGridForniAnalitiche.Visible = True
        Else
            FlexGridForniAnalitiche.Visible = False
        End If
        If Me.SSTab.SelectedIndex = 2 Then
            FlexGridClienti.Visible = True
        Else
            FlexGridClienti.Visible = False
        End If
        If Me.SSTab.SelectedIndex = 3 Then
            FlexGridClientiAnalitiche.Visible = True
        Else
            FlexGridClientiAnalitiche.Visible = False
        End If
        lastTabIndex = SSTab.SelectedIndex

    End Sub

    ' SUB CARICA_FLEXGRID_FORNITORI E FORNITORI_ANALITICA
    Private Sub Carica_FlexGridFornitori()
        ' Fills both supplier grids in two stages. First it walks the run of "F" codes in the
        ' report table, adding a summary row and a detail row per supplier and keeping totals.
        ' Then it opens the archives of the three previous years and places each matching
        ' supplier's figures into the summary columns and as extra detail rows. It ends by calling
        ' FormattaAnaliticaFornitori, which turns the raw Str text into formatted amounts.
        countFornitori = 0
        countFornitoriAnalitica = 0
        '---- Variabili generiche e totalizzatori ----
        Dim totale As Decimal
        totale = 0

        ' Both arrays are used from index 1 to 12; index 0 exists because VB array bounds are
        ' zero-based but is never read. VettoreDare holds running Decimal sums, and VettoreAvere
        ' holds their formatted text for the total row.
        Dim VettoreDare(12) As Decimal
        Dim VettoreAvere(12) As String
        Dim xiO As Integer ' contatore del totale mensile
        xiO = 1
        Do While xiO <= 12
            VettoreDare(xiO) = 0
            VettoreAvere(xiO) = ""
            xiO = xiO + 1
        Loop

        '---- flex grid fornitori analitiche ----
        With FlexGridForniAnalitiche
            ' Layout: column 0 code, 1 name, 2 year, 3 opening balance, 4–15 month headers, 16
            ' amount. The widths and header texts below must stay in step with the field order
            ' used in the AddItem calls.
            .Cols = 17
            .set_ColWidth(0, 60)        ' codice
            .set_ColWidth(1, 400)       ' Nome
            .set_ColWidth(2, 60)        ' Co.Ge
            .set_ColWidth(3, 100)
            .set_ColWidth(4, 100)
            .set_ColWidth(5, 100)
            .set_ColWidth(6, 100)
            .set_ColWidth(7, 100)
            .set_ColWidth(8, 100)
            .set_ColWidth(9, 100)
            .set_ColWidth(10, 100)
            .set_ColWidth(11, 100)
            .set_ColWidth(12, 100)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 100)
            .set_ColWidth(15, 110)
            .set_ColWidth(16, 110)
            ' FontChangeSize returns a new font of size 9 based on the grid's current font, so the
            ' family and style are kept.
            .Font = VB6.FontChangeSize(.Font, 9)
            'intestazione
            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Cliente/Fornitore " & AppState.SpacerThirty)
            .HeaderTextValue(2, "CO.Ge")
            .HeaderTextValue(3, "SALDO INIZIALE")
            .HeaderTextValue(4, "Gennaio")
            .HeaderTextValue(5, "Febbraio")
            .HeaderTextValue(6, "Marzo")
            .HeaderTextValue(7, "Aprile")
            .HeaderTextValue(8, "Maggio")
            .HeaderTextValue(9, "Giugno")
            .HeaderTextValue(10, "Luglio")
            .HeaderTextValue(11, "Agosto")
            .HeaderTextValue(12, "Settembre")
            .HeaderTextValue(13, "Ottobre")
            .HeaderTextValue(14, "Novembre")
            .HeaderTextValue(15, "Dicembre")
            .HeaderTextValue(16, "Importo")
            'allineamento colonne griglia analitica
            .set_ColAlignment(0, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
            ' Columns 3 to 16 are all amounts, so they are right-aligned in one loop; the do–loop
            ' form runs the body before testing, which is fine because the start value 3 is always
            ' within range.
            Dim colIdx2 As Integer = 3
            Do
                .set_ColAlignment(colIdx2, Windows.Forms.DataGridViewContentAlignment.MiddleRight)
                colIdx2 = colIdx2 + 1
            Loop While colIdx2 <= 16
            .FixedRows = 1
            .ExtendLastCol = False
            .ScrollTrack = True

            ' The grid is edited only from code (EditProgrammatically), and column sorting and
            ' reordering are turned off. Sorting is off because later code finds rows by code and
            ' inserts earlier-year rows directly below them, which a user re-sort would disturb.
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            ' Runs after the column count is set, so it covers every column that exists at this
            ' point.
            For Each xCol As DataGridViewColumn In .Columns
                xCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        '---- flex grid fornitori ----
        With FlexGridFornitori
            ' Summary layout: column 0 code, 1 name, 2–4 the three previous years (their headers
            ' are overwritten with the year numbers later), 5 current figure, 6 difference, 7
            ' difference percentage, 8 projection, 9 projection difference, 10 projection
            ' percentage.
            .Cols = 11
            .set_ColWidth(0, 60)
            .set_ColWidth(1, 450)
            .set_ColWidth(2, 100)
            .set_ColWidth(3, 100)
            .set_ColWidth(4, 100)
            .set_ColWidth(5, 100)
            .set_ColWidth(6, 100)
            .set_ColWidth(7, 100)
            .set_ColWidth(8, 100)
            .set_ColWidth(9, 100)
            .set_ColWidth(10, 100)
            .Font = VB6.FontChangeSize(.Font, 9)
            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Cliente/Fornitore " & AppState.SpacerThirty)
            .HeaderTextValue(2, " a ")
            .HeaderTextValue(3, " a ")
            .HeaderTextValue(4, " a ")
            ' Column 5's header carries the full current date-time text from AppState, and columns
            ' 6 and 7 append its first five characters.
            .HeaderTextValue(5, AppState.CurrentDateTimeText)
            .HeaderTextValue(6, "SALDO INIZIALE" & Mid(AppState.CurrentDateTimeText, 1, 5))
            .HeaderTextValue(7, "MOVIMENTI DAREMENSILE" & Mid(AppState.CurrentDateTimeText, 1, 5))
            .HeaderTextValue(8, "MOVIMENTI " & AppState.CurrencySymbol)
            .HeaderTextValue(9, "SALDO INIZIALE" & Mid(AppState.CurrencySymbol, 1, 5))
            .HeaderTextValue(10, "MOVIMENTI DAREMENSILE" & Mid(AppState.CurrencySymbol, 1, 5))
            .set_ColAlignment(0, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            Dim colIdx As Integer = 2
            Do
                .set_ColAlignment(colIdx, Windows.Forms.DataGridViewContentAlignment.MiddleRight)
                colIdx = colIdx + 1
            Loop While colIdx <= 10
            .ExtendLastCol = False
            .ScrollTrack = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For Each xCol As DataGridViewColumn In .Columns
                xCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .FixedRows = 1
        End With

        ' Opens the report table and selects its work area; every sx_ call that follows acts on
        ' the selected area until it is closed.
        Dim formatter As New QuickMastro.DateFormatter
        Call BatchRunner.OpenReportExtraColumnAHTable("", True)

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
        ' Ordering by the index tag "Tag2" makes Seek and Skip move by key, so records sharing a
        ' code prefix come out together.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag2"))
        Apollo.ApolloAPI.sx_GoTop()

        ' A zero result from Seek is treated as "no supplier": a message is shown, the table is
        ' closed and the method returns, skipping the archive stage and the formatting pass.
        If Apollo.ApolloAPI.sx_Seek("F") = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Nessun Fornitore è presente in anagrafica", MsgBoxStyle.Exclamation, "ATTENZIONE")
            Apollo.ApolloAPI.sx_Close()
            Exit Sub
        End If

        ' --------------- ciclo FORNITORI -----------------
        Dim importo As String
        Dim codice As String
        Dim ragioneSociale As String

        Dim gennaio As String
        Dim febbraio As String
        Dim marzox As String
        Dim aprilex As String
        Dim maggiox As String
        Dim giugnox As String
        Dim lugliox As String
        Dim agostox As String
        Dim settembrex As String
        Dim ottobrex As String
        Dim novembrex As String
        Dim dicembrex As String

        Dim Anno_Analitico As String
        Dim Impofatt As String

        ' Reads forward from the sought position and stops at the first record whose code does not
        ' start with "F", or at end of file. Only a contiguous run of "F" codes in Tag2 order is
        ' loaded.
        Do
            ' Str turns the double into text with "." as the decimal point and a leading space for
            ' non-negative values. This is the form Val reads back correctly later, whatever the
            ' regional settings.
            importo = Str(Apollo.ApolloAPI.sx_GetDouble("TotaleFatt"))
            codice = Apollo.ApolloAPI.sx_GetString("CodiceFatt")
            ragioneSociale = Apollo.ApolloAPI.sx_GetString("RagioneSociale").TrimEnd

            If Mid(codice, 1, 1) = "F" Then
                '----------- fornitore generale -----------
                With FlexGridFornitori
                    ' The summary row gets code, name and the invoice total in the first three
                    ' cells; its remaining cells start empty, and columns 2–4 may then be filled
                    ' from the archives.
                    .AddItem(codice & vbTab & ragioneSociale & vbTab & importo, -1)
                    countFornitori = countFornitori + 1
                End With

                '-------- fornitore analitico ----------
                With FlexGridForniAnalitiche
                    ' Characters 7–10 of the current date-time text are taken as the four-digit
                    ' year shown in the detail row's year column.
                    Anno_Analitico = Mid(AppState.CurrentDateTimeText, 7, 4)
                    ' Each variable is named after the month that follows the field it reads, so
                    ' that, with code, name and year ahead of them, SaldoDare lands in column 3
                    ' ("SALDO INIZIALE") and each month field lands under its own month header.
                    gennaio = Str(Apollo.ApolloAPI.sx_GetDouble("SaldoDare"))
                    febbraio = Str(Apollo.ApolloAPI.sx_GetDouble("Gennaio"))
                    marzox = Str(Apollo.ApolloAPI.sx_GetDouble("Febbraio"))
                    aprilex = Str(Apollo.ApolloAPI.sx_GetDouble("Marzo"))
                    maggiox = Str(Apollo.ApolloAPI.sx_GetDouble("Aprile"))
                    giugnox = Str(Apollo.ApolloAPI.sx_GetDouble("Maggio"))
                    lugliox = Str(Apollo.ApolloAPI.sx_GetDouble("Giugno"))
                    agostox = Str(Apollo.ApolloAPI.sx_GetDouble("Luglio"))
                    settembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Agosto"))
                    ottobrex = Str(Apollo.ApolloAPI.sx_GetDouble("Settembre"))
                    novembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Ottobre"))
                    dicembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Novembre"))
                    Impofatt = importo

                    ' The running total is a Decimal built from Val of the Str text; the twelve
                    ' slots of VettoreDare add up, per column, the values just read, one supplier
                    ' at a time.
                    totale = totale + Val(importo)
                    VettoreDare(1) = VettoreDare(1) + Val(gennaio)
                    VettoreDare(2) = VettoreDare(2) + Val(febbraio)
                    VettoreDare(3) = VettoreDare(3) + Val(marzox)
                    VettoreDare(4) = VettoreDare(4) + Val(aprilex)
                    VettoreDare(5) = VettoreDare(5) + Val(maggiox)
                    VettoreDare(6) = VettoreDare(6) + Val(giugnox)
                    VettoreDare(7) = VettoreDare(7) + Val(lugliox)
                    VettoreDare(8) = VettoreDare(8) + Val(agostox)
                    VettoreDare(9) = VettoreDare(9) + Val(settembrex)
                    VettoreDare(10) = VettoreDare(10) + Val(ottobrex)
                    VettoreDare(11) = VettoreDare(11) + Val(novembrex)
                    VettoreDare(12) = VettoreDare(12) + Val(dicembrex)

                    ' Sixteen tab separators produce seventeen cells. Column 15 receives the
                    ' record's own invoice total, and column 16 the running total so far, already
                    ' formatted. For suppliers with totals 100 and 50, column 16 shows 100 on the
                    ' first row and 150 on the second.
                    Dim newRow As Integer = .AddItem(codice & vbTab & ragioneSociale & vbTab & Anno_Analitico & vbTab & gennaio & vbTab & febbraio & vbTab & marzox & vbTab & aprilex & vbTab & _
                                    maggiox & vbTab & giugnox & vbTab & lugliox & vbTab & agostox & vbTab & _
                                    settembrex & vbTab & ottobrex & vbTab & novembrex & vbTab & dicembrex & vbTab & Impofatt & vbTab & formatter.Format(totale, "L"), -1)
                    ' lastCol is computed but not used by the code that follows.
                    Dim lastCol As Integer = .Cols - 1
                    countFornitoriAnalitica = countFornitoriAnalitica + 1
                End With
            Else
                Exit Do
            End If

            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
        Loop

        ' Runs once after the loop, converting each monthly sum to display text for the total row.
        xiO = 1
        Do While xiO <= 12
            VettoreAvere(xiO) = formatter.Format(VettoreDare(xiO), "L")
            xiO = xiO + 1
        Loop

        ' Appended after all supplier rows, so it follows them in the grid. Its cell order starts
        ' with the label, an empty cell, and then the twelve formatted sums, ending with the
        ' overall total.
        With FlexGridForniAnalitiche
            .AddItem("Totale generale" & vbTab & vbTab & VettoreAvere(1) & vbTab & VettoreAvere(2) & vbTab & VettoreAvere(3) & vbTab & _
                        VettoreAvere(4) & vbTab & VettoreAvere(5) & vbTab & VettoreAvere(6) & vbTab & VettoreAvere(7) & vbTab & _
                        VettoreAvere(8) & vbTab & VettoreAvere(9) & vbTab & VettoreAvere(10) & vbTab & VettoreAvere(11) & vbTab & _
                        VettoreAvere(12) & vbTab & formatter.Format(totale, "L"), -1)
        End With

        ' Closes the report table before the archive loop, which opens its own file through
        ' sx_Use.
        Apollo.ApolloAPI.sx_Close()

        '---- carica archivi degli anni precedenti ----
        Dim annoCorrente As Integer
        Dim colOffset As Integer
        Dim rowFound As Integer
        ' Val tolerates non-numeric text by returning 0, so a malformed date-time text gives year
        ' 0 rather than an exception.
        annoCorrente = CInt(Val(Mid(AppState.CurrentDateTimeText, 7, 4)))
        colOffset = 0

        ' For current year Y, the loop visits Y−3, Y−2 and Y−1, with colOffset 1, 2 and 3, so the
        ' years go into summary columns 2, 3 and 4 in ascending order.
        For anno As Integer = annoCorrente - 3 To annoCorrente - 1
            colOffset = colOffset + 1
            Dim archivio As String
            ' The header is set before the file check, so a year column always shows its number
            ' even when no archive exists for it.
            FlexGridFornitori.HeaderTextValue(1 + colOffset, Str(anno))
            ' Trim(Str(anno)) removes Str's leading space, and Mid(...,3,2) then takes the last
            ' two digits of a four-digit year. These digits are appended to the AppState parts to
            ' form the archive base name.
            archivio = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonLessText & Mid(Trim(Str(anno)), 3, 2))
            Dim archivioBase As String = archivio
            archivio = archivio & ".DBF"
            ' A missing archive only leaves its column with the year header and no figures; no
            ' message is shown. One that cannot be opened does the same after its message.
            If System.IO.File.Exists(archivio) Then
                ' sx_Use opens the archive under the alias "Archivio"; a result of 0 is treated as
                ' a failed open.
                Dim useResult As Integer = Apollo.ApolloAPI.sx_Use(archivio, "Archivio", 0, 3)
                If useResult = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Errore Apertura Archivio: " & archivio, MsgBoxStyle.Critical, "ATTENZIONE")
                    ' Continue For skips to the next year; nothing was opened, so there is nothing
                    ' to close.
                    Continue For
                End If

                ' The archive is read in the same Tag2 order as the current table.
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag2"))
                Apollo.ApolloAPI.sx_GoTop()

                ' An empty archive skips straight to the close, leaving that year's column blank
                ' for every row.
                If Not Apollo.ApolloAPI.sx_Eof() Then

                    Do
                        'lista fornitori
                        With FlexGridFornitori
                            codice = Apollo.ApolloAPI.sx_GetString("CodiceFatt")
                            ' A non-negative result is taken as the matching summary row; codes
                            ' found only in the archive produce no row, because rows are created
                            ' only from the current table.
                            rowFound = .FindRow(codice, -1, 0, False, False)
                            If rowFound >= 0 Then
                                importo = Str(Apollo.ApolloAPI.sx_GetDouble("TotaleFatt"))
                                ' The year's invoice total is written as raw Str text into the
                                ' column for this year (2, 3 or 4); the formatting pass converts
                                ' it later.
                                .set_TextMatrix(rowFound, 1 + colOffset, importo)
                            End If
                        End With

                        'lista analitica fornitori
                        With FlexGridForniAnalitiche
                            ' The same code is searched again, this time in the detail grid, and
                            ' only codes already loaded for the current year get an earlier-year
                            ' detail row.
                            rowFound = .FindRow(codice, -1, 0, False, False)
                            If rowFound >= 0 Then
                                ' The year column shows the archive's year. The name cell is left
                                ' empty so the extra row reads as a continuation of the supplier
                                ' above.
                                Anno_Analitico = Trim(Str(anno))
                                gennaio = Str(Apollo.ApolloAPI.sx_GetDouble("SaldoDare"))
                                febbraio = Str(Apollo.ApolloAPI.sx_GetDouble("Gennaio"))
                                marzox = Str(Apollo.ApolloAPI.sx_GetDouble("Febbraio"))
                                aprilex = Str(Apollo.ApolloAPI.sx_GetDouble("Marzo"))
                                maggiox = Str(Apollo.ApolloAPI.sx_GetDouble("Aprile"))
                                giugnox = Str(Apollo.ApolloAPI.sx_GetDouble("Maggio"))
                                lugliox = Str(Apollo.ApolloAPI.sx_GetDouble("Giugno"))
                                agostox = Str(Apollo.ApolloAPI.sx_GetDouble("Luglio"))
                                settembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Agosto"))
                                ottobrex = Str(Apollo.ApolloAPI.sx_GetDouble("Settembre"))
                                novembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Ottobre"))
                                dicembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Novembre"))
                                Impofatt = importo

                                ' The row is inserted at the position after the match, so
                                ' earlier-year figures sit directly under that supplier's detail
                                ' rows rather than at the end of the grid. This insertion also
                                ' means the "Totale generale" row moves down as rows are added
                                ' above it.
                                .AddItem(codice & vbTab & vbTab & Anno_Analitico & vbTab & gennaio & vbTab & febbraio & vbTab & marzox & vbTab & aprilex & vbTab & _
                                        maggiox & vbTab & giugnox & vbTab & lugliox & vbTab & agostox & vbTab & _
                                        settembrex & vbTab & ottobrex & vbTab & novembrex & vbTab & dicembrex & vbTab & Impofatt, rowFound + 1)
                                ' Every inserted row raises the detail counter, keeping the
                                ' formatting pass's row bound equal to the number of rows added.
                                countFornitoriAnalitica = countFornitoriAnalitica + 1
                            End If
                        End With

                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop

                    xiO = 1
                    Do While xiO <= 12
                        VettoreAvere(xiO) = formatter.Format(VettoreDare(xiO), "L")
                        xiO = xiO + 1
                    Loop
                End If
                ' Each archive is closed inside its own year iteration, so only one is open at a
                ' time.
                Apollo.ApolloAPI.sx_Close()

            End If

        Next

        ' Must run after all rows exist, because it reads cells back with Val; running it earlier
        ' would leave later rows unformatted.
        Call FormattaAnaliticaFornitori()

        ' The pair is shown only after loading and formatting, so partially filled grids are never
        ' visible; SSTab_Click then narrows the view to the selected tab.
        FlexGridFornitori.Visible = True
        FlexGridForniAnalitiche.Visible = True

    End Sub

    'SUB MODIFICA_ANALITICA_FORNITORI
    Private Sub FormattaAnaliticaFornitori()

        '-------- analitica fornitore ----------
        Dim col As Integer
        ' Rewrites the supplier grids in place. Detail columns 3–15 become formatted amounts, and
        ' each summary row gets a year-over-year comparison and a full-year projection derived
        ' from its own cells. Reading works only while the cells still hold Str text, so this must
        ' run exactly once per load; a second run would feed formatted text back into Val.
        Dim i As Integer
        Dim valore As Decimal
        Dim valAnno1 As Decimal
        Dim valAnno2 As Decimal
        Dim valAnno3 As Decimal
        Dim valCorrente As Decimal
        Dim proiezione As Decimal
        Dim differenza As Decimal
        Dim diffProiezione As Decimal
        Dim percDifferenza As Decimal
        Dim percProiezione As Decimal

        Dim formatter As New QuickMastro.DateFormatter

        'SETTO LA PARTE ANALITICA DELLA GRIGLIA FORNITORI
        For i = 0 To countFornitoriAnalitica + 1
            With FlexGridForniAnalitiche
                ' Column 16 is not reformatted here because it was written already formatted
                ' during loading.
                For col = 3 To 15
                    ' Val stops at the first character it cannot read, so an empty cell gives 0
                    ' and a label cell such as "Totale generale" also gives 0.
                    valore = Val(.get_TextMatrix(i, col))
                    .set_TextMatrix(i, col, formatter.Format(valore, "L"))
                Next
            End With
        Next

        'SETTO ANCHE LA PARTE GENERALE DELLA GRIGLIA FORNITORI
        Dim xValX As Object
        xValX = 0
        ' Starts at row 0 and runs to the summary counter plus one, mirroring the detail loop's
        ' bound.
        For i = 0 To countFornitori + 1
            With FlexGridFornitori
                ' valAnno1 to valAnno3 come from columns 2, 3 and 4, which hold Y−3, Y−2 and Y−1,
                ' so valAnno3 is the year just before the current one.
                valAnno1 = Val(.get_TextMatrix(i, 2))
                valAnno2 = Val(.get_TextMatrix(i, 3))
                valAnno3 = Val(.get_TextMatrix(i, 4))
                valCorrente = Val(.get_TextMatrix(i, 5))
                ' Scales the current figure to twelve months using characters 4–5 of the date-time
                ' text as the month number. For example, 1,000 by month "04" gives 1,000 / 4 × 12
                ' = 3,000.
                proiezione = valCorrente / Val(Mid(AppState.CurrentDateTimeText, 4, 2)) * 12
                differenza = valCorrente - valAnno3
                diffProiezione = proiezione - valAnno3
                ' A zero previous-year value would make both ratios divide by zero, so both
                ' percentages are set to 0 instead.
                If valAnno3 = 0 Then
                    percProiezione = 0
                    percDifferenza = 0
                Else
                    ' The ratio is kept as a fraction rounded to two decimals and left to the "%L"
                    ' format for display. For example, previous year 2,000 and current 1,500 give
                    ' a difference of −500 and a ratio of −0.25.
                    percDifferenza = Math.Round(differenza / valAnno3, 2)
                    percProiezione = Math.Round(diffProiezione / valAnno3, 2)
                End If

                ' Every column from 2 to 10 is overwritten with formatted text, including the
                ' three source years and the current figure read above.
                .set_TextMatrix(i, 2, formatter.Format(valAnno1, "L"))
                .set_TextMatrix(i, 3, formatter.Format(valAnno2, "L"))
                .set_TextMatrix(i, 4, formatter.Format(valAnno3, "L"))
                .set_TextMatrix(i, 5, formatter.Format(valCorrente, "L"))
                .set_TextMatrix(i, 6, formatter.Format(differenza, "L"))
                .set_TextMatrix(i, 7, formatter.Format(percDifferenza, "%L"))
                .set_TextMatrix(i, 8, formatter.Format(proiezione, "L"))
                .set_TextMatrix(i, 9, formatter.Format(diffProiezione, "L"))
                .set_TextMatrix(i, 10, formatter.Format(percProiezione, "%L"))
            End With
        Next

    End Sub

    ' SUB CARICA_FLEXGRID_CLIENTI E CLIENTI_ANALITICA
    Private Sub Carica_FlexGridClienti()
        ' Builds both customer grids with the same two-stage process as the supplier loader,
        ' seeking "C" instead of "F". The name is trimmed on both sides, and the pass finishes
        ' with FormattaAnaliticaClienti.
        countClienti = 0
        countClientiAnalitica = 0
        '---- Variabili generiche e totalizzatori ----
        Dim totale As String
        ' totale is a String here. Assigning 0 stores its text form, and each later addition
        ' converts the text to a number, adds, and stores the result as text again.
        totale = 0
        Dim VettoreDare(12) As Decimal
        Dim VettoreAvere(12) As String
        Dim xiO As Integer ' contatore del totale mensile
        xiO = 1
        Do While xiO <= 12
            VettoreDare(xiO) = 0
            VettoreAvere(xiO) = ""
            xiO = xiO + 1
        Loop

        '---- flex grid clienti analitiche ----
        With FlexGridClientiAnalitiche
            ' Same seventeen-column detail layout as the supplier grid, except that columns 15 and
            ' 16 are 100 wide instead of 110.
            .Cols = 17
            .set_ColWidth(0, 60)        ' codice
            .set_ColWidth(1, 400)       ' Nome
            .set_ColWidth(2, 60)        ' Co.Ge
            .set_ColWidth(3, 100)
            .set_ColWidth(4, 100)
            .set_ColWidth(5, 100)
            .set_ColWidth(6, 100)
            .set_ColWidth(7, 100)
            .set_ColWidth(8, 100)
            .set_ColWidth(9, 100)
            .set_ColWidth(10, 100)
            .set_ColWidth(11, 100)
            .set_ColWidth(12, 100)
            .set_ColWidth(13, 100)
            .set_ColWidth(14, 100)
            .set_ColWidth(15, 100)
            .set_ColWidth(16, 100)
            .Font = VB6.FontChangeSize(.Font, 9)
            'intestazione
            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Cliente/Fornitore " & AppState.SpacerThirty)
            .HeaderTextValue(2, "CO.Ge")
            .HeaderTextValue(3, "SALDO INIZIALE")
            .HeaderTextValue(4, "Gennaio")
            .HeaderTextValue(5, "Febbraio")
            .HeaderTextValue(6, "Marzo")
            .HeaderTextValue(7, "Aprile")
            .HeaderTextValue(8, "Maggio")
            .HeaderTextValue(9, "Giugno")
            .HeaderTextValue(10, "Luglio")
            .HeaderTextValue(11, "Agosto")
            .HeaderTextValue(12, "Settembre")
            .HeaderTextValue(13, "Ottobre")
            .HeaderTextValue(14, "Novembre")
            .HeaderTextValue(15, "Dicembre")
            .HeaderTextValue(16, "Importo")
            'allineamento colonne griglia analitica
            .set_ColAlignment(0, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
            Dim colIdx2 As Integer = 3
            Do
                .set_ColAlignment(colIdx2, Windows.Forms.DataGridViewContentAlignment.MiddleRight)
                colIdx2 = colIdx2 + 1
            Loop While colIdx2 <= 16

            .FixedRows = 1
            .ExtendLastCol = False
            .ScrollTrack = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For Each xCol As DataGridViewColumn In .Columns
                xCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        '---- flex grid clienti ----
        With FlexGridClienti
            ' Same eleven-column summary layout as the supplier grid, with wider amount columns
            ' (120). Only columns 2–10 get an explicit alignment here.
            .Cols = 11
            .set_ColWidth(0, 60)
            .set_ColWidth(1, 460)
            .set_ColWidth(2, 120)
            .set_ColWidth(3, 120)
            .set_ColWidth(4, 120)
            .set_ColWidth(5, 120)
            .set_ColWidth(6, 120)
            .set_ColWidth(7, 120)
            .set_ColWidth(8, 120)
            .set_ColWidth(9, 120)
            .set_ColWidth(10, 120)
            .Font = VB6.FontChangeSize(.Font, 9)
            .HeaderTextValue(0, "Codice")
            .HeaderTextValue(1, "Cliente/Fornitore " & AppState.SpacerThirty)
            .HeaderTextValue(2, " a ")
            .HeaderTextValue(3, " a ")
            .HeaderTextValue(4, " a ")
            .HeaderTextValue(5, AppState.CurrentDateTimeText)
            .HeaderTextValue(6, "SALDO INIZIALE" & Mid(AppState.CurrentDateTimeText, 1, 5))
            .HeaderTextValue(7, "MOVIMENTI DAREMENSILE" & Mid(AppState.CurrentDateTimeText, 1, 5))
            .HeaderTextValue(8, "MOVIMENTI " & AppState.CurrencySymbol)
            .HeaderTextValue(9, "SALDO INIZIALE" & Mid(AppState.CurrencySymbol, 1, 5))
            .HeaderTextValue(10, "MOVIMENTI DAREMENSILE" & Mid(AppState.CurrencySymbol, 1, 5))
            Dim colIdx As Integer = 2
            Do
                .set_ColAlignment(colIdx, Windows.Forms.DataGridViewContentAlignment.MiddleRight)
                colIdx = colIdx + 1
            Loop While colIdx <= 10

            .FixedRows = 1
            .ExtendLastCol = False
            .ScrollTrack = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False
            For Each xCol As DataGridViewColumn In .Columns
                xCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        Dim formatter As New QuickMastro.DateFormatter
        ' Opens the report table afresh; the supplier pass closed it, so its cursor position is
        ' not carried over.
        Call BatchRunner.OpenReportExtraColumnAHTable("", True)

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAHArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag2"))
        Apollo.ApolloAPI.sx_GoTop()

        ' A zero result from Seek ends the customer load early with a message, leaving the
        ' customer grids hidden and unformatted.
        If Apollo.ApolloAPI.sx_Seek("C") = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("Nessun Fornitore è presente in anagrafica", MsgBoxStyle.Exclamation, "ATTENZIONE")
            Apollo.ApolloAPI.sx_Close()
            Exit Sub
        End If

        ' --------------- ciclo CLIENTI -----------------
        Dim importo As String
        Dim codice As String
        Dim ragioneSociale As String

        Dim gennaio As String
        Dim febbraio As String
        Dim marzox As String
        Dim aprilex As String
        Dim maggiox As String
        Dim giugnox As String
        Dim lugliox As String
        Dim agostox As String
        Dim settembrex As String
        Dim ottobrex As String
        Dim novembrex As String
        Dim dicembrex As String

        Dim Anno_Analitico As String
        Dim Impofatt As String

        ' Reads forward from the first "C" code and stops at the first code with another prefix or
        ' at end of file, exactly like the supplier loop.
        Do
            importo = Str(Apollo.ApolloAPI.sx_GetDouble("TotaleFatt"))
            codice = Apollo.ApolloAPI.sx_GetString("CodiceFatt")
            ' Trim removes spaces on both sides here, while the supplier loader uses TrimEnd, so a
            ' leading space in a customer name is dropped.
            ragioneSociale = Apollo.ApolloAPI.sx_GetString("RagioneSociale").Trim

            ' Any record not starting with "C" ends the whole loop rather than being skipped, so
            ' the customer codes must be contiguous in Tag2 order.
            If Mid(codice, 1, 1) = "C" Then
                '----------- cliente generale -----------
                With FlexGridClienti
                    .AddItem(codice & vbTab & ragioneSociale & vbTab & importo, -1)
                    countClienti = countClienti + 1
                End With

                '-------- cliente analitico ----------
                With FlexGridClientiAnalitiche
                    Anno_Analitico = Mid(AppState.CurrentDateTimeText, 7, 4)
                    gennaio = Str(Apollo.ApolloAPI.sx_GetDouble("SaldoDare"))
                    febbraio = Str(Apollo.ApolloAPI.sx_GetDouble("Gennaio"))
                    marzox = Str(Apollo.ApolloAPI.sx_GetDouble("Febbraio"))
                    aprilex = Str(Apollo.ApolloAPI.sx_GetDouble("Marzo"))
                    maggiox = Str(Apollo.ApolloAPI.sx_GetDouble("Aprile"))
                    giugnox = Str(Apollo.ApolloAPI.sx_GetDouble("Maggio"))
                    lugliox = Str(Apollo.ApolloAPI.sx_GetDouble("Giugno"))
                    agostox = Str(Apollo.ApolloAPI.sx_GetDouble("Luglio"))
                    settembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Agosto"))
                    ottobrex = Str(Apollo.ApolloAPI.sx_GetDouble("Settembre"))
                    novembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Ottobre"))
                    dicembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Novembre"))
                    Impofatt = importo

                    totale = totale + Val(importo)
                    VettoreDare(1) = VettoreDare(1) + Val(gennaio)
                    VettoreDare(2) = VettoreDare(2) + Val(febbraio)
                    VettoreDare(3) = VettoreDare(3) + Val(marzox)
                    VettoreDare(4) = VettoreDare(4) + Val(aprilex)
                    VettoreDare(5) = VettoreDare(5) + Val(maggiox)
                    VettoreDare(6) = VettoreDare(6) + Val(giugnox)
                    VettoreDare(7) = VettoreDare(7) + Val(lugliox)
                    VettoreDare(8) = VettoreDare(8) + Val(agostox)
                    VettoreDare(9) = VettoreDare(9) + Val(settembrex)
                    VettoreDare(10) = VettoreDare(10) + Val(ottobrex)
                    VettoreDare(11) = VettoreDare(11) + Val(novembrex)
                    VettoreDare(12) = VettoreDare(12) + Val(dicembrex)

                    ' Same seventeen-cell row as for suppliers: column 15 holds the record's
                    ' invoice total and column 16 the running total text formatted at this point.
                    Dim newRow As Integer = .AddItem(codice & vbTab & ragioneSociale & vbTab & Anno_Analitico & vbTab & gennaio & vbTab & febbraio & vbTab & marzox & vbTab & aprilex & vbTab & _
                                            maggiox & vbTab & giugnox & vbTab & lugliox & vbTab & agostox & vbTab & _
                                            settembrex & vbTab & ottobrex & vbTab & novembrex & vbTab & dicembrex & vbTab & Impofatt & vbTab & formatter.Format(totale, "L"), -1)
                    Dim lastCol As Integer = .Cols - 1
                    countClientiAnalitica = countClientiAnalitica + 1
                End With
            Else
                Exit Do
            End If

            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() Then Exit Do
        Loop

        xiO = 1
        Do While xiO <= 12
            VettoreAvere(xiO) = formatter.Format(VettoreDare(xiO), "L")
            xiO = xiO + 1
        Loop

        With FlexGridClientiAnalitiche
            ' The customer total row, appended after the last customer read from the current
            ' table.
            .AddItem("Totale generale" & vbTab & vbTab & VettoreAvere(1) & vbTab & VettoreAvere(2) & vbTab & VettoreAvere(3) & vbTab & _
                        VettoreAvere(4) & vbTab & VettoreAvere(5) & vbTab & VettoreAvere(6) & vbTab & VettoreAvere(7) & vbTab & _
                        VettoreAvere(8) & vbTab & VettoreAvere(9) & vbTab & VettoreAvere(10) & vbTab & VettoreAvere(11) & vbTab & _
                        VettoreAvere(12) & vbTab & formatter.Format(totale, "L"), -1)
        End With

        Apollo.ApolloAPI.sx_Close()

        '---- carica archivi degli anni precedenti ----
        Dim annoCorrente As Integer
        Dim colOffset As Integer
        Dim rowFound As Integer

        annoCorrente = CInt(Val(Mid(AppState.CurrentDateTimeText, 7, 4)))
        colOffset = 0

        ' Visits the same three previous years as the supplier pass and writes their numbers into
        ' summary columns 2–4 of the customer grid.
        For anno As Integer = annoCorrente - 3 To annoCorrente - 1
            colOffset = colOffset + 1
            Dim archivio As String
            FlexGridClienti.HeaderTextValue(1 + colOffset, Str(anno))
            archivio = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ButtonLessText & Mid(Trim(Str(anno)), 3, 2))
            Dim archivioBase As String = archivio
            archivio = archivio & ".DBF"
            ' A missing archive only leaves its column with the year header and no figures; no
            ' message is shown.
            If System.IO.File.Exists(archivio) Then
                Dim useResult As Integer = Apollo.ApolloAPI.sx_Use(archivio, "Archivio", 0, 3)
                If useResult = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Errore Apertura Archivio: " & archivio, MsgBoxStyle.Critical, "ATTENZIONE")
                    Continue For
                End If

                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("Tag2"))
                Apollo.ApolloAPI.sx_GoTop()

                If Not Apollo.ApolloAPI.sx_Eof() Then

                    Do
                        'lista clienti
                        With FlexGridClienti
                            codice = Apollo.ApolloAPI.sx_GetString("CodiceFatt")
                            ' Archive customers are matched by code to rows loaded from the
                            ' current table; codes found only in the archive are ignored.
                            rowFound = .FindRow(codice, -1, 0, False, False)
                            If rowFound >= 0 Then
                                importo = Str(Apollo.ApolloAPI.sx_GetDouble("TotaleFatt"))
                                .set_TextMatrix(rowFound, 1 + colOffset, importo)
                            End If
                        End With

                        'lista analitica clienti
                        With FlexGridClientiAnalitiche
                            rowFound = .FindRow(codice, -1, 0, False, False)
                            If rowFound >= 0 Then
                                Anno_Analitico = Trim(Str(anno))
                                gennaio = Str(Apollo.ApolloAPI.sx_GetDouble("SaldoDare"))
                                febbraio = Str(Apollo.ApolloAPI.sx_GetDouble("Gennaio"))
                                marzox = Str(Apollo.ApolloAPI.sx_GetDouble("Febbraio"))
                                aprilex = Str(Apollo.ApolloAPI.sx_GetDouble("Marzo"))
                                maggiox = Str(Apollo.ApolloAPI.sx_GetDouble("Aprile"))
                                giugnox = Str(Apollo.ApolloAPI.sx_GetDouble("Maggio"))
                                lugliox = Str(Apollo.ApolloAPI.sx_GetDouble("Giugno"))
                                agostox = Str(Apollo.ApolloAPI.sx_GetDouble("Luglio"))
                                settembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Agosto"))
                                ottobrex = Str(Apollo.ApolloAPI.sx_GetDouble("Settembre"))
                                novembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Ottobre"))
                                dicembrex = Str(Apollo.ApolloAPI.sx_GetDouble("Novembre"))
                                Impofatt = importo

                                ' Inserted right after the matching row with an empty name cell,
                                ' so earlier years appear under their customer.
                                .AddItem(codice & vbTab & vbTab & Anno_Analitico & vbTab & gennaio & vbTab & febbraio & vbTab & marzox & vbTab & aprilex & vbTab & _
                                                        maggiox & vbTab & giugnox & vbTab & lugliox & vbTab & agostox & vbTab & _
                                                        settembrex & vbTab & ottobrex & vbTab & novembrex & vbTab & dicembrex & vbTab & Impofatt, rowFound + 1)
                                countClientiAnalitica = countClientiAnalitica + 1
                            End If
                        End With

                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop

                End If
                Apollo.ApolloAPI.sx_Close()

            End If

        Next

        ' Must follow the archive loop so the inserted earlier-year rows are also converted from
        ' raw text.
        Call FormattaAnaliticaClienti()

        FlexGridClienti.Visible = True
        FlexGridClientiAnalitiche.Visible = True

    End Sub

    'SUB MODIFICA_ANALITICA_CLIENTI
    Private Sub FormattaAnaliticaClienti()

        '-------- analitica cliente ----------
        Dim col As Integer
        ' Does for the customer grids what FormattaAnaliticaFornitori does for the supplier ones.
        ' Detail columns 3–15 are formatted, and summary rows get the difference, percentages and
        ' twelve-month projection. The summary pass starts at row 2 instead of row 0, so rows 0
        ' and 1 keep the text written during loading.
        Dim i As Integer
        Dim valore As Decimal
        Dim valAnno1 As Decimal
        Dim valAnno2 As Decimal
        Dim valAnno3 As Decimal
        Dim valCorrente As Decimal
        Dim proiezione As Decimal
        Dim differenza As Decimal
        Dim diffProiezione As Decimal
        Dim percDifferenza As Decimal
        Dim percProiezione As Decimal

        Dim formatter As New QuickMastro.DateFormatter

        'SETTO LA PARTE ANALITICA DELLA GRIGLIA CLIENTI
        For i = 0 To countClientiAnalitica + 1
            With FlexGridClientiAnalitiche
                For col = 3 To 15
                    valore = Val(.get_TextMatrix(i, col))
                    .set_TextMatrix(i, col, formatter.Format(valore, "L"))
                Next
            End With
        Next

        'SETTO ANCHE LA PARTE GENERALE DELLA GRIGLIA CLIENTI
        For i = 2 To countClienti + 1
            ' Rows 2 to countClienti + 1 are processed; with five customers, rows 2 to 6 are
            ' rewritten.
            With FlexGridClienti
                valAnno1 = Val(.get_TextMatrix(i, 2))
                valAnno2 = Val(.get_TextMatrix(i, 3))
                valAnno3 = Val(.get_TextMatrix(i, 4))
                valCorrente = Val(.get_TextMatrix(i, 5))
                ' Same projection as for suppliers: current figure / month number × 12, with the
                ' month taken from characters 4–5 of the date-time text.
                proiezione = valCorrente / Val(Mid(AppState.CurrentDateTimeText, 4, 2)) * 12
                differenza = valCorrente - valAnno3
                diffProiezione = proiezione - valAnno3
                ' A zero value for the year before the current one sets both percentages to 0
                ' instead of dividing.
                If valAnno3 = 0 Then
                    percProiezione = 0
                    percDifferenza = 0
                Else
                    percDifferenza = Math.Round(differenza / valAnno3, 2)
                    percProiezione = Math.Round(diffProiezione / valAnno3, 2)
                End If

                .set_TextMatrix(i, 2, formatter.Format(valAnno1, "L"))
                .set_TextMatrix(i, 3, formatter.Format(valAnno2, "L"))
                .set_TextMatrix(i, 4, formatter.Format(valAnno3, "L"))
                .set_TextMatrix(i, 5, formatter.Format(valCorrente, "L"))
                .set_TextMatrix(i, 6, formatter.Format(differenza, "L"))
                .set_TextMatrix(i, 7, formatter.Format(percDifferenza, "%L"))
                .set_TextMatrix(i, 8, formatter.Format(proiezione, "L"))
                .set_TextMatrix(i, 9, formatter.Format(diffProiezione, "L"))
                .set_TextMatrix(i, 10, formatter.Format(percProiezione, "%L"))
            End With
        Next

    End Sub

    ''' <summary>
    ''' Exports the grid for the selected tab to an .xls file chosen by the user and offers to open
    ''' it. The file name default depends on the tab.
    ''' </summary>
    Private Sub cmdXls_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXls.Click
        ''' routine per l' esportazione in XLS
        Dim SaveFileDialog As New SaveFileDialog
        ' This default is replaced in each Case below; it remains only if the tab index is outside
        ' 0–3.
        SaveFileDialog.FileName = AppState.DefaultFileName & "Fatture "

        Select Case Me.SSTab.SelectedIndex
            Case 0
                ' The date part is characters 1–2, 4–5 and 7–10 of the date-time text joined
                ' without separators, so a text with day "05", month "03" and year part "yyyy"
                ' yields "0503yyyy".
                SaveFileDialog.FileName = AppState.DefaultFileName & "Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 1
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 2
                SaveFileDialog.FileName = AppState.DefaultFileName & "Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 3
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        End Select

        ' The filter offers a single type, so the dialog adds the ".Xls" extension when the user
        ' types a bare name.
        SaveFileDialog.Filter = "Foglio Elettronico Excel 97-2003|*.Xls"
        Dim resultX As DialogResult

        ' From here on, a runtime error in this handler is skipped and execution continues with
        ' the next statement, so a failed export ends without an error dialog.
        On Error Resume Next
        resultX = SaveFileDialog.ShowDialog

        ' Cancel, or a blank name after trimming, exports nothing.
        If resultX = System.Windows.Forms.DialogResult.OK And SaveFileDialog.FileName.Trim <> "" Then

            Select Case Me.SSTab.SelectedIndex
                Case 0
                    ' ExportGridToFile returns True on success; only then is the user asked, with
                    ' "No" as the default button, whether to open the file.
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridFornitori, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 1
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridForniAnalitiche, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 2
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridClienti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 3
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridClientiAnalitiche, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Builds the same tab-based file names and export calls as cmdXls_Click, but no Handles clause
    ''' binds it to a control event here.
    ''' </summary>
    Private Sub cmdXls_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ''' routine per l' esportazione in XLS
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.FileName = "Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        SaveFileDialog.Filter = "Foglio Elettronico Excel 97-2003|*.Xls"

        Select Case Me.SSTab.SelectedIndex
            Case 0
                SaveFileDialog.FileName = AppState.DefaultFileName & "Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 1
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 2
                SaveFileDialog.FileName = AppState.DefaultFileName & "Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 3
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        End Select

        Dim resultX As DialogResult

        On Error Resume Next
        resultX = SaveFileDialog.ShowDialog

        If resultX = System.Windows.Forms.DialogResult.OK And SaveFileDialog.FileName.Trim <> "" Then

            Select Case Me.SSTab.SelectedIndex
                Case 0
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridFornitori, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 1
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridForniAnalitiche, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 2
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridClienti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
                Case 3
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, FlexGridClientiAnalitiche, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Saves the grid for the selected tab as a PDF, passing a company header line to the exporter.
    ''' Unlike the spreadsheet handler, no On Error statement is active here, so an exception from
    ''' the export reaches the caller.
    ''' </summary>
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Dim SaveFileDialog As New SaveFileDialog
        ' The file name is built the same way as for the spreadsheet export: the tab-specific
        ' label, then day, month and year characters with no separators.
        SaveFileDialog.FileName = AppState.DefaultFileName & "Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

        Select Case Me.SSTab.SelectedIndex
            Case 0
                SaveFileDialog.FileName = AppState.DefaultFileName & "Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 1
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Fatture " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 2
                SaveFileDialog.FileName = AppState.DefaultFileName & "Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
            Case 3
                SaveFileDialog.FileName = AppState.DefaultFileName & "Analitica Clienti " & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        End Select

        ' A single PDF filter makes the dialog append ".pdf" to a bare file name.
        SaveFileDialog.Filter = "PDF (*.pdf)|*.pdf"
        SaveFileDialog.Title = "Salva File PDF"

        Dim resultX As DialogResult = SaveFileDialog.ShowDialog

        If resultX = System.Windows.Forms.DialogResult.OK And SaveFileDialog.FileName.Trim <> "" Then
            ' The header line joins the AppState import path and note after "Azienda: "; the empty
            ' causale and st8 strings are passed in the exporter's header slots.
            Dim nomeAzienda As String = "Azienda: " & AppState.ImportPath & " - " & AppState.ImportNote
            Dim dataElenco As String = AppState.PaddedSpacer
            Dim causale As String = ""
            Dim st8 As String = ""

            Select Case Me.SSTab.SelectedIndex
                Case 0
                    ' The third argument is True here where the spreadsheet handler passes False,
                    ' and the header strings fill the slots that are Nothing there; a True return
                    ' leads to the same prompt to open the file.
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, Me.FlexGridFornitori, True, nomeAzienda, dataElenco, Nothing, st8, causale, Nothing, False, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If

                Case 1
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, Me.FlexGridForniAnalitiche, True, nomeAzienda, dataElenco, Nothing, st8, causale, Nothing, False, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If

                Case 2
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, Me.FlexGridClienti, True, nomeAzienda, dataElenco, Nothing, st8, causale, Nothing, False, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If

                Case 3
                    If ExcelExport.ExportGridToFile(SaveFileDialog.FileName, Me.FlexGridClientiAnalitiche, True, nomeAzienda, dataElenco, Nothing, st8, causale, Nothing, False, 0, "", False, -1, 0) Then
                        If QuickMastro.MsgBoxOverrides.MsgBox("Foglio Elettronico creato, lo vuoi aprire ??", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                            AppHelpers.OpenFileExternally(SaveFileDialog.FileName, "")
                        End If
                    End If

            End Select
        End If
    End Sub

End Class
End Namespace
