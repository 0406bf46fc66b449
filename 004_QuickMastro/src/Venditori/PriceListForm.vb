' A price-list form that fills the FlexConti grid from Apollo tables, writes edited price cells
' back to a table, and prints or exports the grid. Every Apollo access follows one pattern: a
' BatchRunner call opens a table, sx_* calls act on that open table, and sx_Close ends the access
' before the next method opens another one. RefreshListing hides the filter frame and loads the
' grid by one of two paths. If the grid comes back empty, it restores the frame and refills the
' group combos through FillGroupLists. CellBeginEdit decides which cells may be edited, and
' CellEndEdit saves each edited price.
Imports UC_FLEXGRID.UC_DataGridView

Namespace PriceListMaintenance
Partial Friend Class PriceListForm
	Inherits System.Windows.Forms.Form
	'*************************************************************************
	' Modulo.....: LinguettaQueryArticoli
	' Funzione...: Interrogazione Anagrafica Articoli
	'*************************************************************************


	'=====================================================
	Private Sub RefreshListing()
		Dim rRecord As Integer

        ' The record count is read while the table is still open, because sx_RecCount reports on
        ' the currently open table and the sx_Close below ends that access.
        Call Data.BatchRunner.RunPrimaryIndexedBatch("", True)
		rRecord = Apollo.ApolloAPI.sx_RecCount

        Apollo.ApolloAPI.sx_Close()

        ' The count is formatted with a format string taken from the resource table, then appended
        ' to the label prefix.
        LabelDimensione.Text = Resources2.StringTable.GetString2(215358) + rRecord.ToString(Resources2.StringTable.GetString2(1586))

        frameTop.Enabled = False
        frameTop.Visible = False

        Call SetupPriceListGrid()

		' The grid and list combo stay hidden while rows are built, and Me.Refresh repaints the
		' form first so it does not show a half-filled grid.
		FlexConti.Visible = False
		cmbListino.Visible = False

		Me.Refresh()
		
		' The OptListini path imports rows, shows the price-list combo and then builds the price
		' columns, in that order. Every other option fills the grid through LoadPriceGrid.
		If OptListini.Checked Then
			Call ImportPriceRows()
			cmbListino.Visible = True
			Call BuildPriceColumns()
		Else
			Call LoadPriceGrid()
		End If


		FlexConti.Visible = True

		' The grid counts as filled only when it has at least two columns and two rows. For
		' example, a header row plus one data row gives RowCount 2, and 2 - 1 > 0 passes.
		If FlexConti.Cols - 1 > 0 And FlexConti.RowCount - 1 > 0 Then
			FlexConti.Row = 0
			FlexConti.Col = 0
			FlexConti.Focus()
		Else
			' The empty-result message text depends on whether a single customer was the selected
			' option.
			If OptCliente_.Checked Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(215404), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
			Else
                Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(215576), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
			End If

            ' On an empty result the form returns to its filter state: the frame is re-enabled,
            ' the grid is reset and cleared, the combos are refilled, and OptClientiPrezzi is
            ' selected and focused.
            frameTop.Enabled = True

            Call SetupPriceListGrid()

			FlexConti.Clear()
            frameTop.Visible = True

            Call FillGroupLists()
            OptClientiPrezzi.Checked = True
            OptClientiPrezzi.Focus()
        End If

    End Sub

	Private Sub PrintGrid(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdStampa.Click
		Dim rsApollo_SEQSALESTAT_IDCATEGORIA As String
		Dim rsApollo_SEQSALESTAT_IDTIPOLOGIA As String
		Dim rsApollo_SEQNOME As String
		Dim rsApollo_SEQ_RISONICO As String
		Dim rsApollo_SEQNOME_DILE As String
		Dim rsApollo_FIPERC As String

        ' Printing needs a visible grid with at least one row after the first; otherwise only the
        ' information message is shown.
        If FlexConti.Visible = True And FlexConti.RowCount - 1 > 0 Then

			' Only the first record of the opened table is read, and only its name field reaches
			' the caption below.
			Call Data.BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            rsApollo_SEQNOME = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim()
            rsApollo_SEQSALESTAT_IDTIPOLOGIA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim()
            rsApollo_SEQSALESTAT_IDCATEGORIA = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim()
            rsApollo_FIPERC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim()
            rsApollo_SEQ_RISONICO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim()
            rsApollo_SEQNOME_DILE = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim()
            Apollo.ApolloAPI.sx_Close()

			Dim R As New FullPrintsForms.PrintPreviewForm()
			R.Visible = False
			' The caption joins the first record's name and the texts of both group combos,
			' separated by resource string 480.
			R.Caption = Resources2.StringTable.GetString2(215626) + rsApollo_SEQNOME + Resources2.StringTable.GetString2(480) + cmbGruppo.Text + Resources2.StringTable.GetString2(480) + cmbGruppiArti.Text
			R._accumulator = "FIPRMCSS2"
			R.RowCounter = 1
			R.AutoPrintFlag = CStr(True)

			' Reset runs before the grid is cloned into FlexStampa, and the page is set to
			' landscape before the modal preview opens. The preview is closed and disposed after
			' ShowDialog returns.
			With R
				.Reset()
				.PrintDocument1.DefaultPageSettings.Landscape = True
				.FlexStampa.Clone(FlexConti)
			End With
			R.ShowDialog()
			R.Close()
			R.Dispose()
		Else
            Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(215662), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
		End If
	End Sub
	
	'=====================================================
	Private Sub ExportToExcel(ByVal a As System.Object, ByVal c As System.EventArgs) Handles ExportXlsButton.Click
        Dim rowi As Object
        Dim coli As Object
        Dim sSave As SaveFileDialog
        Dim iLoad As System.Windows.Forms.DialogResult

        ' Before export, every cell of each hidden column is overwritten with resource string 480
        ' and the column width is set to 0. The grid itself keeps those overwritten values after
        ' the export.
        With FlexConti
            For coli = 0 To CInt(.Cols - 1)
                If .ColHidden(coli) Then
                    For rowi = 0 To CInt(.RowCount - 1)
                        .TextMatrix(rowi, coli) = Resources2.StringTable.GetString2(480)
                    Next rowi
                    .ColWidth(coli) = 0
                End If
            Next coli
        End With

		sSave = New SaveFileDialog
		' The file name is DefaultFileName, a resource suffix, and characters 1-2, 4-5 and 7-10 of
		' CurrentDateTimeText joined without separators. A text shaped like dd/mm/yyyy therefore
		' yields ddmmyyyy.
		sSave.FileName = SessionState.AppState.DefaultFileName + Resources2.StringTable.GetString2(215734) + Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) + Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
        sSave.Filter = Resources2.StringTable.GetString2(45016)
        ' From here on, errors from the dialog or the export are skipped, and execution still
        ' reaches ConfirmSelection.
        On Error Resume Next
        iLoad = sSave.ShowDialog
        If iLoad = System.Windows.Forms.DialogResult.OK And Trim(sSave.FileName) <> "" Then
            ' The export result is not acted on, because the If body is empty.
            If CsvSupport.ExcelExport.ExportGridToFile(sSave.FileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
            End If
        End If

        ' ConfirmSelection runs with cmdSel as sender whether the dialog was cancelled or the
        ' export succeeded.
        Call ConfirmSelection(cmdSel, New System.EventArgs)
    End Sub

	'=====================================================
	'KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD
	'KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD
	Private Sub OnFormKeyDown(ByVal a As System.Object, ByVal c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim nKeyCode As Short = c.KeyCode
		Dim nShift As Short = c.KeyData \ &H10000

		' Only the local copy is zeroed, so the event itself is not suppressed. Escape closes the
		' form, which raises FormClosing.
		If nKeyCode = System.Windows.Forms.Keys.F10 Then nKeyCode = 0
		If nKeyCode = System.Windows.Forms.Keys.Escape Then
			' Ad Escape chiudo il form, visto che non ho bottoni attivi!!!
			Me.Close()

			nKeyCode = 0
		End If
	End Sub

	'=====================================================
	Private Sub FillGroupLists()
        Dim rsApollo_SEQNOME As Object
        Dim rsApollo_SEQNOME_PRE As Object
		' Each loop adds a name only when it differs from the previous record's name, so only
		' adjacent duplicates are dropped. A, A, B, A gives A, B, A. Because the tracker starts as
		' "", an empty first name is never added.
		rsApollo_SEQNOME_PRE = ""
		cmbGruppo.Items.Clear()
		' The first combo is filled from the secondary indexed batch and the second from the
		' report extra-column table. The tracker is reset between the two loops.
		Call Data.BatchRunner.RunSecondaryIndexedBatch("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof = 0
            rsApollo_SEQNOME = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46262))
            If rsApollo_SEQNOME <> rsApollo_SEQNOME_PRE Then
                cmbGruppo.Items.Add(rsApollo_SEQNOME)
                rsApollo_SEQNOME_PRE = rsApollo_SEQNOME
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
		rsApollo_SEQNOME_PRE = ""
		cmbGruppiArti.Items.Clear()
		Call Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof = 0
            rsApollo_SEQNOME = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(46262))
            If rsApollo_SEQNOME <> rsApollo_SEQNOME_PRE Then
                cmbGruppiArti.Items.Add(rsApollo_SEQNOME)
                rsApollo_SEQNOME_PRE = rsApollo_SEQNOME
            End If
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
	End Sub

	'=====================================================
	'KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD
	'KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD-KEYBOARD
	Private Sub OnFormClosing(ByVal a As System.Object, ByVal c As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim CANCEL As Boolean = c.Cancel
		Dim nUnloadMode As System.Windows.Forms.CloseReason = c.CloseReason

		' 27 is the Escape key code. A close from the window or from Me.Close in the key handler
		' stores it in PriceListIndex.
		If nUnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
			Me.PriceListIndex = 27 ' ESCAPE
		End If

		' The Cancel value is written back unchanged, so closing is never blocked here.
		c.Cancel = CANCEL
	End Sub

	'=====================================================
	Private Sub UpdateCustomPriceVisibility(ByVal a As System.Object, ByVal c As System.EventArgs) Handles OptListini.CheckedChanged, OptClientiPrezzi.CheckedChanged, OptGruppoClienti.CheckedChanged, OptCliente_.CheckedChanged, _opt_MASTROCLIENTE.CheckedChanged
		' The sender is read late-bound. Only the option becoming checked acts, so the paired
		' uncheck event changes nothing. The custom-price box is shown only for the
		' single-customer option.
		If a.Checked Then
			If OptCliente_.Checked Then
				chkCustomPrice.Visible = True
			Else
				chkCustomPrice.Visible = False
			End If
		End If
	End Sub
	
	'=====================================================
	Private Sub SelectCustomerOption(ByVal a As System.Object, ByVal c As System.EventArgs) Handles txtCliente.Enter
		' Entering the customer box selects the single-customer option, so what is typed applies
		' to that mode.
		OptCliente_.Checked = True
	End Sub

	'=====================================================
	Private Sub OnFormClosingConfirm(ByVal a As System.Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
		Dim CANCEL As Boolean = c.Cancel

		' Customer lookup is skipped while _isImporting is set. Validation is never cancelled,
		' because the original Cancel value is restored.
		If _isImporting = False Then
			Call SelectCustomer()
			OptCliente_.Checked = True
		End If

		c.Cancel = CANCEL
	End Sub

	'=====================================================
	Private Sub OnGridCellBeginEdit(ByVal a As System.Object, ByVal c As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
		Dim sCodice As String = ""
        Dim flexGrid As UC_FLEXGRID.UC_DataGridView

        ' Columns 0 to 3 are read-only. Later columns can be edited only on rows whose column 1
        ' code is not blank.
        If c.ColumnIndex < 4 Then
            c.Cancel = True
        Else
            flexGrid = Me.FlexConti
            sCodice = Trim(flexGrid.TextMatrix(c.RowIndex, 1))
            flexGrid = Nothing
            If sCodice = "" Then
                c.Cancel = True
            End If
        End If
	End Sub

	'=====================================================
	Private Sub OnGridCellValueChanged(ByVal a As System.Object, ByVal c As System.Windows.Forms.DataGridViewCellEventArgs) Handles FlexConti.CellEndEdit
		Dim rsApollo_IDCLIENTE As String
		Dim rsApollo_SEQNOME As String
		Dim nPrezzo As Decimal
		Dim sIntestazione As String
		Dim rsApollo_CODICE As String
        Dim flexGrid As UC_FLEXGRID.UC_DataGridView


        flexGrid = Me.FlexConti

        ' Rows with a blank code are ignored, matching the rule enforced in OnGridCellBeginEdit.
        rsApollo_CODICE = Trim(flexGrid.TextMatrix(c.RowIndex, 1))
		If(rsApollo_CODICE <> "" ) Then
            ' The edited text is normalized, converted with Val and rewritten in the grid's amount
            ' format, with PaymentTermsDays passed as the second argument.
            flexGrid.TextMatrix(c.RowIndex, c.ColumnIndex) = Formatting.AmountFormatter.FormatDecimal((Val(Formatting.AmountFormatter.NormalizeDecimalText((flexGrid.TextMatrix(c.RowIndex, c.ColumnIndex))))), SessionState.AppState.PaymentTermsDays)

            ' Padding with seven spaces keeps Substring(0, 7) from failing on short headers. A
            ' header "AB12" becomes "AB12   ", which trims to the id "AB12".
            sIntestazione = CType(flexGrid.Columns(c.ColumnIndex).HeaderText, String) + Space(7)

            rsApollo_IDCLIENTE = Trim(sIntestazione.Substring(0, 7))
            nPrezzo = (Val(Formatting.AmountFormatter.NormalizeDecimalText((flexGrid.TextMatrix(c.RowIndex, c.ColumnIndex)))))
            ' The code is padded or cut to exactly 13 characters so it matches both the seek key
            ' and the stored field.
            rsApollo_CODICE = Mid(rsApollo_CODICE & Space(13), 1, 13)

            Call Data.BatchRunner.RunPrimaryIndexedBatch("SALESTAT2", True)

            ' The seek key is the id padded to 7 characters followed by the 13-character code. On
            ' a hit, the price is written on every following record while both the trimmed id and
            ' the untrimmed code still match. On a miss, a new blank record receives the id, the
            ' code and the price.
            If Apollo.ApolloAPI.sx_Seek(Mid(rsApollo_IDCLIENTE & Space(7), 1, 7) & rsApollo_CODICE) <> 0 Then
                Do While Apollo.ApolloAPI.sx_Eof = 0
                    rsApollo_SEQNOME = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(110632)).Trim()
                    sIntestazione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44398))
                    If rsApollo_SEQNOME = rsApollo_IDCLIENTE And sIntestazione = rsApollo_CODICE Then
                        Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(31378), nPrezzo)
                    Else
                        Exit Do
                    End If
                    Apollo.ApolloAPI.sx_Skip(1)
                Loop
            Else
                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(110632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rsApollo_IDCLIENTE))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(44398), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rsApollo_CODICE))
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(31378), nPrezzo)
            End If

            ' Closing the table ends the write before the next edit reopens it.
            Apollo.ApolloAPI.sx_Close()
        End If

        flexGrid = Nothing
    End Sub

	'=====================================================
	Private Sub OnUpperCaseKeyPress(ByVal a As System.Object, ByVal c As System.Windows.Forms.KeyPressEventArgs) Handles cmbGruppiArti.KeyPress
		c.KeyChar = Char.ToUpper(c.KeyChar)
	End Sub

	'=====================================================
	Private Sub ImportGridFile(ByVal a As System.Object, ByVal c As System.EventArgs) Handles cmdPDF.Click
        ' The grid is saved through the same export routine as the Excel button, but hidden
        ' columns are not blanked and ConfirmSelection is not called.
        Dim iLoad As System.Windows.Forms.DialogResult
        Dim sSave As SaveFileDialog

        sSave = New SaveFileDialog
        sSave.DefaultExt = Resources2.StringTable.GetString2(215756)
        sSave.Filter = Resources2.StringTable.GetString2(103976)
        sSave.FileName = SessionState.AppState.DefaultFileName + Resources2.StringTable.GetString2(215766)


        On Error Resume Next
        iLoad = sSave.ShowDialog()
        If iLoad = System.Windows.Forms.DialogResult.OK And Trim(sSave.FileName) <> "" Then
            If CsvSupport.ExcelExport.ExportGridToFile(sSave.FileName, FlexConti, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' The Yes/No prompt defaults to No, so the saved file opens externally only on an
                ' explicit Yes. Errors are skipped as in the Excel export.
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45114), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Call AmountTools.AppHelpers.OpenFileExternally(sSave.FileName, "")
                End If
            End If
        End If
    End Sub

End Class
End Namespace
