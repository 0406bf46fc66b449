Namespace QuickMastro
Partial Public Class ClassPrintGriglia
    ''' <summary>Where the middle header is printed: Near at the left margin, Center (default) centred, Far at the right.</summary>
    Public pubHeaderMiddle_Align As StringAlignment = StringAlignment.Center
End Class
End Namespace
