Namespace QuickMastro
Partial Public Class ClassPrintGriglia
    ''' <summary>Header text of each grid column, by column index (the names an Excel export of the printed grid gives its columns).</summary>
    Public ReadOnly Property arrColumNames As String()
        Get
            Return prvDataGridView1.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText).ToArray()
        End Get
    End Property
    ''' <summary>Number format of each grid column, by column index.</summary>
    Public ReadOnly Property arrFormatCell As String()
        Get
            Return prvDataGridView1.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.DefaultCellStyle.Format).ToArray()
        End Get
    End Property
    ''' <summary>Printed width of each grid column (0 when hidden), by column index.</summary>
    Public ReadOnly Property arrProperties As Integer()
        Get
            Return prvDataGridView1.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) If(c.Visible, c.Width, 0)).ToArray()
        End Get
    End Property
End Class
End Namespace
