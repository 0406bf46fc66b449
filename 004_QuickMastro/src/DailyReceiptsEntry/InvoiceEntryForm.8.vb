' Sets up the invoice form so the shown invoice can be deleted and the user can step to
' neighbouring progressive numbers, then loads and totals that invoice. SetModCancella resets the
' edit flags before ConfigureFlexGrid and LoadInvoice run, and may then call RunImport and close
' the form. Three LostFocus handlers copy text from the account box, the VAT code box or the
' current grid cell into the shared ContoCode field.
Imports Resources2
Imports DataFileTools
Imports SessionState

Namespace DailyReceiptsEntry

    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form


        Sub SetModCancella()

            Me.frameAvantiDietro.Visible = True
            btnPrecNum.Text = StringTable.GetString2(60844)
            ' Val turns ProgressText into a number, so "5" gives previous 4 and next 6. At 1, or
            ' with non-numeric text (Val gives 0), the previous button keeps its string-table
            ' caption and the next button shows 2 or 1.
            If Val(ProgressText) > 1 Then btnPrecNum.Text = (Val(ProgressText) - 1).ToString(AppState.ProgressiveNumberFormat)


            btnNextNum.Text = (Val(ProgressText) + 1).ToString(AppState.ProgressiveNumberFormat)
            AppState.ExportPath = ""

            Me.Text = StringTable.GetString2(506702)

            cmdCancella.Visible = True

            ImportCompleted = False
            CanDelete = False
            IsBusy = True
            IsEditing = False
            HasChanges = False
            DocumentKey = ""
            StatusBar1.Items(9).Text = StringTable.GetString2(97100)
            StatusBar1.Items(9).AutoSize = True


            If ActionCode = StringTable.GetString2(97136) Then
                Me.Text = StringTable.GetString2(506792)
            End If

            If ActionCode = StringTable.GetString2(97196) Then
                Me.Text = StringTable.GetString2(506860)
            End If


            ' The invoice is loaded while the flags above are set; IsLoading and IsBusy2 are
            ' cleared only afterwards, just before the totals are recalculated.
            ConfigureFlexGrid()
            LoadInvoice()

            IsLoading = False
            IsBusy2 = False
            RecalculateTotals()
            ArchivePath = ""

            ' The two attachment buttons appear only when AttachmentName holds non-blank text.
            If Trim(AttachmentName) = "" Then
                Me.cmdEraseAllegato.Visible = False
                Me.cmdShowAllegato.Visible = False
            Else
                Me.cmdEraseAllegato.Visible = True
                Me.cmdShowAllegato.Visible = True
            End If

            txtTypeDoc.Text = DocumentType


            ' The form closes whether or not RunImport succeeds. The archive record is written
            ' only when the import returns True and IsReadOnly is set.
            If SaveOnExit And ActionCode = StringTable.GetString2(97136) Then
                If RunImport(True) Then


                    If AppState.IsReadOnly Then
                        Dim archiveName As Object
                        archiveName = FileHelper.BuildStampedName(AppState.ArchiveKey)
                        Dim entries As New List(Of FileHelper.RecordEntry)
                        Dim entry As New FileHelper.RecordEntry
                        entry.Title = ProgressText
                        entry.Detail = StringTable.GetString2(58)
                        entry.Note = AppState.ArchiveDocumentType
                        entries.Add(entry)
                        FileHelper.ExportRecords(CStr(archiveName), entries)
                    End If

                End If

                Me.Close()
                Exit Sub
            End If


        End Sub

        Private Sub CaptureContoText(ByVal sender As Object, ByVal e As EventArgs) Handles mskConto.LostFocus
            ContoCode = CType(mskConto, TextBox).Text
        End Sub

        Private Sub CaptureCodIvaText(ByVal sender As Object, ByVal e As EventArgs) Handles txtCodIVA.LostFocus
            ContoCode = CType(txtCodIVA, TextBox).Text
        End Sub

        Private Sub CaptureFlexContiCell(ByVal sender As Object, ByVal e As EventArgs) Handles FlexConti.LostFocus
            Try
                If CType(FlexConti, DataGridView).CurrentCell IsNot Nothing Then
                    ' Any exception from reading the cell, such as a Nothing value, is swallowed
                    ' and leaves ContoCode unchanged.
                    ContoCode = CType(FlexConti, DataGridView).CurrentCell.Value.ToString.Trim
                End If
            Catch ex As Exception

            End Try
        End Sub

    End Class
End Namespace
