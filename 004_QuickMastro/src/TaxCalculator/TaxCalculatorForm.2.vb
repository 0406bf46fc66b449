' Defines a tax-calculation form: the constructor lays out a balance grid, a tax grid and five
' two-column rate grids, fills them from storage and sets up a calculation-mode checkbox. The
' checkbox handler asks for confirmation before writing the chosen mode to a data file through the
' Apollo calls. The confirm button saves the grids, clears the balance and tax grids and rebuilds
' both through the report builder. Printing renders three stored text strings plus a bitmap
' snapshot of the fiscal frame, scaled to fit a single page.
Namespace TaxCalculator
    Partial Friend Class TaxCalculatorForm
        Inherits System.Windows.Forms.Form

        Public WithEvents flexScaglioni As UC_FLEXGRID.UC_DataGridView
        Public WithEvents flexVarIres As UC_FLEXGRID.UC_DataGridView
        Public WithEvents flexVarIRAP As UC_FLEXGRID.UC_DataGridView
        Public WithEvents flexDetraIRAP As UC_FLEXGRID.UC_DataGridView
        Public WithEvents flexDetraIRES As UC_FLEXGRID.UC_DataGridView
        ''' <summary>
        ''' Print job whose PrintPage event is handled by OnPrintPage, so each page is drawn on
        ''' demand.
        ''' </summary>
        Private WithEvents PrintDoc As New Drawing.Printing.PrintDocument
        Private _printDialog As New PrintDialog
        ''' <summary>
        ''' These three texts are drawn as the printed header (top-left, second line, and centred).
        ''' They start empty, so they print blank unless they are assigned before printing.
        ''' </summary>
        Private str_Titolo2 As String = ""
        Private _cachedTextTwo As String = ""
        Private _cachedTextThree As String = ""

        ''' <summary>
        ''' Draws one page and always sets HasMorePages to False, so the job is a single page. The
        ''' font, brush and captured bitmap are created per page and disposed at the end.
        ''' </summary>
        Private Sub OnPrintPage(ByVal sender As Object, ByVal e As Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
            Dim printFont As New Font(Resources2.StringTable.GetString2(26250), 8.0F, FontStyle.Regular)
            Dim textBrush As New SolidBrush(Color.Black)
            Dim frameImage As Image = CaptureFiscalFrame(frameFiscale, 730)
            Dim printableWidth As Integer = e.PageBounds.Width - 60
            Dim printableHeight As Integer = e.PageBounds.Height - 60
            ' Uniform scale that fits the snapshot inside a 30-unit margin on each side. With page
            ' bounds 850x1100 the printable area is 790x1040; a 730x500 snapshot gives min(1.082,
            ' 2.08) = 1.082, so it is drawn 790x541. Smaller snapshots are enlarged, not only
            ' shrunk.
            Dim scale As Double = Math.Min(printableWidth / frameImage.Width, printableHeight / frameImage.Height)
            Dim imageWidth As Integer = CInt(frameImage.Width * scale)
            Dim imageHeight As Integer = CInt(frameImage.Height * scale)
            e.Graphics.Clear(Color.White)
            e.Graphics.DrawString(str_Titolo2, printFont, textBrush, 10.0F, 10.0F)
            e.Graphics.DrawString(_cachedTextTwo, printFont, textBrush, 10.0F, 25.0F)
            Dim textWidth As Single = e.Graphics.MeasureString(_cachedTextThree, printFont).Width
            ' Centring uses the printable width without the 30-unit margin offset that the image
            ' gets.
            Dim textX As Single = (printableWidth - textWidth) / 2.0F
            e.Graphics.DrawString(_cachedTextThree, printFont, textBrush, textX, 10.0F)
            Dim imageX As Integer = (printableWidth - imageWidth) \ 2
            ' The image starts at y=60, below the header lines drawn at y=10 and y=25.
            Dim imageY As Integer = 60
            e.Graphics.DrawImage(frameImage, imageX + 30, imageY, imageWidth, imageHeight)
            e.HasMorePages = False
            frameImage.Dispose()
            textBrush.Dispose()
            printFont.Dispose()
        End Sub

        ''' <summary>
        ''' Returns a new bitmap of the panel, clipped to at most maxWidth pixels wide, at the
        ''' panel's full height. The caller owns the bitmap and must dispose it, as OnPrintPage
        ''' does.
        ''' </summary>
        Private Function CaptureFiscalFrame(ByVal panel As Panel, ByVal maxWidth As Integer) As Image
            Dim captureWidth As Integer = Math.Min(maxWidth, panel.Width)
            Dim captureHeight As Integer = panel.Height
            Dim bmp As New Bitmap(captureWidth, captureHeight)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' White background first, so any area the control does not paint prints white
                ' instead of transparent.
                g.Clear(Color.White)
                panel.DrawToBitmap(bmp, New Rectangle(0, 0, captureWidth, captureHeight))
            End Using
            Return bmp
        End Function

        ''' <summary>
        ''' Called before any control is touched, because every following step reads or sets form
        ''' controls.
        ''' </summary>
        Public Sub New()
            InitializeControls()

            With FlexBilancio
                .IsOnHeaderClick_AvvisoRiordina = True
                .ColumnHeadersHeight = 34
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F)
                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F)
                .GridColor = Color.LightGray
                .SetGridStyle = 2
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ScrollBars = ScrollBars.Both
                ' ReadOnly is briefly False while columns are built and is set True further down.
                ' Edits can then only happen through code, because EditMode is
                ' EditProgrammatically.
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ExtendLastCol = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                .ColumnCount = 7
                .RowCount = 0
                .ClearMergeCells(-1)
                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowCount = 0
                .FixedRows = 0
                .FixedCols = 0
                ' Sorting is disabled on each column after ColumnCount is set, so header clicks
                ' never reorder the rows.
                For Each col As DataGridViewColumn In .Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                ' The seven widths total 1040 pixels. Column 0 is the wide left-aligned
                ' description, columns 1–4 are right-aligned figures, and columns 5–6 are
                ' left-aligned.
                .ColWidth(0) = 330
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 100
                .ColWidth(4) = 100
                .ColWidth(5) = 80
                .ColWidth(6) = 110
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.WrapMode = DataGridViewTriState.False
            End With

            With FlexImposte
                .IsOnHeaderClick_AvvisoRiordina = True
                .ColumnHeadersHeight = 34
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F)
                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 9.0F)
                .GridColor = Color.LightGray
                .SetGridStyle = 2
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
                .AllowUserToOrderColumns = False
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
                .RowCount = 0
                .ClearMergeCells(-1)
                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowCount = 0
                .FixedRows = 0
                .FixedCols = 0
                For Each col As DataGridViewColumn In .Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                .ColWidth(0) = 300
                .ColWidth(1) = 120
                .ColWidth(2) = 220
                .ColWidth(3) = 120
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            End With

            ' The five small grids share one layout: a label column plus a right-aligned value
            ' column. Only their row counts differ (8, 5, 5, 10, 10).
            With flexScaglioni
                .RowCount = 8
                .Cols = 2
                .ColWidth(0) = 120
                .ColWidth(1) = 55
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            End With

            With flexDetraIRAP
                .RowCount = 5
                .Cols = 2
                .ColWidth(0) = 250
                .ColWidth(1) = 75
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            End With

            With flexDetraIRES
                .RowCount = 5
                .Cols = 2
                .ColWidth(0) = 250
                .ColWidth(1) = 75
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            End With

            With flexVarIres
                .RowCount = 10
                .Cols = 2
                .ColWidth(0) = 250
                .ColWidth(1) = 75
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            End With

            With flexVarIRAP
                .RowCount = 10
                .Cols = 2
                .ColWidth(0) = 250
                .ColWidth(1) = 75
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            End With

            ' ResizeToScreen sets FlexImposte column 0 to 300, but the block below then widens it
            ' to 1000, so the later value is the one that applies.
            ResizeToScreen()

            With FlexImposte
                .ColWidth(0) = 1000
                ' Fixed labels go into the first column of rows 1 and 3.
                .TextMatrix(1, 0) = Resources2.StringTable.GetString2(304458)
                .TextMatrix(3, 0) = Resources2.StringTable.GetString2(304568)
            End With

            ' The fiscal frame is hidden when the stored value equals this string. Printing still
            ' captures that panel.
            If DataMaintenance.DatabaseMaintenance.ReadStoredValue() = Resources2.StringTable.GetString2(106) Then frameFiscale.Visible = False

            LoadGrids()

            FrameScaglioni.Text = Resources2.StringTable.GetString2(308192) & SessionState.AppState.ClientNote

            chkCalcoli2011.Visible = False
            ' Val returns 0 for non-numeric text, so the checkbox is shown only when the client
            ' note reads as 10. Its checked state then mirrors IsAdminUser. The box is still
            ' hidden while Checked is set, so the CheckStateChanged handler skips its prompt.
            If Val(SessionState.AppState.ClientNote) = 10 Then
                If SessionState.AppState.IsAdminUser Then
                    chkCalcoli2011.Checked = True
                Else
                    chkCalcoli2011.Checked = False
                End If
                chkCalcoli2011.Visible = True
            End If
        End Sub

        ''' <summary>
        ''' Height is the main screen height minus 60, and width is the screen width capped at 1600.
        ''' For example, a 1920x1080 screen gives a 1600x1020 form.
        ''' </summary>
        Public Sub ResizeToScreen()
            Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
            Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
            If Me.Width > 1600 Then Me.Width = 1600
            Dim formBounds As Rectangle
            formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
            With FlexImposte
                .ColWidth(0) = 300
            End With
        End Sub

        ''' <summary>
        ''' Runs on every check-state change but acts only while the box is visible, which lets code
        ''' flip the box silently by hiding it first.
        ''' </summary>
        Private Sub OnCalcoliToggleClick(ByVal sender As Object, ByVal e As EventArgs) Handles chkCalcoli2011.CheckStateChanged
            If chkCalcoli2011.Visible Then
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(308212), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Dim flagValue As String
                    If chkCalcoli2011.CheckState = CheckState.Checked Then
                        ' The in-memory admin flag and the persisted string are switched together,
                        ' so the session and the stored value agree.
                        SessionState.AppState.IsAdminUser = True
                        flagValue = Resources2.StringTable.GetString2(16796)
                    Else
                        SessionState.AppState.IsAdminUser = False
                        flagValue = Resources2.StringTable.GetString2(1580)
                    End If
                    ' The batch runs first, then record 2 is selected and the field is replaced
                    ' with the flag bytes. The change is committed before the file is closed.
                    Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
                    Apollo.ApolloAPI.sx_Go(2)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(flagValue))
                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_Close()
                Else
                    ' On refusal the box is flipped back while hidden, which restores its previous
                    ' state without raising the prompt a second time.
                    chkCalcoli2011.Visible = False
                    If chkCalcoli2011.Checked Then
                        chkCalcoli2011.Checked = False
                    Else
                        chkCalcoli2011.Checked = True
                    End If
                    chkCalcoli2011.Visible = True
                End If
            End If
        End Sub

        Private Sub OnExitClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' The help form is shown modally with the given text, then closed once the dialog returns.
        ''' </summary>
        Private Sub OnHelpClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdHelp.Click
            Dim helpForm As New QuickMastro.frm_HELP()
            helpForm.SetInfo(Resources2.StringTable.GetString2(308432))
            helpForm.ShowDialog()
            helpForm.Close()
        End Sub

        ''' <summary>
        ''' Saves the grids, shows a message, then clears both result grids before the report
        ''' builder refills them. rowIndex starts at 0, so the build begins at the first row.
        ''' Finally the first tab is selected so the rebuilt results are visible.
        ''' </summary>
        Private Sub OnResetClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
            SaveGrids()
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Dim rowIndex As Integer = 0
            FlexBilancio.RowCount = 0
            FlexImposte.RowCount = 0
            ReportingApp.ReportBuilder.BuildReport(FlexBilancio, FlexImposte, rowIndex, Resources2.StringTable.GetString2(480), 1)
            SSTab.SelectedTab = _SSTab_TabPage1
        End Sub

    End Class
End Namespace
