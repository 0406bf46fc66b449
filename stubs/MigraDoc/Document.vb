' Stand-in for the three MigraDoc members 004 uses: New Document, Document.DefaultPageSetup.Orientation and the
' Orientation values. The document is only configured by 004, never rendered.
Namespace MigraDoc.DocumentObjectModel
    Public Enum Orientation
        Portrait
        Landscape
    End Enum

    Public Class PageSetup
        Public Property Orientation As Orientation
    End Class

    Public Class Document
        Public ReadOnly Property DefaultPageSetup As New PageSetup
    End Class
End Namespace
