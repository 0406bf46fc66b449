' Prints and exports the dgwLISTA grid, styles its rows on paint, and runs the refresh and reset
' chains. Printing and export pick a title and hidden columns from whether ArchivePath is
' "DOCS_FOLLOW", and export restores the grid's hidden-column state afterwards. Row styling
' happens only while the IsSending flag is set, and the flag is cleared once all rows are done.
' Refresh calls AggiornaEsitiDalAnnoSucc, ReconcileRecords, RewriteMatchedRecords and LoadData in
' that order, and reset imports, deletes the selection files, then reloads.
Imports SessionState
Imports CsvSupport
Imports AmountTools

Namespace QuickMastro
Partial Public Class frm_FTE_ServiziTelematici

    Inherits System.Windows.Forms.Form

    Public WithEvents btnAggiorna As System.Windows.Forms.Button


    Private Sub OnPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStampa.Click

        ' TrimEnd keeps any leading padding of the spacer and only strips trailing spaces.
        Dim TitoloStampa As String = AppState.PaddedSpacer.TrimEnd

        ' ImportPath takes priority, so the "Sede" line is added only when ImportPath is blank or
        ' all spaces.
        If AppState.ImportPath.Trim <> "" Then
            TitoloStampa = TitoloStampa & vbNewLine & "Azienda: " & AppState.ImportPath.TrimEnd
        Else
            If AppState.ImportNote.Trim <> "" Then
                TitoloStampa = TitoloStampa & vbNewLine & "Sede: " & AppState.ImportNote.TrimEnd
            End If
        End If

        '_______Stampo la Griglia
        Dim StampaGriglia = New ClassPrintGriglia(dgwLISTA, True, Nothing, 0, "")

        ' Follow-up mode hides columns 10 to 12 plus the columns whose indices are held in
        ' ReceivedCount and StepIndex. Other modes hide only column 10.
        If ArchivePath = "DOCS_FOLLOW" Then
            TitoloStampa = TitoloStampa & vbNewLine & "..."
            StampaGriglia.prvDataGridView1.ColHidden(10) = True
            StampaGriglia.prvDataGridView1.ColHidden(11) = True
            StampaGriglia.prvDataGridView1.ColHidden(12) = True 'Tipo Allegato
            StampaGriglia.prvDataGridView1.ColHidden(ReceivedCount) = True
            StampaGriglia.prvDataGridView1.ColHidden(StepIndex) = True
        Else

            TitoloStampa = TitoloStampa & vbNewLine & "..."
            StampaGriglia.prvDataGridView1.ColHidden(10) = True 'Tipo Allegato
        End If

        StampaGriglia.prvDataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(225, 225, 225)

        StampaGriglia.prvDataGridView1.BackgroundColor = Color.White
        StampaGriglia.prvDataGridView1.DefaultCellStyle.BackColor = Color.White
        StampaGriglia.prvDataGridView1.DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        StampaGriglia.prvDataGridView1.Font = StampaGriglia.prvDataGridView1.DefaultCellStyle.Font()

        ' The title built above, with one line per added part, becomes the left header of the
        ' printout.
        StampaGriglia.pubHeaderLeft = TitoloStampa

        StampaGriglia.Print(True)

    End Sub

    Private Sub ExportGridToFile(ByVal sender As System.Object, ByVal e As System.EventArgs)

        '(mode excel)
        Dim TitoloStampa As String
        If ArchivePath = "DOCS_FOLLOW" Then
            TitoloStampa = "Follow-Up Documenti"
        Else
            TitoloStampa = "Servizi Telematici"
        End If

        'Colonne Nascoste Griglia, se vuoi visualizzazione completa, da tenere aggiornato
        Dim intX As Integer
        ' Saves each column's hidden flag first, so the loop at the end can put the grid back the
        ' way the user had it.
        Dim ColHidden(dgwLISTA.ColumCount) As Boolean
        For intX = 0 To dgwLISTA.ColumnCount - 1
            ColHidden(intX) = dgwLISTA.ColHidden(intX)
            ' Checkbox columns are found by their type name and hidden only for the export.
            If dgwLISTA.Columns(intX).GetType().ToString.Contains("System.Windows.Forms.DataGridViewCheckBoxColumn") Then dgwLISTA.ColHidden(intX) = True
        Next
        dgwLISTA.ColHidden(0) = True

        'Esporto Excel
        Dim SaveFileDialog1 = New SaveFileDialog()
        SaveFileDialog1.DefaultExt = ".xlsx"
        SaveFileDialog1.Filter = "Excel (*.xlsx)|*.xlsx"
        With SaveFileDialog1
            ' The date parts are not zero-padded, so day 5 of month 3 gives "53" followed by the
            ' year.
            .FileName = AppState.LocationName & " - " & TitoloStampa & " " & Now.Day.ToString & Now.Month.ToString & Now.Year.ToString
        End With
        ' From here any runtime error moves on to the next statement, so the restore loop still
        ' runs if the dialog or the export fails.
        On Error Resume Next
        ' And evaluates both sides, so the file name is read even when the dialog is cancelled.
        If SaveFileDialog1.ShowDialog = DialogResult.OK And SaveFileDialog1.FileName.Trim <> "" Then
            ' The prompt to open the file appears only when the export returns True.
            If ExcelExport.ExportGridToFile(SaveFileDialog1.FileName, dgwLISTA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0) Then
                If MsgBox("Verra generato il file Excel. Aprirlo subito ?", vbQuestion + vbYesNo + vbDefaultButton2, "") = vbYes Then
                    AppHelpers.OpenFileExternally(SaveFileDialog1.FileName, "")
                End If
            End If
        End If

        '______________________________RIPRISTINO LE COLONNE
        For intX = 0 To dgwLISTA.ColumnCount - 1
            ' Restores the saved hidden state, including column 0 and the checkbox columns hidden
            ' above.
            dgwLISTA.ColHidden(intX) = ColHidden(intX)
        Next


    End Sub
