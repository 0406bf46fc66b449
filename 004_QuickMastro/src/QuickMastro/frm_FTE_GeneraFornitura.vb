' Handles two events of the grid dgwLISTA. One paints a row yellow when its first column holds
' True and white otherwise. The other allows edits only in columns 0 and 17, and blocks column 0
' when column 16 is blank or fails the invoice file name check.
Imports QuickMastro.Cls_3
Imports QuickMastro.Cls_PessimisticLock
Imports System.Xml.Linq
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports vb = Microsoft.VisualBasic
Imports bd = QuickMastro.BusinessDiscount
Imports stm = QuickMastro.GestioneTMB.SvuotamentoMezzoEveAttributes
Imports System.Net.Http
Imports QuickMastro.GestioneTMB
Imports QuickMastro.Cls_CopiaQma
Imports qmbe = Apollo.Provider.Interfaces.OrmUtilities.Extensions.QmaBookingEngine

Namespace QuickMastro
Partial Public Class frm_FTE_GeneraFornitura
    Inherits System.Windows.Forms.Form

    Private Sub HighlightCheckedRow(sender As Object, e As DataGridViewCellEventArgs) Handles dgwLISTA.CellValueChanged
        ' Value changes made while the grid or the form is hidden leave the row color unchanged.
        If dgwLISTA.Visible = True And Me.Visible = True Then
            Dim RowIndex As Integer = e.RowIndex
            Dim ColumnIndex As Integer = e.ColumnIndex
            ' A negative row index is not a data row, so it is skipped.
            If RowIndex < 0 Then Exit Sub
            If dgwLISTA.Rows(RowIndex).Cells(0).Value = True Then
                dgwLISTA.Rows(RowIndex).DefaultCellStyle.BackColor = Color.FromArgb(253, 222, 114)
            Else
                dgwLISTA.Rows(RowIndex).DefaultCellStyle.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgwLISTA.CellBeginEdit


        ' Static keeps this flag between calls, so a nested call made while it is set does nothing
        ' and cancels nothing.
        Static CellBeginEdit_Lock As Boolean = False


        ' NE ENTRA A 2
        If Not CellBeginEdit_Lock Then
            CellBeginEdit_Lock = True

            ' For example, column 5 is cancelled, while column 17 passes with no further checks.
            If Not e.ColumnIndex = 0 And Not e.ColumnIndex = 17 Then
                CellBeginEdit_Lock = False
                e.Cancel = True : Exit Sub
            Else
                If e.ColumnIndex = 0 And dgwLISTA.TextMatrix(e.RowIndex, 16).Trim = "" Then
                    MsgBox(" Non è possibile emetter fattura.  " + vbCrLf + "" & vbCrLf + "Manca il CLIENTE.", 16, "AVVISO")
                    CellBeginEdit_Lock = False
                    e.Cancel = True : Exit Sub
                ElseIf e.ColumnIndex = 0 Then
                    Dim Altraripartizione As String = dgwLISTA.TextMatrix(e.RowIndex, 16).Trim
                    ' The trimmed column 16 text must pass IsValidInvoiceFileName, or the message
                    ' shows that text and the edit is cancelled.
                    If Not ElectronicInvoiceImport.InvoiceUtilities.IsValidInvoiceFileName(Altraripartizione) Then
                        MsgBox("Non e' possibile emettere le fatture.  " + vbCrLf + " Il cliente con altra ripartizione  " & Altraripartizione, MsgBoxStyle.Critical, "AVVISO")
                        CellBeginEdit_Lock = False
                        e.Cancel = True : Exit Sub
                    End If

                End If
            End If

            ' The flag is cleared here and before each early exit, so the next edit is checked
            ' again.
            CellBeginEdit_Lock = False
        End If
    End Sub

End Class
End Namespace
