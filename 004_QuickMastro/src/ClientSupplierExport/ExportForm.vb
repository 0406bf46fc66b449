' Lets the user list clients and/or suppliers from the archive tables, either as a check report of
' codice fiscale and partita IVA errors opened from a temporary spreadsheet, or as a full export
' written to an Excel file the user picks. Both paths hide the form, run BatchRunner preparation,
' walk the tertiary report table in "fortipo3" tag order, look each record up in ThirdCursor2 by
' the same key, and turn it into a tab-separated row. The rows are collected in a list and added
' to a grid in one call after the loop, then the grid is exported. ExitCode tells the caller the
' outcome: 27 when the user leaves through the exit button, Esc or the window's close box, 0 after
' a run, 1 if the export handler traps an error. ChiusuraDaCodice must be set before the form
' closes itself so FormClosing does not turn a finished report into 27.
Imports System.Windows.Forms
Imports Apollo
Imports QuickMastro
Imports CsvSupport
Imports AmountTools
Imports ControlTheming
Imports CodeValues
Imports Data
Imports ProgressDialogs
Imports SessionState

Namespace ClientSupplierExport
Partial Friend Class ExportForm
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------------------
    ' ARGOMENTI PASSATI IN USCITA
    '-------------------------------------------------------------------------------------------
    Public ExitCode As Short
    ''' <summary>
    ''' Set to a fixed value by LaunchReport and LaunchExport just before a grid is built; both grid
    ''' methods copy it into the local gArea.
    ''' </summary>
    Public FromCode As String 'Select clienti/fornitori
    ''' <summary>
    ''' Set together with FromCode in the same two launch methods and copied into the local kArea by
    ''' both grid methods.
    ''' </summary>
    Public ToCode As String 'Descrizione dell'elenco da calcolare
    ''' <summary>
    ''' Filled from the save dialog in ExportXlsButton_Click and used by PopulateResultGrid as the
    ''' destination of the export; BuildReportGrid does not use it and writes to a temporary file
    ''' instead.
    ''' </summary>
    Public OutputPath As String
    '-----------------------------------------------------------
    Dim VerificaPiva As Boolean
    ''' <summary>
    ''' Set to True only in LaunchReport just before the form closes itself, and never reset, so
    ''' from then on FormClosing leaves ExitCode as the report left it.
    ''' </summary>
    Dim ChiusuraDaCodice As Boolean
    '--------------------------------------------------------------------------------------
    'Indica se il programma è stato lanciato direttamente (default) oppure per passo da 
    'ElencoOperazioniANonCorrispettivi
    Public ApplyTheme As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first because the lines after it set the check boxes it
    ''' creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Starts at 0; only the exit button, Esc, a user close or the export error handler change
        ' it afterwards.
        ExitCode = 0
        ' Both boxes start checked, so by default the filter in each grid method keeps clients
        ' ("C") and suppliers ("F") and the title says both.
        chkClienti.Checked = True
        chkFornitori.Checked = True

        ' Only the verification button raises this flag, and only for the length of one
        ' LaunchReport call.
        VerificaPiva = False
    End Sub


    ''' <summary>
    ''' Runs the same report as cmdOK with VerificaPiva raised, so BuildReportGrid sees the flag
    ''' while it builds its rows.
    ''' </summary>
    Private Sub btnVerificaPIVACF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVerificaPIVACF.Click
        '---------------------------------------------------------------------------------------------------------------------
        ' btnVerificaPIVACF CLICK
        '---------------------------------------------------------------------------------------------------------------------

        VerificaPiva = True
        ' LaunchReport closes the form before returning, so the next line still runs, but on a
        ' closed form.
        LaunchReport()
        ' Lowered again so a later call from cmdOK or elsewhere starts with the default.
        VerificaPiva = False
    End Sub

    ''' <summary>
    ''' Uses 27, the same code the Esc key stores in KeyPress, so the caller sees one value
    ''' whichever way the user leaves.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        '----------------------------------------------------------------------------------------------
        'CMDESCI -->CLICK
        '----------------------------------------------------------------------------------------------
        ExitCode = 27
        ' Close raises FormClosing, where ChiusuraDaCodice is still False for a plain exit, so
        ' ExitCode stays 27.
        Close()
    End Sub

    ''' <summary>
    ''' The normal report path: the flag is forced off, then the report is built and the form closes
    ''' itself.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        '----------------------------------------------------------------------------------------------
        ' CmdOK ->Click
        '----------------------------------------------------------------------------------------------

        VerificaPiva = False
        ' After this call the form is closed and ExitCode holds whatever BuildReportGrid left in
        ' Esito.
        LaunchReport()
    End Sub

    ''' <summary>
    ''' Prepares the shared fields, hides the form, builds and opens the check report, then closes
    ''' the form in a way FormClosing can recognise.
    ''' </summary>
    Private Sub LaunchReport()
        '----------------------------------------------------------------------------------------------
        ' SUB LANCIA REPORT
        '----------------------------------------------------------------------------------------------

        FromCode = "1 0 0 0"
        ' These two values are passed on to the grid methods through the fields rather than as
        ' arguments.
        ToCode = "Elenco Piva in CF "
        ' Reset here so a value from an earlier run does not leak into this one; BuildReportGrid
        ' also writes 0 through its Esito parameter.
        ExitCode = 0
        ' Hiding and repainting before the long loop clears the form from the screen, leaving only
        ' the progress window visible while the archive is read.
        Visible = False
        ' Refresh forces the hidden state to be painted now, since the following work runs on the
        ' UI thread without a message pump.
        Refresh()

        ' ExitCode is a Short and Esito is ByRef As Object, so VB boxes the value for the call and
        ' converts whatever Esito holds back into ExitCode on return.
        Call BuildReportGrid(ExitCode)

        ' Must be set before Close: a Close call from code also reports CloseReason.UserClosing,
        ' and without this flag FormClosing would overwrite the result with 27.
        ChiusuraDaCodice = True
        Close()

    End Sub

    ''' <summary>
    ''' Same preparation as LaunchReport, but fills the form's own grid and writes it to OutputPath;
    ''' it does not close the form or set ChiusuraDaCodice.
    ''' </summary>
    Private Sub LaunchExport()
        '----------------------------------------------------------------------------------------------
        ' SUB LANCIA REPORT
        '----------------------------------------------------------------------------------------------

        FromCode = "1 0 0 0"
        ToCode = "Elenco Piva in CF "
        ExitCode = 0
        ' The form is hidden here as in LaunchReport and this method does not set Visible back.
        Visible = False
        Refresh()

        ' SenzaMessaggio False makes PopulateResultGrid show its count message at the end; the
        ' literal 0 passed ByRef is a temporary, so the row count written back is not kept
        ' anywhere.
        Call PopulateResultGrid(ExitCode, False, 0, True)

    End Sub


    ''' <summary>
    ''' Builds a default file name from the check boxes and the current date text, asks for a path,
    ''' runs the export and offers to open the result.
    ''' </summary>
    Private Sub ExportXlsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportXlsButton.Click
        '------------------------------------------------------------------------------------------------------
        '   CLICK sul Pulsante Excel
        '  stampa su excel in formato FlexGrid
        '------------------------------------------------------------------------------------------------------
        Dim aDescri As String
        ' Default prefix when both boxes are checked, and also when neither is, since only the two
        ' mixed cases below change it.
        aDescri = "Fornitori_e_Clienti"
        ' Only clients checked gives "Clienti_"; the next test handles only suppliers checked.
        If chkClienti.Checked And Not chkFornitori.Checked Then
            aDescri = "Clienti_"
        End If
        If Not chkClienti.Checked And chkFornitori.Checked Then
            aDescri = "Fornitori_"
        End If

        Dim xp As New SaveFileDialog
        ' Takes characters 1–2, 4–5 and 7–10 of CurrentDateTimeText, dropping the 3rd and 6th, so
        ' a text shaped "ab/cd/efgh..." adds "abcdefgh" after the prefix.
        xp.FileName = AppState.DefaultFileName & aDescri & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        ' The filter offers both extensions; the chosen name is passed unchanged to the export
        ' through OutputPath.
        xp.Filter = "Excel/XLS (*.xls)|*.xls|Excel/XLSX (*.xlsx)|*.xlsx"
        xp.Title = "Esporta Elenco Dati Su Excel"
        ' From here a run-time error does not stop the handler; an error raised in
        ' PopulateResultGrid before its own handler is set returns here, execution resumes after
        ' LaunchExport, and Err.Number is tested below.
        On Error Resume Next

        Dim ris As DialogResult = xp.ShowDialog
        ' A cancelled dialog or a blank name ends the handler with nothing exported.
        If ris = Windows.Forms.DialogResult.OK And xp.FileName.Trim <> "" Then
            ' Stored in the field because PopulateResultGrid reads the destination from OutputPath
            ' rather than from an argument.
            OutputPath = Trim(xp.FileName)
            If OutputPath <> "" Then

                ' Hides the form and runs PopulateResultGrid, which writes the grid to OutputPath.
                LaunchExport()

                ' When PopulateResultGrid traps an error itself, its handler shows the message,
                ' sets Esito to 1 and the Resume clears Err, so here Err.Number is 0 but ExitCode
                ' is 1 and no second message appears.
                If Err.Number = 0 And ExitCode = 0 Then
                    ' DefaultButton2 makes "No" the default answer, so pressing Enter does not
                    ' open the file.
                    Dim risq As MsgBoxResult = MsgBox("Esportazione elenco completata con successo." & vbNewLine & "Visualizzare file?", vbYesNo + MsgBoxStyle.DefaultButton2 + vbQuestion, "Messaggio")
                    If risq = MsgBoxResult.Yes Then
                        ' The second argument is passed empty; the file is opened from the path
                        ' the user chose.
                        AppHelpers.OpenFileExternally(OutputPath, "")
                    End If
                ElseIf Err.Number <> 0 Then
                    ' Shows errors that came back from LaunchExport before PopulateResultGrid's
                    ' own handler was active.
                    MsgBox(Err.Description, MsgBoxStyle.Critical, "Messaggio")
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Treats Esc as leaving the form: it records 27 in ExitCode and closes, and swallows the key;
    ''' any other key passes through unchanged.
    ''' </summary>
    Private Sub ExportForm_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress

        '------------------------------------------------------------------------------------------------------------------------
        ' GESTIONEKEYPRESS
        '------------------------------------------------------------------------------------------------------------------------

        Dim wASC As Short = Asc(e.KeyChar)

        ' 27 is the character code of Esc; the same value becomes ExitCode, matching cmdExit.
        If wASC = 27 Then
            ExitCode = wASC

            ' Zeroing the code marks the key as consumed for the two steps below.
            wASC = 0
            ' ChiusuraDaCodice is normally still False, so FormClosing sets ExitCode to 27 again,
            ' which leaves it unchanged.
            Me.Close()

        End If

        ' For any key other than Esc this writes back the same character, so typing is unaffected.
        e.KeyChar = Chr(wASC)

        ' Only the swallowed Esc reaches here with 0, so only that key is marked handled.
        If wASC = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Nothing is prepared here; the check box defaults and ExitCode come from the constructor, and
    ''' placement and colours from the Shown handler.
    ''' </summary>
    Private Sub ExportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '----------------------------------------------------------------------------------------------------------------------------
        ' FORM LOAD
        '----------------------------------------------------------------------------------------------------------------------------
    End Sub


    ''' <summary>
    ''' Turns a user-initiated close into ExitCode 27 unless the form is closing itself after a
    ''' report; the close itself is never cancelled here.
    ''' </summary>
    Private Sub ExportForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '----------------------------------------------------------------------------------------------------------------------------
        'FORM UNLOAD
        '----------------------------------------------------------------------------------------------------------------------------
        Dim Cancel As Boolean = e.Cancel
        ' CloseReason is UserClosing for the close box, for the Esc path and for Close called from
        ' this form's own code, which is why the flag test below is needed.
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason

        ' Other reasons, such as the application or Windows shutting down, leave ExitCode
        ' untouched.
        Select Case UnloadMode
            Case CloseReason.UserClosing
                ' LaunchReport sets this flag just before Close, so a completed report keeps
                ' ExitCode as BuildReportGrid left it.
                If Not ChiusuraDaCodice Then
                    ExitCode = 27
                End If
        End Select

        ' The original Cancel value is written back unchanged, so this handler never stops the
        ' form from closing.
        e.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Builds the check report: for each matching client or supplier it validates codice fiscale
    ''' and partita IVA, keeps only rows with errors in a grid made in code, writes that grid to a
    ''' temporary .xls file and opens it.
    ''' </summary>
    Public Sub BuildReportGrid(ByRef Esito As Object)
        '------------------------------------------------------------------------------------------------------------------------
        'STAMPA VIDEO
        '------------------------------------------------------------------------------------------------------------------------


        'CREO TABELLA DI EXCEL

        Dim k As Integer, Lunghezza As Integer
        Dim CodUpper As String
        Dim TipoNum As Integer
        Dim Errori As String, Riga As String
        Dim Corretto As Boolean
        Dim ProFor As String, CapFor As String, DestWebFor As String, DescInterFor As String, CodInterFor As String, DescrizioneFor As String
        Dim ProAltCli As String, CapAltCli As String, DestWebCli As String, DescInterCli As String, CodInterCli As String
        Dim MailCli As String, CodWebCli As String, ProvCli As String, CapCli As String, ProvCorr As String, LocCorr As String, DescrizioneCli As String
        Dim Email As String
        Dim Note As String, CodiceRif As String, ProvRif As String, FlagPersona As String, Banca As String, Iban As String, CodiceDest As String
        Dim Pec As String, Fax As String, Cellulare As String, Telefono As String, Nazione As String, Descrizione As String, Provincia As String
        Dim CodiceFiscale As String, TipoSoggetto As String, Localita As String, Cap As String, Indirizzo As String, Cognome As String, PartitaIva As String
        Dim ApAA12 As String, ApAA13 As String, ApAA10 As String
        Dim Ragione As String, Totale As String, PersonaCogn As String, PersonaNome As String, cf As String, TestoFornitore As String, wCheckType As String
        Dim FornitoreCliente As String, CodiceClifor As String, wKeyTipoPar As String
        Dim TrovatiDati As Boolean
        Dim AppStampa As String
        Dim PercOld As Integer, Perc As Integer, TotalRecords As Integer, wcrl As Integer
        Dim ClientePartita As String = ""
        Dim wCodice As String

        ' Esito is set to 0 here and is not changed later in this method, so a caller always gets
        ' 0 back.
        Esito = 0
        Dim wStringa As String = Mid(wCodice + Space(7), 1, 7)
        Dim Conto As Integer = 0
        Dim wAArr As Short = 0
        Dim wAAd As Object = 0

        Dim gArea As String = "fornito"
        Dim kArea As String = "fornito"

        ' Runs before the header read below; the header fields are then read from record 1 of the
        ' area left selected and that area is closed with sx_Close before the ordered batch runs.
        BatchRunner.RunUnorderedBatch("", True)

        ' sx_Go(1) moves to the first record so the company name, city and four address lines are
        ' read from it by field name.
        Apollo.ApolloAPI.sx_Go(1)
        Dim wDitta As String = Apollo.ApolloAPI.sx_GetString("ditta").Trim
        Dim wCitta As String = Apollo.ApolloAPI.sx_GetString("azcitta").Trim
        Dim wInd4 As String = Apollo.ApolloAPI.sx_GetString("azind4").Trim
        Dim wInd3 As String = Apollo.ApolloAPI.sx_GetString("azind3").Trim
        Dim wInd2 As String = Apollo.ApolloAPI.sx_GetString("azind2").Trim
        Dim wInd1 As String = Apollo.ApolloAPI.sx_GetString("azind1").Trim
        Apollo.ApolloAPI.sx_Close()

        ' The fields set by LaunchReport overwrite the "fornito" defaults above.
        gArea = FromCode
        kArea = ToCode

        ' A separate progress window is shown while the archive is read, since the report form
        ' itself is already hidden.
        Dim frmP As New ProgressForm

        frmP.labeltop.Text = "Creazione report in corso .. " + Trim(ClientePartita)
        frmP.Text = "Personal  Communication  "
        frmP.ProgressBar.Value = 1
        ' Int truncates the percentage and Str puts a leading space before a positive number, so
        ' the label reads like " 1%".
        frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) + "%"


        frmP.Show()
        frmP.Refresh()

        wcrl = 0

        '-- ALIMENTO TABELLA DI EXCEL
        BatchRunner.RunOrderedPageBatch("", True)
        ' Opens the table whose area is selected next and walked by the loop.
        BatchRunner.OpenReportTertiaryTable("", True)


        ' This area must be selected before SetOrder and GoTop, because the Apollo calls act on
        ' the currently selected area.
        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        ' With the "fortipo3" tag as order, records are visited sorted by that key, which is also
        ' the key sought in ThirdCursor2 below.
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("fortipo3"))
        Apollo.ApolloAPI.sx_GoTop()
        ' The record count is the divisor for the progress percentage in the loop.
        TotalRecords = Apollo.ApolloAPI.sx_RecCount

        Dim iProgS As Integer = 0
        iProgS = 0
        Perc = 0
        PercOld = 0
        AppStampa = ""
        Dim Nome As String = ""
        Dim PersonaCli(1) As String
        Dim LocalitaCli(3) As String
        Dim IndirizzoCli(3) As String
        Dim IndirizzoFor(3) As String
        Dim LocalitaFor(3) As String
        Dim PersonaFor(1) As String
        Dim ContieneLettere As Boolean
        ' This grid is created in code and never placed on the form; it serves only as the source
        ' of the export to the temporary file.
        Dim GrigliaReport As New UC_FLEXGRID.UC_DataGridView
        Dim Filetmp As String

        With GrigliaReport

            .IsNewTable = True
            ' 20 columns, matching the 20 tab-separated values each data row below carries, with
            ' the error text last.
            .ColumnCount = 20
            .RowHeadersVisible = False
            .ColumnHeadersVisible = False
            ' Set again to EditOnKeystroke further down; the later assignment is the one in force.
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .SetGridStyle = 0
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Replaces the style 0 set two lines above; only this later value remains.
            .SetGridStyle = 1 'GridStyle.FFGridStyleEXCEL
            .Clear()
            .ClearMergeCells(-1)

            ' Widths are set for columns 0–12 and 16–19; columns 13–15 keep whatever width the
            ' grid gives by default, and the widest, column 19, receives the error text.
            .ColWidth(0) = 70
            .ColWidth(1) = 300
            .ColWidth(2) = 30
            .ColWidth(3) = 100
            .ColWidth(4) = 120
            .ColWidth(5) = 300
            .ColWidth(6) = 30
            .ColWidth(7) = 140
            .ColWidth(8) = 30
            .ColWidth(9) = 50
            .ColWidth(10) = 50
            .ColWidth(11) = 120
            .ColWidth(12) = 70
            .ColWidth(16) = 220
            .ColWidth(17) = 220
            .ColWidth(18) = 70
            .ColWidth(19) = 400

            .ExtendLastCol = False

            .ScrollTrack = True

            .AllowUserToOrderColumns = False


            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None

            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'gestione attiva
            .ExtendLastCol = False
            ' Sorting is disabled on every column so the title, blank separators and rows stay in
            ' the order they are added.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            'fine gestione attiva

            TrovatiDati = False
            ' Collects the heading and every error row during the loop; they reach the grid in a
            ' single AddItems call after it.
            Dim OldListiniLotti As New List(Of String)

            ' The title follows the check boxes: both checked gives the combined text, clients
            ' only the clients text, and every other case, including neither checked, the
            ' suppliers text.
            If chkClienti.Checked And chkFornitori.Checked Then
                .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA C.F.")
            Else
                If chkClienti.Checked Then
                    .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA PIVA: SOLO CLIENTI ")
                Else
                    .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA PIVA: SOLO FORNITORI ")
                End If
            End If

            ' A blank line between the title and the heading line.
            .AddItem("")

            Dim Titolo As String
            Dim Intestazione As String
            Titolo = "CLIENTE "
            ' "FORNITORE" is used only when clients are unchecked; with both checked the heading
            ' still says "CLIENTE ".
            If Not chkClienti.Checked Then
                Titolo = "FORNITORE"
            End If
            Intestazione = "Anagrafica " & Titolo & " - errori rilevati"
            ' The heading is the first entry of the list, so it sits above all error rows.
            OldListiniLotti.Add(Intestazione)

            Dim Carattere As String

            ' The loop processes the current record before testing Eof, stepping one record at a
            ' time after the body.
            Do
                Conto = Conto + 1
                iProgS = iProgS + 1
                ' On the first pass iProgS is 1 and both percentages are 0, so the progress bar is
                ' not touched until the second record.
                If iProgS > 1 Or PercOld <> Perc Then

                    ' Example: with 200 records, the third record gives Int(3 / 200 * 100) = 1,
                    ' the fourth gives 2, so the bar moves every two records.
                    Perc = Int(iProgS / TotalRecords * 100)
                    ' Clamped to 1..100 so the bar value stays inside its range even on the first
                    ' steps and on rounding at the end.
                    If Perc = 0 Then
                        Perc = 1
                    End If

                    If Perc > 100 Then
                        Perc = 100
                    End If

                    ' The window is redrawn only when the whole-number percentage changes, which
                    ' keeps the number of repaints at most about a hundred.
                    If Perc <> PercOld Then

                        frmP.ProgressBar.Maximum = 100
                        frmP.ProgressBar.Value = Perc
                        frmP.labeltop.Text = "Copia Archivi in corso .. " + Trim(ClientePartita)
                        ' With Maximum now 100 the label shows the bar value itself, for example
                        ' 37 gives " 37%".
                        frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) + "%"

                        ' Show and Refresh are needed to repaint the window because the loop keeps
                        ' the UI thread busy.
                        frmP.Show()
                        frmP.Refresh()
                        PercOld = Perc

                    End If
                End If

                ' Reselected on every pass because the previous pass left ThirdCursor2 selected
                ' for its seek.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                wKeyTipoPar = Apollo.ApolloAPI.sx_GetString("fortipo3").Trim
                CodiceClifor = Trim(Apollo.ApolloAPI.sx_GetString("forcod").Trim)
                FornitoreCliente = Apollo.ApolloAPI.sx_GetString("fortipo").Trim
                ' GetDouble results are stored in String variables, so VB converts each number to
                ' its text form on assignment.
                wCheckType = Apollo.ApolloAPI.sx_GetDouble("fordecimre")
                TestoFornitore = Apollo.ApolloAPI.sx_GetDouble("csaldato")
                cf = Apollo.ApolloAPI.sx_GetString("ffcodfis").Trim
                PersonaNome = Apollo.ApolloAPI.sx_GetString("ffpeesnome").Trim
                PersonaCogn = Apollo.ApolloAPI.sx_GetString("ffpeopers").Trim
                Totale = Apollo.ApolloAPI.sx_GetDouble("fordecimri")
                Ragione = Apollo.ApolloAPI.sx_GetString("ffrsociale").Trim

                ' Splits the key by position: for a key "abcdefg" the three parts are "a", "bc"
                ' and "defg".
                ApAA10 = Mid(wKeyTipoPar, 1, 1)
                ApAA13 = Mid(wKeyTipoPar, 2, 2)
                ApAA12 = Mid(wKeyTipoPar, 4, 4)

                ' Keeps a record only when its kind is "C" with clients checked or "F" with
                ' suppliers checked; other records go straight to the skip at the bottom.
                If (FornitoreCliente = "C" And chkClienti.Checked) Or (FornitoreCliente = "F" And chkFornitori.Checked) Then

                    ' The seek runs in ThirdCursor2 using the same "fortipo3" key read from the
                    ' report table.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)

                    ' A zero result from sx_Seek takes the not-found branch, as the original
                    ' comment marks.
                    If Apollo.ApolloAPI.sx_Seek(wKeyTipoPar) = 0 Then
                        'NON TROVATO
                        If "0000" <> Trim(CodiceClifor) Then
                            MsgBox("ClifTest " + wKeyTipoPar + CodiceClifor, MsgBoxStyle.Exclamation, "Messaggio")
                        End If
                        ' All personal fields are blanked because these variables are reused
                        ' across passes; without this a missing record would carry the previous
                        ' record's data into its row.
                        PartitaIva = ""
                        Cognome = ""
                        Indirizzo = ""
                        Cap = ""
                        Localita = ""
                        TipoSoggetto = ""
                        CodiceFiscale = ""
                        Provincia = ""
                        Descrizione = ""
                        Nazione = ""
                        Telefono = ""
                        Cellulare = ""
                        Fax = ""
                        Pec = ""
                        CodiceDest = ""
                        Iban = ""
                        Banca = ""
                        FlagPersona = ""
                        ProvRif = ""
                        CodiceRif = ""
                        Note = ""
                        Nome = ""
                        Email = ""
                    Else
                        ' Found: fields are read from the ThirdCursor2 record, each trimmed of
                        ' surrounding spaces.
                        PartitaIva = Trim(Apollo.ApolloAPI.sx_GetString("baa10innje")).Trim
                        Cognome = Trim(Apollo.ApolloAPI.sx_GetString("baa6nome").Trim)
                        Nome = Apollo.ApolloAPI.sx_GetString("baa13sesso").Trim
                        Indirizzo = Trim(Apollo.ApolloAPI.sx_GetString("baa12datnab").Trim)
                        Cap = Trim(Apollo.ApolloAPI.sx_GetString("baa11codfno").Trim)
                        Localita = Trim(Apollo.ApolloAPI.sx_GetString("baab6cogluo").Trim)
                        TipoSoggetto = Apollo.ApolloAPI.sx_GetString("baab7cincom").Trim
                        CodiceFiscale = Trim(Apollo.ApolloAPI.sx_GetString("baab5catnas"))
                        Provincia = Apollo.ApolloAPI.sx_GetString("baab9coddes").Trim
                        Descrizione = Apollo.ApolloAPI.sx_GetString("fordesfat").Trim
                        Nazione = Apollo.ApolloAPI.sx_GetString("baac0discuo").Trim
                        Telefono = Apollo.ApolloAPI.sx_GetString("baab8catres").Trim
                        Cellulare = Apollo.ApolloAPI.sx_GetString("bacell").Trim
                        Fax = Apollo.ApolloAPI.sx_GetString("bafax").Trim
                        Email = Apollo.ApolloAPI.sx_GetString("baemail").Trim
                        Pec = Apollo.ApolloAPI.sx_GetString("bapec").Trim
                        CodiceDest = Apollo.ApolloAPI.sx_GetString("bacoddest").Trim
                        Iban = Apollo.ApolloAPI.sx_GetString("baiban").Trim
                        Banca = Apollo.ApolloAPI.sx_GetString("babanca").Trim
                        Note = Apollo.ApolloAPI.sx_GetString("banote").Trim
                        ' TipoSoggetto "F" or "P" gives "S", any other value, including blank,
                        ' gives "N".
                        If TipoSoggetto = "F" Or TipoSoggetto = "P" Then
                            FlagPersona = "S"
                        Else
                            FlagPersona = "N"
                        End If
                        ' The province and code are copied for reference; in this method Riga does
                        ' not include them.
                        ProvRif = Provincia
                        CodiceRif = CodiceClifor
                    End If


                    ' ThirdCursor2 is still the selected area, so these client fields come from
                    ' that area, whether the seek found a record or not.
                    If FornitoreCliente = "C" Then

                        IndirizzoCli(0) = Apollo.ApolloAPI.sx_GetString("forind1").Trim
                        IndirizzoCli(1) = Apollo.ApolloAPI.sx_GetString("forind2").Trim
                        IndirizzoCli(2) = Apollo.ApolloAPI.sx_GetString("forind3").Trim
                        IndirizzoCli(3) = Apollo.ApolloAPI.sx_GetString("forind4").Trim

                        LocalitaCli(0) = Apollo.ApolloAPI.sx_GetString("forloc1").Trim
                        LocalitaCli(1) = Apollo.ApolloAPI.sx_GetString("forloc2").Trim
                        LocalitaCli(2) = Apollo.ApolloAPI.sx_GetString("forloc3").Trim
                        LocalitaCli(3) = Apollo.ApolloAPI.sx_GetString("forloc4").Trim

                        DescrizioneCli = Apollo.ApolloAPI.sx_GetString("clides").Trim
                        LocCorr = Apollo.ApolloAPI.sx_GetString("clicosapper_loc").Trim
                        ProvCorr = Apollo.ApolloAPI.sx_GetString("clicosapper_pro").Trim

                        PersonaCli(0) = Apollo.ApolloAPI.sx_GetString("forpeo1").Trim
                        PersonaCli(1) = Apollo.ApolloAPI.sx_GetString("forpser1").Trim

                        CapCli = Apollo.ApolloAPI.sx_GetString("clicap").Trim
                        ProvCli = Apollo.ApolloAPI.sx_GetString("clipro").Trim
                        CodWebCli = Apollo.ApolloAPI.sx_GetString("clicodiceweb").Trim
                        MailCli = Apollo.ApolloAPI.sx_GetString("clitelemail").Trim
                        CodInterCli = Apollo.ApolloAPI.sx_GetString("forcodinter").Trim
                        DescInterCli = Apollo.ApolloAPI.sx_GetString("fordiinter").Trim
                        DestWebCli = Apollo.ApolloAPI.sx_GetString("fordestwebF").Trim
                        CapAltCli = Apollo.ApolloAPI.sx_GetString("forcap").Trim
                        ProAltCli = Apollo.ApolloAPI.sx_GetString("forpro").Trim

                    End If

                    ' The supplier fields are read from the same area and field names as the
                    ' client ones, into separate variables.
                    If FornitoreCliente = "F" Then

                        DescrizioneFor = Apollo.ApolloAPI.sx_GetString("fordesfat").Trim

                        IndirizzoFor(0) = Apollo.ApolloAPI.sx_GetString("forind1").Trim
                        IndirizzoFor(1) = Apollo.ApolloAPI.sx_GetString("forind2").Trim
                        IndirizzoFor(2) = Apollo.ApolloAPI.sx_GetString("forind3").Trim
                        IndirizzoFor(3) = Apollo.ApolloAPI.sx_GetString("forind4").Trim

                        LocalitaFor(0) = Apollo.ApolloAPI.sx_GetString("forloc1").Trim
                        LocalitaFor(1) = Apollo.ApolloAPI.sx_GetString("forloc2").Trim
                        LocalitaFor(2) = Apollo.ApolloAPI.sx_GetString("forloc3").Trim
                        LocalitaFor(3) = Apollo.ApolloAPI.sx_GetString("forloc4").Trim

                        PersonaFor(0) = Apollo.ApolloAPI.sx_GetString("forpeo1").Trim
                        PersonaFor(1) = Apollo.ApolloAPI.sx_GetString("forpser1").Trim

                        CodInterFor = Apollo.ApolloAPI.sx_GetString("forcodinter").Trim
                        DescInterFor = Apollo.ApolloAPI.sx_GetString("fordiinter").Trim
                        DestWebFor = Apollo.ApolloAPI.sx_GetString("fordestwebF").Trim
                        CapFor = Apollo.ApolloAPI.sx_GetString("forcap").Trim
                        ProFor = Apollo.ApolloAPI.sx_GetString("forpro").Trim

                    End If

                    ' Per-record reset: the error text starts empty and each check below may
                    ' append one message ending in "; ".
                    Corretto = False
                    TrovatiDati = True
                    Errori = ""
                    ' Val reads a leading number, so "1" gives 1, while "F", "P" or blank give 0
                    ' and never meet the 1, 2 or 4 test below.
                    TipoNum = CInt(Val(TipoSoggetto))

                    ' The codice fiscale is checked only for Italian or blank nation and only when
                    ' it is not blank.
                    If (UCase(Nazione) = "IT" Or Trim(Nazione) = "") And Trim(CodiceFiscale) <> "" Then
                        CodUpper = UCase(Trim(CodiceFiscale))
                        Lunghezza = Len(CodUpper)
                        ContieneLettere = False
                        ' Stops at the first upper-case letter A–Z (codes 65–90) after UCase, so
                        ' one letter anywhere is enough.
                        For k = 1 To Lunghezza
                            Carattere = Mid(CodUpper, k, 1)
                            If Asc(Carattere) >= 65 And Asc(Carattere) <= 90 Then
                                ContieneLettere = True
                                Exit For
                            End If
                        Next
                        ' With letters the text returned by PIVACFtoAscii is appended as is; an
                        ' empty result adds no error.
                        If ContieneLettere Then
                            Errori &= AppHelpers.PIVACFtoAscii(CodiceFiscale)
                        Else
                            ' A code made only of non-letters is reported only for subject types
                            ' 1, 2 or 4; for example "12345678901" with type "1" gets "Codice
                            ' fiscale non alfanumerico; ".
                            If TipoNum = 1 Or TipoNum = 2 Or TipoNum = 4 Then
                                Errori &= "Codice fiscale non alfanumerico; "
                            End If
                        End If
                    End If

                    ' The partita IVA is checked only when present and, as above, only for Italian
                    ' or blank nation.
                    If PartitaIva <> "" And (UCase(Nazione) = "IT" Or Trim(Nazione) = "") Then
                        ' Any non-zero result from ControllaPIVACF is treated as a failed check.
                        If AppHelpers.ControllaPIVACF(PartitaIva, "IT") <> 0 Then
                            Errori &= "Partita IVA errata; "
                        End If
                    End If

                    ' A record is correct only when neither check appended anything.
                    If Errori = "" Then
                        Corretto = True
                    End If

                    ' Twenty values joined with tabs in the same order every time, the error text
                    ' last, matching the grid's 20 columns.
                    Riga = wKeyTipoPar & vbTab & CodiceClifor & vbTab & TipoSoggetto & vbTab & PartitaIva & vbTab & CodiceFiscale & vbTab & Cognome & vbTab & Nome & vbTab & Indirizzo & vbTab & Cap & vbTab & Localita & vbTab & Nazione & vbTab & Telefono & vbTab & Cellulare & vbTab & CodiceDest & vbTab & Iban & vbTab & Pec & vbTab & Fax & vbTab & Email & vbTab & Note & vbTab & Errori

                    ' Only records with at least one error and a code other than "0000" reach the
                    ' report.
                    If "0000" <> Trim(CodiceClifor) And Not Corretto Then

                        ' AppStampa starts empty, so a blank line goes before the first kept row
                        ' and before each kept row whose kind differs from the last kept one.
                        If FornitoreCliente <> AppStampa Then
                            OldListiniLotti.Add("")
                            AppStampa = FornitoreCliente
                        End If

                        OldListiniLotti.Add(Riga)

                        If Not VerificaPiva Then
                            Errori = ""
                        End If

                    End If

                End If


                ' The report table must be selected again before skipping, since ThirdCursor2 was
                ' selected for the seek.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

                Call Apollo.ApolloAPI.sx_Skip(1)
                ' A non-zero Eof ends the loop after the last record has been processed.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop


            ' All collected rows go into the grid in one call, after the title and the blank line.
            .AddItems(OldListiniLotti)

            ' These closing lines are labels only; no totals are computed for them in this method.
            .AddItem("Somma Variazioni di Saldo:")
            .AddItem("Legenda:")
            .AddItem("Note:")
            .AddItem("Importo Falsi Saldi Coperti: ")
            .AddItem("Importo Falsi Saldi non Coperti: ")
            .AddItem("Saldi Esistenti Negazionati: ")
            .AddItem("Saldi FINALI Negazionati: ")
            .AddItem("Saldi FINALI CONFORMI: ")

        End With

        ' Closes every open area before the export, so the tables have to be reopened by the
        ' batches on the next run.
        Apollo.ApolloAPI.sx_CloseAll()
        frmP.Close()


        ' GetTempFileName creates a unique .tmp file, which is removed; changing the extension
        ' gives a separate .xls path, which the export then creates.
        Dim FiletmpBase As String = IO.Path.GetTempFileName
        IO.File.Delete(FiletmpBase)
        Filetmp = FiletmpBase.Replace(".tmp", ".xls")

        ' The check report is written only to the temporary file built above; OutputPath plays no
        ' part here.
        ExcelExport.ExportGridToFile(Filetmp, GrigliaReport, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)


        ' The file is opened only if the export produced it; otherwise the method ends without a
        ' message.
        If IO.File.Exists(Filetmp) Then
            AppHelpers.OpenFileExternally(Filetmp, "")
        End If


    End Sub

    ''' <summary>
    ''' Writes every matching client or supplier, grouped by kind with a heading row for each group,
    ''' into the form's grid and exports it to OutputPath, returning the row count in NumeroRighe
    ''' and 0 or 1 in Esito.
    ''' </summary>
    Public Sub PopulateResultGrid(ByRef Esito As Object, ByVal SenzaMessaggio As Boolean, ByRef NumeroRighe As Integer, ByRef Conferma As Boolean)
        '------------------------------------------------------------------------------------------------------------------------
        'STAMPA VIDEO FLEXGRID della PARTITA IVA in CF SENZA P.IVA
        '------------------------------------------------------------------------------------------------------------------------

        Dim TitoloGruppo As String
        Dim ClientePartita As String
        Dim wCodice As String
        Dim Intestazione As Object
        Dim Riga As String
        Dim ProFor As String = ""
        Dim CapFor As String = ""
        Dim DestWebFor As String = ""
        Dim DescInterFor As String = ""
        Dim CodInterFor As String = ""
        Dim DescrizioneFor As String = ""
        Dim ProAltCli As String = ""
        Dim CapAltCli As String = ""
        Dim DestWebCli As String = ""
        Dim DescInterCli As String = ""
        Dim CodInterCli As String = ""
        Dim MailCli As String = ""
        Dim CodWebCli As String = ""
        Dim ProvCli As String = ""
        Dim CapCli As String = ""

        ' 0 means success; only the error handler at the end changes it to 1.
        Esito = 0

        Dim ProvCorr As String, LocCorr As String, DescrizioneCli As String, Email As String
        Dim Note As String, Nome As String, CodiceRif As String, ProvRif As String, FlagPersona As String, Banca As String, Iban As String, CodiceDest As String
        Dim Pec As String, Fax As String, Cellulare As String, Telefono As String, Nazione As String, Descrizione As String, Provincia As String
        Dim CodiceFiscale As String, TipoSoggetto As String, Localita As String, Cap As String, Indirizzo As String, Cognome As String, PartitaIva As String
        Dim ApAA12 As String, ApAA13 As String, ApAA10 As String
        Dim Ragione As String, Totale As String, PersonaCogn As String, PersonaNome As String, cf As String, TestoFornitore As String, wCheckType As String
        Dim FornitoreCliente As String, CodiceClifor As String, wKeyTipoPar As String
        Dim contEsclusi As Integer
        Dim AppStampa As String
        Dim PercOld As Integer, Perc As Integer, iProgS As Integer, TotalRecords As Integer

        Dim wStringa As String = Mid(wCodice + Space(7), 1, 7)
        Dim Conto As Integer = 0
        Dim wAArr As Short = 0

        Dim gArea As String = "fornito"
        Dim kArea As String = "fornito"

        ' Same preparation as the check report: unordered batch, header read from record 1,
        ' ordered batch, then the report table in "fortipo3" order.
        BatchRunner.RunUnorderedBatch("", True)

        Apollo.ApolloAPI.sx_Go(1)
        Dim wDitta As String = Apollo.ApolloAPI.sx_GetString("ditta").Trim
        Dim wCitta As String = Apollo.ApolloAPI.sx_GetString("azcitta").Trim
        Dim wInd4 As String = Apollo.ApolloAPI.sx_GetString("azind4").Trim
        Dim wInd3 As String = Apollo.ApolloAPI.sx_GetString("azind3").Trim
        Dim wInd2 As String = Apollo.ApolloAPI.sx_GetString("azind2").Trim
        Dim wInd1 As String = Apollo.ApolloAPI.sx_GetString("azind1").Trim
        Apollo.ApolloAPI.sx_Close()

        gArea = FromCode
        kArea = ToCode

        Dim frmP As New ProgressForm

        ' ClientePartita is never assigned in this method, so the label shows only the fixed text.
        frmP.labeltop.Text = "Creazione report in corso .. " + Trim(ClientePartita)
        frmP.Text = "Personal  Communication  "
        frmP.ProgressBar.Value = 1
        frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) + "%"


        frmP.Show()
        frmP.Refresh()

        '-- ALIMENTO TABELLA DI EXCEL
        BatchRunner.RunOrderedPageBatch("", True)
        BatchRunner.OpenReportTertiaryTable("", True)

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("fortipo3"))
        Apollo.ApolloAPI.sx_GoTop()
        ' The record count is the divisor for the progress percentage, as in the check report.
        TotalRecords = Apollo.ApolloAPI.sx_RecCount

        iProgS = 0
        Perc = 0
        PercOld = 0
        AppStampa = ""

        Dim PersonaCli(1) As String
        Dim LocalitaCli(3) As String
        Dim IndirizzoCli(3) As String
        Dim IndirizzoFor(3) As String
        Dim LocalitaFor(3) As String
        Dim PersonaFor(1) As String

        ' This is the form's own grid, so its contents remain on the form after the export.
        With flexGriglia

            ' Effettuo un dataGrid con carattere piccolo
            '
            Dim iFontSize As Integer
            ' Cells use size 8 and both header styles one point less, size 7.
            iFontSize = 8

            .SetGridStyle = 1 'GridStyle.FFGridStyleEXCEL

            'HEADER
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", iFontSize - 1)
            'RIGHE
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", iFontSize - 1)
            'CELLA
            .DefaultCellStyle.Font = New Font("Arial", iFontSize)
            ' Columns 0–32 are given widths below; data rows leave column 0 empty and start their
            ' values in column 1.
            .Cols = 33
            .Font = New System.Drawing.Font("Arial", iFontSize, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            ' Clear, the merge reset and a zero row count empty the grid so a second export does
            ' not append to the first.
            .RowCount = 0

            .ColWidth(0) = 20
            .ColWidth(1) = 100
            .ColWidth(2) = 400
            .ColWidth(3) = 30
            .ColWidth(4) = 140
            .ColWidth(5) = 180
            .ColWidth(6) = 350
            .ColWidth(7) = 80
            .ColWidth(8) = 300
            .ColWidth(9) = 60
            .ColWidth(10) = 70
            .ColWidth(11) = 70
            .ColWidth(12) = 170
            .ColWidth(13) = 100
            .ColWidth(14) = 150
            .ColWidth(15) = 150
            .ColWidth(16) = 150
            .ColWidth(17) = 400
            .ColWidth(18) = 150
            .ColWidth(19) = 170
            .ColWidth(20) = 70
            .ColWidth(21) = 100
            .ColWidth(22) = 100
            .ColWidth(23) = 150
            .ColWidth(24) = 160
            .ColWidth(25) = 130
            .ColWidth(26) = 130
            .ColWidth(27) = 120
            .ColWidth(28) = 120
            .ColWidth(29) = 120
            .ColWidth(30) = 120
            .ColWidth(31) = 120
            .ColWidth(32) = 120


            ' Columns 4, 5, 10, 14, 15, 16 and 18 are typed as text; by the heading below these
            ' hold partita IVA, codice fiscale, località, destination code, IBAN, PEC and notes.
            .ColDataType(4) = GetType(System.String)
            .ColDataType(5) = GetType(System.String)
            .ColDataType(10) = GetType(System.String)
            .ColDataType(14) = GetType(System.String)
            .ColDataType(15) = GetType(System.String)
            .ColDataType(16) = GetType(System.String)
            .ColDataType(18) = GetType(System.String)

            .ExtendLastCol = False

            .ScrollTrack = True

            .AllowUserToOrderColumns = False

            .AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None

            .AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 28
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'gestione attiva
            .ExtendLastCol = False
            ' Sorting is disabled so headings and separator lines stay above the rows of their
            ' group.
            For Each column As DataGridViewColumn In .Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            'fine gestione attiva


            If chkClienti.Checked And chkFornitori.Checked Then
                ' Same title choice as in the check report, here tested through CheckState for the
                ' clients box.
                .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA C.F.")
            Else
                If chkClienti.CheckState = CheckState.Checked Then
                    .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA PIVA: SOLO CLIENTI ")
                Else
                    .AddItem("ESTRAZIONE PARTITA IVA IN CF SENZA PIVA: SOLO FORNITORI ")
                End If
            End If

            ' Counts every data row added to RigheFatt; the final message and NumeroRighe report
            ' this count.
            contEsclusi = 0
            Dim RigheFatt As New List(Of String)
            Do
                Conto = Conto + 1
                iProgS = iProgS + 1
                ' On the first pass nothing is redrawn, as in the check report.
                If iProgS > 1 Or PercOld <> Perc Then

                    Perc = Int(iProgS / TotalRecords * 100)
                    If Perc = 0 Then
                        Perc = 1
                    End If

                    If Perc > 100 Then
                        Perc = 100
                    End If

                    ' The window is redrawn only when the percentage has moved by more than five
                    ' points: from 0 the redraws fall at 6, then at 12 or more, and so on.
                    If Perc > PercOld + 5 Then

                        frmP.ProgressBar.Maximum = 100
                        frmP.ProgressBar.Value = Perc
                        frmP.labeltop.Text = "Copia Archivi in corso .. " + Trim(ClientePartita)
                        frmP.labelfondo.Text = Str(Int(frmP.ProgressBar.Value / frmP.ProgressBar.Maximum * 100)) + "%"

                        frmP.Show()
                        frmP.Refresh()
                        PercOld = Perc
                    End If
                End If

                ' Reselected each pass because the seek below leaves ThirdCursor2 selected.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                wKeyTipoPar = Apollo.ApolloAPI.sx_GetString("fortipo3").Trim
                CodiceClifor = Trim(Apollo.ApolloAPI.sx_GetString("forcod").Trim)
                FornitoreCliente = Apollo.ApolloAPI.sx_GetString("fortipo").Trim
                wCheckType = Apollo.ApolloAPI.sx_GetDouble("fordecimre")
                TestoFornitore = Apollo.ApolloAPI.sx_GetDouble("csaldato")
                cf = Apollo.ApolloAPI.sx_GetString("ffcodfis").Trim
                PersonaNome = Apollo.ApolloAPI.sx_GetString("ffpeesnome").Trim
                PersonaCogn = Apollo.ApolloAPI.sx_GetString("ffpeopers").Trim
                Totale = Apollo.ApolloAPI.sx_GetDouble("fordecimri")
                Ragione = Apollo.ApolloAPI.sx_GetString("ffrsociale").Trim

                ApAA10 = Mid(wKeyTipoPar, 1, 1)
                ApAA13 = Mid(wKeyTipoPar, 2, 2)
                ApAA12 = Mid(wKeyTipoPar, 4, 4)

                ' Same filter as the check report: "C" only with clients checked, "F" only with
                ' suppliers checked.
                If (FornitoreCliente = "C" And chkClienti.CheckState = CheckState.Checked) Or (FornitoreCliente = "F" And chkFornitori.Checked = True) Then

                    Apollo.ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)


                    ' A zero result takes the not-found branch; the record still produces a row
                    ' with blank personal fields unless its code is "0000".
                    If Apollo.ApolloAPI.sx_Seek(wKeyTipoPar) = 0 Then
                        'NON TROVATO
                        If "0000" <> Trim(CodiceClifor) Then
                            MsgBox("ClifTest " + wKeyTipoPar + CodiceClifor, MsgBoxStyle.Exclamation, "Messaggio")
                        End If
                        ' Blanked so values from the previous record are not repeated in this row;
                        ' Email is handled separately just below.
                        PartitaIva = ""
                        Cognome = ""
                        Indirizzo = ""
                        Cap = ""
                        Localita = ""
                        TipoSoggetto = ""
                        CodiceFiscale = ""
                        Provincia = ""
                        Descrizione = ""
                        Nazione = ""
                        Telefono = ""
                        Cellulare = ""
                        Fax = ""
                        Pec = ""
                        CodiceDest = ""
                        Iban = ""
                        Banca = ""
                        FlagPersona = ""
                        ProvRif = ""
                        CodiceRif = ""
                        Nome = ""
                        Note = ""
                    Else
                        PartitaIva = Trim(Apollo.ApolloAPI.sx_GetString("baa10innje"))
                        Cognome = Trim(Apollo.ApolloAPI.sx_GetString("baa6nome"))
                        Indirizzo = Trim(Apollo.ApolloAPI.sx_GetString("baa12datnab"))
                        Cap = Trim(Apollo.ApolloAPI.sx_GetString("baa11codfno"))
                        Localita = Trim(Apollo.ApolloAPI.sx_GetString("baab6cogluo"))
                        TipoSoggetto = Trim(Apollo.ApolloAPI.sx_GetString("baab7cincom"))
                        CodiceFiscale = Trim(Apollo.ApolloAPI.sx_GetString("baab5catnas"))
                        Provincia = Trim(Apollo.ApolloAPI.sx_GetString("baab9coddes"))
                        Descrizione = Trim(Apollo.ApolloAPI.sx_GetString("fordesfat"))
                        Nazione = Trim(Apollo.ApolloAPI.sx_GetString("baac0discuo"))
                        Telefono = Trim(Apollo.ApolloAPI.sx_GetString("baab8catres"))
                        Cellulare = Trim(Apollo.ApolloAPI.sx_GetString("bacell"))
                        Fax = Trim(Apollo.ApolloAPI.sx_GetString("bafax"))
                        Pec = Trim(Apollo.ApolloAPI.sx_GetString("bapec"))
                        CodiceDest = Trim(Apollo.ApolloAPI.sx_GetString("bacoddest"))
                        Iban = Trim(Apollo.ApolloAPI.sx_GetString("baiban"))
                        Banca = Trim(Apollo.ApolloAPI.sx_GetString("babanca"))
                        Nome = Trim(Apollo.ApolloAPI.sx_GetString("baa13sesso"))
                        Note = Trim(Apollo.ApolloAPI.sx_GetString("banote"))
                        ' Starts at "N" and becomes "S" only for subject type "F" or "P".
                        FlagPersona = "N"
                        If TipoSoggetto = "F" Or TipoSoggetto = "P" Then
                            FlagPersona = "S"
                        End If
                        ProvRif = Provincia
                        CodiceRif = CodiceClifor
                    End If

                    ' Cleared for every record, so only clients can get an email value; suppliers
                    ' and records with another kind keep it empty.
                    Email = ""

                    If FornitoreCliente = "C" Then

                        IndirizzoCli(0) = Trim(Apollo.ApolloAPI.sx_GetString("forind1"))
                        IndirizzoCli(1) = Trim(Apollo.ApolloAPI.sx_GetString("forind2"))
                        IndirizzoCli(2) = Trim(Apollo.ApolloAPI.sx_GetString("forind3"))
                        IndirizzoCli(3) = Trim(Apollo.ApolloAPI.sx_GetString("forind4"))

                        LocalitaCli(0) = Trim(Apollo.ApolloAPI.sx_GetString("forloc1"))
                        LocalitaCli(1) = Trim(Apollo.ApolloAPI.sx_GetString("forloc2"))
                        LocalitaCli(2) = Trim(Apollo.ApolloAPI.sx_GetString("forloc3"))
                        LocalitaCli(3) = Trim(Apollo.ApolloAPI.sx_GetString("forloc4"))

                        DescrizioneCli = Trim(Apollo.ApolloAPI.sx_GetString("clides"))
                        LocCorr = Apollo.ApolloAPI.sx_GetString("clicosapper_loc").Trim
                        ProvCorr = Apollo.ApolloAPI.sx_GetString("clicosapper_pro").Trim

                        PersonaCli(0) = Apollo.ApolloAPI.sx_GetString("forpeo1").Trim
                        PersonaCli(1) = Apollo.ApolloAPI.sx_GetString("forpser1").Trim

                        CapCli = Apollo.ApolloAPI.sx_GetString("clicap").Trim
                        ProvCli = Apollo.ApolloAPI.sx_GetString("clipro").Trim
                        CodWebCli = Apollo.ApolloAPI.sx_GetString("clicodiceweb").Trim
                        MailCli = Apollo.ApolloAPI.sx_GetString("clitelemail").Trim
                        CodInterCli = Apollo.ApolloAPI.sx_GetString("forcodinter").Trim
                        DescInterCli = Apollo.ApolloAPI.sx_GetString("fordiinter").Trim
                        DestWebCli = Apollo.ApolloAPI.sx_GetString("fordestwebF").Trim
                        CapAltCli = Apollo.ApolloAPI.sx_GetString("forcap").Trim
                        ProAltCli = Apollo.ApolloAPI.sx_GetString("forpro").Trim

                        ' The client email is read from "formail" and passed through
                        ' DataHelper.DecodeField before it goes into the row.
                        Email = DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString("formail").Trim)

                    End If

                    If FornitoreCliente = "F" Then

                        DescrizioneFor = Trim(Apollo.ApolloAPI.sx_GetString("fordesfat"))

                        IndirizzoFor(0) = Apollo.ApolloAPI.sx_GetString("forind1").Trim
                        IndirizzoFor(1) = Apollo.ApolloAPI.sx_GetString("forind2").Trim
                        IndirizzoFor(2) = Apollo.ApolloAPI.sx_GetString("forind3").Trim
                        IndirizzoFor(3) = Apollo.ApolloAPI.sx_GetString("forind4").Trim

                        LocalitaFor(0) = Apollo.ApolloAPI.sx_GetString("forloc1").Trim
                        LocalitaFor(1) = Apollo.ApolloAPI.sx_GetString("forloc2").Trim
                        LocalitaFor(2) = Apollo.ApolloAPI.sx_GetString("forloc3").Trim
                        LocalitaFor(3) = Apollo.ApolloAPI.sx_GetString("forloc4").Trim

                        PersonaFor(0) = Apollo.ApolloAPI.sx_GetString("forpeo1").Trim
                        PersonaFor(1) = Apollo.ApolloAPI.sx_GetString("forpser1").Trim

                        CodInterFor = Apollo.ApolloAPI.sx_GetString("forcodinter").Trim
                        DescInterFor = Apollo.ApolloAPI.sx_GetString("fordiinter").Trim
                        DestWebFor = Apollo.ApolloAPI.sx_GetString("fordestwebF").Trim
                        CapFor = Apollo.ApolloAPI.sx_GetString("forcap").Trim
                        ProFor = Apollo.ApolloAPI.sx_GetString("forpro").Trim

                    End If

                    ' The leading tab leaves column 0 empty, so the group title in column 0 of the
                    ' heading row has no data under it and each label lines up with its value.
                    Riga = vbTab & wKeyTipoPar & vbTab & CodiceClifor & vbTab & TipoSoggetto & vbTab & PartitaIva & vbTab & CodiceFiscale & vbTab & Cognome & vbTab & Nome & vbTab & Indirizzo & vbTab & Cap & vbTab & Localita & vbTab & Nazione & vbTab & Telefono & vbTab & Cellulare & vbTab & CodiceDest & vbTab & Iban & vbTab & Pec & vbTab & Fax & vbTab & Note

                    ' Every record with a code other than "0000" is written; unlike the check
                    ' report there is no validation filter.
                    If "0000" <> Trim(CodiceClifor) Then

                        ' AppStampa starts empty, so a heading and a dashed line precede the first
                        ' row and each row whose kind differs from the previous written one.
                        If FornitoreCliente <> AppStampa Then
                            ' Only "C" and "F" records reach this point because of the filter
                            ' above, so TitoloGruppo is always set.
                            If FornitoreCliente = "C" Then
                                TitoloGruppo = "CLIENTI"
                            End If
                            If FornitoreCliente = "F" Then
                                TitoloGruppo = "FORNITORI"
                            End If
                            Intestazione = "ELENCO " & TitoloGruppo & ":"
                            ' The heading labels follow the row order: key, code, subject type,
                            ' partita IVA, codice fiscale and so on, with the extra fields and
                            ' "Indirizzi" after the notes.
                            Intestazione = Intestazione + vbTab + "Chiave" + vbTab + "Codice" + vbTab + "Tipo soggetto" + vbTab + "Partita IVA" + vbTab + "Codice fiscale" + vbTab + "Cognome" + vbTab + "Nome" + vbTab + "Indirizzo"
                            Intestazione = Intestazione + vbTab + "CAP" + vbTab + "Localita" + vbTab + "Nazione" + vbTab + "Telefono" + vbTab + "Cellulare" + vbTab + "Cod. destinatario"
                            Intestazione = Intestazione + vbTab + "IBAN" + vbTab + "PEC" + vbTab + "Fax" + vbTab + "Note" + vbTab + "forcodinter" + vbTab + "fordiinter" + vbTab + "fordestwebF" + vbTab + "forcap" + vbTab + "Email"
                            Intestazione = Intestazione + vbTab + "Indirizzi"
                            RigheFatt.Add(Intestazione)
                            RigheFatt.Add("----------")
                            AppStampa = FornitoreCliente
                        End If

                        ' Both kinds append the same layout, the four extra fields and email, then
                        ' four addresses, four localities, bank and province, taken from their own
                        ' variables.
                        If FornitoreCliente = "C" Then
                            Riga = Riga & vbTab & CodInterCli & vbTab & DescInterCli & vbTab & DestWebCli & vbTab & CapAltCli & vbTab & Email
                            Riga = Riga & vbTab & IndirizzoCli(0) & vbTab & IndirizzoCli(1) & vbTab & IndirizzoCli(2) & vbTab & IndirizzoCli(3) & vbTab & LocalitaCli(0) & vbTab & LocalitaCli(1) & vbTab & LocalitaCli(2) & vbTab & LocalitaCli(3) & vbTab & Banca & vbTab & ProvRif
                        End If

                        If FornitoreCliente = "F" Then
                            Riga = Riga & vbTab & CodInterFor & vbTab & DescInterFor & vbTab & DestWebFor & vbTab & CapFor & vbTab & Email
                            Riga = Riga & vbTab & IndirizzoFor(0) & vbTab & IndirizzoFor(1) & vbTab & IndirizzoFor(2) & vbTab & IndirizzoFor(3) & vbTab & LocalitaFor(0) & vbTab & LocalitaFor(1) & vbTab & LocalitaFor(2) & vbTab & LocalitaFor(3) & vbTab & Banca & vbTab & ProvRif
                        End If

                        ' Each written row increases contEsclusi, so NumeroRighe counts data rows,
                        ' not headings or separators.
                        RigheFatt.Add(Riga)
                        contEsclusi = contEsclusi + 1

                    End If

                End If


                ' The report table is reselected before skipping, since ThirdCursor2 is selected
                ' after the seek.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)


                Call Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop

            ' All areas are closed before the grid is filled, so the next run has to reopen the
            ' tables through the batches.
            Apollo.ApolloAPI.sx_CloseAll()

            ' The collected headings and rows are added in one call after the title line.
            .AddItems(RigheFatt)

            ' Repaints the form after the bulk add; the form is hidden when called through
            ' LaunchExport.
            Me.Refresh()

            ' The handler is active only from here on: errors raised earlier in this method go
            ' back to the caller instead.
            On Error GoTo ERRORNONPREVISTOesplosione1
            ' These closing lines are labels only; no values are computed for them here.
            .AddItem("")
            .AddItem("")
            .AddItem("Falsi Saldi Positivi (-) : Somma Variazioni di Saldo:")
            .AddItem("Riepilogo:")
            .AddItem("Note:")
            .AddItem("Importo Falsi Saldi Coperti: ")
            .AddItem("Importo Falsi Saldi non Coperti: ")
            .AddItem("Saldi Esistenti Negazionati: ")
            .AddItem("Saldi FINALI Negazionati: ")
            .AddItem("Saldi FINALI CONFORMI: ")
            .AddItem("")

            ' Writes the filled grid to the path the user chose; if this fails, the handler
            ' reports the error and execution continues after it.
            ExcelExport.ExportGridToFile(OutputPath, flexGriglia, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

        End With

        ' The progress window is closed only after the export has been attempted.
        frmP.Close()
        Me.Refresh()


        ' The count message is shown only when the caller does not ask for silence; LaunchExport
        ' passes False, so it appears after each export.
        If Not SenzaMessaggio Then
            MsgBox("Sono stati esclusi " & contEsclusi & " operazioni legate a Clienti/Fornitori CLIENTI/FORNITORI non appartenenti ad aziende .", MsgBoxStyle.Information, "Messaggio")

        End If


        ' Written back through the ByRef parameter; with a literal argument, as in LaunchExport,
        ' the value is not kept.
        NumeroRighe = contEsclusi

        ' Keeps the normal path from falling into the error handler below.
        Exit Sub

ERRORNONPREVISTOesplosione1:
        ' Marks the failure for the caller through Esito; ExportXlsButton_Click then skips its
        ' success message because ExitCode is not 0.
        Esito = 1
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Messaggio")

        ' Resume Next continues with the statement after the one that failed and clears Err, so
        ' the remaining steps still run.
        Resume Next

    End Sub

    ''' <summary>
    ''' Placement and colours are applied at Shown time, after the controls exist and are laid out.
    ''' </summary>
    Private Sub ExportForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' ApplyTheme is False by default and must be set by the caller before the form is shown to
        ' get this branch.
        If ApplyTheme Then

            ' La finestra Ë stata invocata dal programma ElencoOperazioniNonCorrispettivi="S"
            AppUtilities.PositionForm(Me, AppState.WindowStyle, AppState.ItemCount, False)

            'COLORAZIONI
            Me.BackColor = AppState.HeaderColor
            ' The fore colour of the controls switches to white only when IsDarkColor, called with
            ' 175, returns True for HeaderColor; otherwise the controls keep their own colours.
            If AppUtilities.IsDarkColor(AppState.HeaderColor, 175) = True Then
                AppUtilities.AutoForeColorControls(Me, Color.White, AppState.HeaderColor)
            End If
            'Fine Colorazioni

        Else
            ' La finestra  stata invocata direttamente
            AppUtilities.PositionForm(Me, 0, 0, True)
        End If
    End Sub
End Class
End Namespace
