' Shows a four-column, read-only grid and turns its contents into three outputs: a printout made
' through a temporary PDF, a saved .xlsx file, and a saved PDF with a heading. The constructor
' applies theming and then calls ConfigureGrid, which fixes the columns, widths, fonts and
' sorting; FormShown resizes the form only later. The print and PDF handlers run the same steps to
' build the heading: BatchRunner.RunUnorderedBatch, then sx_Go(1), several sx_GetString reads, and
' sx_Close before any text is assembled. ExportFileTag is empty unless it is set from outside, and
' it forms the middle part of every suggested file name.
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports ControlTheming
Imports AmountTools
Imports Data
Imports CsvSupport
Imports Activation
Imports SessionState
Imports QuickMastro

Namespace GridExport
Friend Class PrintExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserted between two dots in both save dialogs, so leaving it empty gives a name with two
    ''' dots in a row.
    ''' </summary>
    Public ExportFileTag As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        AppHelpers.StyleStatusBar(StatusBar1)
        ' Must follow InitializeComponent, because ConfigureGrid works on FlexPrint and reads its
        ' designer width.
        ConfigureGrid()

    End Sub

    Public Sub ConfigureGrid()

        Dim AreaForm As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)

        ' Carica l'intestazione della tabella 
        With FlexPrint
            .AllowUserToOrderColumns = True
            .DecimalSeparator = ","

            ' Cells and column headers use 9-point Arial Narrow and row headers use 8-point,
            ' although row headers are hidden further down.
            Dim dimensioneFont As Integer = 9
            .GridColor = System.Drawing.Color.LightGray
            .SetGridStyle = 1
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 32
            .DefaultCellStyle.Font = New Font("Arial Narrow", CType(dimensioneFont, Single), FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", CType(dimensioneFont, Single))
            .RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", CType(dimensioneFont - 1, Single))

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None


            .ScrollBars = ScrollBars.Both
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect


            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ExtendLastCol = False


            .RowHeadersVisible = False
            .ColumnHeadersVisible = True

            .ColumnCount = 4
            .RowCount = 1
            .ClearMergeCells(-1)
            ' This overrides the False set above, so the grid ends read-only; together with
            ' EditProgrammatically, cells change only through code.
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Leaves the grid with no rows, so rows must be added after construction; if none are
            ' added, the colouring loop in cmdPrint_Click does nothing.
            .RowCount = 0
            .Cols = 4
            .FixedRows = 0
            .FixedCols = 0

            ' Widths come from the designer width, since FormShown resizes the form later. For
            ' example, a width of 1000 gives 580 for column 0, about 137 for columns 1 and 2, and
            ' about 97 for column 3, about 951 in total.
            .ColWidth(0) = (.Width / 2 + 80)
            .ColWidth(1) = (.Width / 2) / 3 - 30
            .ColWidth(2) = (.Width / 2) / 3 - 30
            .ColWidth(3) = (.Width / 2) / 3 - 70

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColDataType(0) = GetType(Date)
            .ColDataType(3) = GetType(Date)
            .ColDataType(6) = GetType(Double)
            .ColDataType(7) = GetType(Double)
            .ColDataType(10) = GetType(Double)
            .ColDataType(11) = GetType(Double)

            .DecimalSeparator = ","
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' Automatic sort mode lets a click on a column header sort the rows by that column.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.Automatic
            Next
        End With


    End Sub

    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        Me.Close()
        Return
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click

        Dim GridPrint As UC_DataGridView = New UC_DataGridView
        ' The printout is built from GridPrint, which Clone fills from FlexPrint; the white
        ' background below is applied to GridPrint.
        GridPrint.Clone(FlexPrint)

        For k As Integer = 0 To GridPrint.RowCount - 1
            ' Paints the cell range from column 0 to the last column of row k white, one row per
            ' pass.
            GridPrint.CellBack(k, 0, k, GridPrint.ColumCount - 1) = Color.White
        Next
        Me.Refresh()

        ' A random name such as "abcd1234.xyz" becomes "abcd1234.pdf" inside the temp folder;
        ' GetTempPath ends with a separator, so plain concatenation gives a valid path.
        Dim cFileName As String = System.IO.Path.GetRandomFileName()
        cFileName = [String].Concat(System.IO.Path.GetFileNameWithoutExtension(cFileName), ".pdf")
        cFileName = [String].Concat(System.IO.Path.GetTempPath(), cFileName)

        If System.IO.File.Exists(cFileName) Then
            System.IO.File.Delete(cFileName)
        End If

        ' The same sequence is used in cmdPDF_Click: run the batch, move to record 1, read the
        ' heading fields, then sx_Close, which must follow the last read.
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim DitttaIntestazione As String = sx_GetString("RagSoc5+Rg(10)").Trim
        Dim QA_ As String = sx_GetString("Rg(7)+AlboProfRaggruppa").Trim ' Albo Commercia,ti
        Dim QB_ As String = sx_GetString("Rg(7)+AlboCommercialisti5").Trim ' sede
        Dim QC_ As String = sx_GetString("Rg(7)").Trim
        Dim codf As String = sx_GetString("Rg(7)+AlboCommercialisti4").Trim ' codice fiscale
        Dim QE_ As String = sx_GetString("Rg(7)+AlboCommercialisti").Trim ' tipo rubrica
        Dim Cf As String = sx_GetString("Rg(7)+AlboCommercialisti1").Trim  ' cap
        Dim Cf1 As String = sx_GetString("Rg(7)+AlboCommercialisti2").Trim ' comume
        Dim cf2 As String = sx_GetString("Rg(7)+AlboCommercialisti3").Trim ' provincia

        Dim QE5_ As String = sx_GetString("Rg(5)+QE5").Trim
        sx_Close()

        Dim SottoTitolo As String = ""
        Dim quint_1 As String = ""
        Dim quint_2 As String = ""

        If Trim(QB_) <> "" Then quint_1 = "Sede :" & QB_
        If Trim(QA_) <> "" Then quint_2 = "ALBO PROFESSIONALE :" & QA_
        ' The separator is always added here, so only a Sede value of "X" gives "Sede :X - ".
        ' cmdPDF_Click, by contrast, adds " - " only when both parts are present.
        Dim quint_ As String = quint_1 + " - " + quint_2

        Dim qSOTTot As String = QC_ & " - " & Cf & " - " & codf & " - " & QE_

        Dim TitoloStampa As String = Me.Text
        Dim NomeGenerato As String = ""
        Dim NumeroPagine As Integer = 0
        Dim MostraVideoDopo As Boolean = True
        Dim QueryPrimaRiga As String = quint_
        Dim TitoloReport As String = TitoloStampa
        Dim SottoTitolo2 As String = ""
        Dim SottoTitolo1 As String = SottoTitolo
        Dim Sottotitolo3 As String = ""
        Dim Sottotitolo4 As String = ""
        Dim li_start_duplex_passcount As Integer = 1
        Dim NomeFile As String = NomeGenerato
        ' Passed to SaveGridToSheet as 1.
        NumeroPagine += 1

        ' Writes the grid copy to the temp file, with the Sede/Albo line as the first row and the
        ' form caption as the title.
        ExcelExport.SaveGridToSheet(cFileName, GridPrint, NumeroPagine, MostraVideoDopo, QueryPrimaRiga, TitoloReport, SottoTitolo2, SottoTitolo1, Sottotitolo3, Sottotitolo4, False, 1, li_start_duplex_passcount, NomeFile, 0)
        Me.Refresh()

        ' Printing happens only if the export actually created the file. PrintExcelFile's result,
        ' the number of pages printed, is stored in li_start_duplex_passcount, and the temp file
        ' is then deleted.
        If cFileName <> "" And System.IO.File.Exists(cFileName) Then
            Dim NumeroPagineStampate As Integer = ExcelExport.PrintExcelFile(cFileName, li_start_duplex_passcount, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, False, MostraVideoDopo, "")
            li_start_duplex_passcount = NumeroPagineStampate
            System.IO.File.Delete(cFileName)
        End If
        Return
    End Sub


    Private Sub cmd4Excel_Click(sender As Object, e As EventArgs) Handles XlsButton.Click

        ' If the license check fails, the click does nothing and shows no message.
        If LicenseChecks.IsFieldEditable("EsportaExcel", False) Then
            Dim Sd = CType(New SaveFileDialog(), SaveFileDialog)
            ' Mid takes characters 1–2, 4–5 and 7–10 of CurrentDateTimeText and drops those at
            ' positions 3 and 6. A text shaped like "12/34/5678..." therefore adds "12345678" to
            ' the name.
            Sd.FileName = AppState.DefaultFileName & "." & ExportFileTag & "." & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)


            Sd.Filter = "Xls Files|*.xlsx"
            Sd.Title = "Crea File"

            ' From here to the end of the Sub every error is skipped and the next statement runs.
            ' If the dialog or the export throws, ok stays False and the error is shown at the end.
            On Error Resume Next
            Dim result As DialogResult = Sd.ShowDialog()
            If result = DialogResult.OK And Sd.FileName.Trim() <> "" Then
                Dim cFileName As String = Sd.FileName
                Dim dc_Excel As UC_DataGridView = FlexPrint
                Dim ApriFile As Boolean = False
                Dim AdattaColonne As Boolean = True
                Dim RigaIniziale As Integer = 0
                Dim Altriparametri As String = ""
                Dim Protetto As Boolean = False
                Dim ColonnaTotali As Integer = -1

                ' Passes Nothing for the six heading slots and False for ApriFile, so the export
                ' itself does not open the file; the user is asked afterwards. AdattaColonne is
                ' True and ColonnaTotali is -1.
                Dim ok As Boolean = ExcelExport.ExportGridToFile(cFileName, dc_Excel, ApriFile, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, AdattaColonne, RigaIniziale, Altriparametri, Protetto, ColonnaTotali, 0)
                FlexPrint = dc_Excel

                If ok Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter leaves the
                    ' file closed.
                    Dim Scelta As Integer = MsgBoxOverrides.MsgBox("Vuoi renderlo visibile?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Conferma")
                    If Scelta = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(Sd.FileName, "")
                    End If
                End If

            End If
            If Err.Number <> 0 Then
                MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Errore")
            End If
        End If

    End Sub


    Private Sub OnKeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape, which closes the form.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
        ' Writes the character back unchanged; the key is marked handled only when its code is 0.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles PdfButton.Click

        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim DitttaIntestazione As String = sx_GetString("RagSoc5+Rg(10)").Trim
        Dim QA_ As String = sx_GetString("Rg(7)+AlboProfRaggruppa").Trim ' Albo Commercia,ti
        Dim QB_ As String = sx_GetString("Rg(7)+AlboCommercialisti5").Trim ' sede
        Dim QC_ As String = sx_GetString("Rg(7)").Trim
        Dim codf As String = sx_GetString("Rg(7)+AlboCommercialisti4").Trim ' codice fiscale
        Dim QE_ As String = sx_GetString("Rg(7)+AlboCommercialisti").Trim ' tipo rubrica
        Dim Cf1 As String = sx_GetString("Rg(7)+AlboCommercialisti2").Trim ' comume
        Dim cf2 As String = sx_GetString("Rg(7)+AlboCommercialisti3").Trim ' provincia
        Dim QE5_ As String = sx_GetString("Rg(5)+QE5").Trim
        sx_Close()

        ' QuerySQL is built here but is not passed to the export below.
        Dim QuerySQL As String = "Begin:" & QB_ & " - " & QA_ & " - " & QC_ & " - " & codf & " - " & QE_
        Dim Querya As String = ""
        Dim PrimaPagina As Integer = 1
        Dim Parametro As String = ""
        Dim TitoloStampa As String = ""
        Dim a_query1 As String = ""
        Dim a_query As String = ""
        Dim nome As String = ""
        a_query = "End:" & QA_ & "Sede :" & QB_ & " - " & Trim(QC_) & " - " & codf
        TitoloStampa = Me.Text
        Dim nome2 As String = ""
        ' This replaces the "End:" text built above with the empty Querya, so the export receives
        ' an empty string in that slot.
        a_query = Querya
        Dim quint_1 As String = ""
        Dim quint_2 As String = ""
        If QB_.Trim() <> "" Then
            quint_1 = "Sede :" & QB_
        End If
        If QA_.Trim() <> "" Then
            quint_2 = "ALBO PROFESSIONALE :" & QA_
        End If

        ' When both parts are present they are joined with " - ", followed by QC_ and codf.
        Dim query As String = DitttaIntestazione & Environment.NewLine & quint_2 & If(quint_2 <> "" And quint_1 <> "", " - ", "") & quint_1 & " - " & Trim(QC_) & " - " & codf

        Dim SottotitoloSopra As String = ""


        Dim Sd = CType(New SaveFileDialog(), SaveFileDialog)
        ' The suggested PDF name starts with AppState.LocationName, whereas the Excel name starts
        ' with AppState.DefaultFileName; the date part is built the same way.
        Sd.FileName = AppState.LocationName & "." & ExportFileTag & "." & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)
        Sd.Filter = "PDF FILES |*.Pdf"
        Sd.Title = "Crea File"
        ' As in the Excel handler, errors from here on are skipped; a throwing export leaves ok
        ' False and the error is shown at the end.
        On Error Resume Next
        Dim result As DialogResult = Sd.ShowDialog()

        If result = DialogResult.OK And Sd.FileName.Trim() <> "" Then
            Dim cFileName As String = Sd.FileName
            Dim dc_Pdf As UC_DataGridView = FlexPrint
            ' Compared with the Excel call, this one passes True in the ApriFile and Protetto
            ' positions. It also fills the heading slots with query, which puts the company name
            ' on its own line above the Sede/Albo line, and with the form caption.
            Dim ok As Boolean = ExcelExport.ExportGridToFile(cFileName, dc_Pdf, True, query, TitoloStampa, SottotitoloSopra, a_query, a_query1, nome, True, 0, nome2, True, -1, 0)
            FlexPrint = dc_Pdf
            If ok Then
                ' As in the Excel handler, No is the default, and the file is opened only when the
                ' user answers Yes.
                Dim Scelta As Integer = MsgBoxOverrides.MsgBox("Vuoi renderlo visibile?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Conferma")
                If Scelta = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(Sd.FileName, "")
                End If
            End If

        End If
        If Err.Number <> 0 Then
            MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Errore")
        End If

    End Sub

    Private Sub FormShown(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Shown
        ' Height is the main screen height minus 60, and width is the screen width capped at 1600;
        ' a 1920×1080 screen gives 1600×1020. The column widths set in ConfigureGrid are not
        ' recomputed after this resize.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1600 Then
            Me.Width = 1600
        End If

    End Sub

End Class
End Namespace
