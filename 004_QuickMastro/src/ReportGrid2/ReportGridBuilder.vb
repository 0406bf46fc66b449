' Fills the first grid argument twice, first with a balance report and then with a generated
' report, and exports each to its configured file. If either builder reports 3, all Apollo tables
' are closed and the function returns -1. It also returns -1 when the year test fails, and returns
' 0 after the second export. The year is the four characters from position 7 of CurrencyCode, read
' with Val.
Imports Microsoft.VisualBasic.Compatibility
Imports UC_FLEXGRID
Namespace ReportGrid2
Module ReportGridBuilder

	Public Function ConfigureReportGrid(ByRef UC_FGrid_TEMP1 As UC_FLEXGRID.UC_DataGridView, ByRef UC_FGrid_TEMP2 As UC_FLEXGRID.UC_DataGridView, ByRef UC_FGrid_TEMP3 As UC_FLEXGRID.UC_DataGridView) As Short

		' Years before 2016 pass only when IsBatchTracked is set; the empty Then branch means the
		' function carries on.
		If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2016 Or SessionState.AppState.IsBatchTracked Then
		Else
			QuickMastro.MsgBoxOverrides.MsgBox("Il Report è disponibile a partire dal 2016 ! (As of 2016)", MsgBoxStyle.Exclamation, "Attenzione")
			Return -1
		End If

		Dim TESTO As String
		Dim Stato As Short
		Dim Importo1 As Decimal
		Dim Importo2 As Decimal
		Dim Importo3 As Decimal
		Dim Importo4 As Decimal
		Dim Risultato As Short = 0
		Dim RisultatoReport As Short

		With UC_FGrid_TEMP1
			.Visible = False
			.Clear()
			.RowCount = 0
			.SetGridStyle = 0
			.FixedRows = 0
			.FixedCols = 0
			.Cols = 4
			.Top = 40
			.ColWidth(0) = 600
			.ColWidth(1) = 140
			.ColWidth(2) = 600
			.ColWidth(3) = 140
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			If .Width > 1200 Then
				.Font = VB6.FontChangeSize(.Font, 12)
			Else
				.Font = VB6.FontChangeSize(.Font, 10)
			End If
		End With
		TESTO = CStr(0)

		' Risultato starts at 0, and a value of 3 from the balance builder stops the function
		' before anything is exported.
		BalanceReports.BalanceReportBuilder.BuildBalanceReport(UC_FGrid_TEMP1, Risultato, Resources2.StringTable.GetString2(1160272), Resources2.StringTable.GetString2(360), Resources2.StringTable.GetString2(670910), Resources2.StringTable.GetString2(738048), Stato, Importo1, Importo2, Importo3, Importo4, -1, True, Nothing, False, -1, False)

		If Risultato = 3 Then
			Apollo.ApolloAPI.sx_CloseAll()
			Return -1
		Else
			With UC_FGrid_TEMP1
				CsvSupport.ExcelExport.ExportGridToFile(SessionState.AppState.BalanceExportPath, UC_FGrid_TEMP1, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
			End With
			TESTO = CStr(0)

			' The grid is reset with a wider first column before the second report reuses it.
			With UC_FGrid_TEMP1
				.Clear()
				.RowCount = 0
				.SetGridStyle = 0
				.FixedRows = 0
				.FixedCols = 0
				.Cols = 4
				.Top = 40
				.ColWidth(0) = 650
				.ColWidth(1) = 140
				.ColWidth(2) = 140
				.ColWidth(3) = 140
				.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
				.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
				If .Width > 1200 Then
					.Font = VB6.FontChangeSize(.Font, 12)
				Else
					.Font = VB6.FontChangeSize(.Font, 10)
				End If
			End With

			' Generation is skipped for years before 2009 unless IsSerialized is set.
			' RisultatoReport then keeps its default 0, so the export below still runs on the
			' cleared grid.
			If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) < 2009 And Not SessionState.AppState.IsSerialized Then
			Else
				If Val(Mid(SessionState.AppState.CurrencyCode, 7, 4)) >= 2016 Or SessionState.AppState.IsBatchTracked Then
					RisultatoReport = ApolloReports.ReportGenerator.GenerateReport(UC_FGrid_TEMP1, Resources2.StringTable.GetString2(1160272), Resources2.StringTable.GetString2(738048), False)
					' Columns 3 to 6 are made visible after generation.
					UC_FGrid_TEMP1.ColHidden(3) = False
					UC_FGrid_TEMP1.ColHidden(4) = False
					UC_FGrid_TEMP1.ColHidden(5) = False
					UC_FGrid_TEMP1.ColHidden(6) = False
				End If
			End If

			If RisultatoReport = 3 Then
				Apollo.ApolloAPI.sx_CloseAll()
				Return -1
			Else
				With UC_FGrid_TEMP1
					CsvSupport.ExcelExport.ExportGridToFile(SessionState.AppState.ReportExportPath, UC_FGrid_TEMP1, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
				End With
				TESTO = CStr(0)
				Return 0
			End If
		End If
	End Function

End Module
End Namespace
