Namespace Invoicing10
''' <summary>
''' Breaks the invoice grid turns into row breaks when a description cell is split: a form feed
''' (page marker) in pasted text starts a new row like a typed line break.
''' </summary>
Friend Module TextMarkers
    Public Const PageMarker As String = vbFormFeed
    Public Const PageBreak As String = vbCrLf
End Module
End Namespace
