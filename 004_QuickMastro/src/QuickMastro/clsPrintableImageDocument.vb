' Written from its callers (print preview of layouts, model registration): a document printed into
' page images. Each page is a bitmap of pubPrinterWidth x pubPrinterHeight pixels kept in
' pubImages(1 .. pubTotImages); text and pictures are drawn on the current page at CurrentX/CurrentY.
Namespace QuickMastro
Public Class clsPrintableImageDocument
    Public Enum Orientamento
        Portrait
        Landscape
    End Enum
    Public Enum DimensioneImage
        ''' <summary>Drawn at its own size.</summary>
        Original
        ''' <summary>Scaled down, keeping its proportions, to fit the page inside the margins.</summary>
        Stretch
    End Enum

    Public pubImages(0) As Image
    Public PrinterName As String = ""
    Public Orientation As Orientamento = Orientamento.Portrait
    Public pubPrinterWidth As Double = 827
    Public pubPrinterHeight As Double = 1169
    Public MarginLeft, MarginTop, MarginRight, MarginBottom As Integer
    Public CurrentX, CurrentY As Double
    Public Font As New Font("Arial", 10)
    Private _page As Graphics

    Public ReadOnly Property pubTotImages As Integer
        Get
            Return pubImages.Length - 1
        End Get
    End Property

    ''' <summary>Starts the document with its first page; returns that page's drawing surface.</summary>
    Public Function StartDoc() As Graphics
        EndDoc()
        ReDim pubImages(0)
        Return NewPage()
    End Function

    ''' <summary>Adds a blank page (turned for Landscape) and goes to its top-left corner.</summary>
    Public Function NewPage() As Graphics
        If _page IsNot Nothing Then _page.Dispose()
        Dim w As Integer = CInt(pubPrinterWidth), h As Integer = CInt(pubPrinterHeight)
        If Orientation = Orientamento.Landscape Then Dim t As Integer = w : w = h : h = t
        Dim bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
        ReDim Preserve pubImages(pubImages.Length)
        pubImages(pubImages.Length - 1) = bmp
        _page = Graphics.FromImage(bmp)
        _page.Clear(Color.White)
        CurrentX = 0 : CurrentY = 0
        Return _page
    End Function

    ''' <summary>Writes one line of text at CurrentX/CurrentY (inside the margins) and moves CurrentY below it.</summary>
    Public Sub setText(text As String)
        If _page Is Nothing Then NewPage()
        _page.DrawString(text, Font, Brushes.Black, CSng(MarginLeft + CurrentX), CSng(MarginTop + CurrentY), StringFormat.GenericTypographic)
        CurrentY += _page.MeasureString(If(text = "", " ", text), Font).Height
    End Sub

    ''' <summary>Draws img with its top-left corner at (left, top); width and height give back the size drawn.</summary>
    Public Sub DrawPicture(img As Image, left As Long, top As Long, size As DimensioneImage, ByRef width As Double, ByRef height As Double)
        If _page Is Nothing Then NewPage()
        width = img.Width : height = img.Height
        If size = DimensioneImage.Stretch Then
            Dim page As Bitmap = CType(pubImages(pubTotImages), Bitmap)
            Dim k As Double = Math.Min((page.Width - MarginLeft - MarginRight) / width, (page.Height - MarginTop - MarginBottom) / height)
            If k < 1 Then width *= k : height *= k
        End If
        _page.DrawImage(img, CSng(MarginLeft + left), CSng(MarginTop + top), CSng(width), CSng(height))
    End Sub

    ''' <summary>Ends the document: the pages stay in pubImages.</summary>
    Public Sub EndDoc()
        If _page IsNot Nothing Then _page.Dispose()
        _page = Nothing
    End Sub
End Class
End Namespace
