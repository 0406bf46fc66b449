' Manages a fixed-asset grid form: it checks the asset worksheet in the default file, recomputes
' per-row depreciation amounts, percentages and running totals after cell edits, prunes the
' workbook on reset, and prints a report. HandleLoadClick passes a license check and a probe
' through TryLoadAssetFile. It then rebuilds the list, combo and report before printing
' flexCespiti under a header assembled from six Apollo fields. ConfirmAndReset removes every sheet
' except the asset sheet and reinitialises the form. MettiColore works only on grid cell text,
' parsing amounts with AmountFormatter.ParseAmount and writing them back with two decimals, so
' each figure flows through the grid rather than through fields.
Imports System.IO
Imports Activation
Imports AmountTools
Imports CsvSupport
Imports Data
Imports Formatting
Imports Resources2
Imports ProgressDialogs
Imports QuickMastro
Imports SessionState

Namespace FixedAssetForms
Partial Friend Class FixedAssets
	Inherits Form

#Region "Declare "
	''' <summary>
	''' Set in HandleLoadClick to 30 times _fontSize, which gives 240 with the font size of 8 set
	''' there.
	''' </summary>
	Dim _defaultPeriodDays As Short


	''' <summary>
	''' Cleared together with cmbCespiti in ValidateAssetFiles, so the list and the combo are both
	''' empty after a reset.
	''' </summary>
	Dim cespiti As List(Of String)


#End Region

