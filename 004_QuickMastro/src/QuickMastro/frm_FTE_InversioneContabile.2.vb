' Lets the user set an SDI flag on rows of an electronic-invoice grid and save it, export the grid
' to an .xlsx file, and keep two filter checkboxes consistent. Both editing paths (finishing an
' edit in column 25, or pressing F7) work the same way. Each takes the invoice id from column 15
' and a record number from column 26, then opens a data file through BatchRunner. It then writes
' the flag through Apollo at that record and copies the flag into every other grid row with the
' same column-26 number. The Apollo write calls run only after the open returns a positive value.
' They end with sx_Close on success and sx_CloseAll when an exception is caught.
Namespace QuickMastro
Partial Public Class frm_FTE_InversioneContabile
    Inherits System.Windows.Forms.Form

    Public WithEvents chkEsitiRCNMC As System.Windows.Forms.CheckBox
    Public WithEvents dgvGriglia As UC_FLEXGRID.UC_DataGridView
    Public WithEvents cmdSDI As System.Windows.Forms.Button
    Public WithEvents chkSoloDaInviare As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Checking the results box clears the "only to send" box; unchecking it leaves the other box
    ''' as it is.
    ''' </summary>
    Private Sub ClearSoloDaInviareWhenEsiti(sender As Object, e As EventArgs) Handles chkEsitiRCNMC.CheckedChanged
        If chkEsitiRCNMC.Checked Then
            chkSoloDaInviare.Checked = False
        End If
    End Sub

    Private Sub ExportGridToFile(sender As Object, e As EventArgs) Handles cmdXLS.Click
        'Save in Excel
        Dim DialogoFiles As New SaveFileDialog
        ' The suggested name appends characters 1-2, 4-5 and 7-10 of the current date-time text,
        ' skipping positions 3 and 6, so text shaped like "12/34/5678..." yields "_12345678".
        DialogoFiles.FileName = Global.SessionState.AppState.DefaultFileName & "_" & Mid(Global.SessionState.AppState.CurrentDateTimeText, 1, 2) & Mid(Global.SessionState.AppState.CurrentDateTimeText, 4, 2) & Mid(Global.SessionState.AppState.CurrentDateTimeText, 7, 4)
        DialogoFiles.Filter = "Excel (*.xlsx)|*.xlsx"
        ' From here any runtime error, including one raised inside the export call, jumps to
        ' ErroreExport and is shown in a message box.
        On Error GoTo ErroreExport

        Dim Risultato As DialogResult = DialogoFiles.ShowDialog()
        ' Cancelling the dialog or leaving the name blank ends without exporting.
        If (Risultato = Windows.Forms.DialogResult.OK) And (DialogoFiles.FileName.Trim <> "") Then

            Dim nomeFile As String = DialogoFiles.FileName
            ' Opening the file is offered only when the export reports success, and the question
            ' defaults to No.
            If Global.CsvSupport.ExcelExport.ExportGridToFile(nomeFile, dgvGriglia, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) Then
                'Apro il file 
                If MsgBoxOverrides.MsgBox("Aprire il file ?", vbQuestion + vbYesNo + vbDefaultButton2, "ATTENZIONE") = MsgBoxResult.Yes Then
                    Global.AmountTools.AppHelpers.OpenFileExternally(DialogoFiles.FileName, "")
                End If
            End If
        End If
        ' Stops the normal path from falling through into the error handler.
        Exit Sub
