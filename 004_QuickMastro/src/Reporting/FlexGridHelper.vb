Namespace Reporting
Partial Module FlexGridHelper

#Region "Private Variables"
    Private _pendingBalance As Decimal
    Private _reserveBalance As Decimal
    Private Section1Count As Int32
    Private Section2Count As Int32
    Private Section3Count As Int32
    Private _columnIndex As Int32
    Private _firstPassStarted As Int32
    Private _firstColumnFull As Int32
    Private _selectedRow As Int32
    Private _auxIndex As Int32
    Private FirstAmount As Decimal
    Private Section1Fee As Decimal
    Private SecondAmount As Decimal
    Private Section2Fee As Decimal
    Private Section3Amount As Decimal
    Private Section3Fee As Decimal
    Private Const vb9 As String = vbTab
#End Region

    Private Sub ResetGridReference(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
        PassGridReference(grid)
    End Sub

    Private Sub PassGridReference(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
    End Sub

    Private Sub ClearGridLocal(ByRef grid As UC_FLEXGRID.UC_DataGridView)
        Dim localGrid As UC_FLEXGRID.UC_DataGridView = grid
        localGrid = Nothing
    End Sub

    ''' <summary>
    ''' selectedIndex defaults to -1. It and the ByRef grid go unchanged to whichever loader runs.
    ''' </summary>
    Public Sub ExportGridData(ByRef grid As UC_FLEXGRID.UC_DataGridView, sourceText As String, modeValue As Int16, extraText As String, firstFlag As Boolean, secondFlag As Boolean, Optional ByVal selectedIndex As Integer = -1)
        ' These three session values are cleared before either loader runs, so both paths start
        ' from empty text and IsPrepaid False.
        SessionState.AppState.LastSyncText = ""
        SessionState.AppState.ServerVersion = ""
        SessionState.AppState.IsPrepaid = False
        ' Or evaluates both flags without short-circuiting. The secure or locked-report loader
        ' runs when either flag is True, and the standard loader runs only when both are False.
        If SessionState.AppState.IsSecureMode Or SessionState.AppState.IsReportLocked Then
            PopulateGrid(grid, sourceText, modeValue, extraText, firstFlag, secondFlag, selectedIndex)
        Else
            LoadGridRows(grid, sourceText, modeValue, extraText, firstFlag, secondFlag, selectedIndex)
        End If
    End Sub

End Module
End Namespace
