' Exports the dgwLISTA grid to a file the user picks in a save dialog, offers to open the saved
' file, and shows any runtime error in a message box.
Imports QuickMastro.S001ModuloVB
Imports UC_FLEXGRID
Namespace QuickMastro
Partial Public Class frm_FTE_GeneraFornitura
    Inherits System.Windows.Forms.Form

    Private Sub OnSaveFileClicked(sender As Object, e As EventArgs) Handles cmdXLS.Click

        Dim SFD1 As New SaveFileDialog
        ' The supply name followed by today's date as eight digits (ddMMyyyy).
        SFD1.FileName = txtNomeFornitura.Text.Trim & Now.ToString("ddMMyyyy")
        SFD1.Filter = Resources2.StringTable.GetString2(45016)
        SFD1.Title = Resources2.StringTable.GetString2(16970)
        ' From here on, any error in the dialog, the export or opening the file jumps to
        ' ExportFailed.
        On Error GoTo ExportFailed
        Dim Rv = SFD1.ShowDialog()
        ' Cancelling the dialog or leaving a blank name ends the method without exporting or
        ' showing a message.
        If Rv = System.Windows.Forms.DialogResult.OK And SFD1.FileName.Trim <> "" Then

            ' Only a True result leads to the open prompt; a False result ends silently.
            If CsvSupport.ExcelExport.ExportGridToFile(SFD1.FileName, dgwLISTA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = True Then
                ' DefaultButton2 makes No the default, so pressing Enter leaves the exported file
                ' unopened.
                Select Case MsgBox(Resources2.StringTable.GetString2(45114), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720))
                    Case MsgBoxResult.Yes
                        AmountTools.AppHelpers.OpenFileExternally(SFD1.FileName, "")
                End Select

            End If
        End If
        ' Keeps a successful run from falling into the error handler below.
        Exit Sub

ExportFailed:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, ApplicationName)

    End Sub

End Class
End Namespace
