' Double-clicking a column header of the report grid sorts it ascending by that column.
Imports QuickMastro_NET.GestoreFile
Imports System.ComponentModel

Namespace App.Receipts
Partial Friend Class ReportForm
    Inherits Form

#Region " Eventi della Griglia "


    Private Sub OnColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles flexGriglia.ColumnHeaderMouseDoubleClick

        Dim Col As Integer = e.ColumnIndex

        ' The clicked column goes in as a one-element array, and the direction is always
        ' ascending.
        Call flexGriglia.Sort_Manuale({Col}, ListSortDirection.Ascending, 1)

    End Sub


#End Region


End Class
End Namespace
