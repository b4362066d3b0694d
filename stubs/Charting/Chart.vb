' Stands in for the .NET Framework chart control (System.Windows.Forms.DataVisualization), which
' Mono ships as a shell that throws NotImplementedException. A plain bar chart: it paints the
' titles, the value labels (made afresh into AxisY.CustomLabels on each paint, then Customize is
' raised), the points of each series as bars in insertion order, their labels, and the visible line
' annotations; it answers HitTest, raises GetToolTipText and prints through Printing.PrintPaint.
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        ''' <summary>
        ''' Legends are kept but never drawn, while the real chart draws each enabled legend.
        ''' </summary>
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Titles As New TitleCollection
        Public ReadOnly Property Annotations As New AnnotationCollection
        ''' <summary>
        ''' BorderSkin and IsSoftShadows are never read when drawing, while the real chart paints
        ''' the skin and soft shadows.
        ''' </summary>
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public ReadOnly Property Printing As PrintingManager
        Public Property IsSoftShadows As Boolean = True

        Public Event Customize As EventHandler
        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Private ReadOnly tip As New ToolTip
        Private tipText As String = ""
        Private quiet As Boolean

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Printing = New PrintingManager(Me)
            ChartAreas.Owner = Me : Legends.Owner = Me : Series.Owner = Me : Titles.Owner = Me : Annotations.Owner = Me
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Changed()
        End Sub
        ''' <summary>
        ''' This method and the next two only request a repaint; the real chart resets automatic
        ''' axis values, aligns the points of all series by axis label and recomputes annotation
        ''' positions.
        ''' </summary>
        Public Sub ResetAutoValues()
            Changed()
        End Sub
        Public Sub AlignDataPointsByAxisLabel()
            Changed()
        End Sub
        Public Sub UpdateAnnotations()
            Changed()
        End Sub

        ''' <summary>Asks for a repaint after a collection change or a lookup by name (how the program
        ''' reaches an element to change it); not while the chart raises its own events.</summary>
        Friend Sub Changed()
            If Not quiet Then Invalidate()
        End Sub

        ''' <summary>
        ''' Only titles and bars are found, and any other spot gives Nothing; the real chart also
        ''' reports axes, gridlines, legends and the plot area.
        ''' </summary>
        Public Function HitTest(x As Integer, y As Integer) As HitTestResult
            Dim r As New HitTestResult
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp)
                Dim f = Arrange(g, ClientRectangle)
                For Each t In f.Titles
                    If t.Value.Contains(x, y) Then
                        r.ChartElementType = ChartElementType.Title : r.Object = t.Key
                        Return r
                    End If
                Next
                For Each b In f.Bars
                    If b.Rect.Contains(x, y) Then
                        r.ChartElementType = ChartElementType.DataPoint : r.Series = b.Series
                        r.PointIndex = b.Index : r.Object = b.Series.Points(b.Index)
                        Return r
                    End If
                Next
            End Using
            Return r
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim args As New ToolTipEventArgs(e.X, e.Y, "", HitTest(e.X, e.Y))
            quiet = True
            Try
                RaiseEvent GetToolTipText(Me, args)
            Finally
                quiet = False
            End Try
            Dim text = If(args.Text, "")
            If text <> tipText Then
                tipText = text
                If text = "" Then tip.Hide(Me) Else tip.Show(text, Me, e.X + 12, e.Y + 18)
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            tipText = ""
            tip.Hide(Me)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Render(e.Graphics, ClientRectangle)
        End Sub

        Private Class Bar
            Public Series As Series
            Public Index As Integer
            Public Rect As RectangleF
        End Class

        ''' <summary>Where everything goes in bounds b: title bands, plot, bars, value scale.</summary>
        Private Class Frame
            Public Titles As New List(Of KeyValuePair(Of Title, RectangleF))
            Public Bars As New List(Of Bar)
            Public Area, Plot As RectangleF
            Public Horizontal As Boolean
            Public Min, Max, [Step] As Double
            Public Slots As Integer
            Public AxisLabels As New List(Of String)
            Public Rotated As Boolean

            ''' <summary>Screen coordinate of value v along the value axis (AxisY).</summary>
            Public Function Pos(v As Double) As Single
                Dim k = CSng(Math.Max(0, Math.Min(1, (v - Min) / (Max - Min))))
                Return If(Horizontal, Plot.Left + k * Plot.Width, Plot.Bottom - k * Plot.Height)
            End Function
        End Class

        Private ReadOnly Property Area As ChartArea
            Get
                ' Only the first area is drawn, and it holds every series whatever its ChartArea;
                ' the real chart draws each area with its own series.
                Return If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea)
            End Get
        End Property

        Private Shared Function Pct(v As Single) As Single
            Return Math.Max(0, Math.Min(100, v)) / 100
        End Function

        Private Function Arrange(g As Graphics, b As RectangleF) As Frame
            Dim f As New Frame
            Dim ca = Area, ay = ca.AxisY
            Dim top = b.Top, bottom = b.Bottom
            For Each t In Titles
                Dim h = g.MeasureString(If(t.Text, "") & " ", t.Font).Height + 2
                If t.Docking = Docking.Bottom Then
                    bottom -= h
                    f.Titles.Add(New KeyValuePair(Of Title, RectangleF)(t, New RectangleF(b.Left, bottom, b.Width, h)))
                Else
                    f.Titles.Add(New KeyValuePair(Of Title, RectangleF)(t, New RectangleF(b.Left, top, b.Width, h)))
                    top += h
                End If
            Next
            Dim p = ca.Position
            f.Area = RectangleF.FromLTRB(b.Left + b.Width * Pct(p.X), b.Top + b.Height * Pct(p.Y),
                                         b.Left + b.Width * Pct(p.X + p.Width), b.Top + b.Height * Pct(p.Y + p.Height))
            f.Area = RectangleF.FromLTRB(f.Area.Left, Math.Max(f.Area.Top, top), f.Area.Right, Math.Max(Math.Max(f.Area.Top, top), Math.Min(f.Area.Bottom, bottom)))

            ' Value scale and its labels, made afresh and handed to Customize before they are measured.
            Dim ys = Series.SelectMany(Function(s) s.Points).Select(Function(pt) pt.YValue).ToList()
            ' The first series' type sets Bar or Column for all series, while the real chart draws
            ' each series by its own ChartType.
            f.Horizontal = Series.Count > 0 AndAlso Series(0).ChartType = SeriesChartType.Bar
            f.Min = If(Double.IsNaN(ay.Minimum), Math.Min(0, If(ys.Count > 0, ys.Min(), 0)), ay.Minimum)
            f.Max = If(Double.IsNaN(ay.Maximum), If(ys.Count > 0, Math.Ceiling(ys.Max() / 10) * 10, 100), ay.Maximum)
            If f.Max <= f.Min Then f.Max = f.Min + 1
            f.Step = If(ay.LabelStyle.Interval > 0, ay.LabelStyle.Interval, If(ay.Interval > 0, ay.Interval, 0))
            If f.Step <= 0 Then
                Dim m = Math.Pow(10, Math.Floor(Math.Log10((f.Max - f.Min) / 5)))
                f.Step = If((f.Max - f.Min) / m > 25, 5 * m, If((f.Max - f.Min) / m > 10, 2 * m, m))
            End If
            ' Clearing drops any labels the program added, so only Customize can set them; the
            ' real chart keeps CustomLabels and shows them in place of its automatic labels.
            ay.CustomLabels.Clear()
            For i = 0 To CInt(Math.Floor((f.Max - f.Min) / f.Step + 0.000001))
                Dim v = Math.Round(f.Min + i * f.Step, 6)
                ay.CustomLabels.Add(New CustomLabel With {.Text = v.ToString(), .Value = v})
            Next
            quiet = True
            Try
                RaiseEvent Customize(Me, EventArgs.Empty)
            Finally
                quiet = False
            End Try

            ' Margins for the value labels and the points' axis labels.
            Dim yf = ay.LabelStyle.Font, xf = ca.AxisX.LabelStyle.Font
            Dim yw = 0.0F, xw = 0.0F
            For Each cl In ay.CustomLabels
                yw = Math.Max(yw, g.MeasureString(cl.Text, yf).Width)
            Next
            Dim yh = yf.GetHeight(g), xh = xf.GetHeight(g)
            f.Slots = If(Series.Count > 0, Series.Max(Function(s) s.Points.Count), 0)
            For i = 0 To f.Slots - 1
                Dim s = Series.FirstOrDefault(Function(x) x.Points.Count > i)
                f.AxisLabels.Add(s.Points(i).AxisLabel)
                xw = Math.Max(xw, g.MeasureString(s.Points(i).AxisLabel, xf).Width)
            Next
            Dim a = f.Area
            If f.Horizontal Then
                f.Plot = RectangleF.FromLTRB(a.Left + xw + 6, a.Top + 4, a.Right - yw / 2 - 2, a.Bottom - yh - 4)
            Else
                Dim left = a.Left + yw + 6
                f.Rotated = f.Slots > 0 AndAlso xw > (a.Right - 6 - left) / f.Slots
                f.Plot = RectangleF.FromLTRB(left, a.Top + yh / 2 + 2, a.Right - 6, a.Bottom - If(f.Rotated, xw, xh) - 4)
            End If
            If f.Plot.Width < 1 OrElse f.Plot.Height < 1 Then f.Plot = New RectangleF(f.Plot.Location, New SizeF(Math.Max(1, f.Plot.Width), Math.Max(1, f.Plot.Height)))

            ' One slot per point index, in insertion order (left to right, or bottom to top for Bar).
            For Each s In Series
                ' Point i of every series takes the same slot, so later series paint over earlier
                ' ones; the real chart sets bars of several series side by side.
                For i = 0 To s.Points.Count - 1
                    Dim v0 = f.Pos(Math.Max(f.Min, 0)), v1 = f.Pos(s.Points(i).YValue)
                    Dim r As RectangleF
                    If f.Horizontal Then
                        Dim sh = f.Plot.Height / f.Slots
                        r = New RectangleF(Math.Min(v0, v1), f.Plot.Bottom - sh * (i + 1) + sh * 0.15F, Math.Abs(v1 - v0), sh * 0.7F)
                    Else
                        Dim sw = f.Plot.Width / f.Slots
                        r = New RectangleF(f.Plot.Left + sw * i + sw * 0.15F, Math.Min(v0, v1), sw * 0.7F, Math.Abs(v1 - v0))
                    End If
                    f.Bars.Add(New Bar With {.Series = s, .Index = i, .Rect = r})
                Next
            Next
            Return f
        End Function

        Private Shared Function Align(a As ContentAlignment) As StringAlignment
            Dim n = a.ToString()
            Return If(n.EndsWith("Left"), StringAlignment.Near, If(n.EndsWith("Right"), StringAlignment.Far, StringAlignment.Center))
        End Function

        Private Shared Sub Fill(g As Graphics, c As Color, r As RectangleF)
            If c.IsEmpty OrElse c.A = 0 Then Return
            Using br As New SolidBrush(c)
                g.FillRectangle(br, r)
            End Using
        End Sub

        ''' <summary>Draws the whole chart into bounds b of g, in g's current transform.</summary>
        Friend Sub Render(g As Graphics, b As RectangleF)
            Dim f = Arrange(g, b)
            Dim ca = Area, ax = ca.AxisX, ay = ca.AxisY
            Fill(g, BackColor, b)
            Fill(g, ca.BackColor, f.Plot)
            Using sf As New StringFormat(StringFormatFlags.NoClip) With {.LineAlignment = StringAlignment.Center}
                For Each t In f.Titles
                    Fill(g, t.Key.BackColor, t.Value)
                    sf.Alignment = Align(t.Key.Alignment)
                    Using br As New SolidBrush(t.Key.ForeColor)
                        g.DrawString(t.Key.Text, t.Key.Font, br, RectangleF.Inflate(t.Value, -3, 0), sf)
                    End Using
                Next
            End Using

            Dim p = f.Plot
            ' AxisX's major grid is never drawn, though the real chart draws it by default.
            If ay.MajorGrid.Enabled Then
                Dim gi = If(ay.MajorGrid.Interval > 0, ay.MajorGrid.Interval, f.Step)
                Using pen As New Pen(ay.MajorGrid.LineColor)
                    For i = 0 To CInt(Math.Floor((f.Max - f.Min) / gi + 0.000001))
                        Dim v = f.Pos(f.Min + i * gi)
                        If f.Horizontal Then g.DrawLine(pen, v, p.Top, v, p.Bottom) Else g.DrawLine(pen, p.Left, v, p.Right, v)
                    Next
                End Using
            End If

            For Each bar In f.Bars
                Dim pt = bar.Series.Points(bar.Index), r = bar.Rect
                Dim c = If(pt.Color.IsEmpty, Color.SteelBlue, pt.Color)
                If pt.BackGradientStyle = GradientStyle.None OrElse pt.BackSecondaryColor.IsEmpty OrElse r.Width < 1 OrElse r.Height < 1 Then
                    Using br As New SolidBrush(c)
                        g.FillRectangle(br, r)
                    End Using
                Else
                    Using br As New LinearGradientBrush(r, c, pt.BackSecondaryColor, If(pt.BackGradientStyle = GradientStyle.LeftRight, 0.0F, 90.0F))
                        g.FillRectangle(br, r)
                    End Using
                End If
            Next

            Using pen As New Pen(ay.LineColor)
                If f.Horizontal Then g.DrawLine(pen, p.Left, p.Bottom, p.Right, p.Bottom) Else g.DrawLine(pen, p.Left, p.Top, p.Left, p.Bottom)
            End Using
            Using pen As New Pen(ax.LineColor)
                If f.Horizontal Then g.DrawLine(pen, p.Left, p.Top, p.Left, p.Bottom) Else g.DrawLine(pen, p.Left, p.Bottom, p.Right, p.Bottom)
            End Using

            Using sf As New StringFormat, br As New SolidBrush(ay.LabelStyle.ForeColor), xbr As New SolidBrush(ax.LabelStyle.ForeColor)
                For Each cl In ay.CustomLabels
                    Dim v = f.Pos(cl.Value), sz = g.MeasureString(cl.Text, ay.LabelStyle.Font)
                    If f.Horizontal Then
                        g.DrawString(cl.Text, ay.LabelStyle.Font, br, v - sz.Width / 2, p.Bottom + 2)
                    Else
                        g.DrawString(cl.Text, ay.LabelStyle.Font, br, p.Left - 3 - sz.Width, v - sz.Height / 2)
                    End If
                Next
                Dim xf = ax.LabelStyle.Font
                For i = 0 To f.Slots - 1
                    Dim text = f.AxisLabels(i), sz = g.MeasureString(text, xf)
                    If f.Horizontal Then
                        g.DrawString(text, xf, xbr, p.Left - 3 - sz.Width, p.Bottom - p.Height / f.Slots * (i + 0.5F) - sz.Height / 2)
                    ElseIf f.Rotated Then
                        Dim st = g.Save()
                        g.TranslateTransform(p.Left + p.Width / f.Slots * (i + 0.5F), p.Bottom + 2)
                        g.RotateTransform(-90)
                        g.DrawString(text, xf, xbr, -sz.Width, -sz.Height / 2)
                        g.Restore(st)
                    Else
                        g.DrawString(text, xf, xbr, p.Left + p.Width / f.Slots * (i + 0.5F) - sz.Width / 2, p.Bottom + 2)
                    End If
                Next
            End Using

            For Each bar In f.Bars
                Dim pt = bar.Series.Points(bar.Index), r = bar.Rect
                Dim text = If(pt.Label, "").Replace("\n", vbLf)
                If text = "" AndAlso bar.Series.IsValueShownAsLabel Then text = pt.YValue.ToString()
                If text = "" Then Continue For
                Dim font = If(pt.Font, Me.Font), sz = g.MeasureString(text, font)
                Dim at As PointF
                If f.Horizontal Then
                    ' Only "left" is honoured, putting the label just inside the bar's left edge;
                    ' any other BarLabelStyle, the real Center and Right included, puts it just
                    ' past the bar's right edge.
                    Dim x = If(bar.Series("BarLabelStyle").ToLower() = "left", r.Left + 2, r.Right + 2)
                    at = New PointF(x, r.Top + r.Height / 2 - sz.Height / 2)
                Else
                    at = New PointF(r.Left + r.Width / 2 - sz.Width / 2, Math.Max(p.Top, r.Top - sz.Height - 1))
                End If
                Fill(g, pt.LabelBackColor, New RectangleF(at, sz))
                Using br As New SolidBrush(pt.LabelForeColor)
                    g.DrawString(text, font, br, at)
                End Using
            Next

            For Each an In Annotations.OfType(Of LineAnnotation)()
                ' With AnchorY unset, AnchorX is read as a value on the value axis, and only line
                ' annotations are drawn; the real chart places AnchorX along the X axis and also
                ' draws text annotations.
                Dim v = If(Double.IsNaN(an.AnchorY), an.AnchorX, an.AnchorY)
                If Not an.Visible OrElse Double.IsNaN(v) OrElse v < f.Min OrElse v > f.Max Then Continue For
                Using pen As New Pen(an.LineColor, an.LineWidth)
                    If an.LineDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                    Dim c = f.Pos(v)
                    If f.Horizontal Then g.DrawLine(pen, c, p.Top, c, p.Bottom) Else g.DrawLine(pen, p.Left, c, p.Right, c)
                End Using
            Next
        End Sub
    End Class

    Public Class PrintingManager
        Private ReadOnly chart As Chart
        Friend Sub New(chart As Chart)
            Me.chart = chart
        End Sub

        ''' <summary>Draws the chart into position, in g's current transform, and restores g.</summary>
        Public Sub PrintPaint(g As Graphics, position As Rectangle)
            Dim state = g.Save()
            Try
                g.SetClip(position, CombineMode.Intersect)
                chart.Render(g, position)
            Finally
                g.Restore(state)
            End Try
        End Sub
    End Class

End Namespace
