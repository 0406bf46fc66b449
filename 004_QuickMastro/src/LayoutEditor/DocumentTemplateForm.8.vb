' Writes the layout grid (flexLayout) back to the records of one document layout in a table, keeps
' the grid's edit rules and fixed-row look, and backs up or restores that document's layout files.
' The document comes from the 1-based _alignment field. cmdSalva builds a key for that document,
' seeks the first matching record and updates records from grid rows whose column 0 code equals
' the record's code field. _autoSave is shared by cmdSalva and the Paint handler as a busy flag,
' so neither starts while the other runs. A cell save starts from CellEndEdit, and CellBeginEdit
' decides which cells can be edited at all.
Imports System.ComponentModel
Imports Apollo.ApolloAPI

Namespace LayoutEditor
Partial Friend Class DocumentTemplateForm
    Inherits System.Windows.Forms.Form

    Private Sub cmdSalva()

        ' Returns at once if a save or a paint pass is already running; each exit path below sets
        ' the flag back to False.
        If _autoSave = True Then Exit Sub
        _autoSave = True

        ' _alignment is 1-based and docIndex is 0-based, so _alignment 3 gives docIndex 2 and a
        ' key suffix of "3".
        Dim docIndex As Short = _alignment - 1

        Dim NumPersonalizzazione As Short = 0
        ' The key is the base string plus the document number, except for the first document,
        ' which uses the base string alone: docIndex 0 gives the base, docIndex 1 gives base &
        ' "2".
        Dim SharedKey As String = Resources2.StringTable.GetString2(50556) & Trim((docIndex + 1).ToString)
        If docIndex = 0 Then
            SharedKey = Resources2.StringTable.GetString2(50556)
        End If

        ' When the checkbox is ticked, a different prefix plus the number replaces the key, and
        ' the number is added for docIndex 0 as well.
        If chkXLS_FT.Checked Then
            SharedKey = Resources2.StringTable.GetString2(182698) & Trim(docIndex + 1)
        End If


        'devo uscire e riaprire il file dato che la query legge i dato solo quando apro il file

        Data.BatchRunner.OpenTables(Resources2.StringTable.GetString2(70), True)

        ' The seek goes through an index tag; on a hit, the record number minus one becomes the
        ' base offset, so a hit at record 40 gives 39 and the loop's first sx_Go lands on record
        ' 40.
        sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30080)))
        Dim sxx As Integer = sx_Seek(SharedKey & Resources2.StringTable.GetString2(67118))
        If sxx Then
            NumPersonalizzazione = sx_RecNo() - 1
        Else
            ' When no record is found, the tables are closed and the grid is hidden while the
            ' message shows. The busy flag is cleared before returning so later saves can still
            ' run.
            sx_CloseAll()
            flexLayout.Visible = False

            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(179900) & SharedKey, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            flexLayout.Visible = True
            _autoSave = False

            Exit Sub
        End If

        Dim actr As Short = 1
        Dim ccc5 As Integer = 0

        ' Walks consecutive records from the found one and stops at end of file or once actr
        ' passes 200. Records whose key differs are skipped but still counted, so one mismatch
        ' does not end the scan.
        While (1)

            sx_Go(NumPersonalizzazione + actr)

            If sx_Eof() Or actr > 200 Then Exit While

            With flexLayout

                Dim di2 As String = sx_GetString(Resources2.StringTable.GetString2(173900)).Trim()
                ' The field is converted to Integer on assignment; records where that fails on it
                ' are skipped.
                Dim kid As Integer
                Try
                    kid = sx_GetString(Resources2.StringTable.GetString2(172992)).Trim()
                Catch ex As Exception
                    ' actr must advance before Continue, otherwise sx_Go would revisit the same
                    ' failing record forever.
                    actr += 1
                    Continue While
                End Try

                If di2 = SharedKey Then

                    ' Finds the first grid row whose column 0 value equals the record's code; Val
                    ' gives 0 for non-numeric text, so such rows match a code of 0.
                    For ccc5 = 0 To .RowCount - 1
                        Dim ccc As Integer = Val(.TextMatrix(ccc5, 0))

                        If ccc = Val(kid) Then

                            ' Columns 2 to 5 go into four fields, each written as 1024-byte
                            ' default-encoded text.
                            sx_Replace(Resources2.StringTable.GetString2(173004), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 2)))
                            sx_Replace(Resources2.StringTable.GetString2(173014), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 3)))
                            sx_Replace(Resources2.StringTable.GetString2(173024), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 4)))
                            sx_Replace(Resources2.StringTable.GetString2(173034), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 5)))
                            sx_Replace(Resources2.StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 12).Trim))

                            Dim i5 As String = Trim(.TextMatrix(ccc5, 6))

                            Dim i As String
                            ' Maps the column 6 text to a stored value through a fixed table; any
                            ' text not listed, including empty text, falls through to the Case
                            ' Else value.
                            Select Case i5
                                Case Resources2.StringTable.GetString2(26250)
                                    i = Resources2.StringTable.GetString2(16796)
                                Case Resources2.StringTable.GetString2(26478)
                                    i = Resources2.StringTable.GetString2(16802)
                                Case Resources2.StringTable.GetString2(63874)
                                    i = Resources2.StringTable.GetString2(46092)
                                Case Resources2.StringTable.GetString2(76868)
                                    i = Resources2.StringTable.GetString2(44972)
                                Case Resources2.StringTable.GetString2(76888)
                                    i = Resources2.StringTable.GetString2(45954)
                                Case Resources2.StringTable.GetString2(14926)
                                    i = Resources2.StringTable.GetString2(46104)
                                Case Resources2.StringTable.GetString2(76904)
                                    i = Resources2.StringTable.GetString2(46098)
                                Case Resources2.StringTable.GetString2(16392)
                                    i = Resources2.StringTable.GetString2(45960)
                                Case Resources2.StringTable.GetString2(76922)
                                    i = Resources2.StringTable.GetString2(14904)
                                Case Resources2.StringTable.GetString2(76956)
                                    i = Resources2.StringTable.GetString2(173948)
                                Case Resources2.StringTable.GetString2(63258)
                                    i = Resources2.StringTable.GetString2(173956)
                                Case Else
                                    i = Resources2.StringTable.GetString2(1580)
                            End Select

                            sx_Replace(Resources2.StringTable.GetString2(173110), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(i))
                            sx_Replace(Resources2.StringTable.GetString2(173050), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 7)))

                            Dim i1 = .TextMatrix(ccc5, 8).Trim
                            ' Column 8 is trimmed and compared with one fixed string, and one of
                            ' two fixed values is stored depending on the result.
                            If i1 = Resources2.StringTable.GetString2(8578) Then
                                sx_Replace(Resources2.StringTable.GetString2(173094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                            Else
                                sx_Replace(Resources2.StringTable.GetString2(173094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                            End If

                            Dim i2 = .TextMatrix(ccc5, 9)
                            ' If writing column 9 fails, a message is shown and the remaining
                            ' fields are still written and committed.
                            Try
                                sx_Replace(Resources2.StringTable.GetString2(173194), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(i2))
                            Catch ex As Exception
                                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, Resources2.StringTable.GetString2(179996))
                            End Try
                            Dim i3 = .TextMatrix(ccc5, 10)
                            ' Same two-value choice for column 10, but the text is compared
                            ' untrimmed, so surrounding spaces make it take the Else branch.
                            If i3 = Resources2.StringTable.GetString2(8578) Then
                                sx_Replace(Resources2.StringTable.GetString2(173174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                            Else
                                sx_Replace(Resources2.StringTable.GetString2(173174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))

                            End If

                            sx_Replace(Resources2.StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(ccc5, 12).Trim))

                            ' Commits the record once all its fields are replaced; Exit For stops
                            ' at the first matching row.
                            sx_Commit()
                            Exit For
                        End If

                    Next

                End If


            End With

            actr += 1
        End While

        ' The table is closed after the loop and before HighlightRows runs.
        sx_Close()

        HighlightRows()

        _autoSave = False
    End Sub


    Private Sub HideGrid(ByRef pos As Short)
        flexLayout.Visible = False
    End Sub

    Private Sub HandleFormClosing(sender As Object, e As CancelEventArgs)
        Dim Cancel As Boolean = e.Cancel
        ' The Cancel value read on entry is written back after SaveSettings, so saving settings
        ' does not change whether the close goes ahead.
        SaveSettings()
        e.Cancel = Cancel
    End Sub

    Private Sub HandleGridCellContent(sender As Object, e As DataGridViewCellEventArgs) Handles flexLayout.CellContentClick

    End Sub


    Private Sub HandleFormExit(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Dim Cancel As Boolean = e.Cancel
        ' Keeps e.Cancel as it was on entry while SaveSettings runs.
        SaveSettings()
        e.Cancel = Cancel
    End Sub

    Private Sub CopyBackupFiles(sender As System.Object, e As System.EventArgs) Handles cmdSaveTMP.Click
        ' With On Error Resume Next, a failing step is skipped and the next one runs. A docIndex
        ' outside 0 to 3 leaves SRC_369 as Nothing; File.Exists then returns False and that copy
        ' is skipped.
        On Error Resume Next


        Dim docIndex As Short = _alignment - 1

        Dim SRC_369 As String
        Select Case docIndex
            Case 0
                SRC_369 = SessionState.AppState.KindLabel
            Case 1
                SRC_369 = SessionState.AppState.ViewLabel
            Case 2
                SRC_369 = SessionState.AppState.FilterLabel
            Case 3
                SRC_369 = SessionState.AppState.ExportLabel

        End Select

        ' Backups go to fixed names made from the LicenseOwner prefix plus a suffix, one pair of
        ' names for every document, so a backup of one document replaces any earlier backup of
        ' another.
        Dim DST_369 As String = SessionState.AppState.LicenseOwner & Resources2.StringTable.GetString2(182714)

        If System.IO.File.Exists(SRC_369) Then
            System.IO.File.Copy(SRC_369, DST_369, True)
        End If

        ' Picks the second file of the current document's pair.
        Select Case docIndex
            Case 0
                SRC_369 = SessionState.AppState.ModeLabel
            Case 1
                SRC_369 = SessionState.AppState.SortLabel
            Case 2
                SRC_369 = SessionState.AppState.SearchLabel
            Case 3
                SRC_369 = SessionState.AppState.ImportLabel

        End Select

        DST_369 = SessionState.AppState.LicenseOwner & Resources2.StringTable.GetString2(182740)

        If System.IO.File.Exists(SRC_369) Then
            System.IO.File.Copy(SRC_369, DST_369, True)
        End If

        SRC_369 = SessionState.AppState.TemplateConfigPath
        DST_369 = SessionState.AppState.LicenseOwner & SessionState.AppState.ButtonZoomText & Resources2.StringTable.GetString2(90252)
        ' This copy has no existence check, so a missing source is skipped only through On Error
        ' Resume Next.
        System.IO.File.Copy(SRC_369, DST_369, True)



    End Sub

    ''' <summary>
    ''' Reverses the backup: each backup file is copied over the live file of the current document,
    ''' but only when the backup file exists.
    ''' </summary>
    Private Sub CopyBackupFilesWithCheck(sender As System.Object, e As System.EventArgs) Handles cmdRestoreTmp.Click
        On Error Resume Next

        Dim docIndex As Short = _alignment - 1

        Dim DST_369, SRC_369 As String

        DST_369 = SessionState.AppState.LicenseOwner & Resources2.StringTable.GetString2(182714)

        Select Case docIndex
            Case 0
                SRC_369 = SessionState.AppState.KindLabel
            Case 1
                SRC_369 = SessionState.AppState.ViewLabel
            Case 2
                SRC_369 = SessionState.AppState.FilterLabel
            Case 3
                SRC_369 = SessionState.AppState.ExportLabel

        End Select


        If System.IO.File.Exists(DST_369) Then
            System.IO.File.Copy(DST_369, SRC_369, True)

        End If


        DST_369 = SessionState.AppState.LicenseOwner & Resources2.StringTable.GetString2(182740)

        Select Case docIndex
            Case 0
                SRC_369 = SessionState.AppState.ModeLabel
            Case 1
                SRC_369 = SessionState.AppState.SortLabel
            Case 2
                SRC_369 = SessionState.AppState.SearchLabel
            Case 3
                SRC_369 = SessionState.AppState.ImportLabel

        End Select


        If System.IO.File.Exists(DST_369) Then
            System.IO.File.Copy(DST_369, SRC_369, True)
        End If


        DST_369 = SessionState.AppState.LicenseOwner & SessionState.AppState.ButtonZoomText & Resources2.StringTable.GetString2(90252)
        SRC_369 = SessionState.AppState.TemplateConfigPath


        If System.IO.File.Exists(DST_369) Then
            System.IO.File.Copy(DST_369, SRC_369, True)
        Else
            flexLayout.Visible = False
            ' Only a missing template backup is reported to the user; the grid is hidden while the
            ' message is shown.
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1676) & DST_369, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            flexLayout.Visible = True
        End If

    End Sub

    Private Sub SaveWhenVisible(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexLayout.CellEndEdit
        ' Saves after each finished cell edit, but only while the form is shown and no save or
        ' paint pass is running, so grid changes made while loading or painting are not written
        ' back.
        If Me.Visible = True And _autoSave = False Then
            cmdSalva()
        End If
    End Sub

    Private Sub ValidateCellEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexLayout.CellBeginEdit

        ' Columns 12 and beyond are never editable. Rows with code 55 allow only column 5, rows
        ' with code 46 are fully locked, and columns 0 to 2 are locked on every row. For example,
        ' code 55 at column 4 is cancelled.
        If e.ColumnIndex >= 12 Then
            e.Cancel = True

            Exit Sub
        End If


        Dim rowCode As Integer = Val(flexLayout.TextMatrix(e.RowIndex, 0))
        If rowCode = 55 Then
            If e.ColumnIndex = 5 Then
                Exit Sub
            Else
                e.Cancel = True
            End If
        End If

        If rowCode = 46 Then
            e.Cancel = True
        End If

        If e.ColumnIndex < 3 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub FormatFixedRows(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles flexLayout.Paint

        ' Shares the busy flag with cmdSalva. Replacing cells inside a paint can lead to another
        ' paint, and the flag makes that nested call return.
        If _autoSave Then Exit Sub
        _autoSave = True

        For rowIndex As Long = 0 To flexLayout.RowCount - 1
            Try

                Dim rowCode As Integer = Val(flexLayout.TextMatrix(rowIndex, 0))

                ' For fixed rows 46 and 55, cells 8 and 10 become empty text cells and the text in
                ' columns 5, 6, 8 and 9 is greyed out.
                If (rowCode = 46 Or rowCode = 55) Then

                    flexLayout.Rows(rowIndex).Cells(8) = New DataGridViewTextBoxCell
                    flexLayout.Rows(rowIndex).Cells(8).Value = ""

                    flexLayout.Rows(rowIndex).Cells(10) = New DataGridViewTextBoxCell
                    flexLayout.Rows(rowIndex).Cells(10).Value = ""

                    For i = 5 To 6
                        flexLayout.Rows(rowIndex).Cells(i).Style.ForeColor = Color.WhiteSmoke
                    Next

                    For i = 8 To 9
                        flexLayout.Rows(rowIndex).Cells(i).Style.ForeColor = Color.WhiteSmoke
                    Next

                End If

            Catch ex As Exception

            End Try


        Next

        _autoSave = False
    End Sub

    Private Sub HandleTabChanged(sender As System.Object, e As System.EventArgs) Handles SSTab1.SelectedIndexChanged

        ' Reloads the layout each time the tab named like _SSTab1_Personalizza is selected,
        ' passing Nothing for both arguments.
        If SSTab1.SelectedTab.Name = _SSTab1_Personalizza.Name Then

            ShowLoadedLayout(Nothing, Nothing)

        End If

    End Sub


End Class
End Namespace
