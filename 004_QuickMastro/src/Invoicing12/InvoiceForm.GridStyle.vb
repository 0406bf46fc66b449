Namespace Invoicing12
Partial Friend Class InvoiceForm
    ''' <summary>The main window's grid settings this form reads (declared nowhere): the face is the Windows Forms
    ''' default (as Invoicing6's grids), and the weight column is shown.</summary>
    Private NotInheritable Class MainForm
        Public Shared ReadOnly FontWeb As String = Control.DefaultFont.Name
        Public Shared HideGrid As Boolean = False
    End Class

    ''' <summary>Grid look shared by the form's grids, on the grid's own SetGridStyle: font size in points and
    ''' row height so that the given number of rows fits below the header.</summary>
    Private Sub ApplyDataGridViewStyle(grid As UC_FLEXGRID.UC_DataGridView, fontSize As Single, visibleRows As Integer)
        grid.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd
        grid.DefaultCellStyle.Font = New Font(MainForm.FontWeb, fontSize)
        If visibleRows > 0 AndAlso grid.Height > grid.ColumnHeadersHeight Then grid.RowTemplate.Height = Math.Max(16, (grid.Height - grid.ColumnHeadersHeight) \ visibleRows)
    End Sub

    ''' <summary>Alternate-row look (True) or the plain one.</summary>
    Private Sub ApplyDataGridViewStyleFlex(grid As UC_FLEXGRID.UC_DataGridView, alternate As Boolean)
        grid.SetGridStyle = If(alternate, UC_FLEXGRID.UC_DataGridView.GridStyle.SingleAlternato, UC_FLEXGRID.UC_DataGridView.GridStyle.SingleStd)
    End Sub
End Class
End Namespace
