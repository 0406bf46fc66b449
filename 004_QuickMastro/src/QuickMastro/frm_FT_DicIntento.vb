Imports UC_FLEXGRID

Namespace QuickMastro
''' <summary>
''' Declarations of intent screen (missing from the first commit): only what the built callers use.
''' SetGriglia lays out the 12 columns of the declarations CSV (code, client reference, counterpart
''' ... client, line and application codes, amount) before a grid loads or fills it.
''' </summary>
Partial Public Class frm_FT_DicIntento
    Inherits Form

    Public Sub SetGriglia(grid As UC_DataGridView)
        grid.ColumnCount = 12
    End Sub
End Class
End Namespace
