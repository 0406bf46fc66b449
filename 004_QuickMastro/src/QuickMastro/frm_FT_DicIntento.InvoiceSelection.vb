Namespace QuickMastro
''' <summary>Declarations of intent screen, the part the invoice entry (InvoiceEntry4) uses: the invoice
''' being edited, and the pick of a declaration row (columns of the declarations CSV as the invoice
''' writes it: 1 declaration id, 2 account, 4 number, 5 start date, 6 ceiling, 7 expiry, 8 invoice
''' number, 9 register, 11 invoice amount).</summary>
Partial Public Class frm_FT_DicIntento
    Public pubNumFattura As String = "", pubNumRegFattura As String = "", pubAnnoFattura As String = ""
    Public pubSelezione As Boolean
    Public pubCodConto As String = "", pubID_Dichiarazione As String = "", pubDichiarazione As String = ""
    Public pubDataIniDic As String = "", pubDataScadDic As String = "", pubImportoMaxDic As String = "", pubImportoUtilizzato As String = ""
    ''' <summary>Ids of the declarations deleted while the screen was open (this screen deletes none).</summary>
    Public pubLstDicCancellate As New List(Of String)
    Public WithEvents cmdSeleziona As New Button With {.Text = "Seleziona", .Location = New Point(680, 8), .Visible = False}

    Private Sub OnLoadAddSelect(sender As Object, e As EventArgs) Handles Me.Load
        Controls.Add(cmdSeleziona)
    End Sub

    ''' <summary>Returns the declaration of the current row; the used amount sums the invoice amounts
    ''' of that declaration's other invoices (not the one being edited).</summary>
    Private Sub OnSelectClick(sender As Object, e As EventArgs) Handles cmdSeleziona.Click
        Dim grid = flexDicIntento
        If Not pubSelezione OrElse grid.CurrentCell Is Nothing Then Exit Sub
        Dim r As Integer = grid.CurrentCell.RowIndex
        pubID_Dichiarazione = Trim(grid.TextMatrix(r, 1))
        pubCodConto = Trim(grid.TextMatrix(r, 2))
        pubDichiarazione = Trim(grid.TextMatrix(r, 4))
        pubDataIniDic = Trim(grid.TextMatrix(r, 5))
        pubImportoMaxDic = Trim(grid.TextMatrix(r, 6))
        pubDataScadDic = Trim(grid.TextMatrix(r, 7))
        Dim used As Decimal = 0
        For i As Integer = 0 To grid.RowCount - 1
            If Trim(grid.TextMatrix(i, 1)) <> pubID_Dichiarazione Then Continue For
            If Trim(grid.TextMatrix(i, 8)) = pubNumFattura AndAlso Trim(grid.TextMatrix(i, 9)) = pubNumRegFattura Then Continue For
            used += CDec(Val(grid.TextMatrix(i, 11)))
        Next
        pubImportoUtilizzato = used.ToString(Globalization.CultureInfo.InvariantCulture)
        Close()
    End Sub
End Class
End Namespace
