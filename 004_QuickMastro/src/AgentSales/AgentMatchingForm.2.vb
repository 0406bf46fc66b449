' Manages agent assignments: it writes or clears an agent code in customer records for grid rows
' marked in column 0, stamps sales documents in four tables with their customer's code, deletes
' agents that no document references, and rebuilds a report. Each data change follows one pattern:
' BatchRunner opens the tables, sx_Select makes one cursor current, sx_Seek or a filter positions
' it, sx_Replace writes a field and sx_Commit saves. Because the sx_ calls act on whichever cursor
' is current, any step that switches tables must select the right one again before writing. In the
' customer field, the first seven characters hold the agent code and the text from the eighth
' character onward is kept.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Data
Imports ControlTheming
Imports SessionState
Imports Connections
Imports ApolloFormatting
Imports Calculations

Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits Form

    Public CloseOnEnter As Boolean = False

    Private _highlightColor As Color = Color.FromArgb(235, 250, 235)
    Private _isDirty As Boolean = True

    ''' <summary>
    ''' Starts with an empty agent filter and three empty grids, and resets the shared AppState key
    ''' code to 0.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        AppState.LastKeyCode = 0
        txtFiltroAgente.Text = ""
        flexClienti.RowCount = 0
        FlexVendite.RowCount = 0
        FlexReport.RowCount = 0

    End Sub

    ''' <summary>
    ''' Makes the form 60 pixels smaller than the main screen in each direction and caps the width
    ''' at 1600; a 1920x1080 screen gives 1600x1020.
    ''' </summary>
    Public Sub AdjustFormSize()

        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 60
        If Me.Width > 1600 Then Me.Width = 1600

        Call AppUtilities.PositionForm(Me, 0, 0, True)

    End Sub
    ''' <summary>
    ''' Writes the agent chosen in ComboAgenti into every marked customer row, both in the grid
    ''' (columns 10 and 11) and in the customer record keyed by column 1, then reports how many rows
    ''' were marked and clears the marks.
    ''' </summary>
    Private Sub ApplyAgentCodesToClients(sender As Object, e As EventArgs) Handles cmdAbbinaAgente.Click
        Dim Dati As String
        Dim Indirizzo As String
        Dim iID As String
        Dim Riga As String
        Dim i As Integer
        Dim Desc As String
        Dim CodAge As String
        Dim strSelect As String

        strSelect = Trim(ComboAgenti.Text)

        If strSelect = "" Then
            Call MsgBox(StringTable.GetString2(188132), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        ' The combo text holds the code in its first seven characters and the description from the
        ' ninth; padding with 50 spaces lets Mid take up to 50 characters from short text, and
        ' Trim removes the padding.
        CodAge = Mid(strSelect, 1, 7)
        Desc = Trim(Mid(strSelect & Space(50), 9, 50))

        ' The selection is accepted only when the code's first character equals that StringTable
        ' value.
        If Mid(CodAge, 1, 1) <> StringTable.GetString2(46) Then
            Call MsgBox(StringTable.GetString2(188202), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim counter As Integer = 0

        With flexClienti
            If (.RowCount > 0) Then
                ' The tables are opened once before the loop and committed and closed once after
                ' it, so every row change is saved together.
                Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                For i = 0 To .RowCount - 1
                    Riga = Trim(.TextMatrix(i, 0))
                    If Riga = StringTable.GetString2(8578) Then
                        .TextMatrix(i, 10) = CodAge
                        .TextMatrix(i, 11) = Desc
                        iID = .TextMatrix(i, 1)
                        ' The counter counts each marked row, even when the customer seek below
                        ' finds nothing.
                        counter = counter + 1
                        Call sx_Select(BatchRunner.ThirdCursor2)
                        If sx_Seek(iID) Then
                            Indirizzo = sx_GetString(StringTable.GetString2(188290))
                            ' The code is padded to exactly 7 characters and replaces the first 7
                            ' of the old value, while characters 8 to 57 are kept; code "AB"
                            ' becomes "AB" plus five spaces, followed by the old text from
                            ' position 8.
                            Dati = Mid(CodAge & Space(7), 1, 7) & Mid(Indirizzo & Space(50), 8, 50)
                            Call sx_Replace(StringTable.GetString2(188290), 1024, ByteConverter.ToDefaultBytes(Dati))
                        End If
                    End If
                Next
                Call sx_Commit()
                Call sx_Close()
            End If
        End With

        Call MsgBox(StringTable.GetString2(188300) & CStr(counter) & StringTable.GetString2(188322), MsgBoxStyle.Information, StringTable.GetString2(1720))

        Call ClearRowMarks(cmdDeselez, New EventArgs)
    End Sub
    ''' <summary>
    ''' Asks for confirmation, with No as the default, then hides the sales grid behind a progress
    ''' display and stamps the documents. With this Tipo, documents whose note already starts with
    ''' the 13-character prefix are skipped. The grid is then refreshed.
    ''' </summary>
    Private Sub ConfirmRefreshSales(sender As Object, e As EventArgs) Handles cmdAbbinaFT1.Click

        If MsgBox(StringTable.GetString2(188344), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            FlexVendite.Visible = False
            labelTopVendite.Visible = True
            labelFondoVendite.Visible = True
            ProgressBarVendite.Visible = True

            labelTopVendite.Text = StringTable.GetString2(130072)
            ' The bar jumps straight to full, and the label shows Int(Value / Maximum * 100); with
            ' Maximum 100 it reads " 100", because Str puts a leading space before positive
            ' numbers.
            ProgressBarVendite.Value = 100
            labelFondoVendite.Text = Str(Int((ProgressBarVendite.Value / ProgressBarVendite.Maximum) * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            Call LoadSalesData(StringTable.GetString2(188594))
            Call OnRefreshClick(cmdFiltroVendite, New EventArgs)

            FlexVendite.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Same flow as ConfirmRefreshSales, but it passes the Tipo that makes LoadSalesData rewrite
    ''' every in-range document, whatever its note already holds.
    ''' </summary>
    Private Sub ConfirmReloadSales(sender As Object, e As EventArgs) Handles cmdAbbinaFT2.Click

        If MsgBox(StringTable.GetString2(188344), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then

            FlexVendite.Visible = False
            labelTopVendite.Visible = True
            labelFondoVendite.Visible = True
            ProgressBarVendite.Visible = True

            labelTopVendite.Text = StringTable.GetString2(130072)
            ProgressBarVendite.Value = 100
            labelFondoVendite.Text = Str(Int((ProgressBarVendite.Value / ProgressBarVendite.Maximum) * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            Call LoadSalesData(StringTable.GetString2(188614))
            Call OnRefreshClick(cmdFiltroVendite, New EventArgs)

            FlexVendite.Visible = True

        End If

    End Sub
    ''' <summary>
    ''' For each of four document tables, looks at every record whose date falls between txtData1
    ''' and txtData2, finds its customer, and writes the first seven characters of the customer's
    ''' field into the record's note, after a prefix.
    ''' </summary>
    Private Sub LoadSalesData(ByVal Tipo As String)
        Call BatchRunner.RunOrderedPageBatch("", True)
        Dim Dati As String
        Dim Indirizzo As String
        Dim Esito As Integer
        Dim Data As String
        Dim FT2Data As String
        Dim FT1Data As String
        Dim UltimaData As String
        Dim NoteRiga As String
        Dim Chiave As String
        Dim CodCli As String
        Dim i As Integer

        ' i chooses which table is opened and which cursor is selected again after the customer
        ' lookup. The Select Case blocks must stay in the same order.
        For i = 1 To 4

            labelFondoVendite.Text = Str(Int((ProgressBarVendite.Value / ProgressBarVendite.Maximum) * 100)) & StringTable.GetString2(118050)
            ProgressBarVendite.Refresh()

            Select Case i
                Case 1 : Call BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
                Case 2 : Call BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
                Case 3 : Call BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
                Case 4 : Call BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
            End Select

            Call sx_GoTop()
            Do Until CBool(sx_Eof())

                CodCli = Trim(sx_GetString(StringTable.GetString2(29616)))
                Chiave = sx_GetString(StringTable.GetString2(29648)).Trim
                NoteRiga = sx_GetString(StringTable.GetString2(91320)).Trim
                UltimaData = sx_GetString(StringTable.GetString2(29676))
                FT1Data = txtData1.Text
                FT2Data = txtData2.Text
                ' Rebuilds the date as eight digits by taking characters 1-2, 4-5 and 7-10 and
                ' dropping the separators, so "dd.mm.yyyy" becomes "ddmmyyyy" for IsDateInRange.
                Data = Mid(UltimaData, 1, 2) & Mid(UltimaData, 4, 2) & Mid(UltimaData, 7, 4)
                ' Esito is reset for each record, so a previous in-range result cannot carry over
                ' if IsDateInRange leaves it unchanged.
                Esito = 0
                Call DateChecks.IsDateInRange(Data, FT1Data, FT2Data, Esito)
                If Esito = 1 Then
                    ' A note starting with the 13-character prefix counts as already stamped and
                    ' is skipped, unless Tipo asks for every record to be rewritten.
                    If Mid(NoteRiga, 1, 13) <> StringTable.GetString2(97962) Or Tipo = StringTable.GetString2(188614) Then
                        Call sx_Select(BatchRunner.ThirdCursor2)
                        ' A customer that is not found leaves the document untouched.
                        Indirizzo = ""
                        If sx_Seek(Chiave) Then
                            Indirizzo = Mid(sx_GetString(StringTable.GetString2(188290)), 1, 7)
                        End If
                        Select Case i
                            ' Seeking the customer moved the cursor to DBaziende, so the
                            ' document table for this pass is selected again before the
                            ' Replace and the skip, or they would act on the customer table.
                            Case 1 : Call sx_Select(BatchRunner.ReportExtraColumnAEArea)
                            Case 2 : Call sx_Select(BatchRunner.ReportExtraColumnARArea)
                            Case 3 : Call sx_Select(BatchRunner.ReportExtraColumnASArea)
                            Case 4 : Call sx_Select(BatchRunner.ReportExtraColumnATArea)
                        End Select
                        ' A customer that is missing or has a blank code leaves the note as it is.
                        If Trim(Indirizzo) <> "" Then
                            ' The note is replaced entirely by the prefix and the 7-character
                            ' code; any earlier note text is lost.
                            Dati = StringTable.GetString2(88116) & Indirizzo
                            Call sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(Dati))
                            ' Each record is committed as soon as it is written, not once at the
                            ' end of the pass.
                            Call sx_Commit()
                        End If
                    End If
                End If
                sx_Skip(1)
            Loop

            ' The document table for this pass is current again when the pass ends.
            Select Case i
                Case 1 : Call sx_Select(BatchRunner.ReportExtraColumnAEArea)
                Case 2 : Call sx_Select(BatchRunner.ReportExtraColumnARArea)
                Case 3 : Call sx_Select(BatchRunner.ReportExtraColumnASArea)
                Case 4 : Call sx_Select(BatchRunner.ReportExtraColumnATArea)
            End Select

        Next i

        ' Closes every table the four passes opened.
        Call sx_CloseAll()

    End Sub
    ''' <summary>
    ''' Deletes each marked agent unless some record in the four document tables still refers to it.
    ''' Before deleting, it blanks that agent's code in the customers that carry it. It then
    ''' commits, clears the agent grid and loads the agents again.
    ''' </summary>
    Private Sub DeleteSelectedAgent(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim Dati As String
        Dim NewAgente As String
        Dim Condiz As String
        Dim Trovati As Integer
        Dim ElementiAltri As Integer
        Dim ElementiDaEleggere As Integer
        Dim ElementiDaReplac As Integer
        Dim ElementiSostituiti As Integer
        Dim X3 As Integer
        Dim i As Integer
        Dim Trovato As Boolean = False
        Dim Agente As String
        Dim Appo As String
        Dim Riga As String = ""

        ' This first scan only checks whether any row is marked, so nothing is opened when there
        ' is nothing to delete.
        With FlexAgenti
            For i = 0 To .RowCount - 1
                Riga = .TextMatrix(i, 0)
                If Riga = StringTable.GetString2(8578) Then
                    Trovato = True
                    Exit For
                End If
            Next
        End With

        If Not Trovato Then
            Call MsgBox(StringTable.GetString2(188628), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        Riga = ""
        ' Cancel is the default button; any answer other than OK leaves everything unchanged.
        If MsgBox(StringTable.GetString2(188704), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(43366)) <> MsgBoxResult.Ok Then
            Exit Sub
        End If

        Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
        Call BatchRunner.RunPrimaryScanWithRetry(StringTable.GetString2(70), True)

        With FlexAgenti
            For i = 0 To .RowCount - 1
                Riga = .TextMatrix(i, 0)
                If Riga = StringTable.GetString2(8578) Then
                    Agente = Trim(.TextMatrix(i, 1))
                    ' The same filter text, with the agent code between two StringTable parts,
                    ' serves as both the filter and the query.
                    Appo = StringTable.GetString2(188812) & Agente & StringTable.GetString2(1978)

                    ' Counts the records in each of the four document tables that match the agent,
                    ' and closes each table after counting.
                    Call BatchRunner.OpenReportExtraColumnAETable("", True) : Call sx_SetFilter(Appo) : X3 = sx_Query(Appo) : ElementiSostituiti = sx_QueryRecCount() : Call sx_Close()
                    Call BatchRunner.OpenReportExtraColumnAATable("", True) : Call sx_SetFilter(Appo) : X3 = sx_Query(Appo) : ElementiDaReplac = sx_QueryRecCount() : Call sx_Close()
                    Call BatchRunner.OpenReportExtraColumnASTable("", True) : Call sx_SetFilter(Appo) : X3 = sx_Query(Appo) : ElementiDaEleggere = sx_QueryRecCount() : Call sx_Close()
                    Call BatchRunner.OpenReportExtraColumnATTable("", True) : Call sx_SetFilter(Appo) : X3 = sx_Query(Appo) : ElementiAltri = sx_QueryRecCount() : Call sx_Close()

                    ' One referencing document stops the whole run. Agents that come earlier in
                    ' the grid have already been through the delete step by this point.
                    If ElementiSostituiti + ElementiDaReplac + ElementiDaEleggere + ElementiAltri > 0 Then
                        Call sx_Select(BatchRunner.FirstPassCursor) : Call sx_Pack() : Call sx_Close()
                        Call MsgBox(StringTable.GetString2(188856) & Agente & StringTable.GetString2(188918), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        Call sx_CloseAll() : Exit Sub
                    End If

                    Call sx_Select(BatchRunner.ThirdCursor2)

                    Appo = StringTable.GetString2(189062) & Agente & StringTable.GetString2(1978)
                    Call sx_SetFilter(Appo)
                    X3 = sx_Query(Appo)
                    Trovati = sx_QueryRecCount()
                    If Trovati > 0 Then
                        Call sx_GoTop()
                        Do Until sx_Eof()
                            Condiz = sx_GetString(StringTable.GetString2(188290))
                            NewAgente = Mid(Condiz, 1, 7)
                            ' The first 7 characters become spaces and the rest of the field from
                            ' character 8 is kept.
                            Dati = Space(7) & Mid(Condiz & Space(50), 8, 50)
                            ' Only customers whose trimmed 7-character code equals the agent
                            ' exactly are cleared, even among the filtered records.
                            If Trim(NewAgente) = Agente Then
                                Call sx_Replace(StringTable.GetString2(188290), 1024, ByteConverter.ToDefaultBytes(Dati))
                            End If
                            Call sx_Skip(1)
                        Loop
                        Call sx_Commit()
                    End If
                    Call sx_Select(BatchRunner.FirstPassCursor)
                    ' An agent that the seek does not find is skipped without a message.
                    If sx_Seek(Agente) Then
                        Call sx_Delete()
                    End If

                End If
            Next
        End With

        ' All agent deletions are committed together after the loop.
        Call sx_Select(BatchRunner.FirstPassCursor)
        Call sx_Commit()
        Call sx_CloseAll()

        Call LicenseVerifier.RunProcess(AppState.ButtonUnlockText, False, False, False)
        Call LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)

        ' The grid is emptied before LoadAgents fills it again from the data.
        FlexAgenti.RowCount = 0

        Call LoadAgents()

    End Sub
    ''' <summary>
    ''' Blanks the agent code, in the grid and in the customer record, for each marked customer that
    ''' has one. It then rebuilds the client grid from the data and reports the count.
    ''' </summary>
    Private Sub ClearClientAgents(sender As Object, e As EventArgs) Handles cmdDisabbinaAgente.Click
        Dim Dati As String
        Dim Indirizzo As String
        Dim CodAge As String
        Dim iID As String
        Dim Agente As String
        Dim Riga As String
        Dim i As Integer
        Dim counter As Integer = 0

        With flexClienti
            If (.RowCount > 0) Then
                Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                For i = 0 To .RowCount - 1
                    Riga = Trim(.TextMatrix(i, 0))
                    If Riga = StringTable.GetString2(8578) Then
                        Agente = Trim(.TextMatrix(i, 10))
                        iID = .TextMatrix(i, 1)
                        If Not Agente = "" Then
                            CodAge = ""
                            .TextMatrix(i, 10) = CodAge
                            .TextMatrix(i, 11) = ""
                            Call sx_Select(BatchRunner.ThirdCursor2)
                            If sx_Seek(iID) Then
                                Indirizzo = sx_GetString(StringTable.GetString2(188290))
                                Dati = Mid(CodAge & Space(7), 1, 7) & Mid(Indirizzo & Space(50), 8, 50)
                                Call sx_Replace(StringTable.GetString2(188290), 1024, ByteConverter.ToDefaultBytes(Dati))
                            End If
                        End If
                        counter = counter + 1
                    End If
                Next
                Call sx_Commit()
                Call sx_Close()
            End If
        End With

        ' Reconfiguring and reloading replaces the grid with the committed data, which also
        ' removes the row marks.
        Call ConfigureClientGrid()
        Call LoadClients()

        Call MsgBox(StringTable.GetString2(189102) & CStr(counter) & StringTable.GetString2(188322), MsgBoxStyle.Information, StringTable.GetString2(1720))

    End Sub
    ''' <summary>
    ''' Rebuilds the report. The grid is hidden behind a progress display, the three filter combos
    ''' go back to their first entry, and the data is generated. After that the grid is configured
    ''' and the totals are rebuilt.
    ''' </summary>
    Private Sub RefreshReport(sender As Object, e As EventArgs) Handles cmdElaboraReport.Click

        FlexReport.Visible = False
        labeltopReport.Visible = True
        labelfondoReport.Visible = True
        ProgressBarReport.Visible = True

        labeltopReport.Text = StringTable.GetString2(130072)
        ProgressBarReport.Value = 100
        labelfondoReport.Text = Str(Int((ProgressBarReport.Value / ProgressBarReport.Maximum) * 100)) & StringTable.GetString2(118050)
        Me.Refresh()

        ' SelectedIndex 0 needs at least one item in each combo, or the assignment throws.
        comboAgenteVendite.SelectedIndex = 0
        ComboMese.SelectedIndex = 0
        ComboMeseScad.SelectedIndex = 0

        Call GenerateReport()

        labelfondoReport.Text = Str(Int((ProgressBarReport.Value / ProgressBarReport.Maximum) * 100)) & StringTable.GetString2(118050)
        ProgressBar.Refresh()

        Call ConfigureReportGrid()
        ' Runs with an empty argument, after ConfigureReportGrid has set up the grid.
        Call RebuildReportTotals("")

        labelfondoReport.Text = Str(Int((ProgressBarReport.Value / ProgressBarReport.Maximum) * 100)) & StringTable.GetString2(118050)
        ProgressBar.Refresh()

        FlexReport.Visible = True

    End Sub

End Class
End Namespace