#Region "Elenco beni cespiti"
	''' <summary>
	''' Recalculates after an edit at the current cell. Editing column 2 or 3 derives column 7, and
	''' column 8 from a header percentage. Editing column 2 or 4 derives column 10. Then each data
	''' row from row 3 with a non-empty column 1 gets running totals, percentages and a residual,
	''' with amounts trimmed when they exceed the asset value and warnings for inconsistent rows.
	''' </summary>
	Private Sub MettiColore()
		Dim sc As Integer = flexCespiti.Row
		Dim sf As Integer = flexCespiti.Col

		' When a current cell exists, its position replaces Row/Col as the edited cell.
		If flexCespiti.CurrentCell IsNot Nothing Then
			sc = flexCespiti.CurrentCell.RowIndex
			sf = flexCespiti.CurrentCell.ColumnIndex
		End If

		' These are warnings only; the entered values are still used below.
		If sf = 3 And Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 2)) < 0 And Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 3)) <> 0 Then
			MsgBox(StringTable.GetString2(368876))
		End If

		If sf = 7 And Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 2)) < 0 And Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 7)) <> 0 Then
			MsgBox(StringTable.GetString2(369050))
		End If

		If sf = 2 Or sf = 3 Then
			Dim imponibile As Decimal = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 2))
			Dim percent As Decimal = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 3))
			Dim importo As Decimal
			' Example: 1000 in column 2 and 20 in column 3 give 200.00 in column 7; if either is
			' zero, column 7 gets 0.00.
			If imponibile <> 0 And percent <> 0 Then
				importo = imponibile * (percent / 100)
			Else
				importo = 0D
			End If

			Dim Valore As String
			Valore = AmountFormatter.FormatDecimal(importo, 2)
			flexCespiti.set_TextMatrix(sc, 7, Valore)

			Dim PerVend As Decimal
			Dim ImpVend As Decimal
			PerVend = 0

			' Header cell (0,6) carries a percentage only when its first seven characters match
			' the marker text, and the rest is parsed. A parsed 50 turns the 200 above into 100.00
			' in column 8. Padding lets short headers compare safely; without the marker PerVend
			' stays 0 and column 8 gets 0.00.
			Dim SOpz As String = Trim(flexCespiti.get_TextMatrix(0, 6))
			If Mid(SOpz & Space(10), 1, 7) = StringTable.GetString2(364570) Then
				Valore = Mid(SOpz, 8, Len(SOpz) - 7)
				PerVend = Formatting.AmountFormatter.ParseAmount(Valore)
			End If

			ImpVend = importo * (PerVend / 100)

			flexCespiti.set_TextMatrix(sc, 8, AmountFormatter.FormatDecimal(ImpVend, 2))

		End If

		If sf = 2 Or sf = 4 Then
			Dim imponibile As Decimal = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 2))
			Dim fondo As Decimal = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(sc, 4))
			Dim importo As Decimal
			If imponibile <> 0 And fondo <> 0 Then
				importo = imponibile * (fondo / 100)
			Else
				importo = 0D
			End If

			Dim Valore As String
			Valore = AmountFormatter.FormatDecimal(importo, 2)
			flexCespiti.set_TextMatrix(sc, 10, Valore)

		End If
		Dim ni As Integer = 3

		Dim ImpCesps As Decimal
		Dim Importante As String
		Dim ImpCespsj As Decimal
		Dim ImpTotAmmj As Decimal 'ammortizzato
		Dim ImpFondoj As Decimal 'fondo residuo
		Dim PerTotAmmj As String
		Dim PerFondoj As Decimal
		Dim PerAmmAnd As String
		Dim ImpTotAmmjOpz As Decimal
		Dim VarAls As Decimal
		Dim VarAlsTot As Decimal
		Dim VarAlsPrev As Decimal
		Dim AmmAnd As Decimal
		Dim ImpResPrec As Decimal

		Dim PerVendj As Decimal

		Dim ImpClie As Decimal

		' Rows 0–2 are headers. Row 3 takes its running totals from row 2's columns 11 and 12 but
		' starts its residual from zero.
		For ni = 3 To flexCespiti.RowCount - 1
			If Trim(flexCespiti.get_TextMatrix(ni, 1)) <> "" Then
				' Repeats until this row's total of columns 7, 5, 10 and 6 no longer exceeds
				' column 2. Cells are re-read on each pass, so the running totals reflect any
				' trimmed values.
				Do
					ImpCespsj = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 2)) 'cespite
					ImpCesps = ImpCespsj
					ImpTotAmmj = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 7))
					ImpTotAmmjOpz = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 5)) ' opz
					' Column 11 is cumulative: the previous row's column 11 plus this row's
					' columns 7 and 5. Column 12 accumulates columns 10 and 6 the same way.
					ImpFondoj = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni - 1, 11))
					Importante = AmountFormatter.FormatDecimal(ImpFondoj + ImpTotAmmj + ImpTotAmmjOpz, 2)
					flexCespiti.set_TextMatrix(ni, 11, Importante)

					AmmAnd = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 10))
					PerFondoj = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni - 1, 12))
					VarAls = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 6))
					Importante = AmountFormatter.FormatDecimal(PerFondoj + AmmAnd + VarAls, 2)
					flexCespiti.set_TextMatrix(ni, 12, Importante)

					PerVendj = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 8))
					' Percentages are derived back from the amounts; a zero or negative base
					' blanks them instead of dividing.
					If ImpCespsj > 0 Then
						PerTotAmmj = AmountFormatter.FormatDecimal(ImpTotAmmj / ImpCespsj * 100, 2)
						PerAmmAnd = AmountFormatter.FormatDecimal(AmmAnd / ImpCespsj * 100, 2)
					Else
						PerTotAmmj = ""
						PerAmmAnd = ""
					End If

					flexCespiti.set_TextMatrix(ni, 3, PerTotAmmj)
					flexCespiti.set_TextMatrix(ni, 4, PerAmmAnd)

					If ni > 3 Then
						ImpResPrec = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni - 1, 13))
					Else
						ImpResPrec = 0
					End If

					VarAlsTot = 0D
					VarAlsPrev = 0D

					ImpCespsj = ImpCesps
					' VarAlsTot carries the previous row's residual forward, while VarAlsPrev
					' measures this row alone.
					VarAlsTot = ImpCespsj + ImpResPrec - (ImpTotAmmj + ImpTotAmmjOpz + AmmAnd + VarAls)

					VarAlsPrev = ImpCespsj - (ImpTotAmmj + ImpTotAmmjOpz + AmmAnd + VarAls)

					' Trims the excess from column 10 first, then from column 7. Example: with
					' column 2=1000, 7=600, 10=500 and the rest 0, VarAlsPrev is -100 and ImpClie
					' is 1000. Since 600<1000, column 10 becomes 400; the next pass gives 0 and
					' exits.
					If VarAlsPrev < 0 And ImpCespsj > 0 Then

						ImpClie = AmmAnd + ImpTotAmmj + VarAlsPrev
						If ImpTotAmmj < ImpClie Then
							AmmAnd = ImpClie - ImpTotAmmj
						Else
							' When column 7 alone already reaches the capped total, column 10 is
							' zeroed, column 7 shrinks to ImpClie, and the percentage cells get a
							' fixed text.
							AmmAnd = 0D
							ImpTotAmmj = ImpClie
							flexCespiti.set_TextMatrix(ni, 4, StringTable.GetString2(480))

							If ImpClie = 0 Then
								flexCespiti.set_TextMatrix(ni, 3, StringTable.GetString2(480))
							End If
						End If

						Importante = AmountFormatter.FormatDecimal(AmmAnd, 2)
						flexCespiti.set_TextMatrix(ni, 10, Importante)

						Importante = AmountFormatter.FormatDecimal(ImpTotAmmj, 2)
						flexCespiti.set_TextMatrix(ni, 7, Importante)

					Else
						Exit Do
					End If

				Loop

				' VarAlsTot holds the value from the last pass of the loop.
				Importante = AmountFormatter.FormatDecimal(VarAlsTot, 2)
				flexCespiti.set_TextMatrix(ni, 13, Importante)

				Dim Riga1 As String
				Dim Riga2 As String
				Riga1 = flexCespiti.get_TextMatrix(0, 1)
				Riga2 = flexCespiti.get_TextMatrix(0, 2)

				' Header cells (0,1) and (0,2) label the message. Rows with a negative asset value
				' are not reported here.
				If VarAlsTot < 0 Or VarAlsPrev < 0 Then 'ammortizz.Superano
					If ImpCesps >= 0 Then
						Dim Differenze As String
						Dim TotVal As String
						Differenze = AmountFormatter.FormatDecimal(ImpTotAmmjOpz + VarAlsPrev, 2)
						TotVal = AmountFormatter.FormatDecimal(ImpTotAmmj + VarAlsPrev, 2)
						MsgBox(StringTable.GetString2(364588) & Riga2 _
								 & StringTable.GetString2(480) & Riga1 _
								 & StringTable.GetString2(364738) & AmountFormatter.FormatDecimal(VarAlsTot, 2) _
								 & StringTable.GetString2(364786) & TotVal & StringTable.GetString2(1866) & flexCespiti.get_TextMatrix(ni, 1))
					End If
				End If

				Dim AmmTotal As Decimal
				' AmmTotal uses the values left after trimming.
				AmmTotal = ImpTotAmmj + ImpTotAmmjOpz + AmmAnd + VarAls
				If ImpCesps > 0 And AmmTotal > ImpCesps Then
					MsgBox(StringTable.GetString2(364588) & Riga2 _
						 & StringTable.GetString2(480) & Riga1 _
						 & StringTable.GetString2(1866) & flexCespiti.get_TextMatrix(ni, 1) _
						 & StringTable.GetString2(364878) & AmountFormatter.FormatDecimal(ImpCesps, 2) _
						 & StringTable.GetString2(364916) & AmountFormatter.FormatDecimal(AmmTotal, 2))
				End If

				Dim Vend As Decimal
				Dim Clie As Decimal

				Vend = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 11))
				Clie = Formatting.AmountFormatter.ParseAmount(flexCespiti.get_TextMatrix(ni, 12))
				' Flags a negative column 7, a column 10 above the asset value, or negative
				' cumulative totals, but only for rows with a positive column 2.
				If ImpTotAmmj < 0 Or AmmAnd > ImpCesps Or Vend < 0 Or Clie < 0 Then
					If ImpCesps > 0 Then
						MsgBox(StringTable.GetString2(364938) & Riga2 _
							 & StringTable.GetString2(480) & Riga1 _
							 & StringTable.GetString2(1866) & flexCespiti.get_TextMatrix(ni, 1))
					End If
				End If
			End If
		Next ni

	End Sub

	''' <summary>
	''' Returns True only when the default file exists, its asset sheet reads into the grid without
	''' error, and header cell (0,0) matches the expected text. _isLocked follows that result,
	''' except that a missing file leaves it untouched. The grid is cleared after a successful read,
	''' so this acts as a check rather than a load.
	''' </summary>
	Private Function TryLoadAssetFile() As Boolean

		If File.Exists(AppState.DefaultFile) = False Then
			TryLoadAssetFile = False
			Exit Function
		End If

		' The grid stays hidden while it is read and formatted.
		flexCespiti.Visible = False

		InitializeGrid()

		Dim vCampi As String

		vCampi = StringTable.GetString2(362392)

		Dim Errore As String
		Errore = ExcelExport.ReadWorksheetIntoGrid(AppState.DefaultFile, vCampi, flexCespiti)
		If Errore <> "" Then
			MsgBox(Errore, MsgBoxStyle.Critical, StringTable.GetString2(1720))
			Me._isLocked = False
			TryLoadAssetFile = False
			Exit Function
		End If

		Call FormatGrid(flexCespiti, False)
		flexCespiti.Visible = True

		Dim Nome As String
		Dim Descr As String
		Dim ImpCesps As String

		Nome = flexCespiti.get_TextMatrix(0, 0).Trim
		Descr = flexCespiti.get_TextMatrix(0, 1).Trim
		ImpCesps = flexCespiti.get_TextMatrix(0, 5).Trim

		If Nome = StringTable.GetString2(257388) Then
			TryLoadAssetFile = True
			Me._isLocked = True
		Else
			TryLoadAssetFile = False
			Me._isLocked = False
		End If

		' Discards what was read, whatever the outcome of the header check.
		flexCespiti.Clear()

	End Function

