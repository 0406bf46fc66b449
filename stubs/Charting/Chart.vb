' Stand-in for the chart control of System.Windows.Forms.DataVisualization.Charting (Mono's copy throws on
' Points.Add/AddY and ResetAutoValues and has no Titles.Add(String)): the members 004 uses, drawn with GDI+.
' A Chart paints its titles, a legend, a Y axis from 0 (or the lowest value) to the highest value or stacked sum
' with grid lines every AxisY.Interval (or a round step), and its series over the point indexes: Column series as
' side-by-side bars, SplineArea as filled curves, StackedArea as filled bands stacked on the earlier ones; point
' Labels above the points, AxisLabels under the X axis, colours from Palette.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting
    Public Enum ChartColorPalette : None : Berry : SeaGreen : End Enum
    ''' <summary>
    ''' The library's enum has many more chart types, and these three members carry other numeric
    ''' values there, so numbers stored or cast from it do not match the library's.
    ''' </summary>
    Public Enum SeriesChartType : Column : StackedArea : SplineArea : End Enum

    ''' <summary>
    ''' Unlike the library's collections of chart areas, series and legends, these can be indexed
    ''' only by position, not by element name, have no Add(name) and do not reject duplicate names.
    ''' </summary>
    Public Class ChartElementCollection(Of T)
        Inherits Collection(Of T)
        Friend Owner As Control

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item) : Owner?.Invalidate()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item) : Owner?.Invalidate()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index) : Owner?.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems() : Owner?.Invalidate()
        End Sub
    End Class

    Public Class Title
        Public Property Text As String
    End Class

    Public Class TitleCollection
        Inherits ChartElementCollection(Of Title)
        Public Overloads Function Add(text As String) As Title
            Dim t As New Title With {.Text = text}
            Add(t)
            Return t
        End Function
    End Class

    Public Class Legend
        Public Property Name As String
    End Class

    Public Class LabelStyle
        Public Property Font As Font
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class Axis
        Public Property Interval As Double
        Public Property IsMarginVisible As Boolean = True
        Public Property Title As String = ""
        Public Property TitleFont As Font
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    ' What a series and its points share; a point's unset values fall back to its series'.
    Public Class DataPointCustomProperties
        Private ReadOnly _custom As New Dictionary(Of String, String)
        Public Property AxisLabel As String = ""
        Public Property Label As String = ""
        Public Property LabelBackColor As Color
        Public Property LegendText As String = ""
        Public Property IsVisibleInLegend As Boolean = True
        Public Property BorderWidth As Integer = 1
        Public Property Font As Font

        ' Named custom attributes (e.g. drawing style); kept as set.
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                Return If(_custom.TryGetValue(name, v), v, Nothing)
            End Get
            Set(value As String)
                ' Values are only stored here: painting never reads them, whereas the library
                ' applies custom properties such as DrawingStyle when it draws a series.
                _custom(name) = value
            End Set
        End Property
    End Class

    Public Class DataPoint
        Inherits DataPointCustomProperties
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Public Overloads Function Add(ParamArray y As Double()) As DataPoint
            Dim p As New DataPoint With {.YValues = If(y.Length = 0, {0.0}, y)}
            Add(p)
            Return p
        End Function

        Public Function AddY(ParamArray yValue As Object()) As Integer
            Add(yValue.Select(Function(v) If(v Is Nothing OrElse IsDBNull(v), 0.0, CDbl(v))).ToArray())
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Inherits DataPointCustomProperties
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property YValuesPerPoint As Integer = 1
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palettes As New Dictionary(Of ChartColorPalette, Color()) From {
            {ChartColorPalette.None, {Color.SteelBlue, Color.Orange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod, Color.Teal}},
            {ChartColorPalette.Berry, {Color.BlueViolet, Color.MediumOrchid, Color.RoyalBlue, Color.MediumVioletRed, Color.Blue, Color.Orchid, Color.MediumSlateBlue, Color.Purple}},
            {ChartColorPalette.SeaGreen, {Color.SeaGreen, Color.MediumAquamarine, Color.SteelBlue, Color.DarkCyan, Color.CadetBlue, Color.LightSeaGreen, Color.MediumTurquoise, Color.Teal}}}

        Public ReadOnly Property ChartAreas As New ChartElementCollection(Of ChartArea)
        Public ReadOnly Property Series As New ChartElementCollection(Of Series)
        Public ReadOnly Property Legends As New ChartElementCollection(Of Legend)
        Public ReadOnly Property Titles As New TitleCollection
        Public Property Palette As ChartColorPalette

        Public Sub New()
            ChartAreas.Owner = Me : Series.Owner = Me : Legends.Owner = Me : Titles.Owner = Me
            BackColor = Color.White
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        ' The scale is worked out on every paint, so resetting it only repaints.
        Public Sub ResetAutoValues()
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Private Function SeriesColor(i As Integer) As Color
            Dim p = Palettes(If(Palettes.ContainsKey(Palette), Palette, ChartColorPalette.None))
            Return p(i Mod p.Length)
        End Function

        Private Shared Function Y(p As DataPoint) As Double
            Return If(p.YValues Is Nothing OrElse p.YValues.Length = 0, 0, p.YValues(0))
        End Function

        ' A round step giving about five grid lines over the range.
        Private Shared Function NiceStep(range As Double) As Double
            If range <= 0 Then Return 1
            Dim raw = range / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Return mag * If(raw / mag <= 1, 1, If(raw / mag <= 2, 2, If(raw / mag <= 5, 5, 10)))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim r = ClientRectangle
            r.Inflate(-6, -6)
            Using titleFont As New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
                For Each t In Titles
                    Dim h = CInt(g.MeasureString(t.Text, titleFont).Height)
                    TextRenderer.DrawText(g, t.Text, titleFont, New Rectangle(r.X, r.Y, r.Width, h), ForeColor, TextFormatFlags.HorizontalCenter)
                    r = Rectangle.FromLTRB(r.Left, r.Top + h + 2, r.Right, r.Bottom)
                Next
            End Using
            If ChartAreas.Count = 0 OrElse r.Width < 20 OrElse r.Height < 20 Then Return
            ' Only the first chart area is drawn and every series goes into it whatever its
            ' ChartArea names; the library places each series in the chart area its ChartArea
            ' property names.
            Dim area = ChartAreas(0), ax = area.AxisX, ay = area.AxisY
            Dim drawn = Series.Where(Function(s) s.Points.Count > 0).ToList()

            ' Legend on the right.
            Dim shown = drawn.Where(Function(s) s.IsVisibleInLegend).ToList()
            ' Any one legend lists every shown series at the right; Series.Legend and the Legend's
            ' own settings are ignored, whereas the library puts each series in the legend it
            ' names and honours that legend's docking and style.
            If Legends.Count > 0 AndAlso shown.Count > 0 Then
                Dim names = shown.Select(Function(s) If(s.LegendText <> "", s.LegendText, s.Name)).ToList()
                Dim w = CInt(names.Max(Function(nm) g.MeasureString(nm, Font).Width)) + 22, lh = Font.Height + 4
                Dim top = r.Top + Math.Max(0, (r.Height - lh * names.Count) \ 2)
                For i = 0 To shown.Count - 1
                    Using b As New SolidBrush(SeriesColor(Series.IndexOf(shown(i))))
                        g.FillRectangle(b, r.Right - w, top + i * lh + 2, 12, lh - 6)
                    End Using
                    TextRenderer.DrawText(g, names(i), Font, New Point(r.Right - w + 16, top + i * lh), ForeColor)
                Next
                r = Rectangle.FromLTRB(r.Left, r.Top, r.Right - w - 6, r.Bottom)
            End If

            ' Value range: stacked sums for StackedArea, plain values otherwise.
            Dim n = If(drawn.Count = 0, 1, drawn.Max(Function(s) s.Points.Count))
            Dim stackTop(n - 1) As Double, hi As Double = 0, lo As Double = 0
            For Each s In drawn
                For i = 0 To s.Points.Count - 1
                    Dim v = Y(s.Points(i))
                    If s.ChartType = SeriesChartType.StackedArea Then stackTop(i) += v : v = stackTop(i)
                    hi = Math.Max(hi, v) : lo = Math.Min(lo, v)
                Next
            Next
            If hi = lo Then hi = lo + 1
            Dim stp = If(ay.Interval > 0, ay.Interval, NiceStep(hi - lo))
            lo = Math.Floor(lo / stp) * stp : hi = Math.Ceiling(hi / stp) * stp
            Dim labelFontY = If(ay.LabelStyle.Font, Font), labelFontX = If(ax.LabelStyle.Font, Font)

            ' Room for the axis titles and labels.
            Dim yLabelW = Math.Max(TextRenderer.MeasureText(hi.ToString("N0"), labelFontY).Width, TextRenderer.MeasureText(lo.ToString("N0"), labelFontY).Width) + 6
            Dim yTitleW = If(ay.Title <> "", If(ay.TitleFont, Font).Height + 4, 0)
            Dim xTitleH = If(ax.Title <> "", If(ax.TitleFont, Font).Height + 4, 0)
            Dim plot = Rectangle.FromLTRB(r.Left + yTitleW + yLabelW, r.Top + 4, r.Right - 4, r.Bottom - xTitleH - labelFontX.Height - 6)
            If plot.Width < 10 OrElse plot.Height < 10 Then Return
            Dim toY = Function(v As Double) CSng(plot.Bottom - (v - lo) / (hi - lo) * plot.Height)
            Dim slot = plot.Width / CSng(n)
            Dim columns = drawn.Where(Function(s) s.ChartType = SeriesChartType.Column).ToList()
            Dim useMargin = ax.IsMarginVisible OrElse n = 1 OrElse columns.Count > 0   ' columns always keep half a slot free
            Dim toX = Function(i As Integer) If(useMargin, plot.Left + slot * (i + 0.5F), plot.Left + i * plot.Width / CSng(n - 1))

            ' Grid, axes and labels.
            Dim steps = CInt(Math.Round((hi - lo) / stp))
            Using gy As New Pen(ay.MajorGrid.LineColor), gx As New Pen(ax.MajorGrid.LineColor)
                For k = 0 To steps
                    Dim v = lo + k * stp, yy = toY(v)
                    If ay.MajorGrid.Enabled Then g.DrawLine(gy, plot.Left, yy, plot.Right, yy)
                    TextRenderer.DrawText(g, v.ToString("N0"), labelFontY, New Rectangle(r.Left + yTitleW, CInt(yy) - labelFontY.Height \ 2, yLabelW - 4, labelFontY.Height), ForeColor, TextFormatFlags.Right Or TextFormatFlags.NoClipping)
                Next
                For i = 0 To n - 1
                    If ax.MajorGrid.Enabled Then g.DrawLine(gx, toX(i), plot.Top, toX(i), plot.Bottom)
                    Dim lbl = drawn.Where(Function(s) i < s.Points.Count).Select(Function(s) s.Points(i).AxisLabel).FirstOrDefault(Function(a) a <> "")
                    TextRenderer.DrawText(g, If(lbl, (i + 1).ToString()), labelFontX, New Rectangle(CInt(toX(i) - slot / 2), plot.Bottom + 3, CInt(slot), labelFontX.Height), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.EndEllipsis)
                Next
            End Using
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, toY(Math.Max(lo, 0)), plot.Right, toY(Math.Max(lo, 0)))
            If ax.Title <> "" Then TextRenderer.DrawText(g, ax.Title, If(ax.TitleFont, Font), New Rectangle(plot.Left, r.Bottom - xTitleH, plot.Width, xTitleH), ForeColor, TextFormatFlags.HorizontalCenter)
            If ay.Title <> "" Then
                Dim st = g.Save()
                g.TranslateTransform(r.Left, plot.Top + plot.Height / 2.0F)
                g.RotateTransform(-90)
                Using b As New SolidBrush(ForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(ay.Title, If(ay.TitleFont, Font), b, 0, 0, sf)
                End Using
                g.Restore(st)
            End If

            ' Series.
            Dim stackBase(n - 1) As Double
            For Each s In drawn
                Dim c = SeriesColor(Series.IndexOf(s))
                ' Columns of one index stand side by side, each series in its own lane of the slot.
                Dim bw = If(columns.Count = 0, 0, slot * 0.8F / columns.Count), shift = (columns.IndexOf(s) + 0.5F) * bw - slot * 0.4F
                Dim pts = Enumerable.Range(0, s.Points.Count).Select(Function(i) New PointF(toX(i) + If(s.ChartType = SeriesChartType.Column, shift, 0),
                                                                                           toY(Y(s.Points(i)) + If(s.ChartType = SeriesChartType.StackedArea, stackBase(i), 0)))).ToArray()
                Select Case s.ChartType
                    Case SeriesChartType.Column
                        Dim y0 = toY(Math.Max(lo, 0))
                        Using b As New SolidBrush(c)
                            For Each p In pts
                                g.FillRectangle(b, p.X - bw / 2, Math.Min(p.Y, y0), Math.Max(bw - 1, 1), Math.Abs(y0 - p.Y))
                            Next
                        End Using
                    Case Else
                        Using path As New GraphicsPath, b As New SolidBrush(Color.FromArgb(180, c)), pen As New Pen(c, Math.Max(s.BorderWidth \ 2, 1))
                            If s.ChartType = SeriesChartType.SplineArea AndAlso pts.Length > 2 Then path.AddCurve(pts) Else path.AddLines(If(pts.Length = 1, {pts(0), New PointF(pts(0).X + 1, pts(0).Y)}, pts))
                            Dim baseLine = Enumerable.Range(0, pts.Length).Reverse().Select(Function(i) New PointF(pts(i).X, toY(If(s.ChartType = SeriesChartType.StackedArea, stackBase(i), Math.Max(lo, 0))))).ToArray()
                            path.AddLines(baseLine)
                            path.CloseFigure()
                            g.FillPath(b, path)
                            g.DrawPath(pen, path)
                        End Using
                        If s.ChartType = SeriesChartType.StackedArea Then
                            For i = 0 To s.Points.Count - 1 : stackBase(i) += Y(s.Points(i)) : Next
                        End If
                End Select
                For i = 0 To pts.Length - 1
                    Dim p = s.Points(i)
                    If p.Label = "" Then Continue For
                    Dim f = If(p.Font, If(s.Font, Font)), sz = TextRenderer.MeasureText(p.Label, f)
                    Dim lr = New Rectangle(CInt(pts(i).X - sz.Width / 2), CInt(pts(i).Y) - sz.Height - 2, sz.Width, sz.Height)
                    Dim back = If(p.LabelBackColor.IsEmpty, s.LabelBackColor, p.LabelBackColor)
                    If Not back.IsEmpty Then Using b As New SolidBrush(back) : g.FillRectangle(b, lr) : End Using
                    TextRenderer.DrawText(g, p.Label, f, lr, ForeColor)
                Next
            Next
        End Sub
    End Class
End Namespace
