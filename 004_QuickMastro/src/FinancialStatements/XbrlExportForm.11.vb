' Exports the grid on the selected tab to a file the user picks, and builds the balance grid and
' toggles its detail rows. Both export buttons call one shared routine and differ only in the
' file-type filter they pass. LoadOrdinarioWithVat fills dgwRendiconto from flexOrdinario using a
' VAT rate the user enters. The chkDettaglioRF checkbox is shown by that load and then hides or
' reveals the prefixed detail rows of dgwRendiconto.
Imports QuickMastro
Imports Activation
Imports Resources2
Imports SessionState
Imports CsvSupport
Imports AmountTools
Imports ApolloReports
Imports BalanceReports

Namespace FinancialStatements
Partial Friend Class XbrlExportForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleExportSecondaryClick(sender As System.Object, e As System.EventArgs) Handles PdfExportButton.Click
        ' The string passed here becomes the save dialog's Filter, so it decides which file types
        ' the user can pick.
        ExportTabToFile(StringTable.GetString2(737996))
    End Sub

    Private Sub HandleExportPrimaryClick(sender As System.Object, e As System.EventArgs) Handles XlsExportButton.Click
        ExportTabToFile(StringTable.GetString2(45016))
    End Sub

    Private Sub ExportTabToFile(ByVal vTipoFile As String)
        ' When the license check fails, the routine returns before any dialog opens, so nothing is
        ' exported.
        If LicenseChecks.IsFieldEditable(StringTable.GetString2(737952), False) = False Then Return

        Dim dlgSave As New SaveFileDialog
        Dim nIndiceTab As Integer = 0

        With dlgSave
            .DefaultExt = StringTable.GetString2(103966)
            .Filter = vTipoFile
            ' The suggested name joins the default name, a separator and three slices of the
            ' date-time text: characters 1–2, 4–5 and 7–10. For example, "ab/cd/efgh" gives
            ' "abcdefgh".
            .FileName = AppState.DefaultFileName & StringTable.GetString2(737976) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)


            ' From here on any runtime error is caught and shown to the user in a message.
            Try
            Dim ris As DialogResult = .ShowDialog

            ' Cancelling the dialog, or leaving a blank name, skips the export. Because And is not
            ' short-circuiting, both conditions are evaluated.
            If ris = Windows.Forms.DialogResult.OK And .FileName.Trim <> "" Then
                Dim rag_soc As String = AppState.PaddedSpacer
                Dim desc_report As String = ""
                ' The report gets a date text only when the print-date box is checked; otherwise
                ' an empty description is passed.
                If chkDataStampa.Checked Then
                    desc_report = Now.ToShortDateString
                End If

                nIndiceTab = SSTabCEE.SelectedIndex
                ' The tab is matched by control name. A selected tab that matches no case writes
                ' no file and shows no message.
                Select Case SSTabCEE.SelectedTab.Name

                    Case TabPage_IndiciBilancio.Name
                        ' The header colour is set on the grid itself just before saving, and it
                        ' stays set after the export.
                        dgwRendiconto.ColumnHeadersDefaultCellStyle.BackColor = Color.Gainsboro
                        ' The Yes/No prompt appears only when the save reports success.
                        ' DefaultButton2 makes No the default, so pressing Enter does not open the
                        ' file.
                        If ExcelExport.SaveGridWithNumberFix(.FileName, dgwRendiconto, False, Nothing, rag_soc, Nothing, Nothing, desc_report, Nothing, True, 0, "", False, -1, 0) = True Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(.FileName, "")
                            End If
                        End If

                    Case TabPage_BilancioCEE.Name
                        FlexPrint.ColumnHeadersDefaultCellStyle.BackColor = Color.Gainsboro
                        If ExcelExport.SaveGridWithNumberFix(.FileName, FlexPrint, False, Nothing, rag_soc, Nothing, Nothing, desc_report, Nothing, True, 0, "", False, -1, 0) = True Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(.FileName, "")
                            End If
                        End If
                    Case TabPage_RiclassificatoOLD.Name
                        flexRiclassi.ColumnHeadersDefaultCellStyle.BackColor = Color.Gainsboro
                        If ExcelExport.SaveGridWithNumberFix(.FileName, flexRiclassi, False, Nothing, rag_soc, Nothing, Nothing, desc_report, Nothing, True, 0, "", False, -1, 0) = True Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(.FileName, "")
                            End If
                        End If
                    Case TabPage_IndiciOLD.Name
                        flexIndici.ColumnHeadersDefaultCellStyle.BackColor = Color.Gainsboro
                        If ExcelExport.SaveGridWithNumberFix(.FileName, flexIndici, False, Nothing, rag_soc, Nothing, Nothing, desc_report, Nothing, True, 0, "", False, -1, 0) = True Then
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                AppHelpers.OpenFileExternally(.FileName, "")
                            End If
                        End If

                End Select

            End If
            Catch ex As Exception
                ' Errors from the dialog, the save or opening the file end up here and are shown
                ' as an exclamation message instead of being thrown further.
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            End Try
        End With
    End Sub


    Public Sub LoadOrdinarioWithVat()
        ' The checkbox is made visible first so the user can toggle detail rows in the grid built
        ' below.
        chkDettaglioRF.Visible = True

        Dim flxND As New UC_FLEXGRID.UC_DataGridView
        Dim NDC As Integer = 0
        NDC = ReportGenerator.GenerateReport(flexOrdinario, BaseCode, StringTable.GetString2(738048), True)

        ' A result of -1 from report generation stops the method, so no rate is asked and
        ' dgwRendiconto is not rebuilt.
        If NDC <> -1 Then
            Dim fAsk As New frmAskAliqIVA
            fAsk.pubIsFromMenu = True
            fAsk.ShowDialog()
            ' The rate is read only after the modal dialog has closed. The grid built next depends
            ' on it.
            Dim AliquotaSel As Decimal = fAsk.pubAliquota

            BalanceReportBuilder.BuildBalanceGrid(dgwRendiconto, chkDettaglioRF.Checked, flexOrdinario, AliquotaSel)

        End If
    End Sub

    Private Sub ToggleDetailRows(sender As System.Object, e As System.EventArgs) Handles chkDettaglioRF.CheckedChanged
        ' The toggle runs only while the balance-index tab exists and is visible; otherwise a
        ' change of the checkbox has no effect on the grid.
        If TabPage_IndiciBilancio IsNot Nothing AndAlso TabPage_IndiciBilancio.Visible Then
            Dim _b As Boolean = chkDettaglioRF.Checked
            Dim _FlexGrid As UC_FLEXGRID.UC_DataGridView = dgwRendiconto
            With _FlexGrid
                ' The grid is hidden while rows change and shown again at the end, so the user
                ' does not watch it redraw row by row.
                .Visible = False
                .Refresh()
                For l As Integer = 0 To dgwRendiconto.RowCount - 1
                    'Controllo il contenuto della prima cella di ciascuna riga
                    Dim _sContenutoCella As String = .TextMatrix(l, 0).Trim

                    ' Only rows whose trimmed first cell starts with this prefix are changed; all
                    ' other rows keep their current hidden state.
                    If _sContenutoCella.StartsWith(StringTable.GetString2(738060)) Then
                        'Nascondo o visualizzo la riga in base alla proprietà "chkDettaglioRF.Checked"
                        If _b Then
                            .RowHidden(l) = False
                        Else
                            .RowHidden(l) = True
                        End If
                    End If

                Next
                .Visible = True
            End With


            _FlexGrid = Nothing
        End If
    End Sub

#Region " Controlli Form"

#End Region


End Class
End Namespace
