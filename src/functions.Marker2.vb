' Draws a dashed second marker line at one axis value across six charts on the main form, sets the
' form title from a scan time or a file path, and fills the options tree with mode and service
' entries. EnableMarker2 builds one line annotation per chart, choosing horizontal or vertical
' from Config.BarVertical, then adds or replaces it by name. It shows the marker only on charts
' that have series, styles and anchors it on those charts, and then redraws all six.
' MakeUpdateFrameInfo stamps Config.DateOfScan and uses TakeFileNameOnly to cut a path down to its
' file name for the title. MakeUpdateTreeView reads the DataGraphic table into colour swatches and
' service nodes whose image indexes line up, then sets the two full-selection flags in Config.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class functions


    ''' <summary>
    ''' The value is in axis units of each chart's first chart area. It is a Y position when bars
    ''' are vertical and an X position otherwise, and each call replaces the marker left by the
    ''' previous call.
    ''' </summary>
    Public Shared Sub EnableMarker2(value As Double)
        ' NaN on the cross-axis anchor leaves that coordinate unset, so only the value coordinate
        ' places the line.
        Dim unsetAnchor As Double = Double.NaN
        Dim anotG7 As New LineAnnotation
        Dim anotG8 As New LineAnnotation
        Dim anotG9 As New LineAnnotation
        Dim anotG18 As New LineAnnotation
        Dim anotG21 As New LineAnnotation
        Dim anotG26 As New LineAnnotation
        ' Vertical bars measure along Y, so the marker becomes a horizontal line at a Y value;
        ' otherwise it is a vertical line at an X value.
        If Config.BarVertical Then
            anotG7 = New HorizontalLineAnnotation
            anotG8 = New HorizontalLineAnnotation
            anotG9 = New HorizontalLineAnnotation
            anotG18 = New HorizontalLineAnnotation
            anotG21 = New HorizontalLineAnnotation
            anotG26 = New HorizontalLineAnnotation
        Else
            anotG7 = New VerticalLineAnnotation
            anotG8 = New VerticalLineAnnotation
            anotG9 = New VerticalLineAnnotation
            anotG18 = New VerticalLineAnnotation
            anotG21 = New VerticalLineAnnotation
            anotG26 = New VerticalLineAnnotation
        End If
        ' All six annotations share one name because each lives in a different chart's collection,
        ' and every lookup below finds the marker through this name.
        anotG7.Name = "marker-2"
        anotG8.Name = "marker-2"
        anotG9.Name = "marker-2"
        anotG18.Name = "marker-2"
        anotG21.Name = "marker-2"
        anotG26.Name = "marker-2"

        ' Annotation names must be unique within a chart, so a second call finds "marker-2"
        ' already present. Add then throws, and the catch puts the new object in place of the old
        ' one, so the line follows the bar direction set now.
        Try
            fMain.chart700.Annotations.Add(anotG7)
        Catch ex As Exception
            fMain.chart700.Annotations.Remove(fMain.chart700.Annotations.Item("marker-2"))
            fMain.chart700.Annotations.Add(anotG7)
        End Try
        Try
            fMain.chart800.Annotations.Add(anotG8)
        Catch ex As Exception
            fMain.chart800.Annotations.Remove(fMain.chart800.Annotations.Item("marker-2"))
            fMain.chart800.Annotations.Add(anotG8)
        End Try
        Try
            fMain.chart900.Annotations.Add(anotG9)
        Catch ex As Exception
            fMain.chart900.Annotations.Remove(fMain.chart900.Annotations.Item("marker-2"))
            fMain.chart900.Annotations.Add(anotG9)
        End Try
        Try
            fMain.chart1800.Annotations.Add(anotG18)
        Catch ex As Exception
            fMain.chart1800.Annotations.Remove(fMain.chart1800.Annotations.Item("marker-2"))
            fMain.chart1800.Annotations.Add(anotG18)
        End Try
        Try
            fMain.chart2100.Annotations.Add(anotG21)
        Catch ex As Exception
            fMain.chart2100.Annotations.Remove(fMain.chart2100.Annotations.Item("marker-2"))
            fMain.chart2100.Annotations.Add(anotG21)
        End Try
        Try
            fMain.chart2600.Annotations.Add(anotG26)
        Catch ex As Exception
            fMain.chart2600.Annotations.Remove(fMain.chart2600.Annotations.Item("marker-2"))
            fMain.chart2600.Annotations.Add(anotG26)
        End Try
        ' Every chart now holds a marker, but it is shown only where at least one series exists,
        ' so an empty chart gets no stray line.
        If fMain.chart700.Series.Count > 0 Then
            fMain.chart700.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart700.Annotations.Item("marker-2").Visible = False
        End If
        If fMain.chart800.Series.Count > 0 Then
            fMain.chart800.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart800.Annotations.Item("marker-2").Visible = False
        End If
        If fMain.chart900.Series.Count > 0 Then
            fMain.chart900.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart900.Annotations.Item("marker-2").Visible = False
        End If
        If fMain.chart1800.Series.Count > 0 Then
            fMain.chart1800.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart1800.Annotations.Item("marker-2").Visible = False
        End If
        If fMain.chart2100.Series.Count > 0 Then
            fMain.chart2100.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart2100.Annotations.Item("marker-2").Visible = False
        End If
        If fMain.chart2600.Series.Count > 0 Then
            fMain.chart2600.Annotations.Item("marker-2").Visible = True
        Else
            fMain.chart2600.Annotations.Item("marker-2").Visible = False
        End If

        ' Re-fetch by name so the settings below go to the annotation actually held by the chart.
        If Not fMain.chart700.Series.Count <= 0 Then
            ' Charts without series skip this block, so their hidden marker keeps default styling
            ' and no anchor until a later call finds data. ChartAreas.Item(0) requires the chart
            ' to have at least one area.
            anotG7 = fMain.chart700.Annotations.Item("marker-2")
            ' With relative sizing off, the anchor and size are read in axis units, which lets the
            ' value passed in map straight onto the axis scale.
            anotG7.IsSizeAlwaysRelative = False
            anotG7.AxisX = fMain.chart700.ChartAreas.Item(0).AxisX
            anotG7.AxisY = fMain.chart700.ChartAreas.Item(0).AxisY
            ' Clipping keeps the infinite line inside the plot area; the name must match a chart
            ' area on this chart.
            anotG7.ClipToChartArea = "ChartArea1"
            anotG7.Width = 0
            anotG7.LineWidth = 2
            anotG7.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG7.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG7.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG7.LineColor = Config.Marker2_colour
            ' IsInfinitive stretches the line across the whole plot in both directions from its
            ' anchor, so the unset cross-axis anchor does not shorten it.
            anotG7.IsInfinitive = True
            ' Example: with BarVertical True and value 35, AnchorY is 35 and AnchorX is NaN,
            ' giving a horizontal dashed line at 35 on the Y axis. With BarVertical False, the
            ' same call gives a vertical line at X = 35.
            If Config.BarVertical Then
                anotG7.AnchorX = unsetAnchor
                anotG7.AnchorY = value
            Else
                anotG7.AnchorY = unsetAnchor
                anotG7.AnchorX = value
            End If

        End If

        If Not fMain.chart800.Series.Count <= 0 Then
            ' The other five charts get the same settings, so a style change made for one chart
            ' has to be repeated in every block.
            anotG8 = fMain.chart800.Annotations.Item("marker-2")
            anotG8.IsSizeAlwaysRelative = False
            anotG8.AxisX = fMain.chart800.ChartAreas.Item(0).AxisX
            anotG8.AxisY = fMain.chart800.ChartAreas.Item(0).AxisY
            anotG8.ClipToChartArea = "ChartArea1"
            anotG8.Width = 0
            anotG8.LineWidth = 2
            anotG8.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG8.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG8.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG8.LineColor = Config.Marker2_colour
            anotG8.IsInfinitive = True
            If Config.BarVertical Then
                anotG8.AnchorX = unsetAnchor
                anotG8.AnchorY = value
            Else
                anotG8.AnchorY = unsetAnchor
                anotG8.AnchorX = value
            End If
        End If

        If Not fMain.chart900.Series.Count <= 0 Then
            anotG9 = fMain.chart900.Annotations.Item("marker-2")
            anotG9.IsSizeAlwaysRelative = False
            anotG9.AxisX = fMain.chart900.ChartAreas.Item(0).AxisX
            anotG9.AxisY = fMain.chart900.ChartAreas.Item(0).AxisY
            anotG9.ClipToChartArea = "ChartArea1"
            anotG9.Width = 0
            anotG9.LineWidth = 2
            anotG9.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG9.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG9.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG9.LineColor = Config.Marker2_colour
            anotG9.IsInfinitive = True
            If Config.BarVertical Then
                anotG9.AnchorX = unsetAnchor
                anotG9.AnchorY = value
            Else
                anotG9.AnchorY = unsetAnchor
                anotG9.AnchorX = value
            End If
        End If

        If Not fMain.chart1800.Series.Count <= 0 Then
            anotG18 = fMain.chart1800.Annotations.Item("marker-2")
            anotG18.IsSizeAlwaysRelative = False
            anotG18.AxisX = fMain.chart1800.ChartAreas.Item(0).AxisX
            anotG18.AxisY = fMain.chart1800.ChartAreas.Item(0).AxisY
            anotG18.ClipToChartArea = "ChartArea1"
            anotG18.Width = 0
            anotG18.LineWidth = 2
            anotG18.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG18.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG18.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG18.LineColor = Config.Marker2_colour
            anotG18.IsInfinitive = True
            If Config.BarVertical Then
                anotG18.AnchorX = unsetAnchor
                anotG18.AnchorY = value
            Else
                anotG18.AnchorY = unsetAnchor
                anotG18.AnchorX = value
            End If
        End If

        If Not fMain.chart2100.Series.Count <= 0 Then
            anotG21 = fMain.chart2100.Annotations.Item("marker-2")
            anotG21.IsSizeAlwaysRelative = False
            anotG21.AxisX = fMain.chart2100.ChartAreas.Item(0).AxisX
            anotG21.AxisY = fMain.chart2100.ChartAreas.Item(0).AxisY
            anotG21.ClipToChartArea = "ChartArea1"
            anotG21.Width = 0
            anotG21.LineWidth = 2
            anotG21.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG21.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG21.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG21.LineColor = Config.Marker2_colour
            anotG21.IsInfinitive = True
            If Config.BarVertical Then
                anotG21.AnchorX = unsetAnchor
                anotG21.AnchorY = value
            Else
                anotG21.AnchorY = unsetAnchor
                anotG21.AnchorX = value
            End If
        End If

        If Not fMain.chart2600.Series.Count <= 0 Then
            anotG26 = fMain.chart2600.Annotations.Item("marker-2")
            anotG26.IsSizeAlwaysRelative = False
            anotG26.AxisX = fMain.chart2600.ChartAreas.Item(0).AxisX
            anotG26.AxisY = fMain.chart2600.ChartAreas.Item(0).AxisY
            anotG26.ClipToChartArea = "ChartArea1"
            anotG26.Width = 0
            anotG26.LineWidth = 2
            anotG26.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dash
            anotG26.StartCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG26.EndCap = System.Windows.Forms.DataVisualization.Charting.LineAnchorCapStyle.None
            anotG26.LineColor = Config.Marker2_colour
            anotG26.IsInfinitive = True
            If Config.BarVertical Then
                anotG26.AnchorX = unsetAnchor
                anotG26.AnchorY = value
            Else
                anotG26.AnchorY = unsetAnchor
                anotG26.AnchorX = value
            End If
        End If

        ' UpdateAnnotations recomputes annotation positions after the axis and anchor changes, and
        ' the Invalidate calls that follow schedule the repaint.
        fMain.chart700.UpdateAnnotations()
        fMain.chart800.UpdateAnnotations()
        fMain.chart900.UpdateAnnotations()
        fMain.chart1800.UpdateAnnotations()
        fMain.chart2100.UpdateAnnotations()
        fMain.chart2600.UpdateAnnotations()

        fMain.chart700.Invalidate()
        fMain.chart800.Invalidate()
        fMain.chart900.Invalidate()
        fMain.chart1800.Invalidate()
        fMain.chart2100.Invalidate()
        fMain.chart2600.Invalidate()
    End Sub


    ''' <summary>
    ''' Returns the part after the last backslash: "C:\scans\run1.csv" gives "run1.csv", and a path
    ''' ending in a backslash gives "". An empty string or Nothing compares equal to "" in VB, so
    ''' both return "".
    ''' </summary>
    Public Shared Function TakeFileNameOnly(ByVal value As String)
        If value = "" Then
            Return ""
        Else
            ' InStr is 1-based and returns 0 when no backslash is present, so a bare file name
            ' comes back unchanged.
            If InStr(value, "\") = 0 Then
                Return value
            Else
                Return value.Split("\").ToList.Last
            End If
        End If
    End Function


    ''' <summary>
    ''' A value of 0 gives a title with the scan date and time, 1 gives a title with the file name,
    ''' and anything else gives the software name alone. The filename parameter is read only when
    ''' value is 1.
    ''' </summary>
    Public Shared Sub MakeUpdateFrameInfo(ByVal value As Integer, Optional ByVal filename As String = "")
        Dim title = ""
        ' DateOfScan is overwritten with the current time on every call, whichever title form is
        ' chosen.
        Config.DateOfScan = Now
        Select Case value
            Case 0
                ' The date as dd/MM/yyyy and the time as HH:mm:ss are passed as the two format
                ' arguments of the localized cScanOfDateTime string.
                title = rsStrings.GetString("cSoftwareName") + " - " + String.Format(rsStrings.GetString("cScanOfDateTime"), Config.DateOfScan.ToString("dd/MM/yyyy"), Config.DateOfScan.ToString("HH:mm:ss"))
            Case 1
                ' No separator is added here, so cFilePrefix supplies any text between the
                ' software name and the file name.
                title = rsStrings.GetString("cSoftwareName") + rsStrings.GetString("cFilePrefix") + TakeFileNameOnly(filename)
            Case Else
                title = rsStrings.GetString("cSoftwareName")
        End Select
        fMain.Text = title
    End Sub


    ''' <summary>
    ''' Expects the tree's first root to have at least two children: child 1 receives the mode
    ''' entries and child 0 receives the service entries.
    ''' </summary>
    Public Shared Sub MakeUpdateTreeView()
        Dim node1 As TreeNode = fMain.tvListOfOptions.Nodes(0)
        Dim ImageList1 As New System.Windows.Forms.ImageList
        ' Image 0 is a transparent swatch shared by the mode nodes and the all-services node, so
        ' service swatches start at index 1.
        Dim oBitmap2 As New Bitmap(20, 12)
        Using oGraphic2 As Graphics = Graphics.FromImage(oBitmap2), oBrush2 As New SolidBrush(Color.Transparent)
            Dim oRectangle2 As New Rectangle(1, 1, 18, 10)
            oGraphic2.FillRectangle(oBrush2, oRectangle2)
        End Using
        ImageList1.Images.Add(oBitmap2)

        With node1.Nodes(1)
            ' The keys let other code find these nodes by name. Checking the first child marks
            ' "all modes" as the starting selection.
            .Nodes.Add("M_ALL", rsStrings.GetString("ctv_AllModes"), 0, 0)
            .Nodes.Add("M_GMS", rsStrings.GetString("ctv_GSM"), 0, 0)
            .Nodes.Add("M_LTE", rsStrings.GetString("ctv_LTE"), 0, 0)
            .Nodes.Add("M_UMTS", rsStrings.GetString("ctv_UMTS"), 0, 0)
            .Nodes(0).Checked = True
        End With
        With node1.Nodes(0)
            .Nodes.Add("S_ALL", rsStrings.GetString("ctv_AllServices"), 0, 0)
            .Nodes(0).Checked = True
            Dim count As Integer
            Dim listName As New List(Of sRec)
            ' Columns 8, 2 and 5 of each row supply the service name, the code used as the node
            ' key, and the colour, with implicit conversions to the record's field types.
            For Each row1 In dsProject.Tables("DataGraphic").Rows()
                Dim sRec1 As sRec
                sRec1.ServiceName = row1(8)
                sRec1.ServiceMMCMNC = row1(2)
                sRec1.ServiceColor = row1(5)
                listName.Add(sRec1)
            Next

            ' Distinct uses the record type's default equality to drop repeated entries, so each
            ' remaining entry becomes exactly one node and one image.
            Dim newListName = listName.Distinct().ToList
            ' Counting starts at 1 because the transparent swatch holds index 0. Each service
            ' appends one image, so the third distinct service gets node image index 3 and its own
            ' swatch.
            count = 1
            For Each sRec1 As sRec In newListName
                ' A non-zero colour is read as a 32-bit ARGB value and drawn as a swatch; a zero
                ' colour uses the cross_section resource in its place, which keeps the image count
                ' in step.
                If sRec1.ServiceColor <> 0 Then

                    Dim oBitmap As New Bitmap(20, 12)
                    Using oGraphic As Graphics = Graphics.FromImage(oBitmap), oBrush As New SolidBrush(Color.FromArgb(sRec1.ServiceColor))
                        Dim oRectangle As New Rectangle(1, 1, 18, 10)
                        oGraphic.FillRectangle(oBrush, oRectangle)
                    End Using
                    ImageList1.Images.Add(oBitmap)
                Else
                    ImageList1.Images.Add(My.Resources.cross_section)
                End If
                .Nodes.Add(sRec1.ServiceMMCMNC.ToString(), sRec1.ServiceName, count, count)
                count += 1
            Next
        End With
        ' The image list is attached only after all swatches are added, so every index used by the
        ' nodes exists when the tree draws.
        fMain.tvListOfOptions.ImageList = ImageList1
        ' Both flags are set to 1 to match the "all" nodes checked above.
        Config.iSetFullMode = 1
        Config.iSetFullService = 1
    End Sub
End Class
