' Event handlers and helpers for a form whose gridRegIVA grid lists VAT register rows, chosen by
' ActionMode with ActionMode2 passed on to the opened forms and tables. Double-click or Enter
' opens a row's document in view-only mode. A click on the value column toggles the cell and
' writes its state back through the sx_ record calls, which must run in the order open, seek, read
' or replace, commit, close. Other handlers normalise the two date boxes, keep two filter check
' boxes exclusive, list records whose FULLPATH file does not exist, and export the grid to a
' spreadsheet file.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID
Imports QuickMastro
Imports Data
Imports SessionState
Imports AmountTools
Imports ApolloFormatting
Imports CsvSupport

Namespace App.VatRegister
Partial Friend Class InvoiceExportForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Searches the 15 fields rdCA1 to rdCA15 for searchText, case-insensitively, in the code part,
    ''' the description part or both, as set by the two check boxes. On the first hit it returns
    ''' True and sets both ByRef outputs. With no hit it returns False and leaves them unchanged.
    ''' </summary>
    Private Function FindArticle(ByVal searchText As String, ByRef articleCode As String, ByRef articleDescription As String) As Boolean
        Dim rs2 As String = ""
        Dim rs1 As String = ""
        Dim giaez As Boolean = False
        Dim stringa As String
        Dim i As Int16
        Dim recart1 As Int16 = 0
        Dim recart2 As Int16 = 0
        ' Each field holds the article code in characters 1 to 13 and the description in
        ' characters 14 to 83, and both are trimmed. An empty searchText makes InStr return 1, so
        ' the first field is a hit for any checked part.
        For i = 1 To 15
            stringa = sx_GetString("rdCA" & i.ToString)
            rs1 = Trim(Mid(stringa, 1, 13))
            rs2 = Trim(Mid(stringa, 14, 70))
            ' recart1 and recart2 are not reset per field, but any earlier hit has already left
            ' the loop. A part whose box is unchecked keeps 0 and can never match.
            If chkCodArticoli.Checked = True Then recart1 = InStr(1, rs1, searchText, vbTextCompare)
            If chkDeskArticolo.Checked = True Then recart2 = InStr(1, rs2, searchText, vbTextCompare)
            If recart1 > 0 Or recart2 > 0 Then
                articleCode = rs1
                articleDescription = rs2
                giaez = True
                Exit For
            End If
        Next
        Return giaez
    End Function
    ''' <summary>
    ''' Opens the row's document only when column 4 holds a number above 0. The form used depends on
    ''' ActionMode, and each form gets the number, ActionMode2 and the fixed values "0000" and "N".
    ''' Each form is shown modally in view-only mode.
    ''' </summary>
    Private Sub OpenRowDocument(ByVal rowIndex As Integer)
        Dim numfat As String = gridRegIVA.TextMatrix(rowIndex, 4)
        If Val(numfat) > 0 Then
            If ActionMode = "REGCLIEN" Then
                Dim tipodoc As String = Trim(gridRegIVA.TextMatrix(rowIndex, 35))
                Dim x As Object
                ' For REGCLIEN, column 35 chooses the form: "FV" uses Invoicing10 and any other
                ' type uses InvoiceEntry4.
                If tipodoc = "FV" Then
                    x = New Invoicing10.InvoiceForm
                    CType(x, Invoicing10.InvoiceForm).InvoiceNumber = numfat
                    CType(x, Invoicing10.InvoiceForm).ActionMode = ActionMode2
                    CType(x, Invoicing10.InvoiceForm).CustomerCode = "0000"
                    CType(x, Invoicing10.InvoiceForm).CustomerCity = "N"
                Else
                    x = New InvoiceEntry4.InvoiceForm
                    CType(x, InvoiceEntry4.InvoiceForm).InvoiceNumber = numfat
                    CType(x, InvoiceEntry4.InvoiceForm).OperationMode = ActionMode2
                    CType(x, InvoiceEntry4.InvoiceForm).CustomerCode = "0000"
                    CType(x, InvoiceEntry4.InvoiceForm).ReferenceNumber = "N"
                End If
                ' x is declared As Object, so these two calls are resolved at run time on
                ' whichever form was created.
                x.SoloVisualizza()
                x.ShowDialog()
            End If
            ' These are separate Ifs, but the mode values differ, so at most one form opens. Any
            ' other ActionMode opens nothing.
            If ActionMode = "PROSPETF" Then
                Dim x As New Invoicing4.InvoiceForm
                x.ModeIndex = ActionMode2
                x.InvoiceNumber = numfat
                x.SenderVat = "N"
                x.ClientName = "0000"
                x.SoloVisualizza()
                x.ShowDialog()
            End If
            If ActionMode = "PROSPECL" Then
                Dim x As New Invoicing11.InvoiceForm
                x.ActionKind = ActionMode2
                x.DocumentType2 = numfat
                x.CustomerAddress = "N"
                x.CustomerName = "0000"
                x.SoloVisualizza()
                x.ShowDialog()
            End If
            If ActionMode = "PROSPETP" Then
                Dim x As New Invoicing9.InvoiceForm
                x.SearchMode = ActionMode2
                x.ActionCode = "0000"
                x.FormattedNumber = numfat
                x.CustomerNote = "N"
                x.SoloVisualizza()
                x.ShowDialog()
            End If
        End If
    End Sub

    Private Sub HandleCheckupClick(sender As Object, e As EventArgs) Handles cmdCheckXML.Click
        RunCheckup()
    End Sub

    ''' <summary>
    ''' Walks every record of the EVIDEN order. For each one whose FULLPATH is set but names no
    ''' existing file, it adds three lines to the checkup list and counts it. The list is shown only
    ''' when at least one file is missing.
    ''' </summary>
    Public Sub RunCheckup()
        Dim quanticambiati As Integer = 0
        Dim frmCheckup As New MessageLists.frmCheckup
        Dim rnd As New Random
        Dim openResult As Integer = BatchRunner.TryOpenUniqueFile(AppState.ItemUnit, "", "CHECKXML" & rnd.Next(50).ToString)
        sx_SetOrder(sx_TagArea("EVIDEN"))
        sx_GoTop()
        Do While sx_Eof() = False
            Dim ValPath As String = Trim(sx_GetString("UBICAZIO"))
            Dim ValFile As String = Trim(sx_GetString("FILENAM"))
            Dim ValCode As String = Trim(sx_GetString("SER_OUT"))
            Dim fullname As String = Trim(sx_GetString("FULLPATH"))
            If fullname <> "" Then
                ' Dir returns an empty string when no normal file matches the path.
                If Dir(fullname, FileAttribute.Normal) = "" Then
                    frmCheckup.AddGridRow("Cod:" & ValFile & " - Data:" & ValPath, "", False)
                    frmCheckup.AddGridRow("IlFile:" & fullname, "", False)
                    frmCheckup.AddGridRow("Non Esiste ancora", "", False)
                    quanticambiati += 1
                End If
            End If
            sx_Skip(1)
        Loop
        sx_Close()
        If quanticambiati > 0 Then
            frmCheckup.ShowDialog()
        Else
            MsgBox("Tutto è aggiornato.  Non c'era nessun nome che volesse cambiare", vbInformation, Activation.LicenseChecks.AppName)
        End If
        frmCheckup.Close()
    End Sub

    ''' <summary>
    ''' Normalises the typed date. Empty or unparseable text is replaced by AppState.CurrencyCode,
    ''' and an error anywhere also falls back to that value.
    ''' </summary>
    Private Sub ValidateDate1Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        Dim NewCancel As Boolean
        NewCancel = e.Cancel
        On Error GoTo MyErrorCheck
        mskData1.Text = CStr(AppHelpers.NormalizeDateString(mskData1.Text, False))
        If Trim(mskData1.Text) = "" Or Not IsDate(mskData1.Text) Then mskData1.Text = AppState.CurrencyCode
        Dim dataVerifica As String = mskData1.Text.Trim()
        ' This check fires only if the fallback value itself is not a date. The user is warned and
        ' the box is reset.
        If Not IsDate(dataVerifica) Then
            MsgBox("Data non riconosciuta " & dataVerifica, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Activation.LicenseChecks.AppName)
            mskData1.Text = AppState.CurrencyCode
            Exit Sub
        End If
        GoTo MyExit1
MyErrorCheck:
        mskData1.Text = AppState.CurrencyCode
MyExit1:
        ' Restores the incoming Cancel, so this handler never holds focus in the box. The Exit Sub
        ' path leaves Cancel untouched, which has the same effect.
        e.Cancel = NewCancel
    End Sub

    ''' <summary>
    ''' Same steps as the first date box, but the fallback value is AppState.CurrencySymbol.
    ''' </summary>
    Private Sub ValidateDate2Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim NewCancel As Boolean
        NewCancel = e.Cancel
        On Error GoTo MyErrorCheck
        mskData2.Text = CStr(AppHelpers.NormalizeDateString(mskData2.Text, False))
        If Trim(mskData2.Text) = "" Or Not IsDate(mskData2.Text) Then mskData2.Text = AppState.CurrencySymbol
        Dim dataVerifica As String = mskData2.Text.Trim()
        If Not IsDate(dataVerifica) Then
            MsgBox("Data non riconosciuta " & dataVerifica, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Activation.LicenseChecks.AppName)
            mskData2.Text = AppState.CurrencySymbol
            Exit Sub
        End If
        GoTo MyExit1
