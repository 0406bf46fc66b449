Namespace QuickMastro
Partial Public Class ClassPrintGriglia
    Private _headerMiddleAlign As StringAlignment = StringAlignment.Center
    Private _headerMoved As Boolean

    ''' <summary>Where the middle header is printed: Center (default) in the middle; Near prints it at the left
    ''' margin (in the left header's place, when that is empty) for the whole print run.</summary>
    Public Property pubHeaderMiddle_Align As StringAlignment
        Get
            Return _headerMiddleAlign
        End Get
        Set(value As StringAlignment)
            If _headerMiddleAlign = StringAlignment.Center AndAlso value <> StringAlignment.Center Then
                AddHandler PrintDocument1.BeginPrint, AddressOf AlignHeaderMiddle
                AddHandler PrintDocument1.EndPrint, AddressOf RestoreHeaderMiddle
            End If
            _headerMiddleAlign = value
        End Set
    End Property

    Private Sub AlignHeaderMiddle(sender As Object, e As Printing.PrintEventArgs)
        _headerMoved = _headerMiddleAlign = StringAlignment.Near AndAlso pubHeaderLeft = ""
        If _headerMoved Then pubHeaderLeft = pubHeaderMiddle : pubHeaderMiddle = ""
    End Sub

    Private Sub RestoreHeaderMiddle(sender As Object, e As Printing.PrintEventArgs)
        If _headerMoved Then pubHeaderMiddle = pubHeaderLeft : pubHeaderLeft = ""
        _headerMoved = False
    End Sub
End Class
End Namespace
