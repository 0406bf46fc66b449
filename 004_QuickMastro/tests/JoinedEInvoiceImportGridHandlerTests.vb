Imports System.Windows.Forms
Imports UC_FLEXGRID

' Orphan handlers: the e-invoice import's set-up grids, joined to their grids'
' events. The form is created as Accounting2.MainForm's import entry does (New) and shown; each test then
' gives it a grid of its own.
<Collection("AppState")>
Public Class JoinedEInvoiceImportGridHandlerTests

    Private Shared Function Grid(f As Form, cols As Integer, rows As Integer) As UC_DataGridView
        Dim g As New UC_DataGridView With {.Cols = cols, .RowCount = rows}
        f.Controls.Add(g)
        Return g
    End Function

    ' Payment-mode accounts: an account code emptied in the grid marks its description "#".
    <Fact>
    Public Sub PaymentModeGridMarksAnEmptiedCode()
        Dim f As New QuickMastro.frm_FTE_Import_FTELE_XML
        Try
            CoreTests.RunEntry(AddressOf f.Show, Function(x) False) ' its Load's messages on the accounts not yet set
            Dim g = Grid(f, 3, 2)
            g.TextMatrix(0, 1) = "4010" : g.TextMatrix(0, 2) = "Banca"
            f.gridModPag = g
            g.Rows(0).Cells(1).Value = "" ' as an edit that clears the cell commits it
            Assert.Equal("#", g.TextMatrix(0, 2))
        Finally
            f.Dispose()
        End Try
    End Sub

    ' Cost accounts per VAT rate: only the code columns (1, 3, 5, 7) open for editing; the
    ' descriptions the lookup writes do not.
    <Fact>
    Public Sub CostGridOpensOnlyCodeColumnsForEditing()
        Dim f As New QuickMastro.frm_FTE_Import_FTELE_XML
        Try
            CoreTests.RunEntry(AddressOf f.Show, Function(x) False)
            f.gridAliqCosti = Grid(f, 9, 1)
            f.gridAliqCosti.CurrentCell = f.gridAliqCosti.Rows(0).Cells(2)
            Assert.False(f.gridAliqCosti.BeginEdit(False))
            f.gridAliqCosti.CurrentCell = f.gridAliqCosti.Rows(0).Cells(3)
            Assert.True(f.gridAliqCosti.BeginEdit(False))
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
