' Toggles a mark in the first column of the FlexConti grid when a cell there is clicked.
Imports Newtonsoft.Json
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports PdfSharp
Imports System.Drawing.Drawing2D
Imports GemBox.Spreadsheet
Imports RestSharp
Imports ICSharpCode.SharpZipLib.Core
Imports DGVPrinterHelper
Imports GemBox.Email
Imports GemBox.Email.Smtp
Imports Licensing.Net
Imports DocumentoCommerciale
Imports OpenHtmlToPdf

Namespace AccountFilterForms
Partial Friend Class AccountFilterForm
    Inherits Form

    ''' <summary>
    ''' Wired to CellClick rather than CellContentClick, so a click anywhere inside the cell
    ''' triggers it.
    ''' </summary>
    Private Sub OnCellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlexConti.CellClick
        Dim r As Integer
        Dim c As Integer

        r = e.RowIndex
        c = e.ColumnIndex

        If e.ColumnIndex = 0 Then
            Dim valore As String = FlexConti.TextMatrix(r, 0)
            Dim newValore As String = ""
            ' Any non-empty text, not only "X", counts as marked and is cleared, while an empty
            ' cell becomes "X", so repeated clicks alternate.
            If valore <> "" Then
                newValore = ""
            Else
                newValore = "X"
            End If
            FlexConti.TextMatrix(r, 0) = newValore


            ' Ends the grid's current edit once the new mark is written.
            FlexConti.EndEdit()
        End If

    End Sub
End Class
End Namespace
