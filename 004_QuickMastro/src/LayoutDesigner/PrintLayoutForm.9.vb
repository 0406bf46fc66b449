' Writes the layout grid back to the FT_LAY table and controls how that grid is edited, greyed out
' and backed up for the layout chosen by _currentIndex. cmdSalva runs after each finished cell
' edit and copies grid rows into table records found through a series key built from _currentIndex
' and the XLS check box. The _isBusy flag is shared by cmdSalva, the Paint handler and the edit
' handler, so none of them starts while another holds it. The template buttons copy two files
' picked by _currentIndex plus one fixed file to paths under AppState.LicenseOwner, and copy them
' back on restore.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports SessionState
Imports ApolloFormatting

Namespace LayoutDesigner
Partial Friend Class PrintLayoutForm
    Inherits Form



    ''' <summary>
    ''' Finds the series header record, then walks forward record by record. Each record whose
    ''' SottoRigoFT matches a grid row's column 0 is overwritten from that row and committed.
    ''' </summary>
    Private Sub cmdSalva()
        ' Re-entrancy guard; every exit path below clears _isBusy again.
        If _isBusy Then Exit Sub
        _isBusy = True

        Dim TMPstr As String
        Dim y0 As Integer
        Dim rrN As Integer
        Dim rr As Short
        Dim x3 As String

        Dim rr2 As Integer
        Dim K As Short
        Dim C As String
        Dim I As Integer

        Dim Linguaggio As Short
        Dim strSerieFT As String


        ' _currentIndex is one-based and Linguaggio is zero-based. With _currentIndex 3,
        ' Linguaggio is 2 and the key is "LayoutSerieFT3". With _currentIndex 1 the key is plain
        ' "LayoutSerieFT". When the XLS box is checked the key becomes "LayoutSerieFTXLS3", or
        ' "LayoutSerieFTXLS1", because the XLS branch has no special case for the first layout.
        Linguaggio = _currentIndex - 1
        rr = 0

        strSerieFT = "LayoutSerieFT" & Trim((Linguaggio + 1).ToString)
        If Linguaggio = 0 Then
            strSerieFT = "LayoutSerieFT"
        End If
        If XlsFtCheckBox.Checked Then
            strSerieFT = "LayoutSerieFTXLS" & Trim(Linguaggio + 1)
        End If


        Call Global.Data.BatchRunner.RunLaneSequence("0", True)

        Call sx_SetOrder(sx_TagArea("FT_LAY"))
        ' The seek looks for the series key followed by "000"; a nonzero result means it was
        ' found.
        I = sx_Seek(strSerieFT & "000")
        If I <> 0 Then
            ' Starting one record before the hit means the first step, with K = 1, lands on the
            ' found record. A hit at record 50 gives rr 49, so records 50, 51 and so on are
            ' visited.
            rr = sx_RecNo - 1
        Else
            ' On a failed seek the tables are closed, the grid is hidden while the message is
            ' shown, and the busy flag is released before leaving.
            Call sx_CloseAll()
            flexLayout.Visible = False
            MsgBox("Errore nel seek. Codice ricercato : " & strSerieFT, MsgBoxStyle.Exclamation, "Attenzione!")
            flexLayout.Visible = True
            _isBusy = False
            Exit Sub
        End If

        K = 1
        rr2 = 0
        Do
            sx_Go(CShort(rr + K))

            ' K runs from 1 to 200, so at most 200 records are inspected, fewer if the end of the
            ' table comes first.
            If sx_Eof Or K > 200 Then
                Exit Do
            End If

            With flexLayout
                TMPstr = sx_GetString("SerieFT").Trim
                ' Records where CInt fails on this field are skipped.
                Try
                    y0 = CInt(sx_GetString("SottoRigoFT").Trim)
                Catch ex As Exception
                    K = K + 1
                    Continue Do
                End Try


                ' Records from other series are not written, but they still advance K and count
                ' toward the 200 cap.
                If TMPstr = strSerieFT Then

                    ' The grid row is matched by the number in column 0. A record with SottoRigoFT
                    ' "12" updates the grid row whose column 0 reads 12.
                    For rr2 = 0 To .RowCount - 1
                        rrN = Val(.TextMatrix(rr2, 0))

                        If rrN >= 90 And rrN < 100 Then
                            Dim txt_l_01 As Object = .TextMatrix(rr2, 2)
                        End If

                        If rrN = Val(y0) Then

                            ' Grid columns 2 to 5 go to LayoutFT1 to LayoutFT4 as default-encoded
                            ' bytes with a width of 1024.
                            Call sx_Replace("LayoutFT1", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 2)))
                            Call sx_Replace("LayoutFT2", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 3)))
                            Call sx_Replace("LayoutFT3", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 4)))
                            Call sx_Replace("LayoutFT4", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 5)))

                            Call sx_Replace("Campi_QTA", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 12).Trim))

                            ' The caption in column 6 is turned into a LayoutMFT code. Unknown
                            ' text, including a different letter case, stores "LayoutMFTEmpty".
                            C = Trim(.TextMatrix(rr2, 6))
                            Select Case C
                                Case "Codice"
                                    x3 = "LayoutMFT1"
                                Case "Cod Articolo"
                                    x3 = "LayoutMFT2"
                                Case "Quantità"
                                    x3 = "LayoutMFT3"
                                Case "note"
                                    x3 = "LayoutMFT4"
                                Case "Descrizione"
                                    x3 = "LayoutMFT5"
                                Case "um"
                                    x3 = "LayoutMFT6"
                                Case "Qta Rimanente"
                                    x3 = "LayoutMFT7"
                                Case "Colore"
                                    x3 = "LayoutMFT8"
                                Case "Qta Inevasa"
                                    x3 = "LayoutMFT13"
                                Case "Prezzo"
                                    x3 = "LayoutMFT9"
                                Case "Barre"
                                    x3 = "LayoutMFT10"
                                Case Else
                                    x3 = "LayoutMFTEmpty"
                            End Select

                            Call sx_Replace("LayoutMF", 1024, ByteConverter.ToDefaultBytes(x3))

                            Call sx_Replace("Campi_CODICE", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 7)))


                            Dim Colore2 As String
                            Colore2 = .TextMatrix(rr2, 8).Trim
                            ' A match with StringTable.GetString2(8578) stores "LayoutMFT8"; anything else stores
                            ' "LayoutMFTEmpty".
                            If Colore2 = StringTable.GetString2(8578) Then
                                Call sx_Replace("Campo_Colore", 1024, ByteConverter.ToDefaultBytes("LayoutMFT8"))
                            Else
                                Call sx_Replace("Campo_Colore", 1024, ByteConverter.ToDefaultBytes("LayoutMFTEmpty"))
                            End If

                            Dim y1 As String = .TextMatrix(rr2, 9)
                            ' Only this write is wrapped; an error is shown and the remaining
                            ' fields are still written and committed.
                            Try
                                Call sx_Replace("Campi_QTA_Disp", 1024, ByteConverter.ToDefaultBytes(y1))
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Errore")
                            End Try


                            Dim y2 As String = .TextMatrix(rr2, 10)
                            ' Column 10 is tested against the same string table entry as column 8
                            ' and stored in Campo_Barre.
                            If y2 = StringTable.GetString2(8578) Then
                                Call sx_Replace("Campo_Barre", 1024, ByteConverter.ToDefaultBytes("LayoutMFT8"))
                            Else
                                Call sx_Replace("Campo_Barre", 1024, ByteConverter.ToDefaultBytes("LayoutMFTEmpty"))
                            End If


                            Call sx_Replace("Campi_QTA", 1024, ByteConverter.ToDefaultBytes(.TextMatrix(rr2, 12).Trim))
                            ' One commit per matched record; Exit For means only the first grid
                            ' row with that code is written.
                            Call sx_Commit()
                            Exit For

                        End If
                    Next

                End If

                ' Advances to the next record for every record inspected, matched or not.
                K = K + 1

            End With

        Loop

        ' Closes the table before the grid is re-highlighted and the busy flag is released.
        Call sx_Close()

        Call HighlightSelectedRows()
        _isBusy = False
    End Sub

    Private Sub HideGrid(ByRef Index As Short)
        flexLayout.Visible = False
    End Sub

    ''' <summary>
    ''' Saves settings when txtMargSx is validated, then puts back the Cancel value it read on
    ''' entry, so this handler leaves the validation result unchanged.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMargSx.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        SaveSettings()
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub HandleCellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexLayout.CellContentClick

    End Sub

    ''' <summary>
    ''' Same save-on-validate behaviour for txtMargTop.
    ''' </summary>
    Private Sub ConfirmFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtMargTop.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        SaveSettings()
        eventArgs.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Backs up the current layout's files. On Error Resume Next lets each copy step fail without
    ''' stopping the next one.
    ''' </summary>
    Private Sub CopyTemplateFiles(eventSender As Object, eventArgs As EventArgs) Handles cmdSaveTMP.Click
        On Error Resume Next
        Dim strFile As String
        Dim strPathFile As String

        ' Layout indexes 0 to 3 each pick their own source file, first for the FT_ folder and then
        ' for the FTemail_ folder.
        Select Case _currentIndex - 1
            Case 0
                strFile = AppState.NoteLabel
            Case 1
                strFile = AppState.StampLabel
            Case 2
                strFile = AppState.ReviewLabel
            Case 3
                strFile = AppState.PriorityLabel
        End Select

        strPathFile = AppState.LicenseOwner & "FT_\"

        If IO.File.Exists(strFile) Then
            IO.File.Copy(strFile, strPathFile, True)
        End If

        Select Case _currentIndex - 1
            Case 0
                strFile = AppState.SignatureLabel
            Case 1
                strFile = AppState.ApprovalLabel
            Case 2
                strFile = AppState.StatusLabel
            Case 3
                strFile = AppState.TypeLabel
        End Select

        strPathFile = AppState.LicenseOwner & "FTemail_\"

        If IO.File.Exists(strFile) Then
            IO.File.Copy(strFile, strPathFile, True)
        End If

        ' The third copy uses the same source for every layout and targets LicenseOwner plus
        ' ButtonPreviousText plus "_TMP".
        strFile = AppState.ReportExtraColumnAY

        strPathFile = AppState.LicenseOwner & AppState.ButtonPreviousText & "_TMP"
        IO.File.Copy(strFile, strPathFile, True)


    End Sub

    ''' <summary>
    ''' Reverses CopyTemplateFiles by copying from the backup paths onto the files picked by the
    ''' same index rules.
    ''' </summary>
    Private Sub CopyBackupFiles(eventSender As Object, eventArgs As EventArgs) Handles cmdRestoreTmp.Click
        On Error Resume Next

        Dim strFile As String
        Dim strPathFile As String


        strPathFile = AppState.LicenseOwner & "FT_\"

        Select Case _currentIndex - 1
            Case 0
                strFile = AppState.NoteLabel
            Case 1
                strFile = AppState.StampLabel
            Case 2
                strFile = AppState.ReviewLabel
            Case 3
                strFile = AppState.PriorityLabel
        End Select

        ' Each restore step runs only when its backup path exists.
        If IO.File.Exists(strPathFile) Then
            IO.File.Copy(strPathFile, strFile, True)
        End If



        strPathFile = AppState.LicenseOwner & "FTemail_\"

        Select Case _currentIndex - 1
            Case 0
                strFile = AppState.SignatureLabel
            Case 1
                strFile = AppState.ApprovalLabel
            Case 2
                strFile = AppState.StatusLabel
            Case 3
                strFile = AppState.TypeLabel
        End Select

        If IO.File.Exists(strPathFile) Then
            IO.File.Copy(strPathFile, strFile, True)
        End If


        strPathFile = AppState.LicenseOwner & AppState.ButtonPreviousText & "_TMP"
        strFile = AppState.ReportExtraColumnAY

        ' Only a missing backup for the fixed file is reported to the user. The grid is hidden
        ' while the message is shown.
        If IO.File.Exists(strPathFile) Then
            IO.File.Copy(strPathFile, strFile, True)
        Else

            flexLayout.Visible = False
            MsgBox("File sorgente non esiste : " & " " & strPathFile, MsgBoxStyle.Critical, "Attenzione!")
            flexLayout.Visible = True

        End If


    End Sub

    ''' <summary>
    ''' Each finished cell edit saves the whole layout straight away, but only while the form is
    ''' shown and no other _isBusy holder is running.
    ''' </summary>
    Private Sub HandleGridEnter(sender As Object, e As DataGridViewCellEventArgs) Handles flexLayout.CellEndEdit
        If Me.Visible Then
            If _isBusy = False Then
                cmdSalva()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Edit rules: columns 12 and above are always locked. Row code 55 allows only column 5 and
    ''' skips the checks below. Row code 46 is fully locked. Columns 0 to 2 are locked for every
    ''' other row. For example, row 10 column 4 is editable, while row 10 column 2 and row 55 column
    ''' 4 are not.
    ''' </summary>
    Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexLayout.CellBeginEdit

        If e.ColumnIndex >= 12 Then
            e.Cancel = True
        Else

            Dim rrN As Integer = Val(flexLayout.TextMatrix(e.RowIndex, 0))

            If rrN = 55 Then
                If e.ColumnIndex <> 5 Then
                    e.Cancel = True
                Else
                    Exit Sub
                End If

            End If

            If rrN = 46 Then
                e.Cancel = True
            End If

            If e.ColumnIndex < 3 Then
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' On each repaint, rows with code 46 or 55 get plain empty text cells in columns 8 and 10, and
    ''' columns 5, 6, 8 and 9 get WhiteSmoke text. _isBusy keeps the cell changes made here from
    ''' starting another pass, and it also keeps this handler from running while cmdSalva is busy.
    ''' </summary>
    Private Sub GrayOutRows(sender As Object, e As PaintEventArgs) Handles flexLayout.Paint
        If _isBusy = True Then
            Exit Sub
        End If
        _isBusy = True
        Dim j As Long

        For j = 0 To flexLayout.RowCount - 1
            ' Errors are caught per row, so one failing row does not stop the rest of the grid
            ' from being processed.
            Try
                Dim rrN As Integer = Val(flexLayout.TextMatrix(j, 0))
                If rrN = 46 Or rrN = 55 Then

                    ' A new text box cell is put in place before its value is cleared.
                    flexLayout.Rows(j).Cells(8) = New DataGridViewTextBoxCell
                    flexLayout.Rows(j).Cells(8).Value = ""

                    flexLayout.Rows(j).Cells(10) = New DataGridViewTextBoxCell
                    flexLayout.Rows(j).Cells(10).Value = ""

                    For i = 5 To 6
                        flexLayout.Rows(j).Cells(i).Style.ForeColor = Color.WhiteSmoke
                    Next

                    For i = 8 To 9
                        flexLayout.Rows(j).Cells(i).Style.ForeColor = Color.WhiteSmoke
                    Next

                End If
            Catch ex As Exception

            End Try
        Next
        _isBusy = False
    End Sub

    Private Sub HandleTabChanged(sender As Object, e As EventArgs) Handles SSTab1.SelectedIndexChanged
        ' Selecting the Personalizza tab reloads the layout by calling the load button handler
        ' with no sender or event args.
        If SSTab1.SelectedTab.Name = _SSTab1_Personalizza.Name Then
            Call OnLoadLayoutClicked(Nothing, Nothing)
        End If
    End Sub
End Class
End Namespace
