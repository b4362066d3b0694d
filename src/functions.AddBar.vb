' Draws one bar per row of a signal table onto one of six chart controls on the main form, chosen
' by panel number 1 to 6, then restyles that chart's axes, grid and title. Rows are sorted by
' Band, and each row with a ServiceName becomes a point whose height, color, label and axis label
' come from its columns. Every row, drawn or not, can raise the shared
' declarations.Config.MoreStrongerSignal maximum. The chart title is read from the "graph" table
' in declarations.dsSoftwareParams, one row per panel.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Windows
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Partial Public Class functions

    Public Shared Sub AddBar(ByVal grPanel As Integer, ByVal dtValue As DataTable)
        ' Copy so the caller's table is not touched; Select with an empty filter returns every row
        ' as an array ordered by the sort string.
        Dim dtTempAddBar As DataTable = dtValue.Copy
        Dim rowTemp() As DataRow
        ' With filter_FromDown set, the highest Band is plotted first.
        If declarations.Config.filter_FromDown Then
            rowTemp = dtTempAddBar.Select("", "Band DESC")
        Else
            rowTemp = dtTempAddBar.Select("", "Band ASC")
        End If

        ' This new series is replaced by the one each Case adds; for a grPanel outside 1 to 6 it
        ' stays attached to no chart, so its points never appear and the styling block below does
        ' nothing.
        Dim Serie As New DataVisualization.Charting.Series

        ' Series names in a chart must be unique, so the chosen chart must not already hold a
        ' series named "data" when this runs.
        Select Case grPanel
            Case 1
                Serie = fMain.chart700.Series.Add("data")
            Case 2
                Serie = fMain.chart800.Series.Add("data")
            Case 3
                Serie = fMain.chart900.Series.Add("data")
            Case 4
                Serie = fMain.chart1800.Series.Add("data")
            Case 5
                Serie = fMain.chart2100.Series.Add("data")
            Case 6
                Serie = fMain.chart2600.Series.Add("data")
        End Select
        For Each dr As DataRow In rowTemp

            Dim Channel = dr("Channel")
            Dim ServiceName As String = dr("ServiceName").ToString
            Dim modeName As String = ""
            ' An unknown ServiceType leaves modeName empty, so the label shows only the level.
            Select Case dr("ServiceType").ToString
                Case "ARFCN:"
                    modeName = "GSM"
                Case "EARFCN:"
                    modeName = "LTE"
                Case "UARFCN:"
                    modeName = "UMTS"
            End Select
            ' RxLevel and Color stay Object, so later arithmetic and comparisons on them are late
            ' bound.
            Dim RxLevel = dr("rxlevel")
            Dim Color = dr("Coulor")
            Dim Band As String = dr("Band").ToString

            ' Keeps the largest rxlevel seen; it is never reset here, so it spans all rows, panels
            ' and calls, and it runs before the ServiceName check. Example: levels -85 then -70
            ' leave -70.
            If declarations.Config.MoreStrongerSignal < RxLevel Then : declarations.Config.MoreStrongerSignal = RxLevel : End If

            ' Rows with an empty ServiceName add no point.
            If ServiceName <> "" Then
                If declarations.Config.BarVertical Then
                    Serie.ChartType = DataVisualization.Charting.SeriesChartType.Column
                Else
                    Serie.ChartType = DataVisualization.Charting.SeriesChartType.Bar
                End If
                ' With indexed X values, every point sits in its own slot in the order added, that
                ' is, the sorted Band order, even though all X values are 0.
                Serie.IsXValueIndexed = True
                ' Bar height is level plus 120: -85 gives 35, so weaker signals give shorter bars
                ' and -120 gives zero height. The label keeps the raw level.
                Serie.Points.AddXY(0, 120 + RxLevel)

                ' Coulor holds an ARGB integer; 0 marks a row with no color, drawn black with a
                ' diagonal-cross hatch.
                If CInt(Color) <> 0 Then
                    Serie.Points(Serie.Points.Count - 1).Color = Drawing.Color.FromArgb(Color)
                Else
                    Serie.Points(Serie.Points.Count - 1).Color = Drawing.Color.Black
                    Serie.Points(Serie.Points.Count - 1).BackHatchStyle = DataVisualization.Charting.ChartHatchStyle.DiagonalCross
                End If

                ' Tag links each point back to its source row.
                Serie.Points(Serie.Points.Count - 1).Tag = dr
                ' This styles the same "data" series just added, once per drawn row.
                Select Case grPanel
                    Case 1
                        fMain.chart700.Series("data")("BarLabelStyle") = "left"
                    Case 2
                        fMain.chart800.Series("data")("BarLabelStyle") = "left"
                    Case 3
                        fMain.chart900.Series("data")("BarLabelStyle") = "Left"
                    Case 4
                        fMain.chart1800.Series("data")("BarLabelStyle") = "Left"
                    Case 5
                        fMain.chart2100.Series("data")("BarLabelStyle") = "Left"
                    Case 6
                        fMain.chart2600.Series("data")("BarLabelStyle") = "Left"
                End Select

                ' Lighten is fed the raw Coulor value, so this replaces the black chosen for a
                ' zero color too. The shadow settings apply to the whole series.
                If declarations.Config.AddShadows Then
                    Serie.Points(Serie.Points.Count - 1).Color = functions.Lighten(Drawing.Color.FromArgb(Color), 95)
                    Serie.ShadowColor = Drawing.Color.DarkGray
                    Serie.ShadowOffset = 3
                End If

                ' Points.Last is the point just added, the same one styled through Points(Count -
                ' 1) above.
                Dim p As DataVisualization.Charting.DataPoint = Serie.Points.Last

                p.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                p.LabelBackColor = Drawing.Color.Transparent
                ' In vertical mode the point color is set again from Coulor, replacing whatever
                ' was chosen above, with a top-to-bottom gradient to white. In horizontal mode
                ' Coulor becomes the gradient's second color.
                If declarations.Config.BarVertical Then
                    ' VB does no escape processing, so the text between mode and level is the two
                    ' characters \n as written. With an unknown ServiceType the label starts with
                    ' an empty mode.
                    p.Label = String.Format("{0}\n{1}", modeName, RxLevel)
                    p.LabelForeColor = Drawing.Color.Black
                    p.Color = Drawing.Color.FromArgb(Color)
                    p.BackSecondaryColor = Drawing.Color.White
                    p.BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                Else
                    p.Label = String.Format("{0} : {1}", modeName, RxLevel)
                    p.LabelForeColor = Drawing.Color.Black
                    p.BackSecondaryColor = Drawing.Color.FromArgb(Color)
                    p.BackGradientStyle = DataVisualization.Charting.GradientStyle.LeftRight
                End If

                ' Band is a string compared with a number, so it is converted implicitly. Below
                ' 1000 it shows two decimals ("806" gives "806.00"); otherwise one ("1842.5" gives
                ' "1842.5").
                If Band < 1000 Then
                    p.AxisLabel = String.Format("{0:0.00}", CDbl(Band))
                Else
                    p.AxisLabel = String.Format("{0:0.0}", CDbl(Band))
                End If

            End If
        Next

        ' Each row of "graph" becomes an object array; items2(n)(2) is the third column of row n.
        ' The table needs at least grPanel rows for the title lookup below.
        Dim SoftParmRow As IEnumerable(Of DataRow) = declarations.dsSoftwareParams.Tables("graph").Rows.Cast(Of DataRow)()
        Dim items = From dr In SoftParmRow Select dr.ItemArray
        Dim items2 As Object()() = items.ToArray

        Select Case grPanel
            Case 1
                ' Resetting auto values makes the chart recompute axis ranges from the points just
                ' added.
                fMain.chart700.ResetAutoValues()
                fMain.chart700.Titles.Clear()
                fMain.chart700.Legends(0).Enabled = False
                ' X starts at 0. The Y grid and tick marks step by 5 while Y labels step by 10, so
                ' every second grid line is labeled.
                fMain.chart700.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart700.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart700.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                ' Panel 1 takes its title from the first "graph" row.
                t.Text = items2(0)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart700.Titles.Add(t)
                ' The title sits on FrameColor with a foreground from HighContrastColor, so its
                ' text depends on the configured frame color.
                fMain.chart700.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart700.Titles(0).BackColor = declarations.Config.FrameColor

                fMain.chart700.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                ' Y keeps its normal direction.
                fMain.chart700.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart700.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                ' The border skin is removed, as for every panel except 2.
                fMain.chart700.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                fMain.chart700.ChartAreas(0).AxisY.LabelStyle.Interval = 10

                fMain.chart700.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                fMain.chart700.ChartAreas(0).AxisY.MajorTickMark.Interval = 5

            Case 2
                ' Same steps as panel 1, except the border skin is not changed, so chart800 keeps
                ' the skin it already has.
                fMain.chart800.ResetAutoValues()
                fMain.chart800.Titles.Clear()
                fMain.chart800.Legends(0).Enabled = False
                fMain.chart800.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart800.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart800.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                ' Panel 2 reads the second "graph" row; each panel n reads row n - 1.
                t.Text = items2(1)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart800.Titles.Add(t)
                fMain.chart800.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart800.Titles(0).BackColor = declarations.Config.FrameColor

                fMain.chart800.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                fMain.chart800.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart800.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                fMain.chart800.ChartAreas(0).AxisY.LabelStyle.Interval = 10

                fMain.chart800.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                fMain.chart800.ChartAreas(0).AxisY.MajorTickMark.Interval = 5

            Case 3
                ' Same steps as panel 1, applied to chart900 with the third "graph" row as its
                ' title.
                fMain.chart900.ResetAutoValues()
                fMain.chart900.Titles.Clear()
                fMain.chart900.Legends(0).Enabled = False
                fMain.chart900.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart900.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart900.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                t.Text = items2(2)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart900.Titles.Add(t)
                fMain.chart900.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart900.Titles(0).BackColor = declarations.Config.FrameColor

                fMain.chart900.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                fMain.chart900.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart900.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                fMain.chart900.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                fMain.chart900.ChartAreas(0).AxisY.LabelStyle.Interval = 10

                fMain.chart900.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                fMain.chart900.ChartAreas(0).AxisY.MajorTickMark.Interval = 5

            Case 4
                ' Same steps as panel 1, applied to chart1800 with the fourth "graph" row as its
                ' title.
                fMain.chart1800.ResetAutoValues()
                fMain.chart1800.Titles.Clear()
                fMain.chart1800.Legends(0).Enabled = False
                fMain.chart1800.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart1800.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                t.Text = items2(3)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart1800.Titles.Add(t)
                fMain.chart1800.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart1800.Titles(0).BackColor = declarations.Config.FrameColor

                fMain.chart1800.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                fMain.chart1800.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart1800.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                fMain.chart1800.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                fMain.chart1800.ChartAreas(0).AxisY.LabelStyle.Interval = 10

                fMain.chart1800.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                fMain.chart1800.ChartAreas(0).AxisY.MajorTickMark.Interval = 5


            Case 5
                ' Same steps as panel 1, applied to chart2100 with the fifth "graph" row as its
                ' title.
                fMain.chart2100.ResetAutoValues()
                fMain.chart2100.Titles.Clear()
                fMain.chart2100.Legends(0).Enabled = False
                fMain.chart2100.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart2100.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                t.Text = items2(4)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart2100.Titles.Add(t)
                fMain.chart2100.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart2100.Titles(0).BackColor = declarations.Config.FrameColor

                fMain.chart2100.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                fMain.chart2100.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart2100.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                fMain.chart2100.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                fMain.chart2100.ChartAreas(0).AxisY.LabelStyle.Interval = 10

                fMain.chart2100.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                fMain.chart2100.ChartAreas(0).AxisY.MajorTickMark.Interval = 5

            Case 6
                ' Same steps as panel 1, applied to chart2600 with the sixth "graph" row as its
                ' title, so "graph" needs six rows for this panel.
                fMain.chart2600.ResetAutoValues()
                fMain.chart2600.Titles.Clear()
                fMain.chart2600.Legends(0).Enabled = False
                fMain.chart2600.ChartAreas(0).AxisX.Minimum = 0
                fMain.chart2600.ChartAreas(0).AxisY.MajorGrid.Interval = 5
                fMain.chart2600.ChartAreas(0).AxisX.MajorGrid.Interval = 5
                Dim t As New DataVisualization.Charting.Title
                t.Text = items2(5)(2)
                t.Font = New Drawing.Font("arial", 8, FontStyle.Bold)
                fMain.chart2600.Titles.Add(t)
                fMain.chart2600.Titles(0).ForeColor = functions.HighContrastColor(declarations.Config.FrameColor)
                fMain.chart2600.Titles(0).BackColor = declarations.Config.FrameColor


                fMain.chart2600.ChartAreas(0).AxisY.MajorGrid.LineColor = Color.LightGray
                fMain.chart2600.ChartAreas(0).AxisY.IsReversed = False

                fMain.chart2600.ChartAreas(0).AxisX.MajorGrid.LineColor = Color.LightGray
                fMain.chart2600.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.None
                fMain.chart2600.ChartAreas(0).AxisY.LabelStyle.Interval = 10


                fMain.chart2600.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
                ' Y tick marks every 5 match the grid spacing set above, as for the other panels.
                fMain.chart2600.ChartAreas(0).AxisY.MajorTickMark.Interval = 5
        End Select

    End Sub

End Class