MyErrorCheck:
        mskData2.Text = AppState.CurrencySymbol
MyExit1:
        e.Cancel = NewCancel
    End Sub
    Private Sub GridCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit
        ' Only column 0 of a data row is editable. The grid's last row is excluded.
        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Or e.RowIndex = gridRegIVA.RowCount - 1 Then
            e.Cancel = True
        End If
        Dim tFISCB As String = gridRegIVA.TextMatrix(e.RowIndex, 2).Trim
        Dim tipoRiga As String = gridRegIVA.TextMatrix(e.RowIndex, 3).Trim
        ' Rows of type "I" with an empty column 2 cannot be edited either.
        If tipoRiga = "I" And tFISCB = "" Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only in PROSPETF mode, saves the row's value-column flag into PRINVMAK of the PROSPECL
    ''' record with the row's invoice number. The write happens only if the stored sigla and account
    ''' match columns 1 and 2.
    ''' </summary>
    Private Sub SaveRowToDatabase(ByVal rowIndex As Integer)
        If ActionMode = "PROSPETF" Then
            Dim giautoinvio As String = If(Trim(gridRegIVA.TextMatrix(rowIndex, ValueColumnIndex)) = "X", -1, Val(gridRegIVA.TextMatrix(rowIndex, ValueColumnIndex)))
            Dim NumFattura As String = Trim(gridRegIVA.TextMatrix(rowIndex, 4))
            Dim sigla As String = Trim(gridRegIVA.TextMatrix(rowIndex, 1))
            Dim fiscb As String = Trim(gridRegIVA.TextMatrix(rowIndex, 2))
            Dim valore As String = "0"
            ' A cell value of "X" or -1 stores "1" in PRINVMAK. Any other value, including text that
            ' Val reads as 0, stores "0".
            If giautoinvio = -1 Then valore = "1"
            ' ActionMode2 (1 to 4) selects how the PROSPECL table is opened before the seek. Any
            ' other value opens nothing here.
            Select Case ActionMode2
                Case 1
                    BatchRunner.OpenReportExtraColumnADTable("PROSPECL", True)
                Case 2
                    BatchRunner.AcquireOrderLock("PROSPECL")
                Case 3
                    BatchRunner.OpenReportExtraColumnAPTable("PROSPECL", True)
                Case 4
                    BatchRunner.RunScanSequence("PROSPECL", True)
            End Select
            Dim rs1 As String = ""
            If sx_Seek(NumFattura) Then
                Dim rscod As String = Trim(sx_GetString("PRCAGEN"))
                Dim rssig As String = Trim(sx_GetString("PRSIGLA"))
                Dim rsc As String = Trim(sx_GetString("PRCONTO"))
                If rssig = sigla And fiscb = rsc And sigla = rssig Then
                    sx_Replace("PRINVMAK", 1024, ByteConverter.ToDefaultBytes(valore))
                    sx_Commit()
                End If
            End If
            sx_Close()
        End If
    End Sub


    ''' <summary>
    ''' Handles clicks on data rows, excluding the last row, and always hides the action menu first.
    ''' Value-column clicks toggle and save at once. Hidden-column clicks show the row menu. Other
    ''' clicks may toggle column 0 and then copy the row's e-mail cell into txtEmail.
    ''' </summary>
    Private Sub GridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellClick
        Dim RigaSec As Long
        Dim ColonnaSec As Integer
        RigaSec = e.RowIndex
        ColonnaSec = e.ColumnIndex
        ContextMenuStripAzioni.Visible = False
        If RigaSec >= 0 And RigaSec < gridRegIVA.RowCount - 1 Then
            If e.ColumnIndex = ValueColumnIndex Then
                Dim currValore As String = gridRegIVA.TextMatrix(RigaSec, ValueColumnIndex)
                Dim nuovoValore = "."
                ' Any value other than "." becomes ".", and "." becomes "X". Example: clicking a
                ' cell holding "X" stores "." and saves "0" through SaveRowToDatabase, because
                ' Val(".") is 0.
                If currValore <> "." Then nuovoValore = "." Else nuovoValore = "X"
                gridRegIVA.TextMatrix(RigaSec, ValueColumnIndex) = nuovoValore
                gridRegIVA.EndEdit()
                SaveRowToDatabase(RigaSec)
                Exit Sub
            End If
            If e.ColumnIndex = HiddenColumnIndex Then
                ShowContextMenu(e.RowIndex, e.ColumnIndex)
                Exit Sub
            End If
            Dim SaveRowidx As Integer = e.RowIndex
            Dim SaveColidx As Integer = e.ColumnIndex
            If e.ColumnIndex = 0 Then
                Dim currValore As String = gridRegIVA.TextMatrix(SaveRowidx, 0)
                Dim nuovoValore = "."
                If currValore <> "." Then nuovoValore = "." Else nuovoValore = "X"
                gridRegIVA.TextMatrix(SaveRowidx, 0) = nuovoValore
                gridRegIVA.EndEdit()
            End If
            ' Column profiles 0, 3, 4 and 7 keep the e-mail in column 14, and all other profiles
            ' keep it in column 9.
            If ColumnProfile = 0 Or ColumnProfile = 4 Or ColumnProfile = 3 Or ColumnProfile = 7 Then
                ColonnaSec = 14
            Else
                ColonnaSec = 9
            End If
            txtEmail.Text = Trim(gridRegIVA.TextMatrix(RigaSec, ColonnaSec))
        End If
    End Sub

    ''' <summary>
    ''' Opens the row's document only when its type equals AppState.ClientNote, and otherwise shows
    ''' an error. The type comes from column 14, or from column 19 when the grid has at least 24
    ''' columns and column 14 reads as a number below 10.
    ''' </summary>
    Private Sub GridCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellDoubleClick
        Dim RigaSec As Long
        RigaSec = e.RowIndex
        If RigaSec >= 0 And RigaSec < gridRegIVA.RowCount - 1 Then
            Dim tipodoc As String = Trim(gridRegIVA.TextMatrix(RigaSec, 14))
            If gridRegIVA.Cols >= 24 And Val(tipodoc) < 10 Then tipodoc = Trim(gridRegIVA.TextMatrix(RigaSec, 19))
            If tipodoc <> AppState.ClientNote Then
                MsgBox("La gestione è solo sulle fatture: " & tipodoc, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Activation.LicenseChecks.AppName)
            Else
                OpenRowDocument(e.RowIndex)
            End If
        End If
    End Sub


    Private Sub GridKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridRegIVA.KeyPress
        ' Enter opens the current row's document. Any exception, such as when no cell is current,
        ' is ignored.
        If e.KeyChar = Chr(Keys.Enter) Then
            Try
                OpenRowDocument(gridRegIVA.CurrentCell.RowIndex)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub NoOpHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckShowAnnota.CheckedChanged
    End Sub
    Private Sub InevasiCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInevasi.CheckedChanged
        ' The two filters exclude each other: checking one clears the other. Unchecking one leaves
        ' the other unchanged.
        If chkInevasi.Checked = True Then chkSoloDocEvasi.Checked = False
    End Sub
    Private Sub SoloDocEvasiCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSoloDocEvasi.CheckedChanged
        If chkSoloDocEvasi.Checked = True Then chkInevasi.Checked = False
    End Sub
    Private Sub ExportRegIvaClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdWhatsApp.Click
        RunExport(True, True, -1)
    End Sub


    ''' <summary>
    ''' Works only on the first tab. It suggests a file name, then writes the grid through
    ''' ExcelExport and offers to open the result.
    ''' </summary>
    Private Sub ExportFileClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.DefaultExt = "xlsx"
        saveFileDialog1.Filter = "LibreOffice(*.ods)|*.ods"
        If ssTabRegIVA.SelectedIndex <> 0 Then
            Exit Sub
        End If
        ' The name appends ACQUISTI and the day, month and year digits of DateStamp. This assumes
        ' DateStamp is laid out as dd/mm/yyyy, which turns it into ddmmyyyy.
        saveFileDialog1.FileName = AppState.DefaultFileName & "\ACQUISTI" & Mid(DateStamp, 1, 2) & Mid(DateStamp, 4, 2) & Mid(DateStamp, 7, 4)
        ' From here on errors are skipped, so the hidden column is shown again even if the export
        ' fails.
        On Error Resume Next
        Dim uscita = saveFileDialog1.ShowDialog()
        If uscita = System.Windows.Forms.DialogResult.OK And saveFileDialog1.FileName.Trim() <> "" Then
            ' The hidden column is left out of the exported file and restored afterwards.
            gridRegIVA.set_ColHidden(HiddenColumnIndex, True)
            If ExcelExport.ExportGridToFile(saveFileDialog1.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                If MsgBox("Excel creato, Apro ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Activation.LicenseChecks.AppName) = vbYes Then
                    AppHelpers.OpenFileExternally(saveFileDialog1.FileName, "")
                End If
            End If
            gridRegIVA.set_ColHidden(HiddenColumnIndex, False)
        End If
    End Sub

End Class
End Namespace
