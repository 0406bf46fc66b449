' Normalizes an edited grid cell: numbers in columns 1 and 2 are reformatted, and clearing column
' 0 unchecks the checkbox.
Imports System.Windows.Forms

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    Public WithEvents chk_DatiGen_ContribSogRit As CheckBox
    Public WithEvents flexDatiRitenute As UC_FLEXGRID.UC_DataGridView

    Private Sub ValidateRitenuteCell(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)

        If e.ColumnIndex = 1 Or e.ColumnIndex = 2 Then
            ' Val reads only a leading number, so text like "abc" gives 0 and gets string 480.
            Dim Es As String = Val(flexDatiRitenute.TextMatrix(e.RowIndex, e.ColumnIndex))
            Dim Valore As String = AmountTools.AppHelpers.FormatNumber(Str(Es))
            If Es <> 0 Then
                ' Column 2 allows 0 to 100; 150 is replaced by string 1580.
                If e.ColumnIndex = 2 And (Es < 0 Or Es > 100) Then Valore = Resources2.StringTable.GetString2(1580)
                flexDatiRitenute.TextMatrix(e.RowIndex, e.ColumnIndex) = Valore
            Else
                flexDatiRitenute.TextMatrix(e.RowIndex, e.ColumnIndex) = Resources2.StringTable.GetString2(480)

            End If

        End If
        If e.ColumnIndex = 0 Then
            Dim Es As String
            Es = Trim(flexDatiRitenute.TextMatrix(e.RowIndex, 0))
            ' A non-blank value leaves the checkbox unchanged.
            If Es = "" Then chk_DatiGen_ContribSogRit.Checked = False

        End If

    End Sub


End Class
End Namespace
