' Styles the three charts on the main form, chart900, chart1800 and chart2100, with one shared
' routine per chart. The routines run the same steps and differ only in the target chart and in
' the row of the "graph" table that supplies the title (rows 2, 3 and 4, column 2). Each routine
' reads the whole "graph" table from dsSoftwareParams and adds the title. It then takes every
' colour from Config.FrameColor and Config.BkgGraphicsColour, with HighContrastColor giving the
' foreground set against each. Each chart must already hold a ChartArea at index 0, and each
' routine is meant to run once per chart, because it appends a title rather than replacing one.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class functions
#Region "Graficas"


    ''' <summary>
    ''' Sets up chart900: the title text comes from the "graph" table, and the grid, label and axis
    ''' colours follow the background colour, so they change with it when Config changes.
    ''' </summary>
    Shared Sub Init_900_Band()
        ' Turns every row of "graph" into an object array. graphRows(2)(2) is the third column of the
        ' third row, so the table needs at least 3 rows and 3 columns or this throws.
        Dim graphRows As Object()() = dsSoftwareParams.Tables("graph").Rows.Cast(Of DataRow)().Select(Function(dr) dr.ItemArray).ToArray()


        ' Y grid lines fall every 5 axis units, e.g. at 0, 5, 10, 15 for a range that starts at 0.
        fMain.chart900.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart900.ChartAreas(0).AxisX.MajorGrid.Interval = 5

        ' Titles.Add appends, so the Titles(0) styled on the next lines is this title only when
        ' the chart had no title before; a second call would add another title and restyle the
        ' first.
        fMain.chart900.Titles.Add(graphRows(2)(2))
        fMain.chart900.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart900.Titles(0).BackColor = Config.FrameColor

        fMain.chart900.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fMain.chart900.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        ' Grid lines, axis lines and label text all take the colour HighContrastColor returns for
        ' the background set below, so that one background setting drives the whole plot's
        ' foreground.
        fMain.chart900.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.BackColor = Config.BkgGraphicsColour
        ' The plot area copies the chart's background, so the area and its surround show as one
        ' colour.
        fMain.chart900.ChartAreas(0).BackColor = fMain.chart900.BackColor
        fMain.chart900.ChartAreas(0).AxisY.IsReversed = False
        fMain.chart900.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart900.BorderSkin.SkinStyle = BorderSkinStyle.None
        fMain.chart900.BorderSkin.BackColor = Config.FrameColor

        ' AlignDataPointsByAxisLabel acts on the series the chart holds at the time of the call,
        ' so series added after this setup are not aligned by it.
        fMain.chart900.AlignDataPointsByAxisLabel()

        ' Y is switched to DecreaseFont further down. In the end, X labels get no auto-fit style
        ' and keep the 7 pt font, while Y labels may shrink below 7 pt when they don't fit.
        fMain.chart900.ChartAreas(0).AxisX.LabelAutoFitStyle = LabelAutoFitStyles.None
        fMain.chart900.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.None

        fMain.chart900.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)
        fMain.chart900.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)

        fMain.chart900.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart900.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        ' An interval of 1 puts an X label at every whole unit, e.g. points at x = 1, 2, 3 each
        ' get their own label instead of the chart skipping some.
        fMain.chart900.ChartAreas(0).AxisX.Interval = 1
        fMain.chart900.ChartAreas(0).AxisX.IsLabelAutoFit = True
        fMain.chart900.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.DecreaseFont

        ' Position values are percentages of the chart, and setting them turns off automatic
        ' layout. Y = 10 pushes the plot area down, below the title, and Height = 90 ends it at
        ' the chart's bottom edge.
        fMain.chart900.ChartAreas(0).Position.X = 0
        fMain.chart900.ChartAreas(0).Position.Width = 100
        fMain.chart900.ChartAreas(0).Position.Height = 90
        fMain.chart900.ChartAreas(0).Position.Y = 10

    End Sub

    ''' <summary>
    ''' Applies the same setup as Init_900_Band to chart1800; only the row that supplies the title
    ''' differs.
    ''' </summary>
    Shared Sub Init_1800_Band()
        ' Row index 3 is read below, so this table needs at least 4 rows and 3 columns.
        Dim graphRows As Object()() = dsSoftwareParams.Tables("graph").Rows.Cast(Of DataRow)().Select(Function(dr) dr.ItemArray).ToArray()


        fMain.chart1800.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.Interval = 5

        ' The title comes from the fourth row, third column of "graph".
        fMain.chart1800.Titles.Add(graphRows(3)(2))
        fMain.chart1800.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart1800.Titles(0).BackColor = Config.FrameColor

        fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fMain.chart1800.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        fMain.chart1800.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.BackColor = Config.BkgGraphicsColour
        fMain.chart1800.ChartAreas(0).BackColor = fMain.chart1800.BackColor
        fMain.chart1800.ChartAreas(0).AxisY.IsReversed = False
        fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart1800.BorderSkin.SkinStyle = BorderSkinStyle.None
        fMain.chart1800.BorderSkin.BackColor = Config.FrameColor

        fMain.chart1800.AlignDataPointsByAxisLabel()

        fMain.chart1800.ChartAreas(0).AxisX.LabelAutoFitStyle = LabelAutoFitStyles.None
        fMain.chart1800.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.None

        fMain.chart1800.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)
        fMain.chart1800.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)

        fMain.chart1800.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart1800.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        fMain.chart1800.ChartAreas(0).AxisX.Interval = 1
        fMain.chart1800.ChartAreas(0).AxisX.IsLabelAutoFit = True
        fMain.chart1800.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.DecreaseFont

        ' Same layout as chart900: the plot area starts 10 percent down and fills the full width
        ' and the rest of the height.
        fMain.chart1800.ChartAreas(0).Position.X = 0
        fMain.chart1800.ChartAreas(0).Position.Width = 100
        fMain.chart1800.ChartAreas(0).Position.Height = 90
        fMain.chart1800.ChartAreas(0).Position.Y = 10

    End Sub

    ''' <summary>
    ''' Runs the same setup again for chart2100, with its title from the fifth row of "graph".
    ''' </summary>
    Shared Sub Init_2100_Band()

        ' graphRows(4)(2) below needs at least 5 rows, the most of the three routines. A "graph"
        ' table with only 4 rows lets the first two charts initialise but makes this one throw.
        Dim graphRows As Object()() = dsSoftwareParams.Tables("graph").Rows.Cast(Of DataRow)().Select(Function(dr) dr.ItemArray).ToArray()


        fMain.chart2100.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.Interval = 5

        ' Like the other two titles, this one is appended, so Titles(0) on the next lines refers
        ' to it only on a chart that had no titles.
        fMain.chart2100.Titles.Add(graphRows(4)(2))
        fMain.chart2100.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart2100.Titles(0).BackColor = Config.FrameColor

        fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fMain.chart2100.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        fMain.chart2100.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.BackColor = Config.BkgGraphicsColour
        fMain.chart2100.ChartAreas(0).BackColor = fMain.chart2100.BackColor
        fMain.chart2100.ChartAreas(0).AxisY.IsReversed = False
        fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart2100.BorderSkin.SkinStyle = BorderSkinStyle.None
        fMain.chart2100.BorderSkin.BackColor = Config.FrameColor

        fMain.chart2100.AlignDataPointsByAxisLabel()

        fMain.chart2100.ChartAreas(0).AxisX.LabelAutoFitStyle = LabelAutoFitStyles.None
        fMain.chart2100.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.None

        fMain.chart2100.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)
        fMain.chart2100.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)

        fMain.chart2100.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2100.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        fMain.chart2100.ChartAreas(0).AxisX.Interval = 1
        fMain.chart2100.ChartAreas(0).AxisX.IsLabelAutoFit = True
        ' As on the other charts, this DecreaseFont replaces the None set for Y a few lines above,
        ' so only Y labels can shrink to fit.
        fMain.chart2100.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.DecreaseFont

        fMain.chart2100.ChartAreas(0).Position.X = 0
        fMain.chart2100.ChartAreas(0).Position.Width = 100
        fMain.chart2100.ChartAreas(0).Position.Height = 90
        fMain.chart2100.ChartAreas(0).Position.Y = 10

    End Sub
#End Region

End Class
