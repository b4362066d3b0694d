Imports System.Windows.Forms.DataVisualization.Charting

' The band charts as the program fills them: MakeGraphics sends each DataGraphic row to the chart
' of its band, the charts answer HitTest over a bar and a title, and the marker code keeps one
' marker per chart.
Public Class ChartsTests

    ''' <summary>
    ''' The row is given by position, so it must follow the DataGraphic column order: level at index
    ''' 1, the colour as an ARGB integer at 5, the name at 8 (read back below as ServiceName) and
    ''' the frequency in MHz at 10; the other values are the same for every row.
    ''' </summary>
    Private Shared Sub AddRow(type As String, level As Double, name As String, colour As Drawing.Color, mhz As Double)
        dsProject.Tables("DataGraphic").Rows.Add({type, level, 22210, 1234, "CELL_SUITABLE", colour.ToArgb(), 0, 0, name, 1, mhz, 1, "", ""})
    End Sub

    ''' <summary>Fills the charts from four rows in three bands (on the UI thread).</summary>
    Private Shared Function Plot() As fMain
        ' The charts are cleared and the project data reset on the UI thread before the rows go
        ' in, so each test sees only these four rows, whatever an earlier test left on the shared
        ' window.
        Dim f = ShowMain()
        Ui.Run(Sub()
                   ClearAllGraphs()
                   InitProjectData()
                   AddRow("EARFCN:", -95, "Op A", Drawing.Color.Red, 816)
                   AddRow("ARFCN:", -60, "Op B", Drawing.Color.Green, 944.6)
                   AddRow("EARFCN:", -75, "Op B", Drawing.Color.Blue, 806)
                   AddRow("EARFCN:", -80, "Op A", Drawing.Color.Orange, 1815)
                   ' 806 and 816 go to the 800 chart, 944.6 to the 900 chart and 1815 to the 1800
                   ' chart; the 700, 2100 and 2600 charts get nothing.
                   MakeGraphics()
               End Sub)
        Return f
    End Function

    <Fact>
    Public Sub MakeGraphics_PutsEachRowInItsBandChart_AndHitTestFindsBarsAndTitle()
        Dim f = Plot()
        Ui.Run(Sub()
                   ' A band with no row gets no series at all, not an empty one.
                   Assert.Equal(0, f.chart700.Series.Count)
                   Assert.Equal(0, f.chart2100.Series.Count)
                   Assert.Equal(0, f.chart2600.Series.Count)
                   ' Band ascending within a chart; the bar is 120 + level, in the row's colour.
                   Dim p800 = f.chart800.Series("data").Points
                   ' Labels carry five significant figures, so 806 shows as 806.00 and 1815 as
                   ' 1815.0. Bar heights: -75 gives 120 - 75 = 45 for 806 and -95 gives 25 for
                   ' 816, sorted by frequency rather than by the order the rows were added.
                   Assert.Equal({"806.00", "816.00"}, p800.Select(Function(p) p.AxisLabel))
                   Assert.Equal({45.0, 25.0}, p800.Select(Function(p) p.YValue))
                   ' The row colour may land in the fill or in the gradient's second colour, so
                   ' either one is accepted.
                   Assert.Contains(Drawing.Color.Blue.ToArgb(), {p800(0).Color.ToArgb(), p800(0).BackSecondaryColor.ToArgb()})
                   ' The point's Tag is its source DataRow, so code holding a point can read the
                   ' row's columns.
                   Assert.Equal("Op B", CType(p800(0).Tag, DataRow)("ServiceName"))
                   Assert.Equal("944.60", f.chart900.Series("data").Points.Single().AxisLabel)
                   Assert.Equal("1815.0", f.chart1800.Series("data").Points.Single().AxisLabel)

                   ' Every pixel of the 800 chart: both bars and the title answer, the rest is Nothing.
                   Dim hits As New List(Of HitTestResult)
                   ' Stepping by 2 in each direction samples a quarter of the pixels, enough to
                   ' land on both bars and the title.
                   For x = 0 To f.chart800.Width - 1 Step 2
                       For y = 0 To f.chart800.Height - 1 Step 2
                           hits.Add(f.chart800.HitTest(x, y))
                       Next
                   Next
                   Assert.Contains(hits, Function(h) h.ChartElementType = ChartElementType.Title)
                   ' Empty area answers Nothing, with PointIndex -1 rather than a bar's index.
                   Assert.Contains(hits, Function(h) h.ChartElementType = ChartElementType.Nothing AndAlso h.PointIndex = -1)
                   For Each i In {0, 1}
                       Dim k = i
                       ' The hit carries the same DataPoint instance as the series, not an equal
                       ' copy.
                       Assert.Same(p800(k), hits.First(Function(h) h.ChartElementType = ChartElementType.DataPoint AndAlso h.PointIndex = k).Object)
                   Next
                   ' A point two pixels below the top edge, at mid width, falls on the title.
                   Assert.Equal(ChartElementType.Title, f.chart800.HitTest(f.chart800.Width \ 2, 2).ChartElementType)

                   ' Printing draws the value labels made from 0 … 70, shifted by the Customize handler.
                   Using bmp As New Drawing.Bitmap(300, 300), g = Drawing.Graphics.FromImage(bmp)
                       f.chart800.Printing.PrintPaint(g, New Drawing.Rectangle(10, 10, 280, 280))
                   End Using
                   ' Eight labels in steps of 10: each is an axis value minus 120, so 0 gives -120
                   ' and 70 gives -50.
                   Assert.Equal({"-120", "-110", "-100", "-90", "-80", "-70", "-60", "-50"},
                                f.chart800.ChartAreas(0).AxisY.CustomLabels.Select(Function(c) c.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub EnableMarker1_KeepsOneMarkerPerChartAndMovesIt_OnlyChartsWithBarsShowIt()
        Dim f = Plot()
        Ui.Run(Sub()
                   ' The second call must move the marker the first one made; Single below fails
                   ' if a second annotation was added.
                   EnableMarker1(50)
                   EnableMarker1(40)
                   Dim m = CType(f.chart900.Annotations.Single(), LineAnnotation)
                   Assert.True(m.Visible)
                   ' Depending on Config.BarVertical the marker is anchored on X or on Y with the
                   ' other left NaN, so whichever is set is checked.
                   Assert.Equal(40.0, If(Double.IsNaN(m.AnchorY), m.AnchorX, m.AnchorY))
                   ' The 700 chart has no bars, yet it still holds its marker-1 annotation, only
                   ' hidden.
                   Assert.False(f.chart700.Annotations("marker-1").Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnableMarker2_AfterTheBarDirectionChanged_DrawsTheLineOfTheNewDirection()
        Dim f = Plot()
        Ui.Run(Sub()
                   ' BarVertical is shared configuration, so it is restored in Finally to keep the
                   ' change from reaching other tests.
                   Dim vertical = Config.BarVertical
                   Try
                       Config.BarVertical = True
                       EnableMarker2(50)
                       Config.BarVertical = False
                       EnableMarker2(40)
                   Finally
                       Config.BarVertical = vertical
                   End Try
                   Dim m = f.chart900.Annotations.Single()
                   ' With bars no longer vertical the marker becomes a vertical line: the earlier
                   ' annotation is replaced rather than kept beside the new one, as Single shows.
                   Assert.IsType(Of VerticalLineAnnotation)(m)
                   Assert.Equal({40.0, Double.NaN}, {m.AnchorX, m.AnchorY})
               End Sub)
    End Sub

    <Fact>
    Public Sub BandCharts_AtStart_PlotAreaEndsAtTheChartsBottomEdge()
        Dim f = ShowMain()
        Ui.Run(Sub()
                   For Each c In {f.chart700, f.chart800, f.chart900, f.chart1800, f.chart2100, f.chart2600}
                       ' Chart area positions are percentages of the chart, so Y plus Height equal
                       ' to 100 means the plot area reaches the bottom edge.
                       Assert.Equal(100.0F, c.ChartAreas(0).Position.Y + c.ChartAreas(0).Position.Height)
                   Next
               End Sub)
    End Sub

End Class
