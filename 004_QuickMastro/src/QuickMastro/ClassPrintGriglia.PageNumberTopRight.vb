Namespace QuickMastro
Partial Public Class ClassPrintGriglia
    ''' <summary>Whether the page number is printed at the top right, on the header line.</summary>
    Public pubShowNumPage_TopRight As Boolean = False
End Class
End Namespace
