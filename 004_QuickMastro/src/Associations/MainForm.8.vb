' Draws a watermark in the bottom-right corner of FlexGrid from four characters of
' SessionState.AppState.KeyInput. The characters are rendered as bold black text on a transparent
' bitmap, then dithered so that most text pixels become semi-transparent. The finished bitmap is
' cached in _backgroundImage2 and rebuilt only when the characters differ from _statusText. Other
' handlers close _hostWindow when the form is activated, which arms Enter in the grid to call
' SetLetteraSede, and return focus to the grid after EditData.
Imports System.Drawing.Imaging

Namespace Associations
Partial Class MainForm
    Inherits Form

    Private Sub RefreshWatermark(sender As Object, c As EventArgs)
        ' Invalidating both the grid and the form and then pumping messages makes the watermark
        ' repaint at once rather than on the next natural paint.
        If Not FlexGrid.IsDisposed = True AndAlso Me.Visible = True Then
            FlexGrid.Invalidate()
            Me.Invalidate()
            Application.DoEvents()
        End If
    End Sub

    Private Sub PaintWatermark(sender As Object, e As PaintEventArgs) Handles FlexGrid.Paint
        Try
            ' Characters 7 to 10 are taken, so "ABCDEF1234" gives "1234"; a shorter KeyInput
            ' throws, and the empty Catch then skips drawing.
            Dim idcliente As String = SessionState.AppState.KeyInput.Substring(6, 4)
            Dim x As Integer
            Dim y As Integer
            ' The old bitmap is disposed before being replaced, so each rebuild releases the
            ' previous one.
            If _backgroundImage2 Is Nothing OrElse Not idcliente = _statusText Then
                _statusText = idcliente
                _backgroundImage2?.Dispose()
                Dim textImage As Image = get_image_asstesto(idcliente, New Font("Arial", 100, FontStyle.Bold), Color.Black, Color.Transparent)
                _backgroundImage2 = CreateCheckeredBitmap(CType(textImage, Bitmap))
            End If

            ' A watermark larger than the grid gives negative offsets and is clipped on the left
            ' or top.
            y = CInt(FlexGrid.Height - _backgroundImage2.Height - 0)
            x = CInt(FlexGrid.Width - _backgroundImage2.Width - 0)
            e.Graphics.DrawImage(_backgroundImage2, x, y)
        Catch ex As Exception

        End Try
    End Sub

    Private Function CreateCheckeredBitmap(source As Bitmap) As Bitmap
        Dim transparency = 2
        Dim bounds = New Rectangle(0, 0, source.Width, source.Height)
        Dim sb = source.LockBits(bounds, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        Dim new_bmp = New Bitmap(source.Width, source.Height, PixelFormat.Format32bppArgb)
        Dim db = new_bmp.LockBits(bounds, ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)

        Dim src = sb.Scan0
        Dim dest = db.Scan0

        ' Stride can include row padding, so the buffer is sized by stride rather than by width
        ' times 4.
        Dim bytes = Math.Abs(sb.Stride) * source.Height
        Dim buffer1(bytes - 1) As Byte
        Dim buffer2(bytes - 1) As Byte

        Runtime.InteropServices.Marshal.Copy(src, buffer1, 0, bytes)

        For y = 0 To source.Height - 1
            For x = 0 To source.Width - 1
                ' Format32bppArgb stores each pixel as four bytes in blue, green, red, alpha
                ' order.
                Dim index = y * sb.Stride + x * 4
                Dim blue = buffer1(index)
                Dim green = buffer1(index + 1)
                Dim red = buffer1(index + 2)
                Dim alpha = buffer1(index + 3)

                ' Fully transparent and pure white pixels are copied unchanged.
                If alpha = 0 OrElse (red = 255 AndAlso green = 255 AndAlso blue = 255) Then
                    buffer2(index) = blue
                    buffer2(index + 1) = green
                    buffer2(index + 2) = red
                    buffer2(index + 3) = alpha
                Else
                    ' With transparency 2, only the pixel at even x and even y in each 2x2 block
                    ' keeps its alpha: (0,0) stays opaque, while (1,0), (0,1) and (1,1) get alpha
                    ' 60.
                    If x Mod transparency = 0 AndAlso y Mod transparency = 0 Then
                        buffer2(index) = blue
                        buffer2(index + 1) = green
                        buffer2(index + 2) = red
                        buffer2(index + 3) = alpha
                    Else

                        buffer2(index) = blue
                        buffer2(index + 1) = green
                        buffer2(index + 2) = red
                        buffer2(index + 3) = 60
                    End If

                End If

            Next
        Next

        Runtime.InteropServices.Marshal.Copy(buffer2, 0, dest, bytes)

        source.UnlockBits(sb)
        new_bmp.UnlockBits(db)

        Return new_bmp
    End Function

    Private Function get_image_asstesto(text As String, fnt As Font, TextColor As Color, BackColor As Color) As Image
        Dim img As Image = New Bitmap(1, 1)
        Dim draw As Graphics = Graphics.FromImage(img)
        Dim textsize As SizeF = draw.MeasureString(text, fnt)
        img.Dispose()
        draw.Dispose()

        ' The measured size is converted to whole pixels by CInt, which rounds.
        img = New Bitmap(CInt(textsize.Width), CInt(textsize.Height))
        draw = Graphics.FromImage(img)
        draw.Clear(BackColor)

        Dim textBrush As Brush = New SolidBrush(TextColor)
        draw.DrawString(text, fnt, textBrush, 0, 0)
        draw.Save()

        textBrush.Dispose()
        draw.Dispose()

        Return img

    End Function

    Private Sub FocusGridOnClick(ByVal a As Object, ByVal c As _
 System.Windows.Forms.MouseEventArgs) Handles cmdData.ClickButtonArea
        EditData()
        Me.FlexGrid.Focus()

    End Sub

    Private Sub CloseHostWindow(ByVal a As Object, ByVal c As EventArgs) Handles MyBase.Activated
        ' Value 77 marks that activation has happened, and OnKeyDownEnter checks for it; an
        ' exception from Close, including a Nothing _hostWindow, is ignored.
        _exitState = 77
        Try
            _hostWindow.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnKeyDownEnter(ByVal a As Object, ByVal c As KeyEventArgs) Handles FlexGrid.KeyDown
        ' Keys.Enter and Keys.Return have the same value, so either test matches the same key.
        If (c.KeyCode = Keys.Enter Or c.KeyCode = Keys.Return) And _exitState = 77 Then
            SetLetteraSede()
            Exit Sub
        End If
    End Sub

    Private Sub IgnoreMouseEvent(ByVal a As Object, ByVal c As _
        System.Windows.Forms.MouseEventArgs) Handles cmdRipristino.ClickButtonArea

    End Sub

    Private Sub IgnoreClosing(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs)


    End Sub

    Private Sub OnTimerTick(a As Object, c As EventArgs) Handles RefreshTimer.Tick
        ' Stopping on the first tick makes the timer fire once per Start.
        RefreshTimer.Stop()
    End Sub

End Class
End Namespace
