' Event handlers for a form that lists agents, marks rows in the client grid and builds a sales
' report. The client filter writes "OK" into column 0 of matching rows of flexClienti, and the
' deselect button blanks that column again. The report path hides the report grid behind progress
' labels, sets the agent and month combos to their first entries, then calls GenerateReport,
' ConfigureReportGrid and RebuildReportTotals in that order. Closing and the account dialog both
' end by clearing state or reloading the agent list.
Imports VB = Microsoft.VisualBasic

Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns back on only the agent frame and the add, exit and delete buttons; other controls keep
    ''' whatever state they had.
    ''' </summary>
    Private Sub EnableControls()

        '*** RIABILITO I PULSANTI DELLA MAIN PER PERMETTERE L'EDIT DELLA TABELLA IVA ****

        frameAgenti.Enabled = True

        cmdAdd.Enabled = True
        cmdExit.Enabled = True
        cmdDelete.Enabled = True

    End Sub

    Private Sub OnExitClick(sender As Object, e As EventArgs) Handles cmdExit.Click

        ' Both values are blanked before closing, so leaving through this button records no agent
        ' as chosen.
        SelectedAgentCode = ""
        SelectedAgentName = ""

        Me.Close()

    End Sub

    Private Sub ApplyClientFilter(sender As Object, e As EventArgs) Handles cmdFiltroClienti.Click

        Dim Item As Integer
        Dim flag As Boolean
        Dim Ragsoc As String
        Dim codice As String
        Dim citta As String
        Dim cap, Provincia As String
        Dim contoFiltro As String
        Dim capFiltro As String
        Dim provinciaFiltro As String

        With Me.flexClienti
            If .RowCount > 0 Then
                capFiltro = VB.Trim(Me.txtCAP.Text)
                provinciaFiltro = UCase(VB.Trim(Me.txtPROV.Text))
                contoFiltro = VB.Trim(Me.txtFiltroConto.Text)
                For Item = 0 To .RowCount - 1
                    flag = True
                    codice = .TextMatrix(Item, 1)
                    Ragsoc = .TextMatrix(Item, 2)
                    cap = .TextMatrix(Item, 4)
                    citta = .TextMatrix(Item, 3)
                    Provincia = .TextMatrix(Item, 5)
                    Ragsoc = .TextMatrix(Item, 6)
                    ' A row is marked only if each non-empty filter is a prefix of its cell. For
                    ' example, filter "201" matches cap "20100", since Mid gives "201". The space
                    ' padding makes a shorter cell such as "20" compare as "20 " and fail.
                    If capFiltro <> "" And capFiltro <> Mid(cap & Space(10), 1, Len(capFiltro)) Then flag = False
                    If provinciaFiltro <> "" And provinciaFiltro <> Mid(Provincia & Space(10), 1, Len(provinciaFiltro)) Then flag = False
                    If contoFiltro <> "" And contoFiltro <> Mid(codice & Space(10), 1, Len(contoFiltro)) Then flag = False
                    ' Rows that fail are left as they are, so a mark from an earlier filter stays
                    ' until the deselect button clears column 0.
                    If flag = True Then .TextMatrix(Item, 0) = "OK"
                Next Item
            End If
        End With

    End Sub

    Private Sub ClearRowMarks(sender As Object, e As EventArgs) Handles cmdDeselez.Click

        Dim intIndex As Integer

        With Me.flexClienti
            If .RowCount > 0 Then
                For intIndex = 0 To .RowCount - 1
                    .TextMatrix(intIndex, 0) = ""
                Next
            End If
        End With

    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles cmdFiltroVendite.Click

        GenerateReport()

    End Sub

    Private Sub OnClearManualCheckClick(sender As Object, e As EventArgs) Handles cmdElabProspIncassato.Click

        Me.chkIncassiManuale.CheckState = CheckState.Unchecked

        RunReportWithProgress()

    End Sub

    Private Sub RunReportWithProgress()

        Me.FlexReport.Visible = False

        Me.labeltopReport.Visible = True
        Me.labelfondoReport.Visible = True
        Me.ProgressBarReport.Visible = True

        Me.labeltopReport.Text = Resources2.StringTable.GetString2(130072)
        ' With the value at 100 the label reads Str(Int(100 / Maximum * 100)). For a Maximum of
        ' 100 that gives " 100", because Str adds a leading space for positive numbers.
        Me.ProgressBarReport.Value = 100

        Me.labelfondoReport.Text = Str(Int(Me.ProgressBarReport.Value / Me.ProgressBarReport.Maximum * 100)) & Resources2.StringTable.GetString2(118050)

        Me.Refresh()

        ' The report is always built from the first entry of each of these three combos, whatever
        ' the user had chosen before.
        comboAgenteVendite.SelectedIndex = 0
        ComboMese.SelectedIndex = 0
        ComboMeseScad.SelectedIndex = 0

        Me.GenerateReport()

        Me.labelfondoReport.Text = Str(Int(Me.ProgressBarReport.Value / Me.ProgressBarReport.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Me.ProgressBar.Refresh()

        ' The grid is configured only after GenerateReport has run, and the totals are rebuilt
        ' last.
        Me.ConfigureReportGrid()
        Me.RebuildReportTotals(Resources2.StringTable.GetString2(189130))

        Me.labelfondoReport.Text = Str(Int(Me.ProgressBarReport.Value / Me.ProgressBarReport.Maximum * 100)) & Resources2.StringTable.GetString2(118050)
        Me.ProgressBar.Refresh()

        Me.FlexReport.Visible = True

    End Sub

    Private Sub OnResetFilterClick(sender As Object, e As EventArgs) Handles cmdFiltro.Click

        ' CurrentCode is cleared first, so LoadAgents runs with no current code set.
        SessionState.AppState.CurrentCode = ""

        Me.LoadAgents()
    End Sub

    Private Sub OnSelectAccountClick(sender As Object, e As EventArgs) Handles cmdAdd.Click

        Dim objFiltroCont As New Invoicing2.AccountEntryForm

        With objFiltroCont
            .IsModified = True

            .ResetForm()


            .IsLookupRunning = False


            .mskGruppo.Text = Resources2.StringTable.GetString2(16802)
            .mskMastro.Text = Resources2.StringTable.GetString2(118928)
            .SelectMatchingMastro()

            ' ShowDialog blocks until the lookup form closes. After that the form is disposed and
            ' the agent list is reloaded.
            .ShowDialog()
            .Dispose()
        End With

        Me.LoadAgents()

    End Sub

End Class
End Namespace
