' Builds the options form for the XBRL export, wires its buttons and checkboxes, and starts the
' export. The constructor styles and sizes several grids and frames, then calls ResizeFormAndGrids
' once for the final layout. A checkbox hides or shows a block of FlexPrint rows between two
' heading rows. The delete and view buttons both map ExportMode ("NI", "I" or "CDR") to one of
' three AppState paths and keep cmdControlloXBRL visible only while that file exists. The proceed
' button compares two day-month-year strings and asks for confirmation before calling
' ExportReport.
Imports System.IO
Imports QuickMastro
Imports SessionState

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    Public WithEvents imgEmpty As System.Windows.Forms.PictureBox
    Public WithEvents XlsExportButton As System.Windows.Forms.Button
    Public WithEvents PdfExportButton As System.Windows.Forms.Button
    Public WithEvents dgwRendiconto As UC_FLEXGRID.UC_DataGridView
    Public WithEvents chkDettaglioRF As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' VB bounds are inclusive, so this holds 1501 by 3 strings and _cellValues holds 201 by 9.
    ''' </summary>
    Private _gridData(1500, 2) As String
    Private _cellValues(200, 8) As String

    Public ShowXbrlTags As Boolean = False
    ''' <summary>
    ''' HideXbrlFrame sets this to True; nothing in this class sets it back to False.
    ''' </summary>
    Public ShowAlerts As Boolean = False


    ''' <summary>
    ''' Styles every grid and frame before any data is loaded, so the row counts set here start each
    ''' grid empty.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        InitializeComponent()

        Dim i As Integer

        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        AmountTools.AppHelpers.StyleStatusBar(StatusBar1)

        lblALERT.Text = ""
        HasChanges = False

        ' flexOrdinario gets no rows here; its columns are configured further down.
        flexOrdinario.RowCount = 0

        With FlexPrint
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SetGridStyle = 2
            .IsNewTable = True
            .RowCount = 0
            .Cols = 9
            ' Columns 6 to 8 of the nine are hidden, and the column header row is not shown.
            .set_ColHidden(8, True)
            .set_ColHidden(7, True)
            .set_ColHidden(6, True)
            .ColumnHeadersVisible = False

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End With

        ' Both frames match the tab control's width and sit 40 pixels shorter than it.
        With FrameCee
            .Width = SSTabCEE.Width
            .Height = SSTabCEE.Height - 40
        End With

        With FrameCeeOrd
            .Width = SSTabCEE.Width
            .Height = SSTabCEE.Height - 40
        End With

        ' FlexPrint is given four columns here: column 0 is left-aligned text and columns 1 to 3
        ' are right-aligned.
        With FlexPrint
            .ColumnCount = 4
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
            .RowsDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowTemplate.Height = 30
        End With

        With flexOrdinario
            .ColumnCount = 4
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
            .RowsDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowTemplate.Height = 30
        End With

        ' Columns are only ever added, never removed: a grid that already has 9 or more keeps
        ' them. The grid is 5 pixels narrower than FlexPrint and ends 10 pixels above the bottom
        ' of FrameRicla.
        With flexRiclassi
            If .Cols < 9 Then .Cols = 9
            .Width = FlexPrint.Width - 5
            .Height = FrameRicla.Height - (.Top + 10)

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
            .RowsDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9, FontStyle.Regular)
            .RowTemplate.Height = 30
        End With

        With flexIndici
            .ColumnCount = 9
            .DefaultCellStyle.Font = New Font(HDcT, 9, FontStyle.Regular)


            ' Column 0 keeps its default alignment, columns 1 and 2 are left-aligned and 3 to 8
            ' are right-aligned.
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleLeft)
            For i = 3 To 8
                .set_ColAlignment(i, DataGridViewContentAlignment.MiddleRight)
            Next

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


        End With

        ' Five columns: 0 and 1 left-aligned, 2 and 3 right-aligned, and column 4 left at its
        ' default.
        With dgwRendiconto
            .ColumnCount = 5
            .DefaultCellStyle.Font = New Font(HDcT, 9, FontStyle.Regular)


            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleRight)

            '----------------------
            ' Proprieta del flex
            '----------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

        End With

        ' Runs last so the layout uses the final frame sizes and grid settings above.
        Call ResizeFormAndGrids()

    End Sub

    ''' <summary>
    ''' Hides the XBRL frame, sets ShowAlerts, and runs the layout again after the visibility
    ''' change.
    ''' </summary>
    Public Sub HideXbrlFrame()
        ShowAlerts = True

        FrameNI_XBRL.Visible = False

        Call ResizeFormAndGrids()

    End Sub

    Public Sub PrepareGrid(ByRef grid As UC_FLEXGRID.UC_DataGridView)
    End Sub

    Public Sub RefreshGrid(ByRef grid As UC_FLEXGRID.UC_DataGridView)
    End Sub

    ''' <summary>
    ''' When the box is checked, FlexPrint rows from the "Attivita' ordinarie e vincolate" heading
    ''' down to the "Contabilita' speciali" heading are shown; when unchecked, they are hidden. For
    ''' example, with headings at rows 12 and 40, unchecking hides rows 12 through 40 inclusive,
    ''' which is 29 rows.
    ''' </summary>
    Private Sub ApplyContiOrdineFilter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkContiOrdine.CheckStateChanged

        Dim All As Boolean
        Dim RowS As Object
        Dim riga1 As Object = 0
        Dim riga As Integer = 0


        ' "All" is the hidden flag passed to set_RowHidden, so the checked state means visible.
        If chkContiOrdine.CheckState = CheckState.Checked Then
            All = False
        Else
            All = True
        End If
        With FlexPrint

            .Visible = False

            ' The loop does not stop at a match, so if a heading text appears more than once, the
            ' last matching row is used.
            For RowS = 0 To .RowCount - 1
                If Mid(Trim(.get_TextMatrix(RowS, 0)), 1, 31) = "Attivita' ordinarie e vincolate" Then
                    riga1 = RowS ' Le attività ordinarie
                End If
                If (Mid(Trim(.get_TextMatrix(RowS, 0)), 1, 29) = "Contabilita' speciali ed  estere") Or (Mid(Trim(.get_TextMatrix(RowS, 0)), 1, 21) = "Contabilita' speciali") Then
                    riga = RowS
                End If
            Next RowS


            ' Zero means "not found", so nothing changes if either heading is missing or sits at
            ' row 0. If the first heading comes after the second, the For loop runs zero times.
            If (riga1 <> 0) And (riga <> 0) Then
                For RowS = riga1 To riga
                    .set_RowHidden(RowS, All)
                Next RowS
            End If
            ' The grid stays hidden while rows are toggled and is shown again afterwards.
            .Visible = True
        End With
    End Sub

    Private Sub OpenRiclassiDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbbiRicla.Click
        frmAbbinRiclassi.ShowDialog()
    End Sub


    ''' <summary>
    ''' Deletes the XBRL file for the current ExportMode after a Yes/No confirmation and hides the
    ''' browser-check button.
    ''' </summary>
    Private Sub DeleteXbrlFile(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAnnullaNI.Click

        Dim NomeFilew As String

        ' Nothing is done unless DatabaseMaintenance.ReadStoredValue returns some text.
        If DataMaintenance.DatabaseMaintenance.ReadStoredValue() = "" Then
            MsgBoxOverrides.MsgBox("Non è possibile proseguire.", MsgBoxStyle.Information, NewBilancio.Comune.Nome)
            Exit Sub
        End If

        ' The same mode-to-path mapping appears in OpenXbrlInBrowser; both must change together.
        If ExportMode = "NI" Then
            NomeFilew = AppState.MessageBoxTitle
        End If
        If ExportMode = "I" Then
            NomeFilew = AppState.WindowCaption
        End If
        If ExportMode = "CDR" Then
            NomeFilew = AppState.ErrorDialogTitle
        End If

        ' For any other ExportMode the path stays Nothing, File.Exists returns False, and the "not
        ' found" branch runs.
        If File.Exists(NomeFilew) Then
            If MsgBoxOverrides.MsgBox("RISPONDI:  Confermi la cancellazione del file XBRL?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, NewBilancio.Comune.Nome) = MsgBoxResult.Yes Then

                ' The error handler is armed only after confirmation, so only the delete and the
                ' lines after it jump to Err_ELIMINA.
                On Error GoTo Err_ELIMINA

                Kill(NomeFilew)
                cmdControlloXBRL.Visible = False

                MsgBoxOverrides.MsgBox("File cancellato.", MsgBoxStyle.Information, NewBilancio.Comune.Nome)
            End If
        Else
            ' The check button is hidden because there is no file for it to open.
            cmdControlloXBRL.Visible = False
            MsgBoxOverrides.MsgBox("File NON trovato.", MsgBoxStyle.Exclamation, NewBilancio.Comune.Nome)
            Exit Sub

        End If
        ' Keeps a successful or cancelled run from falling into the error handler below.
        Exit Sub

Err_ELIMINA:

        ' Err.Description carries the text of the failure raised by Kill.
        MsgBoxOverrides.MsgBox(Err.Description & vbCrLf & " errore nella cancellazione del file XBRL.", MsgBoxStyle.Exclamation, NewBilancio.Comune.Nome)

    End Sub

    ''' <summary>
    ''' Opens the current mode's XBRL file in a modal browser window if the file exists.
    ''' </summary>
    Private Sub OpenXbrlInBrowser(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdControlloXBRL.Click

        Dim FileName As Object

        If ExportMode = "NI" Then
            FileName = AppState.MessageBoxTitle
        End If
        If ExportMode = "I" Then
            FileName = AppState.WindowCaption
        End If
        If ExportMode = "CDR" Then
            FileName = AppState.ErrorDialogTitle
        End If

        ' The browser is given the XBRL file of the current mode.
        If Dir(CStr(FileName)) = "" Then
            MsgBoxOverrides.MsgBox("Il file XBRL non esiste.", MsgBoxStyle.Information, NewBilancio.Comune.Nome)
        Else

            Dim Location As String
            Location = CStr(FileName)
            ' A new viewer is created on every click and disposed once its modal dialog closes.
            Dim XBRL_Controllo As New frm_ShowWebBrowser
            XBRL_Controllo.SetURL(Location)
            XBRL_Controllo.ShowDialog()
            XBRL_Controllo.Dispose()

        End If

    End Sub
    Private Sub CloseForm(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Before exporting, compares the date in BaseCode with the date in AppState.CurrencySymbol and
    ''' warns if they differ.
    ''' </summary>
    Private Sub ValidateDatesAndProceed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNI_Istanza.Click

        ' Both strings are read as day-month-year: characters 0-1 give the day, 3-4 the month and
        ' 6-9 the year, with any separator at positions 2 and 5. A string shorter than 10
        ' characters, non-numeric parts or an impossible date raise an exception here.
        If New Date(CInt(BaseCode.Substring(6, 4)), CInt(BaseCode.Substring(3, 2)), CInt(BaseCode.Substring(0, 2))) <> New Date(CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2))) Then

            ' The default button is Cancel, and choosing it ends the handler without exporting.
            If MsgBoxOverrides.MsgBox("La maschera che state compilando è archiviata ad una data diversa da quella di elaborazione, rivalutare eventuali principi contabili applicati." & vbCrLf & vbCrLf & "Confermate?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, NewBilancio.Comune.Nome) = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Reached when the dates match, or when they differ and the user confirms.
        Call ExportReport()

    End Sub

End Class
End Namespace
