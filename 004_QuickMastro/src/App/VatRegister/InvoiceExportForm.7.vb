' Manages a VAT register form. It exports the register grid to a CSV file and shows or hides
' optional grid columns. On its first activation it asks for a period and then loads the register.
' A cleanup routine works against a file: after the user confirms, it deletes the file, then opens
' a primary table and one of four extra-column areas chosen by ActionMode2. It deletes primary
' records whose description equals a code and clears a field in the matching rows of the selected
' area. The areas are opened first, switched between with sx_Select while iterating, and closed at
' the end.
Imports System.IO
Imports Apollo
Imports AmountTools
Imports ApolloFormatting
Imports CsvSupport
Imports Data
Imports Lookup
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Suggests a file name built from AppState.DefaultFileName, a fixed prefix and characters 1–2,
    ''' 4–5 and 7–10 of DateStamp, so a stamp shaped "AB/CD/EFGH" contributes "ABCDEFGH".
    ''' </summary>
    Private Sub OnExportClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPDF.Click

        Dim CommDlg As New System.Windows.Forms.SaveFileDialog()
        With CommDlg
            .DefaultExt = "csv"
            .Filter = "File Elenco Fatture Emesse (*.csv)|*.csv"
        End With
        ' The dialog is created first, but nothing is shown unless the first tab is selected.
        If ssTabRegIVA.SelectedIndex <> 0 Then
            Exit Sub
        End If
        CommDlg.FileName = AppState.DefaultFileName & "AnagrSIA_" & Mid(DateStamp, 1, 2) & Mid(DateStamp, 4, 2) & Mid(DateStamp, 7, 4)
        ' From here on, runtime errors fall through to the next statement, so the hidden column is
        ' still restored even if the export throws.
        On Error Resume Next
        Dim DialogRes As DialogResult = CommDlg.ShowDialog
        If DialogRes = DialogResult.OK And CommDlg.FileName.Trim() <> "" Then
            ' Hides this column only for the export so it is not written to the file, and shows it
            ' again afterwards whatever the export returned.
            gridRegIVA.ColHidden(HiddenColumnIndex) = True
            If ExcelExport.ExportGridToFile(CommDlg.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                ' Offered only when the export reports success, with No as the default button.
                If MsgBoxOverrides.MsgBox("Vuoi aprire il file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(CommDlg.FileName, "")
                End If
            End If
            gridRegIVA.ColHidden(HiddenColumnIndex) = False
        End If

    End Sub

    Private Sub OnShowDataScadChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkShowDataScad.CheckedChanged
        If chkShowDataScad.Checked Then
            ' Column 29 is visible exactly when the box is checked.
            gridRegIVA.ColHidden(29) = False
        Else
            gridRegIVA.ColHidden(29) = True
        End If
    End Sub

    Private Sub OnFormActivated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        ' Activated fires each time the form regains focus, so this flag limits the period prompt
        ' and the register load to the first activation.
        If Not _isLoading Then
            _isLoading = True
            ResizeToScreen()

            Dim frmData As New frm_AskDataPeriodo
            frmData.pubIsFromMenu = True
            frmData.ShowDialog()
            ' The period dialog passes its result through AppState, and an empty ThemeName means
            ' no period was chosen, which closes the form.
            If AppState.ThemeName <> "" Then
                mskData1.Text = AppState.ThemeName
                mskData2.Text = AppState.ExportFormat
                _dataValue1 = AppState.ThemeName
                _dataValue2 = AppState.ExportFormat
            Else
                Me.Close()
                Exit Sub
            End If

            LoadRegistroIva(ActionMode)

            ' Selects the last row and scrolls it into view; when RowCount is 1 or less, Row is 0
            ' or negative and the selection is left unchanged.
            Dim Row As Short = gridRegIVA.RowCount - 1
            If Row > 0 Then
                gridRegIVA.Row = Row
                gridRegIVA.RowSel = Row
                gridRegIVA.ShowCell(Row, 0)
            End If

        End If

        ' Status bar texts are reset on every activation, not only the first.
        _StatusBar1_Panel9.Text = "Alt + L = Limita - Alt + C = Mostra tutti"
        If ActionMode = "LIQUID" Then
            _StatusBar1_Panel6.Text = "ESPORT"
        End If

    End Sub

    ''' <summary>
    ''' Works only when PercorsoFile exists and the user confirms, and aborts earlier if the lookup
    ''' returns a non-empty value.
    ''' </summary>
    Private Sub DeleteAndReplaceRecords(PercorsoFile As String, CodValore As String, pubDesc As String, Caption As String,
                            pubNomeDitta As String, pRagg As String)

        ' An empty company name is replaced with a default string before the lookup key is built.
        If pubNomeDitta = "" Then pubNomeDitta = StringTable.GetString2(8586)
        Dim StrMemo = pubNomeDitta & pRagg & StringTable.GetString2(1308) & CodValore & StringTable.GetString2(246420)
        Dim RetCode As Long
        Dim Impronta As String = ScheduleHelper.LookupDescription(StrMemo, Caption, RetCode)

        If Impronta <> "" Then
            MsgBoxOverrides.MsgBox("Operazoine annullata, la ditta non ha licenza per il modulo " & vbCrLf &
                   "Impronta " & Impronta & " non valida.", MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Sub
        End If

        If File.Exists(PercorsoFile) Then
            If MsgBoxOverrides.MsgBox("Si desidera modificare il file esistente ?" & vbCrLf & PercorsoFile,
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                      StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub

            Try
                ' The file is removed before any table is opened, so it is gone even if the later
                ' steps fail.
                Kill(PercorsoFile)

                ' Continues only on a non-zero return. ActionMode2 values 1 to 4 open one
                ' extra-column table, and any other value opens none.
                If BatchRunner.OpenFileWithRetry(StringTable.GetString2(70)) <> 0 Then
                    Select Case ActionMode2
                        Case 1
                            BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
                        Case 2
                            BatchRunner.OpenReportExtraColumnAATable(StringTable.GetString2(70), True)
                        Case 3
                            BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
                        Case 4
                            BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
                    End Select

                    Dim sql As String = StringTable.GetString2(922662) & Trim(CodValore) & StringTable.GetString2(1978)

                    Dim RetHnd As Integer = ApolloAPI.sx_Query(sql)
                    Dim nr As Integer = ApolloAPI.sx_QueryRecCount()

                    ' Skips the scan when the query matched nothing or the code is blank.
                    If nr <> 0 AndAlso CodValore.Trim() <> "" Then
                        Do
                            ' The primary area is reselected on each pass because a matching row
                            ' switches the current area inside the loop.
                            ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                            If ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                            Dim TipoContoColl As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(490636)))
                            Dim CodContoColl As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(902670)))
                            Dim Descr As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
                            Dim CodiceRif As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(113260)))

                            ' Deletes only rows whose trimmed description equals CodValore
                            ' exactly. Other rows are just skipped.
                            If Descr = CodValore Then

                                ApolloAPI.sx_Delete()

                                Select Case ActionMode2
                                    Case 1
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                                    Case 2
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                                    Case 3
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                                    Case 4
                                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                                End Select

                                ' Descr equals CodValore here, so this is the same filter applied
                                ' to the extra-column area.
                                sql = StringTable.GetString2(922662) & Descr & StringTable.GetString2(1978)

                                RetHnd = ApolloAPI.sx_Query(sql)
                                nr = ApolloAPI.sx_QueryRecCount()

                                If nr <> 0 Then
                                    Do Until ApolloAPI.sx_Eof() <> 0
                                        Dim CodEstratto As String = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(393914)))
                                        ' Blanks the field in each row of the extra area whose
                                        ' trimmed code matches, and leaves the rows in place.
                                        If CodEstratto = Descr Then ApolloAPI.sx_Replace("cltab3.yCFDeb", 1024, ByteConverter.ToDefaultBytes(""))
                                        Call ApolloAPI.sx_Skip(1)
                                    Loop
                                End If

                            End If
                            ' Returns to the primary area and advances. Without the reselect, the
                            ' skip would move through the extra area instead.
                            Call ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                            Call ApolloAPI.sx_Skip(1)
                        Loop
                        Call ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                        ' Compacts the primary table once, after the whole scan, rather than after
                        ' each deletion.
                        Call ApolloAPI.sx_Pack()
                    End If

                    Call ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                    Call ApolloAPI.sx_Close()

                    ' Closes the same extra area selected for ActionMode2 above.
                    Select Case ActionMode2
                        Case 1
                            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
                        Case 2
                            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
                        Case 3
                            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
                        Case 4
                            Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
                    End Select

                    Call ApolloAPI.sx_Close()

                End If
            Catch ex As Exception
                ' The error is reported and execution continues to the message below.
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            End Try
            ' Shown after the Try block whenever the file existed and the user confirmed, whether
            ' or not records were processed.
            MsgBoxOverrides.MsgBox("Esportazione annullata." & vbCrLf & "File esistente » " & PercorsoFile, MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub OnColIbanCheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkColIBAN.CheckStateChanged
        ' Column 33 is hidden only when the box is unchecked, so the indeterminate state also
        ' shows it.
        gridRegIVA.ColHidden(33) = chkColIBAN.CheckState = CheckState.Unchecked
    End Sub

End Class
End Namespace
