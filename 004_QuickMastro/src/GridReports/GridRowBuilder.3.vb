' Adds one grid row, writes the same text into a column span, styles the span with the default
' fore color plus a chosen back color and alignment, then merges it.
#Region "IMPORT NAMESPACE"


Imports UC_FLEXGRID

#End Region


Namespace GridReports
Partial Module GridRowBuilder


    ''' <summary>
    ''' A column bound of -1 means the grid edge, so on a five-column grid the defaults cover
    ''' columns 0 to 4.
    ''' </summary>
    Public Sub AppendStyledRow(ByRef pG As UC_DataGridView, ByVal pVal As String, _
    Optional ByVal pAlign As _
System.Windows.Forms.DataGridViewContentAlignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft, _
    Optional ByVal pStartCol As Integer = -1, Optional ByVal pEndCol As Integer = -1, _
    Optional ByVal pColBack As System.Drawing.Color = Nothing)

        Dim A As UC_FLEXGRID.UC_DataGridView
        A = pG

        If pStartCol = -1 Then pStartCol = 0
        If pEndCol = -1 Then pEndCol = A.ColumnCount - 1

        Dim nRow As Integer
        ' Every later cell call targets the row index returned here.
        nRow = A.AddItem("", -1)

        Dim colF As Color
        Dim colB As Color
        Dim All As System.Windows.Forms.DataGridViewContentAlignment

        For i As Integer = pStartCol To pEndCol
            A.TextMatrix(nRow, i) = pVal
            A.CellFont(nRow, i, nRow, i, CInt(A.DefaultCellStyle.Font.Size)) = A.DefaultCellStyle.Font.Style
        Next

        colF = A.DefaultCellStyle.ForeColor
        colB = A.DefaultCellStyle.BackColor
        All = DataGridViewContentAlignment.MiddleLeft

        ' An omitted Color equals Color.Empty, which keeps the default back color.
        If pColBack <> Nothing Then colB = pColBack
        ' The enum converts to Boolean, so any value except NotSet (zero) replaces MiddleLeft.
        If pAlign Then All = pAlign

        A.CellFore(nRow, pStartCol, nRow, pEndCol) = colF
        A.CellBack(nRow, pStartCol, nRow, pEndCol) = colB
        A.CellAlign(nRow, pStartCol, nRow, pEndCol) = All
        ' The span is merged only after each of its cells holds the same text and style.
        A.SetMergeCells(nRow, pStartCol, pEndCol)

        A = Nothing
    End Sub


End Module

End Namespace
