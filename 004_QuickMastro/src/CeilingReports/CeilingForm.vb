' Shows a monthly ceiling summary for the chosen month in FlexGrid, and an editable table of the
' two preceding years' monthly totals in flexEsercizioPrec. Load fills the month picker, sets
' defaults and checks the previous-period DBF files to set flRielabora and related flags.
' cmdApplica fills FlexGrid through ReportBuilder, picking the builder by
' AppState.ReportFormatText, and then calls FillPreviousYearGrid. FillPreviousYearGrid stores the
' editable years in annoInCorso and annoPrec, and both the edit guard and cmdRegistraPrec read
' those fields, so saving depends on that grid having been filled first. Saving writes each
' editable row back to its monthly record and then re-runs cmdApplica to rebuild both grids.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Apollo
Imports QuickMastro
Imports SessionState
Imports App.Reporting
Imports Activation
Imports Data
Imports CsvSupport
Imports AmountTools
Imports ControlTheming
Imports Formatting

Namespace CeilingReports
''' <summary>
''' The form-level fields carry state between handlers: Load sets the file flags,
''' FillPreviousYearGrid sets the editable years, and the edit and save handlers read them.
''' </summary>
Friend Class CeilingForm
    Inherits System.Windows.Forms.Form

    Public MonthIndex As Short

    ''' <summary>
    ''' Set True in Load only when neither the invoice file nor the first credit-note file for the
    ''' previous period exists; in that case the rest of Load's file checks are skipped.
    ''' </summary>
    Private annoPrecDel As Boolean
    ''' <summary>
    ''' Set in Load from the first record of the previous-period invoice file, or set True when that
    ''' file is missing but the credit-note file exists.
    ''' </summary>
    Private ipFornitore As Boolean
    ''' <summary>
    ''' Holds the numeric value of Load's Scelta when ipFornitore is True, and 0 otherwise.
    ''' </summary>
    Private annoPrecAppoggio As Short
    ''' <summary>
    ''' Set True in Load when the type field of the second credit-note file is neither "XXX" nor
    ''' "DB"; FillPreviousYearGrid then opens last year's rows for editing.
    ''' </summary>
    Private flRielabora As Boolean
    ''' <summary>
    ''' annoInCorso and annoPrec each hold either a four-digit year whose rows may be edited and
    ''' saved, or the marker "*Fou", which no numeric year text can match.
    ''' </summary>
    Private annoInCorso As String
    Private annoPrec As String

    ''' <summary>
    ''' Clears both grids, so it must run before any rows are added. It sizes the form to the main
    ''' screen and styles both grids the same way. FlexGrid edits only programmatically and has no
    ''' fixed row, while flexEsercizioPrec edits on keystroke and keeps one fixed header row.
    ''' </summary>
    Private Sub SetupGrids()
        Dim formRect As Rectangle
        ' Leaves 60 pixels of the main screen's height uncovered; the width is then capped at
        ' 1600.
        Me.Height = (AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60)
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If
        formRect = AppUtilities.PositionForm(Me, 0, 0, True)

        ' Places the tab control 5 pixels below Frame1 so it follows the frame's current height.
        SSTabPlafond.Top = Frame1.Top + Frame1.Height + 5

        FlexGrid.Top = 55
        With FlexGrid
            Dim fontSize As Integer = 10
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("MS Sans Serif", fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("MS Sans Serif", fontSize - 1)
            .DefaultCellStyle.Font = New Font("MS Sans Serif", fontSize)
            ' The 4 columns are only a starting layout: Load reduces FlexGrid to 1 column and
            ' FillPreviousYearGrid sets flexEsercizioPrec to 5.
            .ColumnCount = 4
            .RowCount = 0
            .Clear()
            .ClearMergeCells(-1)
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .FixedRows = 0
            .FixedCols = 0
            .Cols = 4
            .RowCount = 0
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False

            .MultiSelect = False
            ' Together with FlexGrid_CellBeginEdit, which cancels every edit, this keeps the
            ' summary grid read-only for the user.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .OnEnterGoNextCol = True
            .ExtendLastCol = False
            ' Sorting is disabled so rows stay in the order they were written.
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        With flexEsercizioPrec
            Dim fontSize As Integer = 10
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("MS Sans Serif", fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("MS Sans Serif", fontSize - 1)
            .DefaultCellStyle.Font = New Font("MS Sans Serif", fontSize)
            .ColumnCount = 4
            .RowCount = 0
            .Clear()
            .ClearMergeCells(-1)
            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False
            .FixedRows = 1
            .FixedCols = 0
            .Cols = 4
            .RowCount = 0
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False

            .MultiSelect = False
            ' Typing starts an edit directly; flexEsercizioPrec_CellBeginEdit then decides which
            ' cells may actually be changed.
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .OnEnterGoNextCol = True
            .ExtendLastCol = False
            ' Sorting stays off because cmdRegistraPrec treats the rows above a row as the months
            ' before it.
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

    End Sub

    ''' <summary>
    ''' When checked, hides every row with text in column 14; when unchecked, shows those rows
    ''' again. Rows with an empty column 14 are never hidden. With an empty grid the box is
    ''' unticked, and the warning appears at most once per form instance, and only while the form is
    ''' visible.
    ''' </summary>
    Private Sub CheckSintetico_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckSintetico.CheckStateChanged
        ' A Static local keeps its value across calls, so the "nothing to show" message is not
        ' repeated.
        Static ctr As Boolean

        If FlexGrid.RowCount > 0 Then
            Dim ctrv As Boolean
            Dim i As Integer
            With FlexGrid
                If CheckSintetico.Checked = True Then
                    ctrv = True
                Else
                    ctrv = False
                End If
                For i = 0 To .RowCount - 1
                    If .TextMatrix(i, 14) <> "" Then
                        .RowHidden(i) = ctrv
                    End If
                Next
            End With
        Else
            If Not ctr And Me.Visible = True Then
                Call MsgBoxOverrides.MsgBox("Niente da visualizzare ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
                ctr = True
            End If
            ' Unticking the box here raises this handler again. That second pass finds ctr already
            ' set, or the form hidden, and Checked already False, so the recursion stops.
            CheckSintetico.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Ticking hides the cut-off date input. Unticking shows it and switches the summary view on,
    ''' which in turn runs CheckSintetico_CheckStateChanged.
    ''' </summary>
    Private Sub chkRielaboraPlafond_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRielaboraPlafond.CheckStateChanged

        If chkRielaboraPlafond.Checked = True Then
            lblRielabora.Visible = False
            txtDataNoElabora.Visible = False

        Else
            lblRielabora.Visible = True
            txtDataNoElabora.Visible = True
            CheckSintetico.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the first day of the chosen month from the combo item and lblAnno; for example, item
    ''' "03 - MARZO" with year "2024" gives "01/03/2024". The partial flag is the inverse of
    ''' chkRielaboraPlafond. A builder result of True means continue; False leaves the handler
    ''' early.
    ''' </summary>
    Private Sub cmdApplica_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApplica.Click
        Dim rielabora As Boolean
        Dim elaboraParziale As Boolean
        Dim dataNoElabora As String
        Dim mese As String
        Dim Errore As Boolean
        ' SelectedIndex must point at a valid item; Load sets it to the current month.
        Dim mesestringa As String = CStr(cmbMesePlafond.Items.Item(cmbMesePlafond.SelectedIndex))

        ' Appending two spaces before taking two characters guarantees a two-character month part
        ' even for a shorter item.
        mese = "01/" & Mid(mesestringa & Space(2), 1, 2) & "/" & lblAnno.Text

        dataNoElabora = txtDataNoElabora.Text
        FlexGrid.Clear()
        FlexGrid.RowCount = 0

        If chkRielaboraPlafond.Checked = True Then
            elaboraParziale = False
        Else
            elaboraParziale = True
        End If
        rielabora = True
        Errore = False

        ' The tab control stays hidden while the grid fills. If a builder returns False, the early
        ' exit leaves it hidden until a later run succeeds.
        SSTabPlafond.Visible = False
        If AppState.ReportFormatText = "XXX" Then
            Errore = ReportBuilder.FillMonthlySummaryExtended(elaboraParziale, mese, dataNoElabora, FlexGrid, Me, rielabora)
            If Errore = True Then
            Else
                Exit Sub
            End If

            Call FillPreviousYearGrid()
            'RIPRISTINO VISTA SINTETICA
            CheckSintetico.Checked = True
            ' Setting Checked to True raises no event when the box is already checked. Calling the
            ' handler directly applies the summary filter to the freshly built rows in both cases.
            Call CheckSintetico_CheckStateChanged(CheckSintetico, New System.EventArgs())
        End If
        If AppState.ReportFormatText = "DB" Then
            Errore = ReportBuilder.FillMonthlySummary(elaboraParziale, mese, dataNoElabora, FlexGrid, Me, rielabora)
            If Errore = True Then
            Else
                Exit Sub
            End If

            Call FillPreviousYearGrid()
            'RIPRISTINO VISTA SINTETICA
            CheckSintetico.Checked = True
            Call CheckSintetico_CheckStateChanged(CheckSintetico, New System.EventArgs())
        End If

        ' This is also reached when ReportFormatText is neither "XXX" nor "DB"; FlexGrid is then
        ' shown empty, because it was cleared above.
        SSTabPlafond.Visible = True
        FlexGrid.Visible = True
        flexEsercizioPrec.Visible = True
    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' Opens the help page "plafond.htm" as a modal dialog.
        Dim frm As New frm_HELP()
        frm.SetInfo("plafond.htm")
        frm.ShowDialog()
        frm.Close()
    End Sub

    ''' <summary>
    ''' Runs only when the "EXCELSHEETQTES" license check passes and FlexGrid has rows; otherwise it
    ''' does nothing. It prints FlexGrid only, using the selected tab's caption as the page header
    ''' and company fields from record 1 of the current Apollo table for the footers.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrint.Click
        If LicenseChecks.IsFieldEditable("EXCELSHEETQTES", False) And FlexGrid.RowCount > 0 Then
            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Dim CampoAzienda As String = ApolloAPI.sx_GetString("AZIENDA").Trim()
            Dim CampoIndirizzo As String = ApolloAPI.sx_GetString("INDIRIZZO").Trim()
            Dim CampoCAP As String = ApolloAPI.sx_GetString("CAP").Trim()
            Dim CampoCitta As String = ApolloAPI.sx_GetString("CITTA").Trim()
            Dim CampoProv As String = ApolloAPI.sx_GetString("PROV").Trim()
            Dim CampoNAZIONE As String = ApolloAPI.sx_GetString("NAZIONE").Trim()
            Dim CampoCodiceUtente As String = ApolloAPI.sx_GetString("CODUTENTE").Trim()
            Dim CampoCodImpresa As String = ApolloAPI.sx_GetString("COD_IMP").Trim()
            Dim CampoNote As String = ApolloAPI.sx_GetString("NOTE").Trim()
            ' The table is closed before the print job starts; every value needed for the page
            ' layout is already copied into locals.
            ApolloAPI.sx_Close()

            Dim intestazione As String = " " & CampoCAP & " " & CampoIndirizzo & " " & CampoCitta & " " & CampoProv & " " & CampoNAZIONE

            Dim stringaStampa As Boolean = True
            Dim Report As Integer = 1

            Dim headerLeft As String = ""
            Dim SubTitolo As String = ""
            Dim footerCentro As String = ""
            Dim footerleft As String = ""
            Dim footerRight As String = ""

            ' For example, company "Rossi", city "Milano" and province "MI" give the footer "Rossi
            ' -  Milano MI".
            footerleft = Trim(CampoAzienda) & "  -  " & Trim(CampoCitta) & " " & CampoProv

            SubTitolo = SSTabPlafond.SelectedTab.Text

            footerCentro = "Dal " & CampoIndirizzo & " al " & CampoCAP & " "
            Dim objCelle As ClassPrintGriglia
            objCelle = New ClassPrintGriglia(FlexGrid, stringaStampa, Nothing, Report, "")
            objCelle.pubHeaderLeft = headerLeft
            objCelle.pubHeaderMiddle = SubTitolo
            objCelle.pubFooterMiddle = footerCentro
            objCelle.pubFooterLeft = footerleft
            objCelle.pubFooterRight = footerRight
            objCelle.Print(True)
        Else
        End If


    End Sub

    ''' <summary>
    ''' Uses the same license and non-empty-grid gate as printing. The suggested file name is
    ''' DefaultFileName, an underscore and the day, month and year taken from WorkingDate; for
    ''' example, "05/03/2024" gives the suffix "_05032024".
    ''' </summary>
    Private Sub cmdXLS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
        If LicenseChecks.IsFieldEditable("EXCELSHEETQTES", False) And FlexGrid.RowCount > 0 Then

            Dim objSaveFileDialog As New SaveFileDialog()
            Dim Risultato As DialogResult

            objSaveFileDialog.DefaultExt = "xls"
            objSaveFileDialog.Filter = "File Excel(*.xls)|*.xls"
            objSaveFileDialog.FileName = AppState.DefaultFileName & "_" & Mid(AppState.WorkingDate, 1, 2) & Mid(AppState.WorkingDate, 4, 2) & Mid(AppState.WorkingDate, 7, 4)

            ' From here on, a runtime error does not stop the handler; execution resumes at the
            ' next statement, so a failure in the dialog or the export shows no error message.
            On Error Resume Next
            Risultato = objSaveFileDialog.ShowDialog()
            If Risultato = DialogResult.OK And (objSaveFileDialog.FileName.Trim <> "") Then
                ' The follow-up question to open the file appears only when ExportGridToFile
                ' returns True.
                If ExcelExport.ExportGridToFile(objSaveFileDialog.FileName, FlexGrid, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                    If MsgBoxOverrides.MsgBox("File esportato correttamente." & Chr(10) & "Si desidera visualizzare il documento?",
               MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "QuickMastro") = MsgBoxResult.Yes Then
                        Call AppHelpers.OpenFileExternally(objSaveFileDialog.FileName, "")
                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Both year fields start as the marker, so cmdRegistraPrec refuses to save until
    ''' FillPreviousYearGrid has run. lblAnno takes characters 7–10 of CurrentDateTimeText, the year
    ''' in a dd/mm/yyyy text.
    ''' </summary>
    Private Sub CeilingForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        annoInCorso = "*Fou"
        annoPrec = "*Fou"
        lblAnno.Text = Mid(AppState.CurrentDateTimeText, 7, 4)
        Dim tipoArchivio As String
        Dim NoteCreditoVuoto As Integer
        Dim noFattura As String
        Dim FattureVuoto As Integer
        Dim FileNoteCredito1 As String
        Dim FileNoteCredito As String
        Dim FileFatture As String
        Dim Scelta As String
        Dim Mesestringa As String
        Dim operazionePositiva As Boolean

        'imposto la scelta del periodo a mese corrente
        With cmbMesePlafond
            .Items.Add("01 - GENNAIO")
            .Items.Add("02 - FEBBRAIO")
            .Items.Add("03 - MARZO")
            .Items.Add("04 - APRILE")
            .Items.Add("05 - MAGGIO")
            .Items.Add("06 - GIUGNO")
            .Items.Add("07 - LUGLIO")
            .Items.Add("08 - AGOSTO")
            .Items.Add("09 - SETTEMBRE")
            .Items.Add("10 - OTTOBRE")
            .Items.Add("11 - NOVEMBRE")
            .Items.Add("12 - DICEMBRE")
        End With
        Mesestringa = "01/" & Mid(AppState.CurrentDateTimeText, 4, 2) & lblAnno.Text
        ' Selects the current month; for example, "15/03/2024" gives Val("03") - 1 = 2, the item
        ' "03 - MARZO".
        cmbMesePlafond.SelectedIndex = CInt(Val(Mid(AppState.CurrentDateTimeText, 4, 2)) - 1)
        SSTabPlafond.TabPages.Item(0).Text = "Anno in Corso"

        FlexGrid.RowCount = 0
        ' SetupGrids clears the grids, so it runs before the placeholder rows are added.
        Call SetupGrids()
        chkRielaboraPlafond.Checked = False
        ' The checkbox is already False, so no event fires and the handler is called directly. It
        ' ticks CheckSintetico on an empty grid while the form is not yet visible, so no message
        ' appears and the summary box ends up unticked.
        Call chkRielaboraPlafond_CheckStateChanged(chkRielaboraPlafond, New System.EventArgs())
        ' Shows a one-column placeholder of three rows, the middle one carrying a message, until
        ' cmdApplica fills the grid.
        With FlexGrid
            .ColWidth(0) = 1200
            .Cols = 1
            .Font = VB6.FontChangeName(.Font, "MS Sans Serif")
            .Font = VB6.FontChangeSize(.Font, 12)
            .Font = VB6.FontChangeBold(.Font, False)
            .AddItem("", -1)
            .AddItem("Nessun documento da elaborare...", -1)
            .AddItem("", -1)
        End With
        ' Defaults the cut-off date to 1 January of the year in characters 7–10 of
        ' AppState.CurrencySymbol. CeilingForm_Activated overwrites it when the format is "XXX".
        txtDataNoElabora.Text = "01/01/" & Val(Mid(AppState.CurrencySymbol, 7, 4)).ToString("0000")

        flRielabora = False
        operazionePositiva = True
        ' Takes characters 9–10 as a number, subtracts one and pads to two digits; for example,
        ' "24" becomes "23". An input of "00" would give "-01".
        Scelta = (Val(Mid(AppState.CurrencySymbol, 9, 2)) - 1).ToString("00")

        ' The three file names share the client prefix and the Scelta suffix, and differ only in
        ' the middle text.
        FileFatture = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportBodyText & Scelta & ".DBF"
        FileNoteCredito = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Scelta & ".DBF"
        FileNoteCredito1 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & Scelta & ".DBF"
        annoPrecDel = False

        ' When both files are missing, ipFornitore and annoPrecAppoggio keep their default values
        ' of False and 0.
        If Not File.Exists(FileFatture) And Not File.Exists(FileNoteCredito) Then
            annoPrecDel = True
        End If

        If annoPrecDel = False Then
            If File.Exists(FileFatture) Then
                ' A return of 0 is reported as an empty file, but processing still continues and
                ' reads record 1.
                FattureVuoto = BatchRunner.TryOpenUniqueFile(FileFatture, "0", "1")
                If FattureVuoto = 0 Then
                    Call MsgBoxOverrides.MsgBox("File: " & FileFatture & " vuoto." & "Mese numero " & Scelta, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
                    operazionePositiva = False
                End If

                ApolloAPI.sx_Go(1)
                noFattura = ApolloAPI.sx_GetString("*Fou")
                ApolloAPI.sx_Close()
                ' The flag field is compared with the literal text "True".
                If noFattura = "True" Then
                    ipFornitore = True
                    annoPrecAppoggio = CShort(Val(Scelta))
                Else
                    ipFornitore = False
                    annoPrecAppoggio = 0
                End If
                If File.Exists(FileNoteCredito1) Then
                    NoteCreditoVuoto = BatchRunner.TryOpenUniqueFile(FileNoteCredito1, "0", "1")
                    If NoteCreditoVuoto = 0 Then
                        Call MsgBoxOverrides.MsgBox("File: " & FileNoteCredito1 & " vuoto." & "Mese numero " & Scelta, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
                        operazionePositiva = False
                    End If
                    ApolloAPI.sx_Go(1)
                    tipoArchivio = ApolloAPI.sx_GetString("*Fou").Trim()
                    ' Any archive type other than "XXX" or "DB" marks last year for reworking.
                    If tipoArchivio <> "XXX" And tipoArchivio <> "DB" Then flRielabora = True
                    ApolloAPI.sx_Close()
                End If
            Else
                ' Reached when the invoice file is missing but the credit-note file exists.
                ipFornitore = True
                annoPrecAppoggio = CShort(Val(Scelta))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills flexEsercizioPrec with 24 rows: January to December of two years back, then of last
    ''' year. Each row comes from the record numbered by its month in that year's file, and a month
    ''' whose file is missing shows zeros. Rows of the editable years are coloured green and all
    ''' others maroon.
    ''' </summary>
    Public Sub FillPreviousYearGrid()
        Dim riga As String
        Dim fileMese As String
        Dim Scelta As String
        Dim MESEStringa As String
        Dim mese As String
        Dim i As Integer
        Dim xx As Integer
        Dim FileNoteCredito2 As String
        Dim FileFatture2 As String
        Dim FileNoteCredito As String
        Dim FileFatture As String
        ' dataEsercizio is read as a date text: characters 7–10 hold the four-digit year and
        ' characters 9–10 the two-digit year.
        Dim dataEsercizio As String = AppState.CurrencyCode
        Dim Totale_Generale_Import As Decimal
        Dim Qtytot As Decimal
        Dim Totale_Generale_Imponib As Decimal
        Dim Totale_Max As Decimal

        With flexEsercizioPrec
            .RowCount = 0
            .Cols = 5
            .ColWidth(0) = 100
            .ColWidth(1) = 160
            .ColWidth(2) = 160
            .ColWidth(3) = 160
            .ColWidth(4) = 160
            ' Last year becomes editable when flRielabora is set or when both of last year's files
            ' are missing. For example, year "2024" gives annoInCorso "2023"; the "00" format
            ' keeps all four digits.
            FileFatture = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & (Val(Mid(AppState.CurrencyCode, 9, 2)) - 1).ToString("00") & ".DBF"
            FileNoteCredito = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.WebsiteUrl & (Val(Mid(AppState.CurrencyCode, 9, 2)) - 1).ToString("00") & ".DBF"
            If flRielabora Or (Not File.Exists(FileFatture) And Not File.Exists(FileNoteCredito)) Then
                annoInCorso = (Val(Mid(AppState.CurrencyCode, 7, 4)) - 1).ToString("00")
            Else
                annoInCorso = "*Fou"
            End If
            ' Two years back becomes editable only when both of its files are missing; flRielabora
            ' plays no part here.
            FileFatture2 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportSourceText & (Val(Mid(AppState.CurrencyCode, 9, 2)) - 2).ToString("00") & ".DBF"
            FileNoteCredito2 = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.WebsiteUrl & (Val(Mid(AppState.CurrencyCode, 9, 2)) - 2).ToString("00") & ".DBF"
            If Not File.Exists(FileFatture2) AndAlso Not File.Exists(FileNoteCredito2) Then
                annoPrec = (Val(Mid(AppState.CurrencyCode, 7, 4)) - 2).ToString("00")
            Else
                annoPrec = "*Fou"
            End If

            .HeaderTextValue(0, "Mese")
            .HeaderTextValue(1, "Fatturato")
            .HeaderTextValue(2, "Imponibile")
            .HeaderTextValue(3, "Fatto Max")
            .HeaderTextValue(4, "Plafond")
            .ColAlignment(0) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .ColAlignment(1) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight

            .FixedRows = 1

            ' xx runs from 2 down to 1 so the older year comes first, keeping all 24 rows in month
            ' order, as the running total in cmdRegistraPrec requires.
            For xx = 2 To 1 Step -1
                For i = 1 To 12
                    ' For example, with year 2024, xx = 2 and i = 3 give "01/03/2022".
                    mese = "01/" & i.ToString("00") & "/" & (Val(Mid(dataEsercizio, 7, 4)) - xx).ToString("0000")
                    Qtytot = 0
                    Totale_Generale_Import = 0
                    Totale_Generale_Imponib = 0
                    Totale_Max = 0
                    MESEStringa = Mid(mese, 7, 4)
                    Scelta = Mid(mese, 4, 2)
                    fileMese = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(MESEStringa, 3, 2)
                    If File.Exists(fileMese & ".DBF") Then
                        BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(fileMese, "0", "1"))
                        ApolloAPI.sx_Go(CInt(Val(Scelta)))
                        Qtytot = ApolloAPI.sx_GetDouble("r_fle.QTA_TOT")
                        Totale_Generale_Import = ApolloAPI.sx_GetDouble("r_fle.TOT_DOC_IMP")
                        Totale_Generale_Imponib = ApolloAPI.sx_GetDouble("r_fle.TOT_DOC_NIMP")
                        Totale_Max = ApolloAPI.sx_GetDouble("r_fle.IMP_MASSIMO")
                        ' All tables are closed after each month, so the next month opens its file
                        ' again.
                        ApolloAPI.sx_CloseAll()
                    End If
                    Dim clsVB As New DateFormatter
                    ' Column order is date, TOT_DOC_IMP, TOT_DOC_NIMP, IMP_MASSIMO, QTA_TOT,
                    ' matching the headers set above; cmdRegistraPrec writes the columns back in
                    ' this same mapping.
                    riga = mese & vbTab & clsVB.Format(Totale_Generale_Import, "Currency") & vbTab & clsVB.Format(Totale_Generale_Imponib, "Currency") & vbTab & clsVB.Format(Totale_Max, "Currency") & vbTab & clsVB.Format(Qtytot, "Currency")
                    .AddItem(riga, -1)
                    MESEStringa = Mid(mese, 7, 4)
                    ' Green marks rows that flexEsercizioPrec_CellBeginEdit allows to be edited
                    ' and that cmdRegistraPrec saves.
                    If MESEStringa = annoInCorso Or MESEStringa = annoPrec Then
                        .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = System.Drawing.ColorTranslator.FromOle(RGB(22, 116, 50))
                    Else
                        .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.Maroon
                    End If
                Next i
            Next xx
        End With
    End Sub

    ''' <summary>
    ''' Saves each row whose year is annoInCorso or annoPrec and whose yearly file exists. It writes
    ''' the four edited amounts and a twelve-month running total of column 1 into that month's
    ''' record, then commits. Rows of other years, and rows whose file is missing, are skipped
    ''' without notice.
    ''' </summary>
    Private Sub cmdRegistraPrec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegistraPrec.Click
        Dim appoggioTot As Decimal
        Dim j As Integer
        Dim Tot_Fatturato_prec As Decimal
        Dim imponibile_limite As Decimal
        Dim imponibile As Decimal
        Dim fatturato As Decimal
        Dim sPlafond As String
        Dim sLimite As String
        Dim sImponibile As String
        Dim sFatturato As String
        Dim nMese As String
        Dim fileFatture As String
        Dim anno As String
        Dim mesepres As String
        Dim k As Integer
        Dim cmese As String
        Dim fa As Decimal
        Dim imponibile_plafond As Decimal
        Dim fo As Decimal
        Dim fpla As Decimal

        With flexEsercizioPrec
            ' With both years at the marker no row can be saved, so the handler stops before the
            ' grid refresh.
            If annoInCorso = "*Fou" And annoPrec = "*Fou" Then
                Call MsgBoxOverrides.MsgBox("Il file dei saldi non è stato trovato, IMPOSSIBILE IMPOSTARE IL PLAFOND ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
                Exit Sub
            End If
            ' Row 0 is first checked as a date here. The loop starts at row 0, so row 0 is
            ' written and counted in running totals like any other row.
            cmese = Trim(.TextMatrix(0, 0))
            If Not IsDate(cmese) Then
                Call MsgBoxOverrides.MsgBox("Data non corretta: <" & cmese, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "QuickMastro")
            Else
                k = 0
                Do While k <= .RowCount - 1
                    mesepres = Trim(.TextMatrix(k, 0))
                    anno = Mid(mesepres, 7, 4)
                    If IsDate(mesepres) And mesepres <> "" And (anno = annoInCorso Or anno = annoPrec) Then
                        imponibile_plafond = 0
                        fa = 0
                        fo = 0
                        fpla = 0
                        fileFatture = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(anno, 3, 2)
                        ' Dir returns an empty string when the file is absent, which skips the
                        ' row.
                        If Dir(fileFatture & ".DBF", FileAttribute.Normal) <> "" Then
                            BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(fileFatture, "0", "1"))
                            nMese = Mid(mesepres, 4, 2)
                            ApolloAPI.sx_Go(CInt(Val(nMese)))
                            sFatturato = .TextMatrix(k, 1)
                            sImponibile = .TextMatrix(k, 2)
                            sLimite = .TextMatrix(k, 3)
                            sPlafond = .TextMatrix(k, 4)
                            ' Each amount is normalized and then parsed with Val, which reads only
                            ' the leading numeric part, so unparsable text becomes 0.
                            fatturato = CDec(Val(AmountFormatter.NormalizeDecimalText(sFatturato)))
                            imponibile = CDec(Val(AmountFormatter.NormalizeDecimalText(sImponibile)))
                            imponibile_limite = CDec(Val(AmountFormatter.NormalizeDecimalText(sLimite)))
                            imponibile_plafond = CDec(Val(AmountFormatter.NormalizeDecimalText(sPlafond)))
                            Tot_Fatturato_prec = 0
                            ' The running total sums column 1 of up to twelve rows directly above
                            ' row k, which are the twelve previous months because the grid lists
                            ' the months in order. The k - j >= 0 test stops at row 0. For example,
                            ' k = 14 sums rows 2 to 13, while k = 3 sums only rows 2, 1 and 0.
                            For j = 1 To 12
                                If k - j >= 0 Then
                                    Dim valoreMese As String = .TextMatrix(k - j, 1)
                                    appoggioTot = CDec(Val(AmountFormatter.NormalizeDecimalText(valoreMese)))
                                    Tot_Fatturato_prec = Tot_Fatturato_prec + appoggioTot
                                End If
                            Next
                            ' These fields mirror the columns read in FillPreviousYearGrid, so
                            ' saved values come back in the same columns on refresh.
                            ApolloAPI.sx_PutDouble("r_fle.TOT_DOC_IMP", CDbl(fatturato))
                            ApolloAPI.sx_PutDouble("r_fle.TOT_DOC_NIMP", CDbl(imponibile))
                            ApolloAPI.sx_PutDouble("r_fle.QTA_TOT", CDbl(imponibile_plafond))
                            ApolloAPI.sx_PutDouble("r_fle.IMP_MASSIMO", CDbl(imponibile_limite))
                            ' Stores the total of up to twelve previous months computed above.
                            ApolloAPI.sx_PutDouble("r_plafond.imp_fatturato_prec", CDbl(Tot_Fatturato_prec))
                            ApolloAPI.sx_Commit()
                            ApolloAPI.sx_CloseAll()
                        End If
                    End If
                    k = k + 1
                Loop
            End If
        End With
        ' The refresh also runs after the invalid-date message, rebuilding FlexGrid and
        ' flexEsercizioPrec from the files.
        Call cmdApplica_Click(cmdApplica, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Column 0, the month date, is never editable. Columns 1–4 are editable only on rows whose
    ''' year equals annoInCorso or annoPrec. A refused edit is cancelled and the current cell moves
    ''' to (0,0); any failure in that move is ignored.
    ''' </summary>
    Private Sub flexEsercizioPrec_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexEsercizioPrec.CellBeginEdit

        Dim sMese As String
        Dim cMese As String
        If eventArgs.ColumnIndex < 1 Then
            eventArgs.Cancel = True
            Try
                flexEsercizioPrec.CurrentCell = flexEsercizioPrec.Item(0, 0)
            Catch ex As Exception
            End Try
        Else
            cMese = flexEsercizioPrec.TextMatrix(eventArgs.RowIndex, 0)
            ' Characters 7–10 of the row's date are its year.
            sMese = Mid(cMese, 7, 4)
            If sMese <> annoInCorso And sMese <> annoPrec Then
                Call MsgBoxOverrides.MsgBox("Mese <" & cMese & "> non attivo, non è possibile modificare i dati ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "QuickMastro")
                eventArgs.Cancel = True
                Try
                    flexEsercizioPrec.CurrentCell = flexEsercizioPrec.Item(0, 0)
                Catch ex As Exception
                End Try
            End If
        End If

    End Sub

    Private Sub CeilingForm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape closes the form; a null character is marked as handled.
        If eventArgs.KeyChar = ChrW(27) Then Me.Close()
        If eventArgs.KeyChar = ChrW(0) Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Replaces characters 9–10 with AppState.ClientNote and keeps the first eight; for example,
    ''' "01/01/2023" with "24" becomes "01/01/2024". Cancel is read and written back unchanged, so
    ''' validation never keeps the focus here.
    ''' </summary>
    Private Sub txtDataNoElabora_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataNoElabora.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim s As String
        s = txtDataNoElabora.Text
        If Mid(s, 9, 2) <> AppState.ClientNote Then txtDataNoElabora.Text = Mid(s, 1, 8) & AppState.ClientNote
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Runs each time the form is activated. In "XXX" mode this resets and disables the cut-off
    ''' date every time; "DB" mode only changes the captions.
    ''' </summary>
    Private Sub CeilingForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If AppState.ReportFormatText = "DB" Then
            lblTipoPlafond.Text = "Fornitore Anno Corrente"
            SSTabPlafond.TabPages.Item(0).Text = "Fornitore Anno Corrente"
        End If

        If AppState.ReportFormatText = "XXX" Then
            SSTabPlafond.TabPages.Item(0).Text = "Tipo Plafond"
            ' The date is 1 January of the year in characters 7–10 of AppState.CurrencyCode.
            Dim flText As String = "01/01/" & Val(Mid(AppState.CurrencyCode, 7, 4)).ToString("0000")
            lblTipoPlafond.Text = "Tipo Plafond"
            txtDataNoElabora.CtlEnabled = False
            txtDataNoElabora.Text = flText
        End If

    End Sub

    ''' <summary>
    ''' Cancels every edit, so FlexGrid stays read-only even though its ReadOnly property is False.
    ''' </summary>
    Private Sub FlexGrid_CellBeginEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexGrid.CellBeginEdit
        eventArgs.Cancel = True
    End Sub
End Class
End Namespace
