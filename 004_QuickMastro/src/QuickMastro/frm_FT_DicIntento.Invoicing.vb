Imports UC_FLEXGRID

Namespace QuickMastro
''' <summary>Declarations of intent screen, the part its account-card callers use: the account filter
''' (code, description labels) and the declarations grid that LoadData fills from the declarations CSV.</summary>
Partial Public Class frm_FT_DicIntento
    Public WithEvents txtContoCliente As New TextBox With {.Location = New Point(12, 12), .Width = 90}
    Public WithEvents lblDeskConto As New Label With {.Location = New Point(110, 15), .AutoSize = True}
    Public WithEvents lblDeskContoFiltro As New Label With {.Location = New Point(12, 40), .AutoSize = True}
    Public WithEvents flexDicIntento As New UC_DataGridView With {.Location = New Point(12, 65), .Size = New Size(760, 360)}

    Public Sub New()
        ClientSize = New Size(784, 437)
        Controls.AddRange(New Control() {txtContoCliente, lblDeskConto, lblDeskContoFiltro, flexDicIntento})
    End Sub

    ''' <summary>Lays out the grid and loads the declarations file; with an account code in the filter only
    ''' that account's rows (client code in column 8) stay visible.</summary>
    Public Sub LoadData(grid As UC_DataGridView)
        SetGriglia(grid)
        If Not IO.File.Exists(SessionState.AppState.LastOperatorNote) Then Exit Sub
        grid.LoadGridContentCSV(SessionState.AppState.LastOperatorNote, Resources2.StringTable.GetString2(103478), Resources2.StringTable.GetString2(1956))
        grid.ColumnCount = 12
        Dim account As String = Trim(txtContoCliente.Text)
        If account = "" Then Exit Sub
        For i As Integer = 0 To grid.RowCount - 1
            grid.RowHidden(i) = Trim(grid.TextMatrix(i, 8)) <> account
        Next
    End Sub
End Class
End Namespace
