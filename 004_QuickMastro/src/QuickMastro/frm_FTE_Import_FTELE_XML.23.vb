' Three account grids on this import form follow one pattern, in which columns 1, 3, 5 and 7 hold
' codes and the column to the right of each holds that code's description. When a code cell
' changes, the handler passes the code through shared session-state fields to a lookup form. The
' lookup may show its dialog, and the resolved code and description are written back into the row.
' The costs and revenues grids cancel editing everywhere except the code columns, and column 0 is
' kept trimmed and upper-case.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    Private Sub GridAliqCostiCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridAliqCosti.CellValueChanged
        Dim lColumn As Integer = e.ColumnIndex
        Dim lRow As Integer = e.RowIndex

        ' The value is written back only when normalising changes it, so a second change event on
        ' the same cell finds nothing left to change.
        If e.ColumnIndex = 0 Then
            Dim sTmp As String = gridAliqCosti.TextMatrix(lRow, 0).ToUpper.Trim
            If gridAliqCosti.TextMatrix(lRow, 0) <> sTmp Then gridAliqCosti.TextMatrix(lRow, 0) = sTmp
        End If

        ' Only the code columns trigger a lookup. For example, an edit in column 5 reads column 5
        ' and fills in column 6.
        If lColumn = 1 Or lColumn = 3 Or lColumn = 5 Or lColumn = 7 Then

            If gridAliqCosti.TextMatrix(lRow, lColumn).ToUpper.Trim <> "" Then
                EditCostiCell(gridAliqCosti, lRow, lColumn)

            Else
                ' An empty code does not run a lookup; the description column is reset to a fixed
                ' resource string instead.
                gridAliqCosti.TextMatrix(lRow, lColumn + 1) = Resources2.StringTable.GetString2(480)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the code in cell (lRow, lColumn) and writes its description to column lColumn + 1.
    ''' The session fields are set before the lookup, and the lookup's result is read back from
    ''' CurrentCode and CurrentDescription after the form is closed.
    ''' </summary>
    Private Sub EditCostiCell(ByRef GridX As UC_FLEXGRID.UC_DataGridView, ByVal lRow As Long, ByVal lColumn As Long)
        Dim myForm As New AccountLookup.AccountLookupForm
        Dim strTesto As String = GridX.TextMatrix(lRow, lColumn).Trim.ToUpper

        SessionState.AppState.FindWord = False
        SessionState.AppState.CurrentCode = strTesto
        SessionState.AppState.KeyFind = ""
        SessionState.AppState.Where = ""
        SessionState.AppState.Tabella = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.Campo1 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.Tabella = Resources2.StringTable.GetString2(16802)

        ' The dialog opens only when LookupItemCode returns an empty string and CurrentDescription
        ' equals one specific resource string. In every other case the values already in session
        ' state are used.
        If myForm.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                myForm.ShowDialog(Me)
            End If
        End If

        myForm.Close()
        myForm.Dispose()

        ' Trailing spaces are trimmed before the description is shown in the grid.
        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd

        ' The code cell is written only when the resolved code differs, which avoids a redundant
        ' update that would raise another change event.
        If GridX.TextMatrix(lRow, lColumn) <> SessionState.AppState.CurrentCode Then GridX.TextMatrix(lRow, lColumn) = SessionState.AppState.CurrentCode
        GridX.TextMatrix(lRow, lColumn + 1) = SessionState.AppState.CurrentDescription
    End Sub

    ''' <summary>
    ''' Cancelling here means column 0 and the description columns cannot be typed into. They change
    ''' only through the handlers above.
    ''' </summary>
    Private Sub CancelCostiCellEditing(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridAliqCosti.CellBeginEdit
        If Not e.ColumnIndex = 1 And Not e.ColumnIndex = 3 And Not e.ColumnIndex = 5 And Not e.ColumnIndex = 7 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub GridAliqRicaviCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridAliqRicavi.CellValueChanged
        Dim lColumn As Integer = e.ColumnIndex
        Dim lRow As Integer = e.RowIndex

        If e.ColumnIndex = 0 Then
            Dim sTmp As String = gridAliqRicavi.TextMatrix(lRow, 0).ToUpper.Trim
            If gridAliqRicavi.TextMatrix(lRow, 0) <> sTmp Then gridAliqRicavi.TextMatrix(lRow, 0) = sTmp
        End If

        If lColumn = 1 Or lColumn = 3 Or lColumn = 5 Or lColumn = 7 Then

            If gridAliqRicavi.TextMatrix(lRow, lColumn).ToUpper.Trim <> "" Then
                EditAliquotaCell(gridAliqRicavi, lRow, lColumn)

            Else
                gridAliqRicavi.TextMatrix(lRow, lColumn + 1) = Resources2.StringTable.GetString2(480)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Identical to EditCostiCell except for the Campo1 resource value. Both revenue grids use it.
    ''' </summary>
    Private Sub EditAliquotaCell(ByRef GridX As UC_FLEXGRID.UC_DataGridView, ByVal lRow As Long, ByVal lColumn As Long)
        Dim myForm As New AccountLookup.AccountLookupForm
        Dim strTesto As String = GridX.TextMatrix(lRow, lColumn).Trim.ToUpper

        SessionState.AppState.FindWord = False
        SessionState.AppState.CurrentCode = strTesto
        SessionState.AppState.KeyFind = ""
        SessionState.AppState.Where = ""
        SessionState.AppState.Tabella = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.Campo1 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.Tabella = Resources2.StringTable.GetString2(16802)

        If myForm.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                myForm.ShowDialog(Me)
            End If
        End If

        myForm.Close()
        myForm.Dispose()

        SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd

        If GridX.TextMatrix(lRow, lColumn) <> SessionState.AppState.CurrentCode Then GridX.TextMatrix(lRow, lColumn) = SessionState.AppState.CurrentCode
        GridX.TextMatrix(lRow, lColumn + 1) = SessionState.AppState.CurrentDescription
    End Sub

    Private Sub CancelRicaviCellEditing(sender As Object, e As DataGridViewCellCancelEventArgs) Handles gridAliqRicavi.CellBeginEdit
        If Not e.ColumnIndex = 1 And Not e.ColumnIndex = 3 And Not e.ColumnIndex = 5 And Not e.ColumnIndex = 7 Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Follows the same rules as the revenues grid handler and shares EditAliquotaCell with it.
    ''' </summary>
    Private Sub GridAliqRicaviCOCellChanged(sender As Object, e As DataGridViewCellEventArgs) Handles gridAliqRicaviCO.CellValueChanged
        Dim lColumn As Integer = e.ColumnIndex
        Dim lRow As Integer = e.RowIndex

        If e.ColumnIndex = 0 Then
            Dim sTmp As String = gridAliqRicaviCO.TextMatrix(lRow, 0).ToUpper.Trim
            If gridAliqRicaviCO.TextMatrix(lRow, 0) <> sTmp Then gridAliqRicaviCO.TextMatrix(lRow, 0) = sTmp
        End If

        If lColumn = 1 Or lColumn = 3 Or lColumn = 5 Or lColumn = 7 Then

            If gridAliqRicaviCO.TextMatrix(lRow, lColumn).ToUpper.Trim <> "" Then
                EditAliquotaCell(gridAliqRicaviCO, lRow, lColumn)

            Else
                gridAliqRicaviCO.TextMatrix(lRow, lColumn + 1) = Resources2.StringTable.GetString2(480)

            End If
        End If
    End Sub
End Class
End Namespace