ErroreExport:
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.OkOnly, "")
    End Sub

    ''' <summary>
    ''' When the form runs as an MDI child the SDI button is hidden.
    ''' </summary>
    Private Sub HideSdiButtonInMdi(sender As Object, e As EventArgs) Handles MyBase.Load
        If MdiParent IsNot Nothing = True Then
            cmdSDI.Visible = False
        End If

    End Sub

    Private Sub SendCellToApollo(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGriglia.CellEndEdit
        If dgvGriglia.Visible = True And e.RowIndex >= 0 Then
            ' Only column 25, the flag column, is saved; edits in other columns do nothing here.
            If e.ColumnIndex = 25 Then
                Try

                    If dgvGriglia.Rows(e.RowIndex).Cells(25).Value IsNot Nothing Then

                        Dim rigaSelezionata As Integer = e.RowIndex
                        Dim Flag_SDI As String = dgvGriglia.Rows(e.RowIndex).Cells(25).Value
                        Dim idFatturaElettronica As String = dgvGriglia.Rows(e.RowIndex).Cells(15).Value
                        ' Val turns a blank or non-numeric cell into 0, which the next test treats
                        ' as no record to update.
                        Dim rigaDaAggiornare As Integer = Val(dgvGriglia.Rows(e.RowIndex).Cells(26).Value)
                        If rigaDaAggiornare > 0 Then

                            Dim SQL As String = Global.SessionState.AppState.ClientCode & Global.SessionState.AppState.ClientRegion & Global.SessionState.AppState.SpacerTwenty & Global.SessionState.AppState.ReportNotesText & idFatturaElettronica & Global.Resources2.StringTable.GetString2(177556)
                            Dim Ritorno As Integer = Global.Data.BatchRunner.TryOpenUniqueFile(SQL, Global.Resources2.StringTable.GetString2(70), Global.Resources2.StringTable.GetString2(938404))
                            ' The write is done only if the open returned a positive value, but
                            ' the loop below still copies the flag to matching rows either way.
                            If Ritorno > 0 Then
                                Apollo.ApolloAPI.sx_Go(rigaDaAggiornare)
                                Apollo.ApolloAPI.sx_PutString(Global.Resources2.StringTable.GetString2(135248), Flag_SDI)
                                Apollo.ApolloAPI.sx_Close()
                            End If

                            ' Other rows with the same column-26 number get the same flag; the
                            ' edited row is skipped because it already holds it.
                            For i As Integer = 0 To dgvGriglia.RowCount - 1
                                If rigaSelezionata <> i Then
                                    If Val(dgvGriglia.TextMatrix(i, 26)) = rigaDaAggiornare Then
                                        dgvGriglia.TextMatrix(i, 25) = Flag_SDI
                                    End If
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                    ' Closes all Apollo tables so an error during the write does not leave the
                    ' file open.
                    Apollo.ApolloAPI.sx_CloseAll()

                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                    Return
                End Try

            End If
        End If

    End Sub

    Private Sub HandleF7Toggle(sender As Object, e As KeyEventArgs) Handles dgvGriglia.KeyDown
        If e.KeyCode = Keys.F7 Then
            ' Any exception outside the inner write block, such as no current cell or a column-26
            ' value that cannot become an Integer, is swallowed by the empty outer handler with no
            ' message.
            Try
                Dim rigaSelezionata As Integer = dgvGriglia.CurrentCell.RowIndex
                Dim colonnaSelezionata As Integer = dgvGriglia.CurrentCell.ColumnIndex

                Dim idFatturaElettronica As String = dgvGriglia.Rows(rigaSelezionata).Cells(15).Value
                Dim Flag_SDI As String = dgvGriglia.TextMatrix(rigaSelezionata, 25)
                Dim Flag_SDI_Originale As String = Flag_SDI
                Dim rigaDaAggiornare As Integer = dgvGriglia.TextMatrix(rigaSelezionata, 26)


                ' F7 toggles a leading "*": "abc" becomes "*abc", while "*abc" becomes "ABC"
                ' because the removal path also uppercases.
                If Flag_SDI.ToUpper.Contains("*") Then
                    Flag_SDI = Flag_SDI.ToUpper.Replace("*", "")
                    dgvGriglia.TextMatrix(rigaSelezionata, 25) = Flag_SDI
                Else
                    Flag_SDI = "*" & Flag_SDI
                    dgvGriglia.TextMatrix(rigaSelezionata, 25) = Flag_SDI
                End If


                If rigaDaAggiornare > 0 Then

                    Dim SQL As String = Global.SessionState.AppState.ClientCode & Global.SessionState.AppState.ClientRegion & Global.SessionState.AppState.SpacerTwenty & Global.SessionState.AppState.ReportNotesText & idFatturaElettronica & Global.Resources2.StringTable.GetString2(177556)
                    Dim Ritorno As Integer = Global.Data.BatchRunner.TryOpenUniqueFile(SQL, Global.Resources2.StringTable.GetString2(70), Global.Resources2.StringTable.GetString2(938404))
                    If Ritorno > 0 Then
                        Try
                            Apollo.ApolloAPI.sx_Go(rigaDaAggiornare)
                            Apollo.ApolloAPI.sx_PutString(Global.Resources2.StringTable.GetString2(135248), Flag_SDI)
                            Apollo.ApolloAPI.sx_Close()
                        Catch exScrittura As Exception
                            ' On a write failure the current row goes back to its original flag.
                            ' The method then returns before the loop, so other rows keep their
                            ' old value.
                            Apollo.ApolloAPI.sx_CloseAll()
                            dgvGriglia.TextMatrix(rigaSelezionata, 25) = Flag_SDI_Originale
                            MsgBoxOverrides.MsgBox(exScrittura.Message, MsgBoxStyle.OkOnly, "")
                            Return
                        End Try
                    End If

                    ' Same copy as after a cell edit: every other row with this column-26 number
                    ' shows the new flag.
                    For i As Integer = 0 To dgvGriglia.RowCount - 1
                        If rigaSelezionata <> i Then
                            If Val(dgvGriglia.TextMatrix(i, 26)) = rigaDaAggiornare Then
                                dgvGriglia.TextMatrix(i, 25) = Flag_SDI
                            End If
                        End If
                    Next
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub HandleGridCellNoOp(sender As Object, e As DataGridViewCellEventArgs)
    End Sub
End Class
End Namespace
