' Handles the button clicks of the article cost entry form: deleting the marked list rows from two
' Apollo tables, opening and closing the detail panel for a new or copied entry, saving it,
' rebuilding balances and reloading the list. Deletion walks the FlexConti rows marked in column
' 25. It checks each code against the table in BatchRunner.ReportExtraColumnAFArea, then either
' lists the code in a MessageLists.Storico dialog or removes its records from that area and from
' BatchRunner.Counter64. Both areas are then packed and closed. The add and copy handlers disable
' the list buttons and FlexConti while frmDetails is shown, and the cancel and successful save
' handlers restore them. Most handlers end by clearing SelectedCode and calling
' PopulateProductGrid.
Imports Apollo
Imports Data
Imports Resources2.StringTable

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits Form

    ''' <summary>
    ''' Runs two passes over FlexConti: the first only counts rows whose column 25 holds the marker
    ''' string, so the count can be shown for confirmation; the second handles those same rows one
    ''' by one.
    ''' </summary>
    Private Sub SaveRows(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim CODICE As String
        Dim doc As String = ""
        Dim Vardatadoc As String
        Dim i As Integer
        Dim INVERSO As Boolean
        Dim TESTO As String
        Dim KODICE As String
        Dim mostra As Boolean
        Dim indice As Integer
        Dim nrec As Integer

        nrec = 0
        With FlexConti
            For i = 0 To .RowCount - 1
                If Trim(.TextMatrix(i, 25)) = GetString2(8578) Then
                    nrec = nrec + 1
                End If
            Next
        End With
        ' With no marked rows only an information box appears, and no table is opened.
        If nrec = 0 Then
            RalveTra.MsgBoxOverrides.MsgBox(GetString2(43214), MsgBoxStyle.Information, GetString2(1720))
        Else
            ' Str adds a leading space to a positive count, so 3 is shown as " 3". DefaultButton2
            ' puts the focus on Cancel, so pressing Enter does not delete.
            If RalveTra.MsgBoxOverrides.MsgBox(GetString2(43276) & Str(nrec), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 +
            MsgBoxStyle.Question, GetString2(43366)) = MsgBoxResult.Ok Then

                _isBusy = True
                ' If the table cannot be opened, only _isBusy is reset at the Else branch below;
                ' nothing is deleted and the list is not reloaded.
                If (BatchRunner.OpenReportExtraColumnAFTable(GetString2(70), True)) Then
                    BatchRunner.RunPrimaryIndexedBatch(GetString2(70), True)
                    ' Sets the index order that the later sx_Seek calls rely on.
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(GetString2(30080)))
                    indice = 0
                    ' s1 gathers one line for each marked code that is kept rather than deleted.
                    ' It is shown only when indice is above zero.
                    Dim s1 As New MessageLists.Storico

                    With FlexConti
                        For i = 0 To .RowCount - 1
                            If Trim(.TextMatrix(i, 25)) = GetString2(8578) Then
                                ' Column 5 holds the code. Codes longer than three characters lose
                                ' their last three, and the rest is padded or cut to 13
                                ' characters. Example: "ABC123XYZ" (9 characters) becomes "ABC123"
                                ' followed by seven spaces. A code of three characters or fewer is
                                ' kept whole before padding. nrec is reused here as a length,
                                ' because the count is no longer needed.
                                TESTO = Trim(.TextMatrix(i, 5))
                                nrec = Len(TESTO)
                                KODICE = TESTO
                                If (nrec > 3) Then KODICE = Mid(TESTO, 1, nrec - 3)
                                TESTO = Mid(KODICE & Space(13), 1, 13)
                                ' The first check scans every record that passes the filter, from
                                ' the top, and compares the first 13 characters of one field with
                                ' TESTO. The first match sets mostra and leaves doc holding that
                                ' record's value for the message.
                                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                Dim doll As String = GetString2(43396)
                                ApolloAPI.sx_SetFilter(doll)
                                ApolloAPI.sx_GoTop()
                                mostra = False
                                Do While ApolloAPI.sx_Eof = 0
                                    doc = ApolloAPI.sx_GetString(GetString2(31266))
                                    Vardatadoc = ApolloAPI.sx_GetString(GetString2(31190))
                                    CODICE = ApolloAPI.sx_GetString(GetString2(31282))
                                    KODICE = Mid(CODICE, 1, 13)
                                    If KODICE = TESTO Then
                                        mostra = True
                                        Exit Do
                                    End If
                                    ApolloAPI.sx_Skip(1)
                                Loop

                                ' Clearing the filter makes the whole area visible again for the
                                ' seek and the deletions that follow.
                                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                doll = ""
                                ApolloAPI.sx_SetFilter(doll)
                                ' INVERSO stays True only while no reason to keep the code has
                                ' been found. Each later check runs only while it is True and sets
                                ' it to False, so a code adds at most one line to s1.
                                INVERSO = True
                                If (mostra = True) Then
                                    INVERSO = False
                                    indice = indice + 1
                                    s1.AddGridRow(TESTO + GetString2(43444) + doc + GetString2(43572), "", False)
                                Else
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    ' TESTO is already 13 characters, so the padding leaves the
                                    ' seek key unchanged.
                                    If (ApolloAPI.sx_Seek(Mid(TESTO + Space(13), 1, 13))) Then

                                        ' Reads twenty numeric fields; clnn4 has no counterpart.
                                        Dim clnn1 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43632))
                                        Dim clnn2 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43650))
                                        Dim clnn3 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43668))
                                        Dim clnn5 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43686))
                                        Dim clnn6 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43704))
                                        Dim clnn7 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43724))
                                        Dim clnn8 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43744))
                                        Dim clnn9 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43764))
                                        Dim clnn10 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43784))
                                        Dim clnn11 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43802))
                                        Dim clnn12 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43820))
                                        Dim clnn13 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43838))
                                        Dim clnn14 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43856))
                                        Dim clnn15 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43876))
                                        Dim clnn16 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43896))
                                        Dim clnn17 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43916))
                                        Dim clnn18 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43936))
                                        Dim clnn19 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43958))
                                        Dim clnn20 As Decimal = ApolloAPI.sx_GetDouble(GetString2(43980))
                                        Dim clnn21 As Decimal = ApolloAPI.sx_GetDouble(GetString2(44002))

                                        Dim clntot20 As Decimal
                                        Dim clntot21 As Decimal
                                        Dim clntot22 As Decimal
                                        Dim clntot23 As Decimal
                                        Dim clntot24 As Decimal

                                        ' The fields are grouped into five sums of four. They are
                                        ' tested in a fixed order: clntot20, then clntot21 and
                                        ' clntot22 together, then clntot23, then clntot24. The
                                        ' first non-zero group decides the message. Example:
                                        ' clntot20 = 0, clntot21 = 5, clntot22 = 0 and clntot23 =
                                        ' 7 gives a line showing 5 and 0, and clntot23 is not
                                        ' reported.
                                        clntot20 = clnn18 + clnn19 + clnn20 + clnn21
                                        clntot21 = clnn10 + clnn11 + clnn12 + clnn13
                                        clntot22 = clnn14 + clnn15 + clnn16 + clnn17
                                        clntot23 = clnn1 + clnn2 + clnn3 + clnn5
                                        clntot24 = clnn6 + clnn7 + clnn8 + clnn9

                                        If clntot20 <> 0 And INVERSO = True Then
                                            INVERSO = False
                                            indice = indice + 1
                                            s1.AddGridRow(TESTO + GetString2(44024) & clntot20 & GetString2(43572), "", False)
                                        End If

                                        If INVERSO = True And (clntot22 <> 0 Or clntot21 <> 0) Then
                                            INVERSO = False
                                            indice = indice + 1
                                            s1.AddGridRow(TESTO + GetString2(44140) & clntot21 & GetString2(44256) & clntot22 & GetString2(43572), "", False)
                                        End If

                                        If INVERSO = True And clntot23 <> 0 Then
                                            INVERSO = False
                                            indice = indice + 1
                                            s1.AddGridRow(TESTO + GetString2(44140) & clntot23 & GetString2(43572), "", False)
                                        End If

                                        If INVERSO = True And clntot24 <> 0 Then
                                            INVERSO = False
                                            indice = indice + 1
                                            s1.AddGridRow(TESTO + GetString2(44280) & clntot24 & GetString2(43572), "", False)
                                        End If
                                        ' Reached only when the seek found the code and all five
                                        ' sums are zero. Deletion starts at the seek position and
                                        ' continues while the field equals TESTO. It stops at the
                                        ' first different value or at end of file, committing
                                        ' after each delete.
                                        If INVERSO = True Then
                                            Do
                                                CODICE = ApolloAPI.sx_GetString(GetString2(31266))
                                                KODICE = ApolloAPI.sx_GetString(GetString2(31298))
                                                If CODICE = TESTO Then
                                                    ApolloAPI.sx_Delete()
                                                    ApolloAPI.sx_Commit()
                                                Else
                                                    Exit Do
                                                End If
                                                ApolloAPI.sx_Skip(1)
                                                If ApolloAPI.sx_Eof Then
                                                    Exit Do
                                                End If
                                            Loop
                                        End If
                                    End If
                                End If
                                ' INVERSO is still True here either when all sums were zero or
                                ' when the seek above found nothing. In both cases the Counter64
                                ' records for the code are removed by the same seek-and-delete
                                ' loop.
                                If INVERSO = True Then
                                    ApolloAPI.sx_Select(BatchRunner.Counter64)
                                    If (ApolloAPI.sx_Seek(Mid(TESTO & Space(13), 1, 13))) Then
                                        Do
                                            CODICE = ApolloAPI.sx_GetString(GetString2(44398))
                                            If CODICE = TESTO Then
                                                ApolloAPI.sx_Delete()
                                                ApolloAPI.sx_Commit()
                                            Else
                                                Exit Do
                                            End If
                                            ApolloAPI.sx_Skip(1)
                                            If ApolloAPI.sx_Eof Then
                                                Exit Do
                                            End If
                                        Loop
                                    End If
                                End If
                            End If

                        Next

                    End With

                    ' sx_Pack physically removes the records marked by sx_Delete. Both areas are
                    ' then closed, so any later use must open them again.
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    ApolloAPI.sx_Pack()
                    ApolloAPI.sx_Close()
                    ApolloAPI.sx_Select(BatchRunner.Counter64)
                    ApolloAPI.sx_Pack()
                    ApolloAPI.sx_Close()

                    ' s1 is closed whether or not it was shown.
                    If (indice > 0) Then
                        s1.ShowDialog()
                    End If
                    s1.Close()

                    _isBusy = False
                    ' The list is reloaded with SelectedCode empty, so deleted codes no longer
                    ' appear.
                    SelectedCode = ""
                    PopulateProductGrid()
                Else
                    _isBusy = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets _visibleRowCount to 27 and calls SistemaTag before the form closes.
    ''' </summary>
    Private Sub CloseOnExit(sender As Object, e As EventArgs) Handles cmdExit.Click
        _visibleRowCount = 27
        SistemaTag()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the detail panel for a new entry. It disables every list button and FlexConti until
    ''' EndEdit or a successful CancelEdit enables them again.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        _isBusy = True
        chkSoloDescrittivo.Visible = True
        frmBottoni.Visible = False
        chkSoloDescrittivo.Checked = False
        cmdFiltro.Enabled = False
        frmDetails.Visible = True
        _isAddingArticle = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdExit.Enabled = False
        cmdSel.Enabled = False
        cmdDelete.Enabled = False


        DirectCast(txtCodArticolo, TextBox).Text = ""
        txtCodArticolo.CtlEnabled = True
        ' The account code gets its default only when the box is empty, so a value from the
        ' previous entry is kept. The cost code is always reset.
        If DirectCast(txtCodConta, TextBox).Text = "" Then
            DirectCast(txtCodConta, TextBox).Text = GetString2(44570)
        End If

        DirectCast(txtCodCosto, TextBox).Text = GetString2(44588)

        DirectCast(txtImporto, TextBox).Text = GetString2(31134)
        DirectCast(txtaliquota, TextBox).Text = ""
        _allowCellEdit = True
        DirectCast(txtDeskConta, TextBox).Text = ""
        DirectCast(txtColli, TextBox).Text = GetString2(16796)
        DirectCast(txtPezzi, TextBox).Text = GetString2(16796)
        DirectCast(FlexConti, Control).Enabled = False
        chkDistintaBase.Enabled = True
        chkDistintaBase.Checked = False

        ' FlexInsDesk is cleared to a single column of 50 rows, with at most 70 characters per
        ' cell.
        With FlexInsDesk
            .FixedRows = 0
            .Clear()
            .ColumnCount = 1
            .RowCount = 50
            .ExtendLastCol = True
            .ColWidth(0) = 800
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            CType(DirectCast(FlexInsDesk, DataGridView).Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 70
            .Row = 0
        End With
        StatusBar.Items(8).Text = GetString2(44492)
        ' The table is opened only for the two description lookups below and is closed straight
        ' after them. If a seek misses, txtDeskConta stays empty and txtDeskCosto keeps its
        ' earlier text.
        Call BatchRunner.OpenReportTertiaryTable("", True)

        If (ApolloAPI.sx_Seek(DirectCast(txtCodConta, TextBox).Text)) Then
            DirectCast(txtDeskConta, TextBox).Text = ApolloAPI.sx_GetString(GetString2(44606)).Trim
        End If

        If (ApolloAPI.sx_Seek(DirectCast(txtCodCosto, TextBox).Text)) Then
            DirectCast(txtDeskCosto, TextBox).Text = ApolloAPI.sx_GetString(GetString2(44606)).Trim
        End If

        ApolloAPI.sx_Close()

        HideArticleGrid()
        _isBusy = False
        DirectCast(txtCodArticolo, Control).Focus()
    End Sub

    ''' <summary>
    ''' Reverses the setup done by cmdAdd_Click and StartModify: it hides the panel, enables the
    ''' list controls again and writes no data.
    ''' </summary>
    Private Sub EndEdit(sender As Object, e As EventArgs) Handles cmdCancel.Click
        StatusBar.Items(8).Text = ""
        frmDetails.Visible = False
        _isAddingArticle = False
        cmdAdd.Enabled = True
        cmdModify.Enabled = True
        cmdExit.Enabled = True
        cmdSel.Enabled = True
        cmdDelete.Enabled = True
        DirectCast(FlexConti, Control).Enabled = True
        cmdFiltro.Enabled = True
        frmBottoni.Visible = True
        ShowArticleGrid()
    End Sub

    ''' <summary>
    ''' Moving focus to cmdSave first takes it away from any box still being edited, before
    ''' TrySaveArticle runs. If TrySaveArticle returns False, the panel stays open and the buttons
    ''' stay disabled.
    ''' </summary>
    Private Sub CancelEdit(sender As Object, e As EventArgs) Handles cmdSave.Click
        cmdSave.Focus()
        If (TrySaveArticle()) Then
            StatusBar.Items(8).Text = ""
            frmDetails.Visible = False
            cmdAdd.Enabled = True
            cmdModify.Enabled = True
            cmdExit.Enabled = True
            cmdSel.Enabled = True
            cmdDelete.Enabled = True
            DirectCast(FlexConti, Control).Enabled = True
            cmdFiltro.Enabled = True
            frmBottoni.Visible = True
            ShowArticleGrid()
        End If

    End Sub

    Private Sub RebuildIndex(sender As Object, e As EventArgs) Handles cmdGiacenze.Click
        Call Ledger.Batch.AdjustmentBatch.RebuildBalances(False, "", "", "", True, True, True, True)

        ' The message is shown whatever RebuildBalances did.
        RalveTra.MsgBoxOverrides.MsgBox(GetString2(44522), MsgBoxStyle.Information, GetString2(1720))
        ' Balances may have changed, so the list is reloaded with no selected code.
        SelectedCode = ""
        PopulateProductGrid()
    End Sub

    Private Sub ResetFilter(sender As Object, e As EventArgs) Handles cmdFiltro.Click
        SelectedCode = ""
        PopulateProductGrid()
    End Sub

    ''' <summary>
    ''' The form is modal, so the list reloads only after CostAccountForm is closed.
    ''' </summary>
    Private Sub OpenSubDialog(sender As Object, e As EventArgs) Handles cmdMultiAggiorna.Click
        Dim frm As New CostAccounts.CostAccountForm
        frm.ShowDialog()
        SelectedCode = ""
        PopulateProductGrid()
    End Sub

    Private Sub StartModify(sender As Object, e As EventArgs) Handles cmdDuplicaArticolo.Click
        Dim rP As Integer = FlexConti.Row
        If DirectCast(FlexConti, DataGridView).CurrentCell IsNot Nothing Then
            rP = DirectCast(FlexConti, DataGridView).CurrentCell.RowIndex
        End If
        ' With no current row there is nothing to copy, so only a message is shown.
        If FlexConti.Row < 0 Then
            RalveTra.MsgBoxOverrides.MsgBox(GetString2(44416), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If

        ' cmdModify_Click runs first. The lines after it override its panel and button states and
        ' clear only the article code, so the rest of the panel stays as cmdModify_Click left it
        ' and a new code must be entered. chkSoloDescrittivo is hidden here, while cmdAdd_Click
        ' shows it.
        cmdModify_Click(cmdModify, New EventArgs)
        chkSoloDescrittivo.Visible = False
        frmBottoni.Visible = False
        cmdFiltro.Enabled = False
        frmDetails.Visible = True
        _isAddingArticle = False
        cmdAdd.Enabled = False
        cmdModify.Enabled = False
        cmdExit.Enabled = False
        cmdSel.Enabled = False
        cmdDelete.Enabled = False

        txtCodArticolo.CtlEnabled = True
        _allowCellEdit = True
        DirectCast(txtCodArticolo, TextBox).Text = ""
        DirectCast(FlexConti, Control).Enabled = False
        StatusBar.Items(8).Text = GetString2(44492)

        HideArticleGrid()

        ' Repaints the form before the focus moves to the code box.
        Me.Refresh()

        DirectCast(txtCodArticolo, Control).Focus()
    End Sub
End Class
End Namespace
