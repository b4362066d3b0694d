' Styles the two band charts on the main form, chart700 and chart800, using the shared "graph"
' table and the colours held in Config. Each Init routine reads every row of that table into a
' jagged array and takes its title from column 2 of a fixed row. It then sets grid, axis, label,
' colour and layout properties on its chart's first chart area. AddRefAxis puts a "dBm" text
' annotation on chart700 at that chart's current X maximum and Y minimum. Text and line colours
' come from HighContrastColor applied to the background or frame colour, so they follow whatever
' Config holds when a routine runs.
Imports System.Net.Mail
Imports System.Net.Sockets


Imports System.Drawing.Printing
Imports MireLin.fMain

Partial Public Class functions

    Public Shared Sub Init_700_Band()
        ' Each DataRow is projected to its ItemArray, so graphRows(i)(j) is row i, column j; this
        ' routine needs at least one row, or index 0 fails.
        Dim RowData = From dr As DataRow In dsSoftwareParams.Tables("graph").Rows _
                Select dr.ItemArray()

        Dim graphRows As Object()() = RowData.ToArray()

        ' The X major grid is switched off just below, so only horizontal Y grid lines show, one
        ' every 5 Y units, for example at -80, -75 and -70 when the axis spans that range.
        fMain.chart700.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart700.ChartAreas(0).AxisX.MajorGrid.Interval = 5
        fMain.chart700.ChartAreas(0).AxisX.MajorGrid.Enabled = False

        Dim mytext As New System.Windows.Forms.DataVisualization.Charting.Title
        ' Column 2 of the first row holds the 700 chart title; the Object value is converted to
        ' String on assignment.
        mytext.Text = graphRows(0)(2)
        mytext.Font = New Font("Arial", 8, FontStyle.Bold)
        ' Each call adds one more title, and the next two lines colour Titles(0), which is this
        ' new title only when the collection was empty before the call.
        fMain.chart700.Titles.Add(mytext)
        ' HighContrastColor of the frame colour keeps the title text readable on its
        ' frame-coloured band.
        fMain.chart700.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart700.Titles(0).BackColor = Config.FrameColor

        fMain.chart700.ChartAreas(0).AxisX.MajorGrid.Enabled = False  'disable Vertical Gridlines
        fMain.chart700.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        fMain.chart700.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart700.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart700.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart700.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart700.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart700.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)


        ' The chart and its chart area share the background colour, so the plot area blends into
        ' the control.
        fMain.chart700.BackColor = Config.BkgGraphicsColour
        fMain.chart700.ChartAreas(0).BackColor = fMain.chart700.BackColor

        fMain.chart700.ChartAreas(0).AxisY.IsReversed = False

        fMain.chart700.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart700.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
        fMain.chart700.BorderSkin.BackColor = Config.FrameColor
        ' This alignment acts on the series present at this point, so series added afterwards are
        ' not aligned by this call.
        fMain.chart700.AlignDataPointsByAxisLabel()

        fMain.chart700.ChartAreas(0).AxisX.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.None
        fMain.chart700.ChartAreas(0).AxisY.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.None

        fMain.chart700.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)
        fMain.chart700.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)

        fMain.chart700.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart700.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart700.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        ' An interval of 1 puts a label and major tick on every whole X unit.
        fMain.chart700.ChartAreas(0).AxisX.Interval = 1

        fMain.chart700.ChartAreas(0).AxisX.IsLabelAutoFit = True
        ' This replaces the None set above for Y, so Y labels may shrink their font to fit. X
        ' keeps no fit styles, so auto-fit has nothing to change on that axis.
        fMain.chart700.ChartAreas(0).AxisY.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont

        ' Positions are percentages of the chart: the area spans the full width and the lower 90%,
        ' which leaves the top 10% for the title.
        fMain.chart700.ChartAreas(0).Position.X = 0
        fMain.chart700.ChartAreas(0).Position.Width = 100
        fMain.chart700.ChartAreas(0).Position.Height = 90
        fMain.chart700.ChartAreas(0).Position.Y = 10
        ' Soft shadows are set only for chart700; Init_800_Band does not set them.
        fMain.chart700.IsSoftShadows = True

    End Sub

    ''' <summary>
    ''' AxisX.Maximum and AxisY.Minimum are read once when this runs, so the label does not follow
    ''' later changes to those limits.
    ''' </summary>
    Public Shared Sub AddRefAxis()
        Dim mytextAxis As New System.Windows.Forms.DataVisualization.Charting.TextAnnotation
        mytextAxis.Text = "dBm"
        mytextAxis.AnchorX = fMain.chart700.ChartAreas(0).AxisX.Maximum
        mytextAxis.AnchorY = fMain.chart700.ChartAreas(0).AxisY.Minimum
        fMain.chart700.Annotations.Add(mytextAxis)
    End Sub


    ''' <summary>
    ''' Repeats the Init_700_Band steps on chart800. It takes its title from row 1, so the table
    ''' needs at least two rows, and it does not set soft shadows.
    ''' </summary>
    Public Shared Sub Init_800_Band()
        Dim RowData = From dr As DataRow In dsSoftwareParams.Tables("graph").Rows _
               Select dr.ItemArray()

        Dim graphRows As Object()() = RowData.ToArray()

        fMain.chart800.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart800.ChartAreas(0).AxisX.MajorGrid.Interval = 5
        fMain.chart800.ChartAreas(0).AxisX.MajorGrid.Enabled = False

        Dim mytext As New System.Windows.Forms.DataVisualization.Charting.Title
        ' Column 2 of the second row holds the 800 chart title.
        mytext.Text = graphRows(1)(2)
        mytext.Font = New Font("arial", 8, FontStyle.Bold)
        fMain.chart800.Titles.Add(mytext)
        fMain.chart800.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart800.Titles(0).BackColor = Config.FrameColor

        fMain.chart800.ChartAreas(0).AxisX.MajorGrid.Enabled = False  'disable Vertical Gridlines
        fMain.chart800.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        fMain.chart800.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart800.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart800.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart800.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart800.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart800.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart800.BackColor = Config.BkgGraphicsColour
        fMain.chart800.ChartAreas(0).BackColor = fMain.chart800.BackColor

        fMain.chart800.ChartAreas(0).AxisY.IsReversed = False

        fMain.chart800.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart800.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
        fMain.chart800.BorderSkin.BackColor = Config.FrameColor
        fMain.chart800.AlignDataPointsByAxisLabel()

        fMain.chart800.ChartAreas(0).AxisX.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.None
        fMain.chart800.ChartAreas(0).AxisY.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.None

        fMain.chart800.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)
        fMain.chart800.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 7, FontStyle.Regular)

        fMain.chart800.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart800.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart800.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        fMain.chart800.ChartAreas(0).AxisX.Interval = 1

        fMain.chart800.ChartAreas(0).AxisX.IsLabelAutoFit = True
        fMain.chart800.ChartAreas(0).AxisY.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont

        ' Uses the same layout as chart700, with a full-width area in the lower 90% under the
        ' title.
        fMain.chart800.ChartAreas(0).Position.X = 0
        fMain.chart800.ChartAreas(0).Position.Width = 100
        fMain.chart800.ChartAreas(0).Position.Height = 90
        fMain.chart800.ChartAreas(0).Position.Y = 10

    End Sub

End Class
