' Runs a VAT-register checkup over a date range and shows the result in a billing grid, which can
' then be exported to Excel or printed. On first activation the form sizes itself to the screen,
' loads default dates from AppState, fills the group combo, builds the grid, loads table rows
' whose key starts with pcTAB into _articleRows and calls UpdateAmounts. The apply button checks
' the date order, resets the running totals, rebuilds the grid and opens frmCheckup only when its
' grid has rows. An article is picked through a PriceListForm dialog, and choosing any group other
' than "Generale" clears the article.
Option Strict Off
Option Explicit On

Imports Data
Imports Accounting
Imports SessionState
Imports App.PriceLists
Imports FullPrintsForms
Imports CsvSupport
Imports ControlTheming
Imports Resources2

Namespace VatRegisterReports2
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form

	Public WithEvents btnChiude As System.Windows.Forms.Button
	''' <summary>
	''' Rows are filled from index 1 upward and only columns 1 (key) and 2 (second field) are used;
	''' row 0 and column 0 stay empty.
	''' </summary>
	Private _articleRows(80000, 2) As String
	Private _amounts(30) As Double
	Private _lineItems(200) As RecordExporter.StringLayoutTwo
	Private mastriSaldoProgressivo(200) As Double
	Private _columnTitles(90000) As String
	''' <summary>
	''' Makes OnFormActivated do its setup once, because Activated fires every time the form regains
	''' focus.
	''' </summary>
	Private _isFirstActivation As Boolean = True

	Public Sub New()
		InitializeComponent()
	End Sub

	''' <summary>
	''' CheckState 1 is Checked, so the four register options are disabled only while all registers
	''' are selected; unchecked and indeterminate both re-enable them.
	''' </summary>
	Private Sub chkTuttiRegistri_Click(sender As System.Object, e As System.EventArgs) Handles chkTuttiRegistri.CheckStateChanged
		If (chkTuttiRegistri.CheckState = 1) Then
			GetRegisterOption()(0).Enabled = False
			GetRegisterOption()(1).Enabled = False
			GetRegisterOption()(2).Enabled = False
			GetRegisterOption()(3).Enabled = False
		Else
			GetRegisterOption()(0).Enabled = True
			GetRegisterOption()(1).Enabled = True
			GetRegisterOption()(2).Enabled = True
			GetRegisterOption()(3).Enabled = True
		End If
	End Sub

	''' <summary>
	''' Any group except "Generale" (after trimming) clears the chosen article; e.Cancel is written
	''' back unchanged, so validation is never blocked.
	''' </summary>
	Private Sub ResetArticleOnGroupChanged(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmbGruppo.Validating
		Dim Cancel As Boolean = e.Cancel

		If (Trim(cmbGruppo.Text) <> "Generale") Then

            txtCodArticolo.Text = ""
            txtDeskArticolo.Text = ""

        End If

		e.Cancel = Cancel
	End Sub

	Private Sub OnRunCheckupClick(sender As System.Object, e As System.EventArgs) Handles cmdApplica.Click
		Dim DataInizio As Date
		Dim DataFine As Date

		DataInizio = CDate(mskData1.Text)
		DataFine = CDate(mskData2.Text)

		' For example, a start of 10/05 and an end of 01/05 shows the message and exits before any
		' state or grid is touched; both texts must already convert with CDate.
		If DataInizio > DataFine Then
			QuickMastro.MsgBoxOverrides.MsgBox("BAD SEQUENCED DATE", MsgBoxStyle.Information, Info)
			Exit Sub
        End If


		' fatto salva sezione
		_fileName = mskData1.Text
		_companyCode = mskData2.Text

		' Repeats the group rule from ResetArticleOnGroupChanged, but without trimming the combo
		' text.
		If cmbGruppo.Text <> "Generale" Then

            txtCodArticolo.Text = ""
            txtDeskArticolo.Text = ""

        End If

		' INIZIALIZZAZIONI

		My.Forms.frmCheckup.FlexGrid.RowCount = 0
		_startDate = 0
		_sourceRow = 0
		_grossSum = 0
		_netTotal = 0
		_totalTax = 0

		' The progress frame replaces the tabs while the grid is built on the UI thread; Refresh
		' forces the swap to paint before the work starts.
		ssTabRegIVA.Visible = False
		FrameProgress.Visible = True
		Refresh()

		BuildBillingGrid()

		' CONTROLLO SULLA SCELTO GENERALE O RAGGRUPPATO
		If chkTuttiRegistri.Checked = True Then
			Call RebuildBillingGrid(True)
		Else
			Call RebuildBillingGrid(False)
		End If

		' FORM MOSTRATA QUALORA VI SANO RECORD ERRATI
		ssTabRegIVA.Visible = True
        FrameProgress.Visible = False
        Refresh()
        _ssTabRegIVA_TabPage1.Visible = False

        ' frmCheckup is shown only when the run left rows in its grid, but it is closed in both
        ' cases.
        If My.Forms.frmCheckup.FlexGrid.RowCount > 0 Then
            My.Forms.frmCheckup.ShowDialog()
        End If
		My.Forms.frmCheckup.Close()
	End Sub

	''' <summary>
	''' Codes are padded or cut to 13 characters with Mid(Trim(x) &amp; Space(13), 1, 13); for
	''' example, "AB12" becomes "AB12" followed by nine spaces. The dialog is shown only if
	''' Description2 still equals pcANNUAL after UpdateGroupFilter. A ResultCode of 27 clears both
	''' article fields; any other result copies back the padded code and description.
	''' </summary>
	Private Sub SearchArticle(ByVal Hid As String)
		Dim Tavolo As String
		Tavolo = Trim(Hid)

		Dim ManutCatalog As New PriceListForm
		With ManutCatalog
            .DecimalPlaces = _printYear
            AppState.CurrentCode = Mid(Trim(Tavolo) & Space(13), 1, 13)
            AppState.CurrentDescription = pcANNUAL
            AppState.JollyCode = False
            .AccountCode = AppState.CurrentCode
            .Description2 = AppState.CurrentDescription
            .AllSelected = AppState.JollyCode
            .FoundCode = ""
            .EnableMultiFrame()
            .UpdateGroupFilter()
            If .Description2 = pcANNUAL Then
                .AccountCode = Tavolo
                .ShowDialog()
            End If

            Dim Codice As String = Mid(Trim(.AccountCode) & Space(13), 1, 13)
            Dim Descrizione As String = Mid(Trim(.Description2) & Space(13), 1, 13)
            Dim Esito As Integer = .ResultCode
            Select Case Esito
                Case 27
                    txtCodArticolo.Text = ""
                    txtDeskArticolo.Text = ""
                Case Else
                    txtCodArticolo.Text = Codice
                    txtDeskArticolo.Text = Descrizione
            End Select

        End With
        ' The catalog form is closed and disposed whether or not its dialog was shown.
        ManutCatalog.Close()
        ManutCatalog.Dispose()
    End Sub

	Private Sub OnFormActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Const pcTAB As String = TAPROapp0
		Dim Testo4 As String
		Dim Testo3 As String
		Dim xTABS As Integer

		If _isFirstActivation Then
			_isFirstActivation = False
			ssTabRegIVA.TabPages(1).Enabled = False
			ssTabRegIVA.TabPages(1).Visible = False
			SizeFormToScreen()
			_printYear = 1
			_pageCount = 1
			GetRegisterOption()(0).Checked = True
			_fileName = AppState.CurrencyCode
			_companyCode = AppState.CurrencySymbol
			mskData1.Text = AppState.CurrencyCode
			mskData2.Text = AppState.CurrencySymbol
			txtCodArticolo.Text = ""
			txtDeskArticolo.Text = ""
			labeltop.Text = StringTable.GetString2(115958)
			labelfondo.Text = ""
			ProgressBar.Value = 100
			ProgressBar.Refresh()
			labelfondo.Refresh()
			ssTabRegIVA.Visible = False
			FrameProgress.Visible = True
			FrameProgress.Refresh()
			LoadGroups()
			Refresh()
			BuildBillingGrid()
			Refresh()

			' Reads records in key order from the sought position and stops at the first one whose
			' key does not start with pcTAB. For example, three matching records land in rows 1–3,
			' and _pageIndex becomes 3. A failed seek leaves the count at 0.
			BatchRunner.RunOrderedPageBatch(pcTAB & FinMastri, True)

			If Apollo.ApolloAPI.sx_Seek(pcTAB) <> 0 Then
				xTABS = 0
				Do While Apollo.ApolloAPI.sx_Eof() = 0
					Testo4 = Apollo.ApolloAPI.sx_GetString(TABTABELLE)
					Testo3 = Apollo.ApolloAPI.sx_GetString(TABLENSIX)

					If Microsoft.VisualBasic.Left(Testo4, 1) = pcTAB Then
						xTABS = xTABS + 1
						_articleRows(xTABS, 1) = Testo4
						_articleRows(xTABS, 2) = Testo3
					Else
						Exit Do
					End If
					Apollo.ApolloAPI.sx_Skip(1)
				Loop
			End If
			' Runs whether or not the seek found anything.
			Apollo.ApolloAPI.sx_Close()

			_pageIndex = xTABS

			Refresh()
			UpdateAmounts()
			Refresh()
			FrameProgress.Visible = False
			ssTabRegIVA.Visible = True
			Refresh()
		End If
		' Runs on every activation, not only the first.
		txtCodArticolo.Focus()
	End Sub

	''' <summary>
	''' Height is the screen height less 100, and width is the screen width less 40, capped at 1600;
	''' a 1920-pixel-wide screen gives 1880, which is cut to 1600. The progress frame is then
	''' aligned with the tabs so it covers the same area.
	''' </summary>
	Private Sub SizeFormToScreen()
		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
		If Me.Width > 1600 Then Me.Width = 1600
		Dim Area As System.Drawing.Rectangle
		Area = AppUtilities.CenterForm(Me, 0, 0, True)
		FrameProgress.Top = ssTabRegIVA.Top
	End Sub

	Private Sub OnFormLoad2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
	End Sub

	Private Sub OnSpareHandler(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub

    ''' <summary>
    ''' "Generale" is always the first item. Duplicates are skipped only when they are adjacent, so
    ''' the table order matters: groups A, A, B, A give Generale, A, B, A. Selecting index 0 leaves
    ''' "Generale" chosen.
    ''' </summary>
    Private Sub LoadGroups()

		Dim Gruppo As String
		cmbGruppo.Items.Clear()

        With cmbGruppo
            .Items.Add("Generale")
        End With

        Dim ControlloGruppo As String
        ControlloGruppo = ""

        BatchRunner.OpenReportExtraColumnAOTable(TAPROclf, True)

		Apollo.ApolloAPI.sx_GoTop()

        While (Apollo.ApolloAPI.sx_Eof() = 0)
            Gruppo = Apollo.ApolloAPI.sx_GetString(TABGROUP)

            If Gruppo <> ControlloGruppo Then
                cmbGruppo.Items.Add(Gruppo)
                ControlloGruppo = Gruppo
            End If

            Apollo.ApolloAPI.sx_Skip(1)
        End While

		Apollo.ApolloAPI.sx_Close()


		cmbGruppo.SelectedIndex = 0

    End Sub

	''' <summary>
	''' Before export, every cell of a hidden column is overwritten with fittiziaG and its width set
	''' to 0; these changes stay in the grid afterwards. The file name takes characters 1–2, 4–5 and
	''' 7–10 of CurrentDateTimeText. Because of On Error Resume Next, errors from the dialog or the
	''' export are ignored without notice.
	''' </summary>
	Private Sub OnExportClick(sender As System.Object, e As System.EventArgs) Handles cmdXLS.Click
        Dim XXX As Integer
        Dim YYY As Integer
        For YYY = 0 To gridFatturato.Cols - 1
            If gridFatturato.ColHidden(YYY) = True Then
                For XXX = 0 To gridFatturato.RowCount - 1
                    gridFatturato.TextMatrix(XXX, YYY) = fittiziaG
                Next XXX
                gridFatturato.ColWidth(YYY) = 0
            End If
        Next YYY
        Dim CmdSaveFile As New SaveFileDialog
        CmdSaveFile.FileName = AppState.DefaultFileName & "CHKVAL" & _
        Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & _
        Mid(AppState.CurrentDateTimeText, 7, 4)
        CmdSaveFile.Filter = "Excel Files|*.xls"
        On Error Resume Next
        Dim result As DialogResult = CmdSaveFile.ShowDialog()
        If result = DialogResult.OK And CmdSaveFile.FileName.Trim <> "" Then
            Call ExcelExport.ExportGridToFile(CmdSaveFile.FileName, gridFatturato, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0)
        End If
    End Sub

	''' <summary>
	''' Printing needs a visible grid with at least two rows. The six caption fields come from the
	''' first record of the pcANA_AREE table. After the preview closes, the grid is rebuilt with
	''' RebuildBillingGrid(False) whatever the all-registers checkbox says.
	''' </summary>
	Private Sub OnPrintClick(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
        If gridFatturato.Visible = True And gridFatturato.RowCount - 1 > 0 Then
        Else
            QuickMastro.MsgBoxOverrides.MsgBox("Data not present", MsgBoxStyle.Information, Info)

            Exit Sub
        End If

        BatchRunner.RunUnorderedBatch(pcANA_AREE, True)

        Apollo.ApolloAPI.sx_Go(1)

        Dim TXT_DAL_CONTO As String = Apollo.ApolloAPI.sx_GetString(AREDESCRI).Trim
        Dim TXT_AL_CONTO As String = Apollo.ApolloAPI.sx_GetString(AREADES2).Trim
        Dim TXT_DAL_SOTTOC As String = Apollo.ApolloAPI.sx_GetString(AREACODI).Trim
        Dim TXT_AL_SOTTOC As String = Apollo.ApolloAPI.sx_GetString(TABSOCADES).Trim
        Dim TXT_DAL_RIFIVA As String = Apollo.ApolloAPI.sx_GetString(AREAMODE).Trim
        Dim TXT_AL_RIFIVA As String = Apollo.ApolloAPI.sx_GetString(AREAAUX2).Trim

        Apollo.ApolloAPI.sx_Close()

        Dim DlgStampa As New PrintPreviewForm
        With DlgStampa
            .Visible = False

            ._accumulator = toolStampaCheckupDati
            .RowCounter = 1
            .AutoPrintFlag = True

            .Caption = Trim(TXT_DAL_CONTO) & StringTable.GetString2(116032) & _
                        TXT_AL_CONTO & _
                        StringTable.GetString2(104250) & _
                        TXT_DAL_SOTTOC & _
                        StringTable.GetString2(59918) & _
                        Trim(TXT_AL_SOTTOC) & _
                        fittiziaG & _
                        TXT_DAL_RIFIVA

            .Prefix = toolStampaChkVatRecords

            Call .Reset()

            .PrintDocument1.DefaultPageSettings.Landscape = True

            ' The preview prints a clone of the grid, in landscape, after Reset has been called.
            .FlexStampa.Clone(gridFatturato)


        End With


        DlgStampa.ShowDialog()


        DlgStampa.Close()

        BuildBillingGrid()

        Call RebuildBillingGrid(False)
    End Sub

	''' <summary>
	''' Escape closes the form. A key code of 0 marks the key as handled, so it is not processed
	''' further.
	''' </summary>
	Private Sub OnKeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Short = Microsoft.VisualBasic.Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Escape Then Me.Close()
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

End Class
End Namespace