#End Region

	Private Sub CambioAnno(sender As Object, e As System.EventArgs) Handles cmbAnno.TextChanged
		' Reloads only once the form is visible and while _isInitialized is False.
		If Me.Visible = True And Me._isInitialized = False Then
			LoadRecords("")
		End If
	End Sub

	''' <summary>
	''' On confirmation, the list is refreshed before the workbook is pruned.
	''' </summary>
	Private Sub ConfirmAndReset(sender As Object, e As System.EventArgs) Handles cmdAzzera.Click
		If MsgBox(StringTable.GetString2(369208), MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
			RefreshCespitiList()
			Call ValidateAssetFiles()
		End If
	End Sub

	''' <summary>
	''' Deletes from the default file every sheet whose name differs, ignoring case, from the asset
	''' sheet name, behind a marquee progress dialog. On the first error it closes the dialog,
	''' reports and stops, leaving the grid and lists as they were. Otherwise it reinitialises the
	''' grid, combo, list and form.
	''' </summary>
	Private Sub ValidateAssetFiles()
		Dim Nome As String
		Dim I As Integer

		Dim Msg As New ProgressForm
		Msg.ProgressBar.Maximum = 100
		Msg.ProgressBar.Minimum = 0
		Msg.labeltop.Text = StringTable.GetString2(364048)
		Msg.Text = StringTable.GetString2(369318)
		Msg.ProgressBar.Value = 20
		Msg.labelfondo.Text = StringTable.GetString2(364170)
		Msg.ProgressBar.Style = ProgressBarStyle.Marquee
		Msg.Show()
		Msg.Refresh()

		Dim ListaPath As List(Of String)
		Dim Errore As String
		Dim NumFile As Integer
		Errore = ExcelExport.ReadSheetNames(AppState.DefaultFile, NumFile, ListaPath)

		If Errore <> "" Then
			Msg.Close()
			MsgBox(Errore, MsgBoxStyle.Critical, StringTable.GetString2(1720))

			Exit Sub
		Else
			For I = 0 To NumFile - 1
				Nome = ListaPath(I)
				If Nome.ToUpper <> StringTable.GetString2(362392).ToUpper Then
					Errore = ExcelExport.RemoveSheetFromAllFiles(AppState.DefaultFile, Nome)

					If Errore <> "" Then
						Msg.Close()
						MsgBox(Errore, MsgBoxStyle.Critical, StringTable.GetString2(1720))
						Exit Sub
					End If
				End If
			Next I
		End If

		' Reached only when every removal succeeded.
		InitializeGrid()

		cmbCespiti.Items.Clear()
		cespiti.Clear()

		Msg.ProgressBar.Visible = False
		Msg.Refresh()
		Msg.Close()

		InitializeForm()

	End Sub

	Private Sub cmdExit_Click(sender As Object, e As System.EventArgs) Handles cmdExit.Click
		' The flag is set before Close, so it is already true while the closing events run.
		Me._closeRequested = True
		Me.Close()
	End Sub

	Private Sub HandleLoadClick(sender As Object, e As System.EventArgs) Handles cmdListaConti.Click


		' Stops without a message when the license check fails.
		If LicenseChecks.IsFieldEditable(StringTable.GetString2(362164), False) = False Then
			Exit Sub
		End If

		' A failed probe falls back to the normal record view with an informational message.
		If TryLoadAssetFile() = False Then
			flexCespiti.Visible = True
			LoadRecords("")
			MsgBox(StringTable.GetString2(366936), MsgBoxStyle.Information, StringTable.GetString2(1720))
			Exit Sub
		End If

		Dim Msg As New ProgressForm
		Msg.ProgressBar.Maximum = 100
		Msg.ProgressBar.Minimum = 0
		Msg.labeltop.Text = StringTable.GetString2(366798)
		Msg.Text = StringTable.GetString2(366854)
		Msg.ProgressBar.Value = 20
		Msg.labelfondo.Text = StringTable.GetString2(364170)
		Msg.ProgressBar.Style = ProgressBarStyle.Marquee
		Msg.Show()
		Msg.Refresh()

		RefreshCespitiList()

		Me.RefreshCombo("")

		Me._dataLoaded = True

		flexCespiti.Visible = True

		' The combo stays disabled while the report is built and printed, and is re-enabled at the
		' end.
		cmbCespiti.Enabled = False

		Me._fontSize = 8
		' 8 * 30 = 240.
		Me._defaultPeriodDays = CShort(Me._fontSize * 30)
		Me._statusMessage = StringTable.GetString2(369402)

		BuildFixedAssetReport()

		Msg.ProgressBar.Visible = False
		Msg.Refresh()
		Msg.Close()

		With flexCespiti

			.set_ColWidth(0, 100)
			.set_ColWidth(1, 500)
			.set_ColWidth(2, 100)
			.set_ColWidth(3, 100)
			.set_ColWidth(4, 100)
			.set_ColWidth(5, 100)
			.set_ColWidth(6, 100)
			.set_ColWidth(7, 100)

		End With

		Call BatchRunner.RunUnorderedBatch("", True)

		' Six string fields are read and trimmed after sx_Go(1), and the table is closed before
		' printing.
		Apollo.ApolloAPI.sx_Go(1)

		Dim Fondi As Object
		Dim A240A As Object
		Dim A240C As Object
		Dim A240D As Object
		Dim A240E As Object
		Dim A240G As Object

		Fondi = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
		A240A = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
		A240C = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
		A240D = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
		A240E = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
		A240G = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim

		Apollo.ApolloAPI.sx_Close()

		Dim Colonne As String
		Dim Intestazione As String

		Intestazione = StringTable.GetString2(369430)

		' The printed column header joins the Apollo fields with fixed separator texts.
		Colonne = Trim(Fondi) & StringTable.GetString2(2238) & StringTable.GetString2(104234) + A240A + StringTable.GetString2(104250) + A240C + StringTable.GetString2(59918) + Trim(A240D) + StringTable.GetString2(480) + A240E

		Call ExcelExport.PrintGridToPrinter(flexCespiti, True, Colonne, Intestazione, Nothing, Nothing, Nothing, Nothing, 0, "", False, False)

		' After printing, the grid is editable only from code.
		flexCespiti.EditMode = DataGridViewEditMode.EditProgrammatically

		cmbCespiti.Enabled = True

		Call RefreshCombo("")

	End Sub

End Class
End Namespace
