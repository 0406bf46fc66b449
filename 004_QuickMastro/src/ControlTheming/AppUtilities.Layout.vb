Imports System.IO

Namespace ControlTheming
Partial Module AppUtilities
    ''' <summary>
    ''' True when the colour is dark: its perceived brightness (sqrt of .299 R² + .587 G² + .114 B²)
    ''' is below level. Callers then switch text to white (level 175 throughout the program).
    ''' </summary>
    Public Function IsDarkColor(c As Color, level As Integer) As Boolean
        Return Math.Sqrt(0.299 * c.R * c.R + 0.587 * c.G * c.G + 0.114 * c.B * c.B) < level
    End Function

    ''' <summary>
    ''' Places a form. With center True it is centred on its owner (or the screen's working area)
    ''' and kept inside the screen; otherwise its top-left corner goes to (x, y). Returns its bounds.
    ''' </summary>
    Public Function PositionForm(f As Form, x As Integer, y As Integer, center As Boolean) As Rectangle
        Dim area As Rectangle = Screen.FromControl(f).WorkingArea
        If center Then
            Dim around As Rectangle = If(f.Owner IsNot Nothing, f.Owner.Bounds, area)
            x = around.Left + (around.Width - f.Width) \ 2
            y = around.Top + (around.Height - f.Height) \ 2
        End If
        f.StartPosition = FormStartPosition.Manual
        f.Location = New Point(Math.Max(area.Left, Math.Min(x, area.Right - f.Width)), Math.Max(area.Top, Math.Min(y, area.Bottom - f.Height)))
        Return f.Bounds
    End Function

    ''' <summary>Empties the program's temporary folder (AppState.TempPath) before it quits.</summary>
    Public Sub ClearFolder()
        Dim folder As String = SessionState.AppState.TempPath
        If String.IsNullOrEmpty(folder) OrElse Not Directory.Exists(folder) Then Return
        For Each f As String In Directory.GetFiles(folder)
            Try
                File.Delete(f)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A copy of the image whose background pixels (those of the colour "from", or of the top-left
    ''' pixel when "from" is empty) take the colour "into", e.g. a logo set on the form's colour.
    ''' </summary>
    Public Function RecolorImagePixels(img As Image, into As Color, from As Color) As Image
        If img Is Nothing Then Return Nothing
        Dim bmp As New Bitmap(img)
        If from.IsEmpty Then from = bmp.GetPixel(0, 0)
        For y As Integer = 0 To bmp.Height - 1
            For x As Integer = 0 To bmp.Width - 1
                If bmp.GetPixel(x, y).ToArgb = from.ToArgb Then bmp.SetPixel(x, y, into)
            Next
        Next
        Return bmp
    End Function
End Module
End Namespace
