' Shows or hides a dashed reference line named "marker-1" on six charts of the main form, all
' placed from one value. DisableMarker1 only hides whatever marker each chart holds. EnableMarker1
' builds a fresh annotation for every chart, swaps it in for any earlier one by name, then styles
' and places it on each chart that has at least one series. In EnableMarker1, Config.BarVertical
' decides the line direction and which anchor takes the value, and Config.Marker1_colour gives the
' colour. Both methods reach the charts through fMain.
Imports System.Data.SqlClient
Imports System.Management
Imports Microsoft.Win32


Partial Public Class functions
    ''' <summary>
    ''' Hides the marker on each of the six charts without removing it, so a later EnableMarker1
    ''' call finds and replaces the same named annotation. Each chart sits in its own Try with an
    ''' empty Catch. A chart that holds no "marker-1" yet, or any other failure on one chart, is
    ''' ignored, and the remaining charts are still handled.
    ''' </summary>
    Public Shared Sub DisableMarker1()
        Try
            fMain.chart700.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try
        Try
            fMain.chart800.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try
        Try
            fMain.chart900.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try
        Try
            fMain.chart1800.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try
        Try
            fMain.chart2100.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try
        Try
            fMain.chart2600.Annotations("marker-1").Visible = False
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Places the marker at value, read in data units of the axis the line crosses. With
    ''' Config.BarVertical True the line is horizontal at Y = value; otherwise it is vertical at X =
    ''' value. For example, value 12.5 with BarVertical False gives a dashed vertical line at X =
    ''' 12.5 on every chart that has a series. Calling it again moves the marker, because the new
    ''' annotations replace the old ones by name.
    ''' </summary>
    Public Shared Sub EnableMarker1(ByVal value As Double)
        ' NaN leaves one anchor coordinate unset, so only the coordinate given by value fixes
        ' where the line sits.
        Dim unsetAnchor As Double = Double.NaN
        ' Declared as LineAnnotation so each variable can hold either the horizontal or the
        ' vertical subclass chosen below. There is one object per chart, so each chart gets its
        ' own annotation.
        Dim objAnnotationObject As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        Dim objAnnotationObject2 As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        Dim objAnnotationObject3 As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        Dim objAnnotationObject4 As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        Dim objAnnotationObject5 As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        Dim objAnnotationObject6 As DataVisualization.Charting.LineAnnotation = New DataVisualization.Charting.LineAnnotation()
        ' A horizontal line marks a Y value and a vertical one an X value. This choice must match
        ' the anchor set further down, where BarVertical again picks AnchorY or AnchorX.
        If (Config.BarVertical) Then
            objAnnotationObject = New DataVisualization.Charting.HorizontalLineAnnotation()
            objAnnotationObject2 = New DataVisualization.Charting.HorizontalLineAnnotation()
            objAnnotationObject3 = New DataVisualization.Charting.HorizontalLineAnnotation()
            objAnnotationObject4 = New DataVisualization.Charting.HorizontalLineAnnotation()
            objAnnotationObject5 = New DataVisualization.Charting.HorizontalLineAnnotation()
            objAnnotationObject6 = New DataVisualization.Charting.HorizontalLineAnnotation()
        Else
            objAnnotationObject = New DataVisualization.Charting.VerticalLineAnnotation()
            objAnnotationObject2 = New DataVisualization.Charting.VerticalLineAnnotation()
            objAnnotationObject3 = New DataVisualization.Charting.VerticalLineAnnotation()
            objAnnotationObject4 = New DataVisualization.Charting.VerticalLineAnnotation()
            objAnnotationObject5 = New DataVisualization.Charting.VerticalLineAnnotation()
            objAnnotationObject6 = New DataVisualization.Charting.VerticalLineAnnotation()
        End If

        ' All six objects share one name because each lives in a different chart; the name is how
        ' both methods find the marker again.
        objAnnotationObject.Name = "marker-1"
        objAnnotationObject2.Name = "marker-1"
        objAnnotationObject3.Name = "marker-1"
        objAnnotationObject4.Name = "marker-1"
        objAnnotationObject5.Name = "marker-1"
        objAnnotationObject6.Name = "marker-1"
        ' Annotation names must be unique within a chart. A chart that already holds a "marker-1"
        ' from an earlier call rejects this Add, and the Catch puts the new object in place of the
        ' old one, so the line follows the bar direction set now.
        Try
            fMain.chart700.Annotations.Add(objAnnotationObject)
        Catch ex As Exception
            fMain.chart700.Annotations.Remove(fMain.chart700.Annotations("marker-1"))
            fMain.chart700.Annotations.Add(objAnnotationObject)
        End Try
        Try
            fMain.chart800.Annotations.Add(objAnnotationObject2)
        Catch ex As Exception
            fMain.chart800.Annotations.Remove(fMain.chart800.Annotations("marker-1"))
            fMain.chart800.Annotations.Add(objAnnotationObject2)
        End Try
        Try
            fMain.chart900.Annotations.Add(objAnnotationObject3)
        Catch ex As Exception
            fMain.chart900.Annotations.Remove(fMain.chart900.Annotations("marker-1"))
            fMain.chart900.Annotations.Add(objAnnotationObject3)
        End Try
        Try
            fMain.chart1800.Annotations.Add(objAnnotationObject4)
        Catch ex As Exception
            fMain.chart1800.Annotations.Remove(fMain.chart1800.Annotations("marker-1"))
            fMain.chart1800.Annotations.Add(objAnnotationObject4)
        End Try
        Try
            fMain.chart2100.Annotations.Add(objAnnotationObject5)
        Catch ex As Exception
            fMain.chart2100.Annotations.Remove(fMain.chart2100.Annotations("marker-1"))
            fMain.chart2100.Annotations.Add(objAnnotationObject5)
        End Try
        Try
            fMain.chart2600.Annotations.Add(objAnnotationObject6)
        Catch ex As Exception
            fMain.chart2600.Annotations.Remove(fMain.chart2600.Annotations("marker-1"))
            fMain.chart2600.Annotations.Add(objAnnotationObject6)
        End Try


        ' A chart with no series gets its marker hidden here. It is also skipped by the styling
        ' block below, so its new annotation keeps default settings and is never anchored.
        If fMain.chart700.Series.Count > 0 Then
            fMain.chart700.Annotations("marker-1").Visible = True
        Else
            fMain.chart700.Annotations("marker-1").Visible = False
        End If

        If fMain.chart800.Series.Count > 0 Then
            fMain.chart800.Annotations("marker-1").Visible = True
        Else
            fMain.chart800.Annotations("marker-1").Visible = False
        End If

        If fMain.chart900.Series.Count > 0 Then
            fMain.chart900.Annotations("marker-1").Visible = True
        Else
            fMain.chart900.Annotations("marker-1").Visible = False
        End If

        If fMain.chart1800.Series.Count > 0 Then
            fMain.chart1800.Annotations("marker-1").Visible = True
        Else
            fMain.chart1800.Annotations("marker-1").Visible = False
        End If

        If fMain.chart2100.Series.Count > 0 Then
            fMain.chart2100.Annotations("marker-1").Visible = True
        Else
            fMain.chart2100.Annotations("marker-1").Visible = False
        End If

        If fMain.chart2600.Series.Count > 0 Then
            fMain.chart2600.Annotations("marker-1").Visible = True
        Else
            fMain.chart2600.Annotations("marker-1").Visible = False
        End If



        ' Fetched by name, as the annotation the chart holds.
        If fMain.chart700.Series.Count > 0 Then
            ' The cast works for either subclass created at the top, since both derive from
            ' LineAnnotation.
            objAnnotationObject = CType(fMain.chart700.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject.IsSizeAlwaysRelative = False
            ' Binding to the first chart area's axes makes the anchors data values rather than
            ' positions relative to the chart. With IsSizeAlwaysRelative False, sizes are read in
            ' axis units as well.
            objAnnotationObject.AxisX = fMain.chart700.ChartAreas(0).AxisX
            objAnnotationObject.AxisY = fMain.chart700.ChartAreas(0).AxisY
            ' Depends on the chart having an area named "ChartArea1"; the infinite line is then
            ' not drawn outside that area.
            objAnnotationObject.ClipToChartArea = "ChartArea1"
            ' Zero width gives the line no set extent of its own. IsInfinitive below stretches it
            ' across the area in its direction instead.
            objAnnotationObject.Width = 0
            objAnnotationObject.LineWidth = 2
            objAnnotationObject.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            ' Read at each call, so a changed Marker1_colour shows on the next EnableMarker1.
            objAnnotationObject.LineColor = Config.Marker1_colour
            objAnnotationObject.IsInfinitive = True
            ' Must agree with the annotation type chosen at the top. A horizontal line takes
            ' AnchorY = value and leaves AnchorX unset; a vertical line does the reverse.
            If (Config.BarVertical) Then
                objAnnotationObject.AnchorX = unsetAnchor
                objAnnotationObject.AnchorY = value
            Else
                objAnnotationObject.AnchorY = unsetAnchor
                objAnnotationObject.AnchorX = value
            End If
        End If

        ' Same settings for the second chart. The six blocks differ only in which chart and object
        ' they use, so a change to the style has to be made in all six.
        If fMain.chart800.Series.Count > 0 Then
            objAnnotationObject2 = CType(fMain.chart800.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject2.IsSizeAlwaysRelative = False
            objAnnotationObject2.AxisX = fMain.chart800.ChartAreas(0).AxisX
            objAnnotationObject2.AxisY = fMain.chart800.ChartAreas(0).AxisY
            objAnnotationObject2.ClipToChartArea = "ChartArea1"
            objAnnotationObject2.Width = 0
            objAnnotationObject2.LineWidth = 2
            objAnnotationObject2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject2.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject2.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject2.LineColor = Config.Marker1_colour
            objAnnotationObject2.IsInfinitive = True
            If (Config.BarVertical) Then
                objAnnotationObject2.AnchorX = unsetAnchor
                objAnnotationObject2.AnchorY = value
            Else
                objAnnotationObject2.AnchorY = unsetAnchor
                objAnnotationObject2.AnchorX = value
            End If
        End If

        ' Third chart, configured exactly as the first.
        If fMain.chart900.Series.Count > 0 Then
            objAnnotationObject3 = CType(fMain.chart900.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject3.IsSizeAlwaysRelative = False
            objAnnotationObject3.AxisX = fMain.chart900.ChartAreas(0).AxisX
            objAnnotationObject3.AxisY = fMain.chart900.ChartAreas(0).AxisY
            objAnnotationObject3.ClipToChartArea = "ChartArea1"
            objAnnotationObject3.Width = 0
            objAnnotationObject3.LineWidth = 2
            objAnnotationObject3.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject3.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject3.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject3.LineColor = Config.Marker1_colour
            objAnnotationObject3.IsInfinitive = True
            If (Config.BarVertical) Then
                objAnnotationObject3.AnchorX = unsetAnchor
                objAnnotationObject3.AnchorY = value
            Else
                objAnnotationObject3.AnchorY = unsetAnchor
                objAnnotationObject3.AnchorX = value
            End If
        End If


        ' Fourth chart; like the others, it is reached only when the chart already has a series.
        If fMain.chart1800.Series.Count > 0 Then
            objAnnotationObject4 = CType(fMain.chart1800.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject4.IsSizeAlwaysRelative = False
            objAnnotationObject4.AxisX = fMain.chart1800.ChartAreas(0).AxisX
            objAnnotationObject4.AxisY = fMain.chart1800.ChartAreas(0).AxisY
            objAnnotationObject4.ClipToChartArea = "ChartArea1"
            objAnnotationObject4.Width = 0
            objAnnotationObject4.LineWidth = 2
            objAnnotationObject4.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject4.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject4.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject4.LineColor = Config.Marker1_colour
            objAnnotationObject4.IsInfinitive = True
            If (Config.BarVertical) Then
                objAnnotationObject4.AnchorX = unsetAnchor
                objAnnotationObject4.AnchorY = value
            Else
                objAnnotationObject4.AnchorY = unsetAnchor
                objAnnotationObject4.AnchorX = value
            End If
        End If

        If fMain.chart2100.Series.Count > 0 Then
            objAnnotationObject5 = CType(fMain.chart2100.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject5.IsSizeAlwaysRelative = False
            objAnnotationObject5.AxisX = fMain.chart2100.ChartAreas(0).AxisX
            objAnnotationObject5.AxisY = fMain.chart2100.ChartAreas(0).AxisY
            objAnnotationObject5.ClipToChartArea = "ChartArea1"
            objAnnotationObject5.Width = 0
            objAnnotationObject5.LineWidth = 2
            objAnnotationObject5.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject5.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject5.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject5.LineColor = Config.Marker1_colour
            objAnnotationObject5.IsInfinitive = True
            If (Config.BarVertical) Then
                objAnnotationObject5.AnchorX = unsetAnchor
                objAnnotationObject5.AnchorY = value
            Else
                objAnnotationObject5.AnchorY = unsetAnchor
                objAnnotationObject5.AnchorX = value
            End If
        End If

        ' Last of the six matching blocks.
        If fMain.chart2600.Series.Count > 0 Then
            objAnnotationObject6 = CType(fMain.chart2600.Annotations("marker-1"), DataVisualization.Charting.LineAnnotation)
            objAnnotationObject6.IsSizeAlwaysRelative = False
            objAnnotationObject6.AxisX = fMain.chart2600.ChartAreas(0).AxisX
            objAnnotationObject6.AxisY = fMain.chart2600.ChartAreas(0).AxisY
            objAnnotationObject6.ClipToChartArea = "ChartArea1"
            objAnnotationObject6.Width = 0
            objAnnotationObject6.LineWidth = 2
            objAnnotationObject6.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
            objAnnotationObject6.StartCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject6.EndCap = DataVisualization.Charting.LineAnchorCapStyle.None
            objAnnotationObject6.LineColor = Config.Marker1_colour
            objAnnotationObject6.IsInfinitive = True
            If (Config.BarVertical) Then
                objAnnotationObject6.AnchorX = unsetAnchor
                objAnnotationObject6.AnchorY = value
            Else
                objAnnotationObject6.AnchorY = unsetAnchor
                objAnnotationObject6.AnchorX = value
            End If
        End If

        ' Makes each chart recompute its annotations from the new anchors and settings.
        fMain.chart700.UpdateAnnotations()
        fMain.chart800.UpdateAnnotations()
        fMain.chart900.UpdateAnnotations()
        fMain.chart1800.UpdateAnnotations()
        fMain.chart2100.UpdateAnnotations()
        fMain.chart2600.UpdateAnnotations()
        ' Asks each chart to repaint, so the marker shows without waiting for another redraw.
        fMain.chart700.Invalidate()
        fMain.chart800.Invalidate()
        fMain.chart900.Invalidate()
        fMain.chart1800.Invalidate()
        fMain.chart2100.Invalidate()
        fMain.chart2600.Invalidate()

    End Sub

End Class
