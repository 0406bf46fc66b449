' Stand-in for the outside CButtonLib library: CButtonLib.CButton, a Button drawn as a rounded box (Corners radii)
' filled with ColorFillSolid, lightened or darkened by DimFactorHover/DimFactorClick while hovered/pressed, with a
' BorderColor border, Image and SideImage at their alignments and sizes (text kept clear of the SideImage unless
' SideImageBehindText), Text within TextMargin (with TextShadow) and a focus mark per ShowFocus.
' Every click (mouse, keyboard, PerformClick) raises Click, then ClickButtonArea.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace CButtonLib
    ' Colours and their positions (0..1) of a blend; kept as set.
    Public Class cBlendItems
        Public Property iColor As Color() = {Color.White, Color.White}
        Public Property iPoint As Single() = {0.0F, 1.0F}
    End Class

    Public Class CButton
        Inherits Button

        ''' <summary>
        ''' Only Solid exists here and painting always fills with ColorFillSolid, so ColorFillBlend
        ''' never shows; CButtonLib also has gradient fill types that paint the colours and
        ''' positions of ColorFillBlend.
        ''' </summary>
        Public Enum eFillType : Solid : End Enum
        Public Enum eFocus : None : Border : Dotted : End Enum

        ' Corner radii in pixels; All sets the four at once.
        Public Class CornersProperty
            Public Property UpperLeft As Short
            Public Property UpperRight As Short
            Public Property LowerLeft As Short
            Public Property LowerRight As Short
            Public Property All As Short
                Get
                    Return If(UpperLeft = UpperRight AndAlso UpperLeft = LowerLeft AndAlso UpperLeft = LowerRight, UpperLeft, -1S)
                End Get
                Set(value As Short)
                    UpperLeft = value : UpperRight = value : LowerLeft = value : LowerRight = value
                End Set
            End Property
        End Class

        Private _hover, _down As Boolean

        Public Event ClickButtonArea(sender As Object, e As MouseEventArgs)

        Public ReadOnly Property Corners As New CornersProperty
        Public Property BorderColor As Color = Color.Black
        Public Property BorderShow As Boolean = True
        Public Property ColorFillBlend As New cBlendItems
        Public Property ColorFillSolid As Color = SystemColors.Control
        Public Property DesignerSelected As Boolean
        Public Property DimFactorClick As Integer = -25
        Public Property DimFactorHover As Integer = 25
        Public Property FillType As eFillType
        Public Property ImageSize As Size = New Size(16, 16)
        Public Property ShowFocus As eFocus = eFocus.Dotted
        Public Property SideImage As Image
        Public Property SideImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property SideImageBehindText As Boolean = True
        Public Property SideImageSize As Size = New Size(16, 16)
        Public Property TextMargin As Padding = New Padding(2)
        Public Property TextShadow As Color = Color.Transparent
        Public Property TextShadowShow As Boolean

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim p = PointToClient(Cursor.Position)
            RaiseEvent ClickButtonArea(Me, If(TryCast(e, MouseEventArgs), New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)))
        End Sub

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            _hover = True : Invalidate() : MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            _hover = False : _down = False : Invalidate() : MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _down = e.Button = MouseButtons.Left : Invalidate() : MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _down = False : Invalidate() : MyBase.OnMouseUp(e)
        End Sub

        Private Shared Function Shade(c As Color, f As Integer) As Color
            Dim s = Function(v As Integer) Math.Max(0, Math.Min(255, v + f))
            Return Color.FromArgb(c.A, s(c.R), s(c.G), s(c.B))
        End Function

        ' Where a box of size sz sits inside r for the given alignment.
        Private Shared Function Place(r As Rectangle, sz As Size, a As ContentAlignment) As Rectangle
            Dim n = CInt(Math.Log(CInt(a), 2))   ' 0..10: Top/Middle/Bottom x Left/Center/Right, in steps of 4
            Dim col = n Mod 4, row = n \ 4
            Return New Rectangle(r.X + col * (r.Width - sz.Width) \ 2, r.Y + row * (r.Height - sz.Height) \ 2, sz.Width, sz.Height)
        End Function

        Private Function Outline(r As Rectangle) As GraphicsPath
            Dim p As New GraphicsPath
            Dim arc = Sub(x As Integer, y As Integer, d As Integer, a As Single)
                          If d > 0 Then p.AddArc(x, y, d, d, a, 90) Else p.AddLine(x, y, x, y)
                      End Sub
            Dim ul = Corners.UpperLeft * 2, ur = Corners.UpperRight * 2, lr = Corners.LowerRight * 2, ll = Corners.LowerLeft * 2
            arc(r.X, r.Y, ul, 180)
            arc(r.Right - ur, r.Y, ur, 270)
            arc(r.Right - lr, r.Bottom - lr, lr, 0)
            arc(r.X, r.Bottom - ll, ll, 90)
            p.CloseFigure()
            Return p
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim r As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim fill = If(Not Enabled, Shade(ColorFillSolid, -40), If(_down, Shade(ColorFillSolid, DimFactorClick), If(_hover, Shade(ColorFillSolid, DimFactorHover), ColorFillSolid)))
            Using path = Outline(r), br As New SolidBrush(fill), pen As New Pen(BorderColor)
                g.FillPath(br, path)
                If BorderShow Then g.DrawPath(pen, path)
            End Using
            Dim inner = New Rectangle(r.X + TextMargin.Left, r.Y + TextMargin.Top, r.Width - TextMargin.Horizontal, r.Height - TextMargin.Vertical)
            If SideImage IsNot Nothing Then
                Dim sr = Place(inner, SideImageSize, SideImageAlign)
                g.DrawImage(SideImage, sr)
                If Not SideImageBehindText AndAlso sr.Left - inner.Left < inner.Right - sr.Right Then inner = Rectangle.FromLTRB(sr.Right + 2, inner.Top, inner.Right, inner.Bottom)
                If Not SideImageBehindText AndAlso sr.Left - inner.Left > inner.Right - sr.Right Then inner = Rectangle.FromLTRB(inner.Left, inner.Top, sr.Left - 2, inner.Bottom)
            End If
            Dim img = If(Image, If(ImageList IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < ImageList.Images.Count, ImageList.Images(ImageIndex), Nothing))
            If img IsNot Nothing Then
                Dim ir = Place(inner, ImageSize, ImageAlign)
                g.DrawImage(img, ir)
                If TextImageRelation = TextImageRelation.ImageBeforeText Then inner = Rectangle.FromLTRB(ir.Right + 2, inner.Top, inner.Right, inner.Bottom)
                If TextImageRelation = TextImageRelation.TextBeforeImage Then inner = Rectangle.FromLTRB(inner.Left, inner.Top, ir.Left - 2, inner.Bottom)
            End If
            Dim flags = TextFormatFlags.WordBreak Or TextFormatFlags.EndEllipsis Or
                If(CInt(TextAlign) And &H111, TextFormatFlags.Left, If(CInt(TextAlign) And &H222, TextFormatFlags.HorizontalCenter, TextFormatFlags.Right)) Or
                If(CInt(TextAlign) And &H7, TextFormatFlags.Top, If(CInt(TextAlign) And &H70, TextFormatFlags.VerticalCenter, TextFormatFlags.Bottom))
            If TextShadowShow Then TextRenderer.DrawText(g, Text, Font, New Rectangle(inner.X + 1, inner.Y + 1, inner.Width, inner.Height), TextShadow, flags)
            TextRenderer.DrawText(g, Text, Font, inner, If(Enabled, ForeColor, SystemColors.GrayText), flags)
            If Focused AndAlso ShowFocusCues Then
                If ShowFocus = eFocus.Dotted Then ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -3, -3))
                If ShowFocus = eFocus.Border Then ControlPaint.DrawBorder(g, Rectangle.Inflate(r, -2, -2), ForeColor, ButtonBorderStyle.Solid)
            End If
        End Sub
    End Class
End Namespace
