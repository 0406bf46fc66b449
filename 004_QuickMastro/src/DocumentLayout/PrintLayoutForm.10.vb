' Edits and saves the print layout settings shown in the flexLayout grid, and copies the layout
' files to fixed backup names and back. Ending a cell edit calls cmdSalva, which seeks the header
' record in the report table's index and writes each grid row into the record whose number
' matches. _isDirty works as a busy flag shared by cmdSalva, the cell-end-edit handler and the
' paint handler, so none of them starts while another holds it. The copy buttons choose their
' files from BaseIndex; the remaining handlers trim text boxes and limit which grid cells can be
' edited.
Imports Apollo.ApolloAPI
Imports System.ComponentModel
Imports Resources2

Namespace DocumentLayout
Partial Friend Class PrintLayoutForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the grid back to the report table: it finds the header record for the current layout,
    ''' then walks up to 200 following records and writes one grid row into each record whose number
    ''' field matches.
    ''' </summary>
    Private Sub cmdSalva()

        ' Re-entry guard: the flag is cleared on every normal exit, including the not-found
        ' message path.
        If _isDirty Then Exit Sub
        _isDirty = True

        Dim Intest As Short

        Dim r As Integer
        Dim Recno As Short

        Dim SqlS As String
        Dim s As String
        Dim f As String

        Dim Val1 As Integer

        Dim Intest1 As String
        Dim RecIntest As String

        Dim NumIntest As Integer

        ' BaseIndex is treated as 1-based, so TipoQry runs from 0 for the first layout kind.
        Dim TipoQry As Short = CShort(BaseIndex - 1)

        Recno = 0
        ' The key is a label text plus TipoQry+1. For example, BaseIndex 3 gives TipoQry 2 and the
        ' suffix "3". For TipoQry 0 the number is dropped. When chkXLS_FT is checked, a different
        ' label text is used and the number is always appended, so TipoQry 0 gets "1".
        Intest1 = StringTable.GetString2(54278) & Trim((TipoQry + 1).ToString)
        If TipoQry = 0 Then
            Intest1 = StringTable.GetString2(54278)
        End If
        If chkXLS_FT.Checked Then
            Intest1 = StringTable.GetString2(180964) & Trim(TipoQry + 1)
        End If

        Call Data.BatchRunner.OpenReportExtraColumnAKTable(StringTable.GetString2(70), True)

        sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))

        ' sx_RecNo()-1 is stored so that the first pass, with Recno+Intest and Intest = 1, goes
        ' back to the record the seek found.
        If sx_Seek(Intest1 & StringTable.GetString2(67118)) <> 0 Then
            Recno = sx_RecNo() - 1
        Else
            ' On a failed seek, every open table is closed before the message so that nothing
            ' stays open.
            sx_CloseAll()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(179900) & Intest1, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            _isDirty = False
            Exit Sub
        End If

        Intest = 1
        r = 0

        ' The loop does not stop at the first record with a different header. It ends only at end
        ' of file or after 200 records. For example, if the seek lands on record 40, records 40
        ' through 239 are visited.
        Do While True

            sx_Go(Recno + Intest)
            If sx_Eof() Or Intest > 200 Then
                Exit Do
            End If

            With flexLayout
                RecIntest = sx_GetString(StringTable.GetString2(173900)).Trim
                ' This field must hold integer text; records where CInt fails on it are skipped.
                Try
                    NumIntest = CInt(sx_GetString(StringTable.GetString2(172992)).Trim)
                Catch ex As Exception
                    Intest = Intest + 1
                    Continue Do
                End Try


                ' Only records whose header text equals the key are updated. Others are passed
                ' over, but the counter still advances.
                If RecIntest = Intest1 Then
                    For r = 0 To .RowCount - 1

                        Val1 = Val(.TextMatrix(r, 0))

                        If (Val1 >= 90) And (Val1 < 100) Then
                            f = .TextMatrix(r, 2)

                        End If


                        ' Both sides are numeric, so a stored " 12 " trimmed to 12 matches a grid
                        ' row whose first column reads "12". Only the first matching row is
                        ' written.
                        If Val1 = Val(NumIntest) Then
                            sx_Replace(StringTable.GetString2(173004), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 2)))
                            sx_Replace(StringTable.GetString2(173014), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 3)))
                            sx_Replace(StringTable.GetString2(173024), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 4)))
                            sx_Replace(StringTable.GetString2(173034), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 5)))

                            sx_Replace(StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 12).Trim))
                            SqlS = Trim(.TextMatrix(r, 6))
                            ' Translates the display text in column 6 into the code stored in the
                            ' record. Any text that is not listed is stored as the default code.
                            Select Case SqlS
                                Case StringTable.GetString2(26250) : s = StringTable.GetString2(16796)
                                Case StringTable.GetString2(26478) : s = StringTable.GetString2(16802)
                                Case StringTable.GetString2(63874) : s = StringTable.GetString2(46092)
                                Case StringTable.GetString2(76868) : s = StringTable.GetString2(44972)
                                Case StringTable.GetString2(76888) : s = StringTable.GetString2(45954)
                                Case StringTable.GetString2(14926) : s = StringTable.GetString2(46104)
                                Case StringTable.GetString2(76904) : s = StringTable.GetString2(46098)
                                Case StringTable.GetString2(16392) : s = StringTable.GetString2(45960)
                                Case StringTable.GetString2(76922) : s = StringTable.GetString2(14904)
                                Case StringTable.GetString2(76956) : s = StringTable.GetString2(173948)
                                Case StringTable.GetString2(63258) : s = StringTable.GetString2(173956)
                                Case Else : s = StringTable.GetString2(1580)
                            End Select
                            sx_Replace(StringTable.GetString2(173110), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(s))
                            sx_Replace(StringTable.GetString2(173050), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 7)))
                            Dim c As String = .TextMatrix(r, 8).Trim
                            ' Columns 8 and 10 are two-state values: one exact text stores the
                            ' first code and anything else, blank included, stores the default.
                            Select Case c
                                Case StringTable.GetString2(8578)
                                    sx_Replace(StringTable.GetString2(173094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                                Case Else
                                    sx_Replace(StringTable.GetString2(173094), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                            End Select


                            Dim DrwWidth As String
                            DrwWidth = .TextMatrix(r, 9)
                            ' A failure writing the width shows its message and the remaining
                            ' fields are still written.
                            Try
                                sx_Replace(StringTable.GetString2(173194), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DrwWidth))
                            Catch ex As Exception
                                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, StringTable.GetString2(179996))
                            End Try
                            Dim DrwPrs As String = .TextMatrix(r, 10)
                            Select Case DrwPrs
                                Case StringTable.GetString2(8578)
                                    sx_Replace(StringTable.GetString2(173174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(16796)))
                                Case Else
                                    sx_Replace(StringTable.GetString2(173174), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                            End Select
                            ' The same column-12 value is written again after the other fields.
                            sx_Replace(StringTable.GetString2(173154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(.TextMatrix(r, 12).Trim))

                            ' Each matching record is committed on its own, then the row scan
                            ' stops because one record maps to at most one row.
                            sx_Commit()
                            Exit For
                        End If
                    Next
                End If
            End With

            Intest = Intest + 1
        Loop
        ' Closes the table before EVIDENZIA_PrZero runs and before the busy flag is released.
        sx_Close()

        Call EVIDENZIA_PrZero()
        _isDirty = False
    End Sub
    Private Sub HideGrid(ByRef Cancel As Short)
        flexLayout.Visible = False
    End Sub
    ''' <summary>
    ''' Runs when txtMargSx is validated. e.Cancel is written back with the value it had on entry,
    ''' so saving the layout here never cancels validation.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As CancelEventArgs) Handles txtMargSx.Validating
        Dim Cancel As Boolean = e.Cancel
        Call SaveLayout()
        e.Cancel = Cancel
    End Sub
    Private Sub HandleGridCellActivity(sender As Object, e As DataGridViewCellEventArgs) Handles flexLayout.CellContentClick
    End Sub
    ''' <summary>
    ''' Same behaviour for txtMargTop: it saves the layout and leaves the validation outcome
    ''' unchanged.
    ''' </summary>
    Private Sub HandleExitRequested(sender As Object, e As CancelEventArgs) Handles txtMargTop.Validating
        Dim Cancel As Boolean = e.Cancel
        Call SaveLayout()
        e.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' Saves backup copies. For the current layout kind, two layout files are copied to names built
    ''' from LicenseOwner, and the ReportExtraColumnAK file is copied as well, overwriting earlier
    ''' backups.
    ''' </summary>
    Private Sub CopyTemplateFiles(sender As Object, e As EventArgs) Handles cmdSaveTMP.Click
        ' Every failing copy is skipped silently and the later copies are still attempted.
        On Error Resume Next

        Dim CopyEx As String
        Dim FP0 As String
        Dim TipoQry As Short = CShort(BaseIndex - 1)
        ' TipoQry values outside 0 to 3 leave FP0 unset, so the existence check skips that copy.
        Select Case TipoQry
            Case 0 : FP0 = SessionState.AppState.RegionLabel
            Case 1 : FP0 = SessionState.AppState.DivisionLabel

            Case 2 : FP0 = SessionState.AppState.CategoryLabel
            Case 3 : FP0 = SessionState.AppState.RowLabel
        End Select
        CopyEx = SessionState.AppState.LicenseOwner & StringTable.GetString2(182240)
        If System.IO.File.Exists(FP0) Then System.IO.File.Copy(FP0, CopyEx, True)
        Select Case TipoQry
            Case 0 : FP0 = SessionState.AppState.BranchLabel
            Case 1 : FP0 = SessionState.AppState.GroupLabel

            Case 2 : FP0 = SessionState.AppState.SectionLabel
            Case 3 : FP0 = SessionState.AppState.ColumnLabel
        End Select
        CopyEx = SessionState.AppState.LicenseOwner & StringTable.GetString2(182264)
        If System.IO.File.Exists(FP0) Then System.IO.File.Copy(FP0, CopyEx, True)

        FP0 = SessionState.AppState.ReportExtraColumnAK
        CopyEx = SessionState.AppState.LicenseOwner & SessionState.AppState.ButtonDetailsText & StringTable.GetString2(90252)
        ' Unlike the first two copies, this one has no existence check, so a missing source simply
        ' fails silently.
        System.IO.File.Copy(FP0, CopyEx, True)
        Exit Sub
    End Sub

    Private Sub HandleIdleEvent(sender As Object, e As EventArgs) Handles chkXLS_FT.CheckedChanged

    End Sub

    Private Sub HandleQuietEvent(sender As Object, e As EventArgs) Handles txtBottom1.TextChanged

    End Sub

    ''' <summary>
    ''' Restores the three backups made by CopyTemplateFiles, using the same backup names in
    ''' reverse. Existing target files are overwritten.
    ''' </summary>
    Private Sub BackupFiles(sender As Object, e As EventArgs) Handles cmdRestoreTmp.Click

        On Error Resume Next
        Dim FP0 As String
        Dim CopyEx As String

        CopyEx = SessionState.AppState.LicenseOwner & StringTable.GetString2(182240)
        Dim TipoQry As Short = CShort(BaseIndex - 1)
        Select Case TipoQry
            Case 0 : FP0 = SessionState.AppState.RegionLabel
            Case 1 : FP0 = SessionState.AppState.DivisionLabel

            Case 2 : FP0 = SessionState.AppState.CategoryLabel
            Case 3 : FP0 = SessionState.AppState.RowLabel
        End Select
        If System.IO.File.Exists(CopyEx) Then System.IO.File.Copy(CopyEx, FP0, True)

        CopyEx = SessionState.AppState.LicenseOwner & StringTable.GetString2(182264)
        Select Case TipoQry
            Case 0 : FP0 = SessionState.AppState.BranchLabel
            Case 1 : FP0 = SessionState.AppState.GroupLabel
            Case 2 : FP0 = SessionState.AppState.SectionLabel
            Case 3 : FP0 = SessionState.AppState.ColumnLabel
        End Select

        If System.IO.File.Exists(CopyEx) Then System.IO.File.Copy(CopyEx, FP0, True)

        Dim fIN As String

        fIN = SessionState.AppState.LicenseOwner & SessionState.AppState.ButtonDetailsText & StringTable.GetString2(90252)
        FP0 = SessionState.AppState.ReportExtraColumnAK
        ' Only the last restore reports a missing backup. The first two are skipped quietly.
        If System.IO.File.Exists(fIN) Then
            System.IO.File.Copy(fIN, FP0, True)
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1676) & fIN, MsgBoxStyle.Critical, StringTable.GetString2(1720))
        End If
        Exit Sub

    End Sub

    Private Sub HandleGridCellFocus(sender As Object, e As DataGridViewCellEventArgs) Handles flexLayout.CellValueChanged
    End Sub
    ''' <summary>
    ''' Saves right after each edit. The cell is skipped while the form is hidden or while another
    ''' save or repaint holds the busy flag.
    ''' </summary>
    Private Sub SaveOnCellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles flexLayout.CellEndEdit
        If Me.Visible And Not _isDirty Then
            Call cmdSalva()
        End If

    End Sub
    ''' <summary>
    ''' Editing rules by column and by the row's numeric code in column 0. Columns 12 and up are
    ''' never editable. Row 55 allows only column 5, because Exit Sub skips the general rule. Row 46
    ''' is fully locked. Other rows lock columns 0 to 2. Examples: row "10" column 3 is allowed, row
    ''' "55" column 4 is refused.
    ''' </summary>
    Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexLayout.CellBeginEdit
        If e.ColumnIndex >= 12 Then
            e.Cancel = True
        Else
            Dim VI As Integer
            VI = Val(flexLayout.TextMatrix(e.RowIndex, 0))
            Select Case VI
                Case 55
                    If e.ColumnIndex <> 5 Then e.Cancel = True
                    Exit Sub
                Case 46
                    e.Cancel = True
            End Select
            If e.ColumnIndex < 3 Then e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on every repaint. Rows with code 55 or 46 get blank plain-text cells in columns 8 and
    ''' 10, and nearly white text in columns 5, 6, 8 and 9.
    ''' </summary>
    Private Sub HighlightHiddenRows(sender As Object, e As PaintEventArgs) Handles flexLayout.Paint

        If Not Me._isDirty Then


            ' Setting the busy flag keeps SaveOnCellEndEdit and nested paints out while the cells
            ' are replaced. It also means nothing is repainted this way while cmdSalva runs.
            Me._isDirty = True





            For f0 As Long = 0 To Me.flexLayout.RowCount - 1

                ' An error on one row is swallowed so the remaining rows are still processed.
                Try


                    Dim VI As Integer

                    VI = Val(Me.flexLayout.TextMatrix(f0, 0))

                    Select Case VI
                        Case 55, 46
                            ' Replacing the cell object changes that cell's type for the row, so
                            ' columns 8 and 10 show an empty text value there.
                            Me.flexLayout.Rows(f0).Cells(8) = New System.Windows.Forms.DataGridViewTextBoxCell
                            Me.flexLayout.Rows(f0).Cells(8).Value = ""
                            Me.flexLayout.Rows(f0).Cells(10) = New System.Windows.Forms.DataGridViewTextBoxCell
                            Me.flexLayout.Rows(f0).Cells(10).Value = ""


                            For f1 As Integer = 5 To 6
                                Me.flexLayout.Rows(f0).Cells(f1).Style.ForeColor = Color.WhiteSmoke
                            Next
                            For f1 As Integer = 8 To 9
                                Me.flexLayout.Rows(f0).Cells(f1).Style.ForeColor = Color.WhiteSmoke
                            Next

                    End Select
                Catch ex As Exception

                End Try

            Next f0

            Me._isDirty = False

        End If
    End Sub
    Private Sub HandleTabSelected(sender As Object, e As EventArgs) Handles SSTab1.SelectedIndexChanged
        ' Opening the customise tab reloads it through LoadButtonClick, passing no sender or event
        ' arguments.
        If SSTab1.SelectedTab.Name = _SSTab1_Personalizza.Name Then
            Call LoadButtonClick(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' Each header and footer box drops trailing blanks when it gets focus, so "Title   " becomes
    ''' "Title" before editing.
    ''' </summary>
    Private Sub TrimBottomText1(sender As Object, e As EventArgs) Handles txtBottom1.GotFocus
        txtBottom1.Text = txtBottom1.Text.TrimEnd()
    End Sub

    Private Sub TrimBottomText2(sender As Object, e As EventArgs) Handles txtBottom2.GotFocus
        txtBottom2.Text = txtBottom2.Text.TrimEnd()
    End Sub
    Private Sub TrimBottomText3(sender As Object, e As EventArgs) Handles txtBottom3.GotFocus
        txtBottom3.Text = txtBottom3.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText1(sender As Object, e As EventArgs) Handles txtIntestazione1.GotFocus
        txtIntestazione1.Text = txtIntestazione1.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText2(sender As Object, e As EventArgs) Handles txtIntestazione2.GotFocus
        txtIntestazione2.Text = txtIntestazione2.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText3(sender As Object, e As EventArgs) Handles txtIntestazione3.GotFocus
        txtIntestazione3.Text = txtIntestazione3.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText4(sender As Object, e As EventArgs) Handles txtIntestazione4.GotFocus
        txtIntestazione4.Text = txtIntestazione4.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText5(sender As Object, e As EventArgs) Handles txtIntestazione5.GotFocus
        txtIntestazione5.Text = txtIntestazione5.Text.TrimEnd()
    End Sub
    Private Sub TrimHeaderText6(sender As Object, e As EventArgs) Handles txtIntestazione6.GotFocus
        txtIntestazione6.Text = txtIntestazione6.Text.TrimEnd()
    End Sub

End Class
End Namespace
