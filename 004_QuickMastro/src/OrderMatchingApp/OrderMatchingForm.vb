' Lists account records from two tables in the FlexConti grid and lets the user set the RICLEC
' reclassification code of an account. InitGrid builds the header and fills rateTable, and
' LoadAccounts then appends one tab-separated row per record, so InitGrid must run first.
' Double-clicking a row leads to cmdOrdConto_Click, which writes the new RICLEC value to the
' matching record and rebuilds the grid. RestoreMatches copies reclassification fields between
' work areas and files chosen by ClientNote. Print and CSV export work on the grid and are gated
' by the same license check.
Imports UC_FLEXGRID
Imports DGVPrinterHelper
Imports Apollo
Imports Activation
Imports ApolloFormatting
Imports ControlTheming
Imports Data
Imports FinancialReports
Imports SessionState

Namespace OrderMatchingApp
Partial Friend Class OrderMatchingForm
    Public SelectedCode As String
    Public SelectedTitle As String
    Public SelectedValue As String
    Dim accountMatches(500, 3) As String
    Dim ceeMatches(500, 3) As String
    Dim filterOptions(10, 2) As String
    ''' <summary>
    ''' Filled by ReportBuilder.FillAccountTemplate each time InitGrid runs, and read only by
    ''' LookupRateDescription, which joins columns 1 and 2 of one row; rateCount holds the returned
    ''' count and bounds the row index.
    ''' </summary>
    Dim rateTable(400, 3) As String
    Dim rateCount As Integer

    Public Sub New()
        InitializeComponent()
        AppUtilities.ApplyDefaultTheme(Me, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Sizes the form to the main screen, minus 65 pixels of height, with caps on both sides, then
    ''' lets PositionForm place it.
    ''' </summary>
    Private Sub SizeForm()
        Dim ov As Rectangle

        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 25 - 40
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        ' The width cap is not symmetric: a 1920x1080 screen gives width 1400 and height 1015,
        ' while a screen exactly 1600 wide keeps 1600.
        If Me.Width > 1600 Then Me.Width = 1400
        If Me.Height > 1024 Then Me.Height = 1024

        ov = AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Applies the filter picked in FrameOrdAbbr: it hides the frame, rebuilds the grid and reloads
    ''' both tables, and the option button then sets the caption and the filter label.
    ''' </summary>
    Private Sub cmdOrdAbbr_Click(sender As Object, e As EventArgs) Handles cmdOrdAbb.Click

        FrameOrdAbbr.Visible = False

        InitGrid()
        LoadAccounts()

        ' _OptionCEE_0 is the same flag LoadAccounts reads to pick the code prefixes, so the
        ' captions stay in step with the rows shown.
        If _OptionCEE_0.Checked = True Then
            Me.Text = "Conti senza riclassifica EC"
            lblScelta.Text = "Filtro applicato:  conti senza riclassifica EC"
        Else
            Me.Text = "Riclassifiche EC senza conto"
            lblScelta.Text = "Filtro applicato:  Riclassifiche EC senza conto"
        End If

    End Sub

    ''' <summary>
    ''' Prints a clone of FlexConti through DGVPrinter on A4 portrait, scaling the visible columns
    ''' to the printable width.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Dim ws As Double
        Dim lw As Integer
        Dim printer As DGVPrinter
        Dim nome_stampante As String
        Dim GridPrint As UC_DataGridView
        Dim col_widths(50) As Integer


        ' Nothing happens unless the license check for CONTPARTITE passes; the same gate is used
        ' by the CSV export.
        If LicenseChecks.IsFieldEditable("CONTPARTITE", False) = True Then


            GridPrint = New UC_DataGridView
            ' The clone is what gets re-fonted and resized, so the on-screen grid keeps its own
            ' widths and fonts.
            GridPrint.Clone(FlexConti)
            With GridPrint
                .AutoSize = False
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, 8) = FontStyle.Regular
            End With


            GridPrint.ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 8)
            GridPrint.RowHeadersDefaultCellStyle.Font = New Font("Arial", 8)


            ' Sums the widths of visible columns only; col_widths can hold up to 51 columns, and
            ' InitGrid sets up 6.
            lw = 0
            For ws = 0 To GridPrint.ColumnCount - 1
                col_widths(ws) = GridPrint.get_ColWidth(ws)
                If GridPrint.ColHidden(ws) = False Then
                    lw = lw + col_widths(ws)
                End If
            Next ws
            GridPrint.DefaultCellStyle.BackColor = Color.White

            ' poi utilizzo DGVPrinter

            printer = New DGVPrinter

            printer.SubTitleFont = New Font("Arial", 8)
            printer.TitleFont = New Font("Arial", 8)
            printer.FooterFont = New Font("Arial", 8)
            printer.PrintSettings.DefaultPageSettings.PaperSize.RawKind = 9 'A4

            printer.PageSettings.Margins.Left = 5 ' Initialize the margins 
            printer.PageSettings.Margins.Right = 5
            printer.PageSettings.Margins.Top = 5
            printer.PageSettings.Margins.Bottom = 25

            printer.Title = AppState.PaddedSpacer
            printer.SubTitle = "Stampa eseguita da " + AppState.ImportNote
            printer.SubTitleFormatFlags = StringFormatFlags.LineLimit Or StringFormatFlags.NoClip
            printer.ColumnWidth = DGVPrinterHelper.DGVPrinter.ColumnWidthSetting.ColumnWidth


            printer.HeaderCellAlignment = StringAlignment.Near
            printer.Footer = "Data " + Today.ToShortDateString

            printer.FooterSpacing = 15


            printer.PageSettings.Landscape = False
            printer.PageNumbers = True
            printer.PageNumberInHeader = False
            printer.PageNumberAlignment = StringAlignment.Near

            Try
                ' The usable width is the page width minus both side margins and a further 50. For
                ' example, a page 827 wide gives 827 - 60 = 767; with visible columns totalling
                ' 1000, each is multiplied by 0.767, so a 500-wide column becomes 383.
                Dim wpage As Double = printer.PageSettings.Bounds.Width - (printer.PageSettings.Margins.Right + printer.PageSettings.Margins.Left + 50)

                Dim iwidths As Double = wpage / lw
                Dim i_Col As Integer
                Dim c_width As Integer
                For i_Col = 0 To GridPrint.ColumnCount - 1
                    If GridPrint.ColHidden(i_Col) = False Then
                        c_width = col_widths(i_Col) * iwidths
                        GridPrint.ColWidth(i_Col) = c_width
                    End If
                Next i_Col
            Catch ex As Exception

            End Try

            printer.PageText = "Pagina "

            nome_stampante = ""
            ' With the name left empty, PrintDataGridView is the call made, not PrintNoDisplay.
            If nome_stampante <> "" Then
                printer.PrinterName = nome_stampante
                printer.PageSettings.PrinterSettings.PrinterName = nome_stampante
                printer.PrintNoDisplay(GridPrint)
            Else
                printer.PrintDataGridView(GridPrint)

            End If

            nome_stampante = printer.PageSettings.PrinterSettings.PrinterName ' nome stampante selezionata

            GridPrint = Nothing
        Else

        End If
    End Sub

    ''' <summary>
    ''' Hides the grid while RestoreMatches rewrites the files, then rebuilds and reloads it.
    ''' </summary>
    Private Sub cmdRipristinaAbbinamenti_Click(sender As Object, e As EventArgs) Handles cmdRipristinaAbbinamenti.Click
        FlexConti.Visible = False
        RestoreMatches()
        InitGrid()
        LoadAccounts()
        FlexConti.Visible = True
    End Sub

    ''' <summary>
    ''' Copies RICLEC, Cod.Riclassifica and three other fields, matched on CONTCODC, from two source
    ''' work areas into the records of two files. It runs one pass per file and closes all areas
    ''' between the passes.
    ''' </summary>
    Private Sub RestoreMatches()
        Dim otherCode As String
        Dim field5 As String
        Dim field4 As String
        Dim field3 As String
        Dim field2 As String
        Dim field1 As String
        Dim code As String
        Dim secondPath As String
        Dim firstPath As String = AppState.ClientCode + AppState.ClientRegion + AppState.FormFooterText

        secondPath = AppState.ClientCode + AppState.ClientRegion + AppState.ReportTagText
        ' Later tests override earlier ones, so the highest matching tier wins. ClientNote "15"
        ' uses the export/import texts, "16" uses help/file, "17" or above uses window/OK, and
        ' anything under 14 keeps the footer/report-tag paths.
        If Val(AppState.ClientNote) >= 14 And Val(AppState.ClientNote) < 16 Then
            firstPath = AppState.ClientCode + AppState.ClientRegion + AppState.MenuExportText
            secondPath = AppState.ClientCode + AppState.ClientRegion + AppState.MenuImportText
        End If
        If Val(AppState.ClientNote) >= 16 Then
            firstPath = AppState.ClientCode + AppState.ClientRegion + AppState.MenuHelpText
            secondPath = AppState.ClientCode + AppState.ClientRegion + AppState.MenuFileText
        End If
        If Val(AppState.ClientNote) >= 17 Then
            firstPath = AppState.ClientCode + AppState.ClientRegion + AppState.MenuWindowText
            secondPath = AppState.ClientCode + AppState.ClientRegion + AppState.ButtonOkText
        End If

        ' Both files must exist before anything is opened; a missing one only shows its path and
        ' the method returns without changes.
        If Dir(firstPath + "", FileAttribute.Normal) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("" + firstPath, MsgBoxStyle.Critical, "Informazione")
        ElseIf Dir(secondPath + "", FileAttribute.Normal) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("" + secondPath, MsgBoxStyle.Critical, "Informazione")
        Else
            ' Setting139 holds the handle of the file at firstPath. It is the area that sx_Replace
            ' writes into, while the FifthCursor2 area is only read.
            BatchRunner.Setting139 = BatchRunner.TryOpenUniqueFile(firstPath, "", "")
            BatchRunner.RunOrderedSetBatch("CONPD", True)
            ApolloAPI.sx_GoTop()
            ' For each source record, the target is scanned from the top. Only the first record
            ' with the same CONTCODC is overwritten and committed, and source codes with no match
            ' change nothing.
            Do While True
                ApolloAPI.sx_Select(BatchRunner.FifthCursor2)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                code = ApolloAPI.sx_GetString("CONTCODC")
                field1 = ApolloAPI.sx_GetString("RICLEC")
                field2 = ApolloAPI.sx_GetString("")
                field3 = ApolloAPI.sx_GetString("")
                field4 = ApolloAPI.sx_GetString("")
                field5 = ApolloAPI.sx_GetString("Cod.Riclassifica")
                ApolloAPI.sx_Select(BatchRunner.Setting139)
                ApolloAPI.sx_GoTop()
                Do While True
                    ApolloAPI.sx_Select(BatchRunner.Setting139)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    otherCode = ApolloAPI.sx_GetString("CONTCODC")
                    If code = otherCode Then
                        ApolloAPI.sx_Replace("RICLEC", 1024, ByteConverter.ToDefaultBytes(field1))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field2))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field3))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field4))
                        ApolloAPI.sx_Replace("Cod.Riclassifica", 1024, ByteConverter.ToDefaultBytes(field5))
                        ApolloAPI.sx_Commit()
                        Exit Do
                    End If
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Select(BatchRunner.FifthCursor2)
                ApolloAPI.sx_Skip(1)
            Loop
            ' Closing everything here frees Setting139 so the second pass can reuse it for the
            ' file at secondPath.
            ApolloAPI.sx_CloseAll()

            ' Same copy as the first pass, with ReportTextColumnArea as the source area and the
            ' file at secondPath as the target.
            BatchRunner.Setting139 = BatchRunner.TryOpenUniqueFile(secondPath, "", "")
            BatchRunner.OpenReportTextColumnTable("CONPD", True)
            ApolloAPI.sx_GoTop()
            Do While True
                ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                code = ApolloAPI.sx_GetString("CONTCODC")
                field1 = ApolloAPI.sx_GetString("RICLEC")
                field2 = ApolloAPI.sx_GetString("")
                field3 = ApolloAPI.sx_GetString("")
                field4 = ApolloAPI.sx_GetString("")
                field5 = ApolloAPI.sx_GetString("Cod.Riclassifica")
                ApolloAPI.sx_Select(BatchRunner.Setting139)
                ApolloAPI.sx_GoTop()
                Do While True
                    ApolloAPI.sx_Select(BatchRunner.Setting139)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    otherCode = ApolloAPI.sx_GetString("CONTCODC")
                    If code = otherCode Then
                        ApolloAPI.sx_Replace("RICLEC", 1024, ByteConverter.ToDefaultBytes(field1))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field2))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field3))
                        ApolloAPI.sx_Replace("", 1024, ByteConverter.ToDefaultBytes(field4))
                        ApolloAPI.sx_Replace("Cod.Riclassifica", 1024, ByteConverter.ToDefaultBytes(field5))
                        ApolloAPI.sx_Commit()
                        Exit Do
                    End If
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox("", MsgBoxStyle.Information, "Informazione")
        End If
    End Sub

    ''' <summary>
    ''' Exports the grid through SaveGrid to a file chosen by the user; any error text SaveGrid
    ''' returns is shown as a critical message.
    ''' </summary>
    Private Sub cmdXLS_Click(sender As Object, e As EventArgs) Handles cmdXLS.Click

        If LicenseChecks.IsFieldEditable("CONTPARTITE", False) = True Then
            SaveFileDialog.DefaultExt = "csv files(*.CSV)|*.CSV"
            SaveFileDialog.Filter = "csv files(*.CSV)|*.CSV"
            ' Builds the suggested name from DefaultFileName, "CPD" and characters 1-2, 4-5 and
            ' 7-10 of CurrentDateTimeText, so a dd/mm/yyyy text gives ddmmyyyy.
            SaveFileDialog.FileName = AppState.DefaultFileName + "CPD" + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)

            ' Resume Next stays in effect for the rest of the method. SaveGrid catches its own
            ' errors and returns their text, which is shown.
            On Error Resume Next
            If SaveFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
            If Err.Number = 2 Then
                Exit Sub
            End If

            Dim saveError As String = FlexConti.SaveGrid((SaveFileDialog.FileName), "excel", True)
            If saveError <> "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(saveError, MsgBoxStyle.Critical, "Informazione")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asks frmAskRiclassi for a new code for the current row, writes it into RICLEC of the record
    ''' whose trimmed CONTCODC equals the row's account code, then rebuilds the grid.
    ''' </summary>
    Private Sub cmdOrdConto_Click()
        Dim CodLetto As String
        Dim num As Integer
        Dim ConCodConto As String
        Dim CodCCFrom As String
        With FlexConti
            ' Column 3 holds the CONTCODE value shown as the starting text, and column 0, which is
            ' hidden, holds CONTCODC used to find the record.
            CodCCFrom = Trim(.TextMatrix(.Row, 3))
            ConCodConto = Trim(.TextMatrix(.Row, 0))
        End With
        frmAskRiclassi.txtcodbuono = CodCCFrom
        If _OptionCEE_0.Checked = True Then
            frmAskRiclassi.lblScelta = "Cod.Riclassifica EC"
        Else
            frmAskRiclassi.lblScelta = "Conto"
        End If
        frmAskRiclassi.ShowDialog()
        Dim NewCodRiclassifica As String
        NewCodRiclassifica = Trim(frmAskRiclassi.txtcodbuono)
        ' The write is skipped when the box is empty, when the dialog ended with key 27 (Escape),
        ' or when the trimmed entry equals the starting value.
        If frmAskRiclassi.txtcodbuono <> "" And Not (frmAskRiclassi.LastKey = 27) And CodCCFrom <> NewCodRiclassifica Then
            ' The prefix picks the table, following the split in LoadAccounts. Codes starting with
            ' ".", "-", ":" or "@" are in the RunOrderedSetBatch table, and all others are in the
            ' OpenReportTextColumnTable table.
            If Mid(ConCodConto, 1, 1) = "." Or Mid(ConCodConto, 1, 1) = "-" Or Mid(ConCodConto, 1, 1) = ":" Or Mid(ConCodConto, 1, 1) = "@" Then

                BatchRunner.RunOrderedSetBatch("CONPD", True)

                ' Records are visited by number from 1 until sx_Eof; only the first match is
                ' changed.
                num = 1
                Do While True
                    ApolloAPI.sx_Go(num)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    CodLetto = ApolloAPI.sx_GetString("CONTCODC").TrimEnd()
                    If CodLetto = ConCodConto Then
                        ApolloAPI.sx_Replace("RICLEC", 1024, ByteConverter.ToDefaultBytes(NewCodRiclassifica))
                        ApolloAPI.sx_Commit()
                        Exit Do
                    End If
                    num = num + 1
                Loop
                ApolloAPI.sx_Close()

            Else
                BatchRunner.OpenReportTextColumnTable("CONPD", True)

                num = 1
                Do While True
                    ApolloAPI.sx_Go(num)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    CodLetto = ApolloAPI.sx_GetString("CONTCODC").TrimEnd()
                    If CodLetto = ConCodConto Then
                        ApolloAPI.sx_Replace("RICLEC", 1024, ByteConverter.ToDefaultBytes(NewCodRiclassifica))
                        ApolloAPI.sx_Commit()
                        Exit Do
                    End If
                    num = num + 1
                Loop
                ApolloAPI.sx_Close()
            End If
            ' Reloading replaces the whole grid, so the edited row shows the stored value.
            InitGrid()
            LoadAccounts()
        End If
        ' Runs on every path, including a cancelled dialog.
        frmAskRiclassi.Close()
    End Sub

    ''' <summary>
    ''' Pressing Escape (key code 27) closes the form.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = 27 Then KeyCode = 1 : Me.Close()

    End Sub


    ''' <summary>
    ''' Sizes the form and runs InitGrid, which also loads rateTable. It then shrinks the grid to
    ''' one visible column holding a blank row and a label row until a filter is applied.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        SizeForm()
        InitGrid()
        FlexConti.Clear()


        ' The grid is emptied to zero rows and one column, so the six-column layout must be
        ' rebuilt by InitGrid before LoadAccounts adds rows.
        FlexConti.RowCount = 0
        FlexConti.Cols = 1

        FlexConti.ExtendLastCol = True
        FlexConti.ColHidden(0) = False
        FlexConti.ColWidth(0) = 1200

        FlexConti.AddItem("", -1)
        FlexConti.AddItem("Conti senza riclassifica EC", -1)

    End Sub
    ''' <summary>
    ''' Resets FlexConti to a single header row with six columns and refills rateTable and
    ''' rateCount. The grid is hidden during the rebuild.
    ''' </summary>
    Private Sub InitGrid()

        With FlexConti
            .Visible = False
            .RowCount = 1
            .Cols = 6
            .Clear()
            .ColWidth(0) = 80
            ' Columns 1 and 4 each take half the grid width; the others are 80 and mostly hidden.
            .ColWidth(1) = FlexConti.Width / 2
            .ColWidth(2) = 80
            .ColWidth(3) = 80
            .ColWidth(4) = FlexConti.Width / 2
            ' Columns 0, 2, 3 and 5 stay hidden but keep the account code, RICLEC and CONTCODE
            ' that the click and edit handlers read back.
            .ColHidden(0) = True
            .ColHidden(2) = True
            .ColHidden(3) = True
            .ColHidden(5) = True

            Dim lngfont As Integer
            lngfont = 8

            .TextMatrix(0, 0) = "Cod.Conto"
            .TextMatrix(0, 1) = "Descrizione"
            .TextMatrix(0, 2) = "Cod.Riclassifica"
            .TextMatrix(0, 3) = "Riclassifica EC"
            .TextMatrix(0, 4) = "Riclassifica EC descrizione"

            .CellFont(0, 0, 0, 4, lngfont) = FontStyle.Bold
            .CellFore(0, 0, 0, 4) = Color.Black
            .CellAlign(0, 0, 0, 0) = DataGridViewContentAlignment.MiddleCenter
            .CellAlign(0, 1, 0, 1) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 2, 0, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, 0, 3) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 4, 0, 4) = DataGridViewContentAlignment.MiddleLeft

        End With

        FlexConti.Visible = True

        ' Refreshed on every rebuild, so LookupRateDescription always bounds its index against the
        ' latest count.
        rateCount = ReportBuilder.FillAccountTemplate(rateTable)

    End Sub
    ''' <summary>
    ''' Appends rows from two tables in turn. The first is filtered by the leading character of
    ''' CONTCODC, and the second is added unfiltered. Each row fills columns 0 to 4 in header order.
    ''' </summary>
    Private Sub LoadAccounts()
        BatchRunner.RunOrderedSetBatch("", True) ' apro file vuoto per forzare ordinamento secondo chiave
        Dim s2 As String
        Dim case_select As Boolean
        Dim Cod_RICLEC As String
        Dim Desc_RICLEC As String
        Dim s As String
        Dim v1 As String
        Dim v3 As String
        Dim a As Integer = 1

        ' Records are read by number from 1 until sx_Eof is nonzero, and each table is closed
        ' before the next is opened.
        Do While True
            ApolloAPI.sx_Go(a)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            v3 = ApolloAPI.sx_GetString("DESCRIZ")
            v1 = ApolloAPI.sx_GetString("CONTCODC")
            s = ApolloAPI.sx_GetString("CONTCODE").TrimEnd()
            Desc_RICLEC = ApolloAPI.sx_GetString("RICLEC").TrimEnd()
            Cod_RICLEC = ApolloAPI.sx_GetString("").TrimEnd()
            Dim Desc_RICLEC_EC As String = ""
            case_select = False
            ' With _OptionCEE_0 checked, codes starting "-" or "." are kept; otherwise codes
            ' starting ":" or "@" are kept, and all other records of this table are skipped.
            If _OptionCEE_0.Checked = True Then
                If Mid(v1, 1, 1) = "-" Or Mid(v1, 1, 1) = "." Then case_select = True
            Else
                If Mid(v1, 1, 1) = ":" Or Mid(v1, 1, 1) = "@" Then case_select = True
            End If

            If case_select = True Then
                ' A description from rateTable is looked up only when RICLEC and the next field
                ' are both blank, so classified rows show an empty description column.
                If Desc_RICLEC = "" And Cod_RICLEC = "" Then
                    Desc_RICLEC_EC = LookupRateDescription(s)
                End If

                ' Tab-separated in grid column order: CONTCODC, DESCRIZ, the second code field,
                ' CONTCODE and the looked-up description.
                s2 = v1 + ControlChars.Tab + v3 + ControlChars.Tab + Cod_RICLEC + ControlChars.Tab + s + ControlChars.Tab + Desc_RICLEC_EC
                FlexConti.AddItem(s2, -1)
            End If
            a = a + 1
        Loop
        ApolloAPI.sx_Close()

        ' This table has no prefix filter, so all its records are listed whatever option is
        ' chosen.
        BatchRunner.OpenReportTextColumnTable("", True)
        a = 1
        Do While True
            ApolloAPI.sx_Go(a)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do

            v3 = ApolloAPI.sx_GetString("DESCRIZ")
            v1 = ApolloAPI.sx_GetString("CONTCODC")
            s = ApolloAPI.sx_GetString("CONTCODE").TrimEnd()
            Desc_RICLEC = ApolloAPI.sx_GetString("RICLEC").Trim()
            Cod_RICLEC = ApolloAPI.sx_GetString("").TrimEnd()
            Dim Desc_RICLEC_EC As String = ""
            If Desc_RICLEC = "" And Cod_RICLEC = "" Then
                Desc_RICLEC_EC = LookupRateDescription(s)
            End If

            s2 = v1 + ControlChars.Tab + v3 + ControlChars.Tab + Cod_RICLEC + ControlChars.Tab + s + ControlChars.Tab + Desc_RICLEC_EC
            FlexConti.AddItem(s2, -1)
            a = a + 1
        Loop
        ApolloAPI.sx_Close()

    End Sub

    ''' <summary>
    ''' Only rows whose column 2 is blank after trimming can be reclassified here; others only get a
    ''' message.
    ''' </summary>
    Private Sub FlexConti_Doubleclick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        Dim v As Object

        With FlexConti
            v = Trim(.TextMatrix(.Row, 2))
        End With
        Select Case v
            Case ""
                cmdOrdConto_Click()
            Case Else
                QuickMastro.MsgBoxOverrides.MsgBox("Impossibile riclassificare la singola voce.", MsgBoxStyle.Information, "Informazione")
        End Select

    End Sub
    Private Sub OrderMatchingForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        AppUtilities.PositionForm(Me, 0, 0, True)
    End Sub
    ''' <summary>
    ''' Turns a code into a description from rateTable. The characters from position 2 to 6 are read
    ''' as a number, and columns 1 and 2 of that row are joined.
    ''' </summary>
    Public Function LookupRateDescription(ByVal s As Object) As String
        Dim row As Object
        Dim s2 As Object

        s = Trim((s))
        s2 = ""
        If s <> "" Then
            ' Padding with five spaces keeps Mid safe on short codes. For example, "E12" becomes
            ' "E12     ", Mid gives "12   " and Val gives 12.
            row = Val((Mid((s + Space(5)), 2, 5)))
            ' Row 0, negative rows and rows at or above rateCount give an empty result, as do
            ' blank codes.
            If (row > 0) And (row < rateCount) Then
                s2 = rateTable(row, 1) + rateTable(row, 2)
            End If
        End If

        LookupRateDescription = s2

    End Function

End Class
End Namespace
