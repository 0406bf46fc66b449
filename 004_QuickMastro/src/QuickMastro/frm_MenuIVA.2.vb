Imports System.Drawing.Text
Namespace QuickMastro
Partial Public Class frm_MenuIVA
    Inherits Form

    Sub New()
        pubIsFromMenu = False
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Init()
    End Sub

    ''' <summary>
    ''' Paints the border and caption of the four listed group boxes; GB_SEMPLIFICATA is not in the
    ''' list and keeps its default drawing.
    ''' </summary>
    Private Sub DrawGroupBoxCaption(sender As Object, e As PaintEventArgs) Handles GroupBox6.Paint, GB_REGIVAORD.Paint, GroupBoxIVA.Paint, GroupBox1.Paint
        Dim txt As String = DirectCast(sender, GroupBox).Text
        Dim fnt As Font = DirectCast(sender, GroupBox).Font
        Dim fnt2 As Font = New Font(fnt.FontFamily, fnt.Size, FontStyle.Italic)
        Dim bkColor As Color = DirectCast(sender, GroupBox).BackColor

        Dim br As Brush = New SolidBrush(Color.Black)
        Dim pn As Pen = New Pen(Color.Black)

        ' Text starts five pixels from the left edge
        Dim pt As Point = New Point(5, 0)

        ' Get GroupBox Rectangle and adjust to accomodate the text
        Dim r As Rectangle = DirectCast(sender, GroupBox).ClientRectangle
        ' Drops the top edge 8 pixels so the border runs behind the caption line; the height
        ' shrinks by the same amount to keep the bottom edge inside.
        r.Y += 8
        r.Height -= 8

        ' The caption is measured with the upright font, so the cleared area follows that width,
        ' not the italic one.
        Dim sz As SizeF = e.Graphics.MeasureString(txt, fnt, Me.Width)
        ' For a caption measuring 60 by 15 this gives a rectangle at (2, 3) sized 64 by 15.
        Dim rClearBack As Rectangle = New Rectangle(r.X + 2, r.Y - 5, CInt(sz.Width + 4), CInt(sz.Height))

        ' Draw GroupBox's rectangle, with the text

        e.Graphics.TextRenderingHint = TextRenderingHint.AntiAlias
        ControlPaint.DrawBorder(e.Graphics, r, Color.DarkGray, ButtonBorderStyle.Solid)
        ' Must come after the border so the caption area hides the line drawn through it.
        Using bkBr As Brush = New SolidBrush(bkColor)
            e.Graphics.FillRectangle(bkBr, rClearBack)
        End Using
        e.Graphics.DrawString(txt, fnt2, br, pt, StringFormat.GenericTypographic)
        fnt2.Dispose()
        br.Dispose()
        pn.Dispose()
    End Sub

End Class
End Namespace