#Region "GRIGLIA COLORE RIGHE PER TARGET"
    Private Sub OnGridPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgwLISTA.Paint
        ' IsSending acts as a one-shot trigger, so rows are restyled on the next paint after it is
        ' set rather than on every repaint.
        If IsSending = True Then

            Dim Index As Long
            For Index = 0 To dgwLISTA.RowCount - 1
                Try
                    '___Coloro righe
                    If SelectedFiles IsNot Nothing Then
                        Dim ModeCombo As String
                        ' Only the first entry of SelectedFiles chooses the styling mode.
                        ModeCombo = SelectedFiles(0)
                        If dgwLISTA.Rows(Index).Cells(5).Value IsNot Nothing Then 'TARGET
                            Dim COD_TARGET As String = dgwLISTA.Rows(Index).Cells(5).Value.ToString
                            Dim TIPO_TARGET As String = dgwLISTA.Rows(Index).Cells(2).Value.ToString
                            ' Rows whose column 2 text contains Button6's caption are drawn bold.
                            If TIPO_TARGET.Contains(Button6.Text) Then
                                Dim fontBold As Font = New Font("Microsoft Sans Serif", dgwLISTA.Font.Size, FontStyle.Bold)
                                dgwLISTA.Rows(Index).DefaultCellStyle.Font = fontBold
                            End If
                        End If


                        If Index >= 0 Then
                            If dgwLISTA.Rows(Index).Cells(1).Value IsNot Nothing And dgwLISTA.Rows(Index).Cells(8).Value IsNot Nothing Then
                                If ModeCombo = "ST25" Then

                                    Dim IDmyStep1 As String = dgwLISTA.Rows(Index).Cells(1).Value.ToString
                                    Dim ANNO As String = dgwLISTA.Rows(Index).Cells(8).Value.ToString
                                    ' On the first row Index - 1 is -1, so this lookup throws and
                                    ' the empty Catch skips the rest of that row's styling.
                                    Dim IDmyStep0 As String = dgwLISTA.Rows(Index - 1).Cells(1).Value.ToString
                                    Dim ANNO0 As String = dgwLISTA.Rows(Index - 1).Cells(8).Value.ToString
                                    Dim COD_TARGET As String = dgwLISTA.Rows(Index).Cells(5).Value.ToString
                                    ' A row with the same column 1 value and the same trimmed
                                    ' column 8 year as the row above is treated as a repeat. It
                                    ' gets a grey background, and its checkbox is replaced by an
                                    ' empty text cell.
                                    If IDmyStep1 = IDmyStep0 And ANNO.Trim = ANNO0.Trim Then
                                        For indexCol0 = 0 To dgwLISTA.Cols - 1
                                            dgwLISTA.Rows(Index).Cells(indexCol0).Style.BackColor = Color.WhiteSmoke
                                        Next
                                        ' The cell is unchecked before it is swapped out for the
                                        ' text cell.
                                        If dgwLISTA.Rows(Index).Cells(0).ValueType = GetType(Boolean) Then
                                            dgwLISTA.Rows(Index).Cells(0).Value = False
                                        End If


                                        Dim CellCheckBox As New System.Windows.Forms.DataGridViewTextBoxCell 'Check Box
                                        dgwLISTA.Rows(Index).Cells(0) = CellCheckBox
                                        dgwLISTA.Rows(Index).Cells(0).Value = ""
                                        dgwLISTA.Rows(Index).Cells(0).Style.ForeColor = Color.WhiteSmoke
                                        dgwLISTA.Rows(Index).Cells(1).Style.ForeColor = Color.WhiteSmoke
                                        dgwLISTA.Rows(Index).Cells(9).Style.ForeColor = Color.WhiteSmoke
                                        ' Text drawn in the background colour makes these cells
                                        ' look empty.
                                        dgwLISTA.Rows(Index).Cells(16).Style.ForeColor = Color.WhiteSmoke
                                    End If

                                    '___Coloro font
                                    Dim Colorx As System.Drawing.Color
                                    ' Targets not matched below keep this dark grey.
                                    Colorx = Color.FromArgb(64, 64, 64)
                                    Select Case COD_TARGET
                                        'STATO DATA
                                        Case Is = QST_FTE_PROGRAMMATO
                                            Colorx = Color.DarkGreen
                                        Case Is = QST_FTE_PROGRAMMATO_AUT
                                            Colorx = Color.DarkRed
                                        Case Is = "ALTRO RIPROG"
                                            Colorx = Color.Purple
                                        Case Is = "ALTRO"
                                            Colorx = Color.FromArgb(64, 64, 64)
                                        Case Is = "NESSUNO"
                                            Colorx = Color.Yellow

                                    End Select
                                    Dim intInt As Integer
                                    ' This runs after the repeat-row step, so it recolours cells
                                    ' 1, 9 and 16. Of the hidden cells, only cell 0 keeps its
                                    ' WhiteSmoke text.
                                    For intInt = 1 To dgwLISTA.Cols - 1 : dgwLISTA.Rows(Index).Cells(intInt).Style.ForeColor = Colorx : Next

                                End If

                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            ' The flag is cleared after every row has been visited.
            IsSending = False
        End If
    End Sub
