' Private helpers that clear a caller's grid variable.
Namespace App.Grids
Partial Module GridReferenceHelpers

    ''' <summary>
    ''' ByRef lets this clear the caller's variable, not a local copy.
    ''' </summary>
    Private Sub ClearGridViewRef(ByRef FgGenerale As UC_FLEXGRID.UC_DataGridView)
        FgGenerale = Nothing

    End Sub
    Private Sub ResetGridViewRef(ByRef fgr As UC_FLEXGRID.UC_DataGridView)
        fgr = Nothing
    End Sub

End Module
End Namespace
