Namespace ControlTheming
Partial Module AppUtilities
    ''' <summary>
    ''' A copy of img scaled to fit inside maxWidth x maxHeight with its aspect ratio kept (a page
    ''' image printed inside the margins). The caller owns the returned bitmap.
    ''' </summary>
    Public Function ResizeImage(ByVal img As Image, ByVal maxWidth As Integer, ByVal maxHeight As Integer) As Image
        Dim scale As Double = Math.Min(maxWidth / img.Width, maxHeight / img.Height)
        Dim w As Integer = Math.Max(1, CInt(img.Width * scale)), h As Integer = Math.Max(1, CInt(img.Height * scale))
        Dim result As New Bitmap(w, h)
        Using g As Graphics = Graphics.FromImage(result)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(img, 0, 0, w, h)
        End Using
        Return result
    End Function
End Module
End Namespace
