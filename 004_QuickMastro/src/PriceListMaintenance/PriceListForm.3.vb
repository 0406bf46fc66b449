' Lists price rows from an Apollo work table in a grid, optionally keeping only rows whose
' group-plus-article key is found in the primary cursor. It also builds the grid, looks up a
' customer, fits the form to the main screen and empties a table after confirmation. Every sx_
' call acts on the work area selected last, so ImportPriceRows reselects its area before each read
' and skip. SetupPriceListGrid replaces FlexConti with a new control, so calling it after an
' import drops the imported rows. SelectCustomer exchanges its input and results with the lookup
' form through shared AppState fields.
Imports QuickMastro
Imports Data
Imports Calculation
Imports ControlTheming
Imports AccountLookup
Imports Resources2
Imports SessionState

Namespace PriceListMaintenance
Partial Friend Class PriceListForm
    Inherits System.Windows.Forms.Form

    Dim _extraPriceList$

    Private Sub ImportPriceRows()
        Dim RowID As Integer

        Dim RifDocumTst$
        Dim PrzCalc@
        Dim Qta$

        ' RifDocumTst holds the group value of the previous row; starting empty makes the first
        ' non-blank group open a new block.
        RifDocumTst = "" : Qta = ""

        BatchRunner.OpenReportExtraColumnAOTable("", True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        Dim GruppoArt$
        Dim aLines As List(Of String)

        ' Pads or cuts the group to exactly 15 characters so it forms a fixed-width seek key with
        ' ggArt, e.g. "AB" becomes "AB" followed by 13 spaces.
        GruppoArt = Mid$(Trim(cmbGruppiArti.Text) & Space(15), 1, 15)
        aLines = New List(Of String)
        BatchRunner.OpenReportExtraColumnAFTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Dim flexing = FlexConti
        labeltop.Visible = True
        labelfondo.Visible = True
        ProgressBar.Visible = True
        labeltop.Text = StringTable.GetString2(155364)
        ProgressBar.Value = 1
        labelfondo.Text = Str$(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)

        Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

        Dim rSelected% = Apollo.ApolloAPI.sx_RecCount()
        Dim rCurr%, rLastPercent%, pStep%

        ' Prevents division by zero in the percentage when the table has no records.
        If rSelected = 0 Then rSelected = 1
        rLastPercent = -1
        pStep = 0
        While Not Apollo.ApolloAPI.sx_Eof()
            ' rLastPercent starts at -1, so the first pass always draws; at rCurr 0 the step is
            ' forced to 1. With 200 records, rCurr 50 gives 25.
            If rCurr > 1 Or rLastPercent <> pStep Then
                pStep = Int(rCurr / rSelected * 100)
                If pStep = 0 Then pStep = 1
                If pStep > 100 Then pStep = 100
                ' Redraws only when the whole percentage changes, so there are at most about a
                ' hundred label and bar refreshes however many records there are.
                If rLastPercent <> pStep Then
                    ProgressBar.Maximum = 100
                    ProgressBar.Value = pStep
                    labeltop.Text = StringTable.GetString2(155364)
                    labelfondo.Text = Str$(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                    rLastPercent = pStep
                    ProgressBar.Refresh()
                    labelfondo.Refresh()
                End If
            End If

            Dim ggArt$, Tsr$
            Dim prz@
            Dim ggkk As Boolean
            Dim razRow As String
            Dim codArt$, sTmpl$
            Dim zw$

            ' The seek below switches to the primary cursor, so the work table must be selected
            ' again before its fields are read.
            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ggArt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266))
            zw = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282))
            prz = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878))
            Tsr = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308))
            sTmpl = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298))
            codArt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342))
            ggkk = False

            ' With a group chosen, a seek result of zero sets ggkk and the row is skipped; with no
            ' group, every row passes this test.
            If Trim(GruppoArt) <> "" Then
                Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                If Apollo.ApolloAPI.sx_Seek(GruppoArt & ggArt) <> 0 Then
                    ggkk = False
                Else
                    ggkk = True
                End If
            End If

            PrzCalc = prz
            ' Formats the price into Qta with width 15, passing AppState.PaymentTermsDays as the
            ' last argument.
            DecimalFieldFormatter.FormatDecimalField(PrzCalc, Qta, 15, AppState.PaymentTermsDays)

            ' Only the first row of a run of equal group values carries the group and the
            ' formatted price. Later rows in the run leave the group blank and omit the price
            ' field, so the grid depends on the table's order.
            If ggArt <> RifDocumTst Then
                RifDocumTst = ggArt
                razRow = sTmpl & StringTable.GetString2(11550) & ggArt & StringTable.GetString2(11550) & zw & StringTable.GetString2(11550) & Qta
                If RowID = 1 Then RowID = 2 Else RowID = 1
            Else
                razRow = sTmpl & StringTable.GetString2(11550) & "" & StringTable.GetString2(11550) & zw
            End If
            ' In single-row mode, rows whose sTmpl value is above 1 are dropped; "2" is skipped
            ' and "1" is kept.
            If chkRigaSingola.Checked = True Then
                If Val(sTmpl) > 1 Then ggkk = True
            End If
            ' RifDocumTst always equals the current ggArt here, so rows with a blank group value
            ' are never added.
            If Len(RifDocumTst.Trim) > 0 And Not ggkk Then
                aLines.Add(razRow)
                flexing.Row = 0
            End If

            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            Apollo.ApolloAPI.sx_Skip(1)
            rCurr += 1
            ProgressBar.Refresh()
        End While

        ' Closes every open area, including the AO table and the primary cursor opened for the
        ' seeks.
        Apollo.ApolloAPI.sx_CloseAll()

        ' Adds all collected rows to the grid in one call after the loop instead of one at a time.
        flexing.AddItems(aLines, -1)

        ' Left-aligns the cell block from row 0 to the last row after the rows exist.
        flexing.CellAlign(0, 0, flexing.RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft

        flexing = Nothing

    End Sub


    Private Sub SetupPriceListGrid()
        Dim azz
        Dim fls As UC_FLEXGRID.UC_DataGridView

        ' The list offers 0 to 9 plus the _extraPriceList value and starts on 0.
        cmbListino.Items.Clear()
        For azz = 0 To 9
            cmbListino.Items.Add(CStr(azz))
        Next azz
        cmbListino.Items.Add(_extraPriceList)
        cmbListino.SelectedIndex = 0

        ' fls is used only to keep the old grid's position, dock and size, which are copied onto
        ' the new grid at the end.
        fls = New UC_FLEXGRID.UC_DataGridView
        With FlexConti
            fls.Top = .Top : fls.Left = .Left : fls.Dock = .Dock : fls.Width = .Width : fls.Height = .Height
        End With

        Me.Controls.Remove(FlexConti)

        FlexConti = New UC_FLEXGRID.UC_DataGridView

        Me.Controls.Add(FlexConti)
        With FlexConti
            .Visible = False : Me.Refresh()

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim myFont As Integer

            myFont = 9 : .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), myFont - 1)

            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), myFont - 1)
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), myFont)
            .DefaultCellStyle.BackColor = Color.Transparent
            .DefaultCellStyle.ForeColor = Color.Black

            .RowCount = 0 : .ColumnCount = 4 + 10
            .FixedRows = 1

            .Font = New Font(StringTable.GetString2(26250), myFont, FontStyle.Regular)

            .ColumnCount = 4

            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AutoSize = False

            .Cols = 4 + 10
            .FixedRows = 1
            .FixedCols = 0

            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            .Visible = False

            .ColWidth(0) = 90
            .ColWidth(1) = 130
            .ColWidth(2) = 630
            .ColWidth(3) = 110

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

            .HeaderTextValue(1, StringTable.GetString2(213672))
            .HeaderTextValue(2, StringTable.GetString2(44858))
            .HeaderTextValue(3, StringTable.GetString2(28878))

            ' Column 0 is hidden; freezing all four visible columns keeps them in place during
            ' horizontal scrolling.
            .ColHidden(0) = True

            .Columns(0).Frozen = True
            .Columns(1).Frozen = True
            .Columns(2).Frozen = True
            .Columns(3).Frozen = True

            .RowCount = 0
            .AllowUserToOrderColumns = False

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' ReadOnly was set earlier in this block; this later setting leaves cells editable,
            ' starting on a keystroke.
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False


            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Sorting is disabled because a row's meaning depends on the rows above it, since only
            ' the first row of a group carries its values.
            For Each dg As DataGridViewColumn In .Columns
                dg.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Visible = True

            .Top = fls.Top : .Left = fls.Left
            .Dock = fls.Dock : .Width = fls.Width : .Height = fls.Height
            .BringToFront()


        End With


    End Sub

    Private Sub SelectCustomer()

        Dim iop As String = txtCliente.Text
        iop = Replace(iop, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim mySrc As New AccountLookupForm

        ' The lookup reads its starting code, description and eight filters from AppState and
        ' writes its result back there.
        AppState.CurrentCode = iop
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.OnlyTAG = False
        AppState.SearchFilter1 = StringTable.GetString2(16796)
        AppState.SearchFilter2 = StringTable.GetString2(16796)
        AppState.SearchFilter3 = StringTable.GetString2(16796)
        AppState.SearchFilter4 = StringTable.GetString2(16796)
        AppState.SearchFilter5 = StringTable.GetString2(16796)
        AppState.SearchFilter6 = StringTable.GetString2(16796)
        AppState.SearchFilter7 = StringTable.GetString2(16796)
        AppState.SearchFilter8 = StringTable.GetString2(16796)
        mySrc.ActionCode = ""

        ' The dialog opens only when the direct lookup returns empty and the description still
        ' holds the preset value set above, meaning nothing was resolved.
        If mySrc.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                mySrc.ShowDialog(Me)
            End If
        End If
        mySrc.Close()
        mySrc.Dispose()


        Dim GruppoSel$ = AppState.TAGSel

        txtCliente.Text = AppState.CurrentCode
        mskDeskConto.Text = AppState.CurrentDescription

        ' If the chosen account's TAGSel is not the expected value, both fields are cleared and an
        ' error is shown.
        If GruppoSel <> StringTable.GetString2(58) Then
            txtCliente.Text = "" : mskDeskConto.Text = ""
            MsgBoxOverrides.MsgBox(StringTable.GetString2(213702), vbCritical + vbOKOnly, StringTable.GetString2(53912))
            Exit Sub
        End If

    End Sub


    Private Sub ResizeToScreen()
        ' On a 1920 by 1080 screen the form becomes 980 high and 1880 wide, then is capped at
        ' 1600.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
        If Me.Width > 1600 Then Me.Width = 1600


        Dim ff As Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)

        With FlexConti
            ' Stretches the grid to 50 below its top margin from the form's bottom edge.
            .Height = Me.Height - (.Top + 50)
        End With
    End Sub


    Private Sub SelectClientGroupOption(sender As Object, e As EventArgs) Handles cmbGruppo.Enter
        ' Entering the group combo selects the client-group option, so picking a group implies
        ' that mode.
        OptGruppoClienti.Checked = True
    End Sub


    Private Sub ConfirmAndCloseOrder(sender As Object, e As EventArgs) Handles cmdAzzera.Click
        ' DefaultButton2 makes No the default, so pressing Enter does not empty the table.
        Dim answer As MsgBoxResult = MsgBoxOverrides.MsgBox(StringTable.GetString2(213810), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720))
        If answer = MsgBoxResult.Yes Then


            BatchRunner.RunPrimaryIndexedBatch(StringTable.GetString2(70), True)
            ' Zap removes every record from the table opened just before; ConfirmSelection then
            ' refreshes the view from the emptied data.
            Apollo.ApolloAPI.sx_Zap() : Apollo.ApolloAPI.sx_Close()
            MsgBoxOverrides.MsgBox(StringTable.GetString2(213866), MsgBoxStyle.Information + vbOKOnly, StringTable.GetString2(1720))
            ConfirmSelection(cmdSel, New EventArgs)
        End If
    End Sub
End Class
End Namespace
