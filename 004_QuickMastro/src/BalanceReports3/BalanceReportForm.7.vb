' Exports and row navigation for a balance report form with three grids, picked by the selected
' tab of ssTab1. Both export handlers use the tab index to choose gridRegIVA, flexAliqIVA or
' flexListaFTAliq and write it through ExcelExport.ExportGridToFile, as xls or as pdf, to a path
' chosen in a SaveFileDialog. After a successful export the user is asked whether to open the file
' through AppHelpers.OpenFileExternally. The other handlers start a client search when txtCliente
' is validated and open the selected gridRegIVA row on double-click or Enter, branching on
' IsNewRecord. ShowOnceWarning uses the _isLoaded field so that its message appears only once.
Imports AmountTools
Imports CsvSupport
Imports QuickMastro
Imports SessionState

Namespace BalanceReports3
Partial Friend Class BalanceReportForm
    Inherits Form


    ''' <summary>
    ''' The three tab checks are separate Ifs, but SelectedIndex holds one value, so at most one
    ''' block runs; any other index exits without showing a dialog.
    ''' </summary>
    Private Sub ExportToFile(sender As Object, e As EventArgs) Handles XlsButton.Click

        ' Any error below jumps to ErrHandler, so a failed
        ' dialog or export shows its message.
        On Error GoTo ErrHandler

        Dim dlg As New SaveFileDialog()
        dlg.Filter = "File Excel|*.xls"
        Dim dr As DialogResult

        If ssTab1.SelectedIndex = 0 Then
            ' The default name joins characters 1-2, 4-5 and 7-10 of CurrentDateTimeText, dropping
            ' the separators at positions 3 and 6: "ab/cd/efgh" gives "abcdefgh", appended to the
            ' prefix after DefaultFileName.
            dlg.FileName = AppState.DefaultFileName + "\Reg93IVA-" + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
            dr = dlg.ShowDialog()
            ' Export runs only on OK with a non-blank name; And evaluates both sides, so FileName
            ' is read even when the dialog is cancelled.
            If dr = DialogResult.OK And dlg.FileName.Trim <> "" Then
                ' The third argument is False here and True in the pdf handler; all other
                ' arguments match across the three xls calls.
                If ExcelExport.ExportGridToFile(dlg.FileName, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter does not open
                    ' the file.
                    If MsgBoxOverrides.MsgBox("DATI ESPORTATI IN XLS" + vbCrLf + "Visualizzare il file adesso ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(dlg.FileName, "")
                    End If
                End If
            End If
        End If
        If ssTab1.SelectedIndex = 1 Then
            dlg.FileName = AppState.DefaultFileName + "\RegAliqIVA-" + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
            dr = dlg.ShowDialog()
            If dr = DialogResult.OK And dlg.FileName.Trim <> "" Then
                If ExcelExport.ExportGridToFile(dlg.FileName, flexAliqIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox("DATI ESPORTATI IN XLS" + vbCrLf + "Visualizzare il file adesso ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(dlg.FileName, "")
                    End If
                End If
            End If
        End If
        If ssTab1.SelectedIndex = 2 Then
            dlg.FileName = AppState.DefaultFileName + "\ListaFT-" + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
            dr = dlg.ShowDialog()
            If dr = DialogResult.OK And dlg.FileName.Trim <> "" Then
                If ExcelExport.ExportGridToFile(dlg.FileName, flexListaFTAliq, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                    If MsgBoxOverrides.MsgBox("DATI ESPORTATI IN XLS" + vbCrLf + "Visualizzare il file adesso ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                        AppHelpers.OpenFileExternally(dlg.FileName, "")
                    End If
                End If
            End If
        End If

        Exit Sub
ErrHandler:
        ' After the message the handler ends, so any remaining tab checks are skipped.
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Exclamation, "")
    End Sub

    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick

    End Sub

    Private Sub ImportFromFile(sender As Object, e As EventArgs) Handles PdfButton.Click

        Dim dlg1 = New SaveFileDialog
        dlg1.FileName = AppState.DefaultFileName + "\gridReg" + Mid(AppState.CurrentDateTimeText, 1, 2) + Mid(AppState.CurrentDateTimeText, 4, 2) + Mid(AppState.CurrentDateTimeText, 7, 4)
        dlg1.Filter = "File pdf Acrobat|*.pdf"
        dlg1.Title = "Esporta griglia in pdf"
        Dim dr1 As DialogResult = dlg1.ShowDialog
        ' Unlike ExportToFile, this handler shows the dialog before checking the tab, and it sets
        ' no On Error handler.
        If dr1 = DialogResult.OK And dlg1.FileName.Trim <> "" Then

            ' pie and tit are passed only to the pdf exports; pie joins ImportPath and ImportNote
            ' with fixed labels.
            Dim pie As String = "SOCIETA': " & AppState.ImportPath & "   CF/P.IVA: " & AppState.ImportNote
            Dim tit As String = AppState.PaddedSpacer
            ' ris starts as False, so if no tab index matches, the open-file prompt is not shown.
            Dim ris As Boolean

            If ssTab1.SelectedIndex = 0 Then
                ris = ExcelExport.ExportGridToFile(dlg1.FileName, gridRegIVA, True, pie, tit, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            End If
            If ssTab1.SelectedIndex = 1 Then
                ris = ExcelExport.ExportGridToFile(dlg1.FileName, flexAliqIVA, True, pie, tit, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            End If
            If ssTab1.SelectedIndex = 2 Then
                ris = ExcelExport.ExportGridToFile(dlg1.FileName, flexListaFTAliq, True, pie, tit, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            End If

            If ris = True Then
                If MsgBoxOverrides.MsgBox("DATI ESPORTATI IN XLS" + vbCrLf + "Visualizzare il file adesso ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
                    AppHelpers.OpenFileExternally(dlg1.FileName, "")
                End If
            End If

        End If

    End Sub


    Private Sub ShowOnceWarning(sender As Object, e As EventArgs)

        ' The warning applies only when ReportOwnerText differs from string resource 106, and
        ' setting _isLoaded stops it from showing again.
        If AppState.ReportOwnerText <> Resources2.StringTable.GetString2(106) Then
            If _isLoaded = False Then
                MsgBoxOverrides.MsgBox("Webservice temporaggeramente non operativo !", MsgBoxStyle.Exclamation, "")
                _isLoaded = True
                Exit Sub
            End If
        End If


    End Sub

    Private Sub txtCliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating

        ' The text is trimmed first, so a box holding only spaces does not trigger SearchClient;
        ' e.Cancel is never set, so focus always moves on.
        Dim testo As String = Trim(CType(txtCliente, TextBox).Text)
        If testo <> "" Then
            SearchClient()
        End If

    End Sub

    Private Sub EditSelectedRow(sender As Object, e As EventArgs) Handles gridRegIVA.DoubleClick

        ' A negative Row means no row is selected, so nothing is opened.
        If gridRegIVA.Row < 0 Then Exit Sub
        If IsNewRecord = False Then
            LoadSelectedRow()
        Else
            OpenRecordAtRow()
        End If


    End Sub

    Private Sub OnEnterKeyPress(sender As Object, e As KeyPressEventArgs) Handles gridRegIVA.KeyPress

        ' Character 13 is Enter; comparing the upper-cased control name lets the check pass
        ' whatever the name's casing, and Enter always uses LoadSelectedRow whatever the value of
        ' IsNewRecord.
        If e.KeyChar = Convert.ToChar(13) And UCase(Me.ActiveControl.Name) = "GRIDREGIVA" Then
            LoadSelectedRow()
        End If

    End Sub

End Class
End Namespace
