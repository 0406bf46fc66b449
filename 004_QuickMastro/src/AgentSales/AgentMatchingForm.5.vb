' Builds the agent form's per-period report from the sales grid, prints and exports its three
' grids, and records the selected agent when the form closes. RebuildReportTotals reads each
' FlexVendite row, adds its amounts into a FlexReport row found or created by its label, and then
' appends a TOTALI row summing every period column. The _isCalculating flag keeps a second rebuild
' from starting while one is running. Every print and export handler first requires the
' "MENUAGENTI_03" feature to be enabled. Enter (when CloseOnEnter is False) and Esc call
' CaptureSelectedAgent before closing, so the chosen code and name reach SessionState.
Imports System.ComponentModel

Namespace AgentSales
    Partial Friend Class AgentMatchingForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Each sales row whose column 1 holds a period number tb greater than 0 adds to one report
        ''' row. Its amount goes into report column tb*2 and its percentage value into tb*2+1. The
        ''' amount comes from column 7 and the percentage from column 12, or from columns 13 and 14
        ''' when modo is "2".
        ''' </summary>
        Private Sub RebuildReportTotals(Optional modo$ = "")
            Dim i As Integer
            Dim ImpApplicato As Decimal
            Dim ImpProvvigio As Decimal
            Dim totaneprov(12) As Decimal
            Dim totanepnet(12) As Decimal
            ' Returns at once while a rebuild is in progress, so an overlapping call cannot add
            ' the same sales rows twice.
            If _isCalculating = True Then Exit Sub
            '
            _isCalculating = True
            '
            Dim prc1 As String
            Dim prc2 As String
            Dim prcProvvigio As Decimal
            Dim totApplicato As Decimal
            Dim totProvvigio As Decimal
            Dim tb As Integer
            Dim Rig As Integer
            '
            Dim SAppoggio As String
            With FlexVendite
                For r = 0 To .RowCount - 1
                    ' Val gives 0 for empty or non-numeric text, so such rows fail the tb > 0 test
                    ' below and are left out of the report.
                    tb = Val(.TextMatrix(r, 1))
                    SAppoggio = .TextMatrix(r, 7)
                    ' Group separators are removed first because Val stops at the first character
                    ' it cannot read, which would cut a grouped amount short.
                    ImpApplicato = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                    SAppoggio = .TextMatrix(r, 8)
                    ImpProvvigio = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))

                    prc1 = Trim(.TextMatrix(r, 9))
                    prc2 = Trim(.TextMatrix(r, 10))
                    '
                    SAppoggio = .TextMatrix(r, 12)
                    prcProvvigio = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                    ' 
                    If modo = "2" Then
                        SAppoggio = .TextMatrix(r, 13)
                        ImpApplicato = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                        SAppoggio = .TextMatrix(r, 14)
                        prcProvvigio = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                    End If

                    '
                    If tb > 0 Then
                        ' Rows with no column 9 text are pooled under a single "Tot. Generale"
                        ' row, which uses that label for both of its first two cells.
                        If prc1 = "" Then
                            prc1 = "Tot. Generale"
                            prc2 = "Tot. Generale"
                        End If
                        Dim xrow As Integer
                        Dim Col As Integer
                        Dim ApplicatoDB As Decimal
                        Dim ProvvigioDB As Decimal
                        ' A negative result means no report row exists yet for this label. A new
                        ' row is then appended with prc1 and prc2 as its first two tab-separated
                        ' cells, and it starts from zero.
                        xrow = FlexReport.FindRow(prc1, -1, 0, False, False)
                        ' Each period uses two adjacent columns: tb=1 uses columns 2 and 3, and
                        ' tb=12 uses columns 24 and 25, which is the same range the totals loop
                        ' reads.
                        Col = CInt(tb * 2)
                        If xrow >= 0 Then
                            SAppoggio = FlexReport.TextMatrix(xrow, Col)
                            ApplicatoDB = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                            SAppoggio = FlexReport.TextMatrix(xrow, Col + 1)
                            ProvvigioDB = Val(Formatting.AmountFormatter.RemoveGroupSeparator(SAppoggio))
                        Else
                            FlexReport.AddItem(prc1 & vbTab & prc2, -1)
                            xrow = FlexReport.RowCount - 1
                            ApplicatoDB = 0
                            ProvvigioDB = 0
                        End If
                        ' The report cell itself is the accumulator: its formatted text is parsed,
                        ' the sales value is added, and the sum is written back with two decimals.
                        totApplicato = ApplicatoDB + ImpApplicato
                        totProvvigio = ProvvigioDB + prcProvvigio
                        '
                        FlexReport.TextMatrix(xrow, Col) = Formatting.AmountFormatter.FormatDecimal(totApplicato, 2)
                        FlexReport.TextMatrix(xrow, Col + 1) = Formatting.AmountFormatter.FormatDecimal(totProvvigio, 2)

                    End If
                Next
            End With
            '
            ' Riga dei Totali
            '
            With FlexReport
                ' Slot 0 of both 13-element arrays is never used; the periods map to slots 1 to
                ' 12.
                For i = 1 To 12
                    totaneprov(i) = 0
                    totanepnet(i) = 0
                Next
                ' Sums every row currently in FlexReport, so the totals reflect all rows present
                ' when this loop runs.
                For Rig = 0 To .RowCount - 1

                    ' i takes the values 2, 4, … 24, and i+1 reaches 25. For example, i=6 gives
                    ' tb=3 and reads columns 6 and 7.
                    For i = 2 To 25 Step 2
                        ImpApplicato = Val(Formatting.AmountFormatter.RemoveGroupSeparator(.TextMatrix(Rig, i)))
                        ImpProvvigio = Val(Formatting.AmountFormatter.RemoveGroupSeparator(.TextMatrix(Rig, i + 1)))
                        tb = CInt(Int(i / 2))
                        ' The even column of each pair feeds totaneprov and the odd column feeds
                        ' totanepnet, and the output loop below writes them back in that order.
                        totanepnet(tb) += ImpProvvigio
                        totaneprov(tb) += ImpApplicato
                    Next
                Next

                ' The totals row is a tab-separated string with the same layout as the AddItem
                ' call above: the label, then 24 values alternating between the two arrays for
                ' periods 1 to 12.
                Dim totMatrice = "TOTALI"
                For i = 1 To 12
                    totMatrice += vbTab & Formatting.AmountFormatter.FormatDecimal(totaneprov(i), 2)
                    totMatrice += vbTab & Formatting.AmountFormatter.FormatDecimal(totanepnet(i), 2)
                Next
                .AddItem(totMatrice, -1)
            End With
            ' The guard is cleared only here, after the totals row has been added.
            _isCalculating = False

        End Sub


        ''' <summary>
        ''' Forces the manual-collections checkbox on before rerunning the report, so this button
        ''' always runs with that option set.
        ''' </summary>
        Private Sub OnManualCollectionChecked(sender As Object, e As EventArgs) Handles cmdIncassiManuali.Click
            chkIncassiManuale.CheckState = CheckState.Checked
            RunReportWithProgress()
        End Sub

        Private Sub PrintAgentsGrid(sender As Object, e As EventArgs) Handles cmdStampa.Click
            ' Prints nothing when the feature check fails; the same gate opens every print and
            ' export handler below.
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub
            ' Skips printing when FlexReport has no rows.
            If FlexReport.RowCount <= 0 Then Exit Sub

            CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexAgenti, True, vbNullString, "Stampa Agenti", Nothing, Nothing, SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote, Nothing, True)
        End Sub

        Private Sub PrintReportGrid(sender As Object, e As EventArgs) Handles cmdStampaReport.Click
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub
            ' The report grid is printed with no title text, unlike the agents and sales prints.
            If FlexReport.RowCount <= 0 Then Exit Sub

            CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexReport, True, vbNullString, vbNullString, Nothing, Nothing, SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote, Nothing, True)
        End Sub

        Private Sub PrintSalesGrid(sender As Object, e As EventArgs) Handles cmdStampaVendite.Click
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub
            ' Here the empty-grid check is made on the grid that is printed, FlexVendite.
            If FlexVendite.RowCount <= 0 Then Exit Sub

            CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexVendite, True, vbNullString, "Vendite", Nothing, Nothing, SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote, Nothing, True)
        End Sub

        Private Sub ExportAgentsGrid(sender As Object, e As EventArgs) Handles cmdXLS_Agenti.Click
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub

            Dim saveFileDialog As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
            ' The default name is the DefaultFileName folder plus a prefix and characters 1–2, 4–5
            ' and 7–10 of CurrentDateTimeText. For a "dd/mm/yyyy" text this yields
            ' "Agenti_ddmmyyyy".
            saveFileDialog.FileName = SessionState.AppState.DefaultFileName & "\Agenti_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            saveFileDialog.Filter = "Tutti i file (*.*)| *.* "
            Dim ret As System.Windows.Forms.DialogResult
            ret = saveFileDialog.ShowDialog
            If ret = DialogResult.OK And saveFileDialog.FileName.Trim <> "" Then
                Dim Flxls As New UC_FLEXGRID.UC_DataGridView
                ' ExportGridToFile receives a new grid cloned from FlexAgenti and set to style 0,
                ' not the displayed grid itself.
                Flxls.Clone(FlexAgenti)
                Flxls.SetGridStyle = 0
                If CsvSupport.ExcelExport.ExportGridToFile(saveFileDialog.FileName, Flxls, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                    ' After a successful save the user is asked whether to open the file; the
                    ' default button is No, and only Yes opens it externally.
                    If QuickMastro.MsgBoxOverrides.MsgBox("Salvataggio completato con sucesso" & vbCrLf &
                         "Aprire in modalità di solo lettura?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(saveFileDialog.FileName, "")
                    End If
                End If
            End If
        End Sub

        Private Sub ExportReportGrid(sender As Object, e As EventArgs) Handles cmdXLS_Report.Click
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub

            Dim saveFileDialog As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
            ' Same naming pattern as the agents export, with the "Report_Agenti_" prefix.
            saveFileDialog.FileName = SessionState.AppState.DefaultFileName & "\Report_Agenti_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            saveFileDialog.Filter = "Tutti i file (*.*)| *.* "
            Dim ret As System.Windows.Forms.DialogResult
            ret = saveFileDialog.ShowDialog
            If ret = DialogResult.OK And saveFileDialog.FileName.Trim <> "" Then
                Dim Flxls As New UC_FLEXGRID.UC_DataGridView
                Flxls.Clone(FlexReport)
                Flxls.SetGridStyle = 0
                If CsvSupport.ExcelExport.ExportGridToFile(saveFileDialog.FileName, Flxls, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Salvataggio completato con sucesso" & vbCrLf &
                         "Aprire in modalità di solo lettura?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(saveFileDialog.FileName, "")
                    End If
                End If
            End If
        End Sub

        Private Sub ExportSalesGrid(sender As Object, e As EventArgs) Handles cmdXLS_Vendite.Click
            If Activation.LicenseChecks.IsFeatureEnabled("MENUAGENTI_03", False) = False Then Exit Sub

            Dim saveFileDialog As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
            ' Same naming pattern as the other exports, with the "Vendite_Agenti_" prefix.
            saveFileDialog.FileName = SessionState.AppState.DefaultFileName & "\Vendite_Agenti_" & Mid(SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            saveFileDialog.Filter = "Tutti i file (*.*)| *.* "
            Dim ret As System.Windows.Forms.DialogResult
            ret = saveFileDialog.ShowDialog
            If ret = DialogResult.OK And saveFileDialog.FileName.Trim <> "" Then
                Dim Flxls As New UC_FLEXGRID.UC_DataGridView
                Flxls.Clone(FlexVendite)
                Flxls.SetGridStyle = 0
                If CsvSupport.ExcelExport.ExportGridToFile(saveFileDialog.FileName, Flxls, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                    If QuickMastro.MsgBoxOverrides.MsgBox("Salvataggio completato con sucesso" & vbCrLf &
                         "Aprire in modalità di solo lettura?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        AmountTools.AppHelpers.OpenFileExternally(saveFileDialog.FileName, "")
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Chooses the row in order: the grid's Row, then 0 if that is negative, and finally the
        ''' current cell's row when there is one. That row's column 1 (code) and column 2 (name) go
        ''' into the form fields and SessionState.
        ''' </summary>
        Private Sub CaptureSelectedAgent()
            With FlexAgenti
                ' With no agent rows nothing is captured, so the fields and SessionState keep
                ' their previous values.
                If .RowCount <= 0 Then Exit Sub

                Dim xRow = .Row
                If .Row < 0 Then xRow = 0
                If Not .CurrentCell Is Nothing Then xRow = .CurrentCell.RowIndex
                SelectedAgentCode = .TextMatrix(xRow, 1)
                SelectedAgentName = .TextMatrix(xRow, 2)
                SessionState.AppState.CurrentCode = SelectedAgentCode
                SessionState.AppState.CurrentDescription = SelectedAgentName
            End With
        End Sub

        Private Sub OnFormKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
            Dim numkey As Short = e.KeyCode
            Dim shiftKey As Short = e.KeyData \ &H10000
            Dim row = Nothing
            Dim xkey As Object
            ' Enter and Esc may close the form; F2, F6 and F4 sort the grid on the active tab (0
            ' agents, 1 clients, 2 sales) in ascending order by a fixed column.
            Select Case numkey

                Case vbKeyReturn 'ENTER
                    ' When CloseOnEnter is True, Enter does not close the form and instead falls
                    ' through to the key search below.
                    If CloseOnEnter = False Then
                        numkey = 0
                        CaptureSelectedAgent()
                        Me.Close()
                        Exit Sub
                    End If

                Case vbKeyEscape 'ESC
                    ' Esc also captures the agent under the cursor before closing, just as Enter
                    ' does.
                    numkey = 0
                    CaptureSelectedAgent()
                    Me.Close()
                    Exit Sub

                Case vbKeyF2
                    If SSTab1.SelectedIndex = 0 Then FlexAgenti.Sort_Manuale(New Integer() {10}, ListSortDirection.Ascending, 0)

                    If SSTab1.SelectedIndex = 1 Then flexClienti.Sort_Manuale(New Integer() {1}, ListSortDirection.Ascending, 0) ' codice

                    If SSTab1.SelectedIndex = 2 Then FlexVendite.Sort_Manuale(New Integer() {3}, ListSortDirection.Ascending, 0) ' Descrizione
                Case vbKeyF6
                    If SSTab1.SelectedIndex = 0 Then FlexAgenti.Sort_Manuale(New Integer() {1}, ListSortDirection.Ascending, 0)

                    If SSTab1.SelectedIndex = 1 Then flexClienti.Sort_Manuale(New Integer() {10}, ListSortDirection.Ascending, 0) ' contratto

                    ' On the sales tab F6 sorts both the sales grid and the report grid, and sets
                    ' RowSel to 0 on each.
                    If SSTab1.SelectedIndex = 2 Then FlexVendite.Sort_Manuale(New Integer() {9}, ListSortDirection.Ascending, 0) : FlexVendite.RowSel = 0 ' descrizione
                    If SSTab1.SelectedIndex = 2 Then FlexReport.Sort_Manuale(New Integer() {0}, ListSortDirection.Ascending, 0) : FlexReport.RowSel = 0 ' descrizione
                Case vbKeyF4 ' 

                    If SSTab1.SelectedIndex = 0 Then FlexAgenti.Sort_Manuale(New Integer() {11}, ListSortDirection.Ascending, 0)
                    '
                    If SSTab1.SelectedIndex = 1 Then flexClienti.Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0) ' morosi
                    '
                    If SSTab1.SelectedIndex = 2 Then FlexVendite.Sort_Manuale(New Integer() {4}, ListSortDirection.Ascending, 0) ' utente
                ' F3 and F5 do nothing here but still continue to the key search below.
                Case vbKeyF3
                Case vbKeyF5

            End Select
            ' Every key that did not close the form ends up here, with its key code turned into a
            ' one-character search string.
            xkey = Chr(numkey)
            ' uso la lettera premuta per trovare un valore nella colonna della ricerca 
            If Val(xkey) = 0 Then ' Se ho una chiave ALFABETICA
                row = FlexAgenti.FindRow(xkey, -1, 2, False, False)
            Else
                row = FlexAgenti.FindRow(xkey, -1, 1, False, False)
            End If
        End Sub
    End Class
End Namespace