#End Region

    Private Sub DeleteSelectionFiles(sender As Object, e As EventArgs)
        Try
            ' Each delete has its own Try, so a missing first file does not stop the second
            ' delete.
            Kill(AppState.WarehouseCode & CurrentPassword & ".txt")
        Catch ex As Exception
        End Try
        Try
            Kill(AppState.WarehouseCode & ProfileName & ".txt")
        Catch ex As Exception
        End Try
        ' Only the two text files are removed here. The message reminds the user that the table
        ' rows are left in place.
        MsgBox("Remember to delete data in Db table Progetti_Seleziona", MsgBoxStyle.Information, "")
    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs) Handles btnAggiorna.Click
        '
        If MsgBox("Siamo a fine/inizio esercizio ? hai applicato le routine per esitare le prestazioni 2022 ??" & vbNewLine & _
                  "Stai aggiornando l'anno " & (Val(AppState.ArchiveKey) + 1).ToString.Trim, MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "") = vbCancel Then
            Exit Sub
        End If
        ' The button stays disabled while the chain runs, so it cannot be clicked again
        ' mid-update.
        btnAggiorna.Enabled = False
        AggiornaEsitiDalAnnoSucc()

        ' Reconciling and rewriting come after the outcome update, and LoadData runs last so the
        ' grid shows the final data.
        ReconcileRecords()
        RewriteMatchedRecords()
        LoadData()
        btnAggiorna.Enabled = True
    End Sub

    Private Sub OnResetClick(sender As Object, e As EventArgs)
        '___full azzeramento
        ImportSelectedFiles()
        ' The selection files are deleted after the import, and the grid is reloaded last.
        DeleteSelectionFiles(Nothing, Nothing)
        LoadData()
    End Sub

End Class
End Namespace
