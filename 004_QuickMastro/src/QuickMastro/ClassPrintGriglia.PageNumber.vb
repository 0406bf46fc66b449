Namespace QuickMastro
Partial Public Class ClassPrintGriglia
    ''' <summary>Whether the page number is printed at the bottom right (callers set it per print).</summary>
    Public pubShowNumPage_BottomRight As Boolean = True
End Class
End Namespace
