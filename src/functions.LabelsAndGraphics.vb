' Builds the band charts from the scanned project data and labels their axes. MakeGraphics first
' asks the user for an operator name and colour for each unnamed row, saves the answer to
' local.xml and writes it back into the project rows. It then splits the DataGraphic rows into six
' copies by the value in column 10, using ranges read from the "graph" table, and passes each
' non-empty copy to AddBar. Each AddLabels method calls DefineTextBar first, because the title
' text comes from the shared Config.YLabel and Config.XLabel, which DefineTextBar rewrites from
' Config.BarVertical.
Partial Public Class functions

    ''' <summary>
    ''' Add the axis titles to the 2100 chart
    ''' </summary>
    ''' <remarks>Add the axis titles to the 2100 chart</remarks>
    Public Shared Sub AddLabels2100()
        ' This must run before the Title constructor, which reads Config.YLabel. With BarVertical
        ' True the top title reads "dBm" and the bottom one "MHz"; otherwise the two are swapped.
        DefineTextBar(Config.BarVertical)
        Dim NewTitle As New DataVisualization.Charting.Title(Config.YLabel)

        ' FontStyle.Regular is zero, so OR-ing it into the style leaves plain Italic.
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Top
        NewTitle.DockingOffset = -3

        ' The text colour is computed from the configured background rather than fixed, so it
        ' follows Config.BkgGraphicsColour.
        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.TopLeft

        fMain.chart2100.Titles.Add(NewTitle)

        ' Reusing the variable leaves the first Title in the chart's collection; only the
        ' reference is replaced.
        NewTitle = New DataVisualization.Charting.Title(Config.XLabel)
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Bottom
        NewTitle.DockingOffset = 3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.MiddleRight

        fMain.chart2100.Titles.Add(NewTitle)

    End Sub

    ''' <summary>
    ''' Add the axis titles to the 1800 chart
    ''' </summary>
    ''' <remarks>Add the axis titles to the 1800 chart</remarks>
    Public Shared Sub AddLabels1800()
        ' Same two-title layout as the 2100 chart, applied to chart1800.
        DefineTextBar(Config.BarVertical)

        Dim NewTitle As New DataVisualization.Charting.Title(Config.YLabel)

        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Top
        NewTitle.DockingOffset = -3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.TopLeft

        fMain.chart1800.Titles.Add(NewTitle)

        NewTitle = New DataVisualization.Charting.Title(Config.XLabel)
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Bottom
        NewTitle.DockingOffset = 3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.MiddleRight

        fMain.chart1800.Titles.Add(NewTitle)
    End Sub

    ''' <summary>
    ''' Add the axis titles to the 900 chart
    ''' </summary>
    ''' <remarks>Add the axis titles to the 900 chart</remarks>
    Public Shared Sub AddLabels900()
        ' Same two-title layout as the 2100 chart, applied to chart900.
        DefineTextBar(Config.BarVertical)

        Dim NewTitle As New DataVisualization.Charting.Title(Config.YLabel)

        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Top
        NewTitle.DockingOffset = -3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.TopLeft

        fMain.chart900.Titles.Add(NewTitle)

        NewTitle = New DataVisualization.Charting.Title(Config.XLabel)
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Bottom
        NewTitle.DockingOffset = 3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.MiddleRight

        fMain.chart900.Titles.Add(NewTitle)
    End Sub

    ''' <summary>
    ''' Set the axis labels for vertical or horizontal bars
    ''' </summary>
    Public Shared Sub DefineTextBar(ByVal condition As Boolean)
        ' The effect persists in Config after the call, so any later reader of XLabel or YLabel
        ' sees the orientation chosen here.
        If condition = True Then
            Config.YLabel = "dBm" 'Bar Vertical
            Config.XLabel = "MHz"
        Else
            Config.XLabel = "dBm" 'Bar Horizontal
            Config.YLabel = "MHz"
        End If
    End Sub

    ''' <summary>
    ''' Add the axis titles to the 700 chart
    ''' </summary>
    ''' <remarks>Add the axis titles to the 700 chart</remarks>
    Public Shared Sub AddLabels700()
        ' Same layout as the other charts, except that the bottom title below is aligned
        ' BottomRight instead of MiddleRight.
        DefineTextBar(Config.BarVertical)
        Dim NewTitle As New DataVisualization.Charting.Title(Config.YLabel)

        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Top
        NewTitle.DockingOffset = -3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.TopLeft

        fMain.chart700.Titles.Add(NewTitle)

        NewTitle = New DataVisualization.Charting.Title(Config.XLabel)
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Bottom
        NewTitle.DockingOffset = 3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.BottomRight

        fMain.chart700.Titles.Add(NewTitle)
    End Sub

    ''' <summary>
    ''' Add the axis titles to the 800 chart
    ''' </summary>
    ''' <remarks>Add the axis titles to the 800 chart</remarks>
    Public Shared Sub AddLabels800()
        ' Same two-title layout as the 2100 chart, applied to chart800.
        DefineTextBar(Config.BarVertical)
        Dim NewTitle As New DataVisualization.Charting.Title(Config.YLabel)

        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Top
        NewTitle.DockingOffset = -3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.TopLeft

        fMain.chart800.Titles.Add(NewTitle)

        NewTitle = New DataVisualization.Charting.Title(Config.XLabel)
        NewTitle.Font = New Font("Arial", 7.5, FontStyle.Italic Or FontStyle.Regular)
        NewTitle.Docking = DataVisualization.Charting.Docking.Bottom
        NewTitle.DockingOffset = 3

        NewTitle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        NewTitle.Alignment = ContentAlignment.MiddleRight

        fMain.chart800.Titles.Add(NewTitle)
    End Sub

    ''' <summary>
    ''' Save Custom Services defined by user
    ''' </summary>
    ''' <param name="Name">Name of the Custom Service</param>
    ''' <param name="mmc">Mobile Country Code</param>
    ''' <param name="color">Color for Custom Service</param>
    ''' <remarks>Save Custom Services defined by user
    '''                           </remarks>
    Public Shared Sub SaveCustomServices(ByVal Name As String, ByVal mmc As String, ByVal color As System.Drawing.Color)
        Dim local As New DataSet
        ' A DataTable can belong to only one DataSet, so dtServices is taken out of local again
        ' once written, or the next call's Tables.Add throws. The new row is added to dtServices
        ' itself, so the in-memory table changes as well.
        local.Tables.Add(dtServices)
        Dim row As DataRow
        ' NewRow takes dtServices' schema. Columns are filled by position: 0 name, 1 the literal
        ' "no", 2 the ARGB colour, 3 the code.
        row = local.Tables(0).NewRow()
        row(0) = Name

        row(1) = "no"
        ' ToArgb packs alpha, red, green and blue into one Int32. For example, opaque red (255,
        ' 255, 0, 0) becomes &HFFFF0000, which is -65536.
        row(2) = color.ToArgb()
        row(3) = mmc

        local.Tables(0).Rows.Add(row)

        ' Writes the whole table, schema included, so the file is replaced with every service row,
        ' not only the new one.
        local.Tables(0).WriteXml(Config.LocalDataPath & "\local.xml", True)
        local.Tables.Remove(dtServices)
    End Sub

    ''' <summary>
    ''' Save dynamically created services for later use
    ''' </summary>
    ''' <param name="Name">Name of service</param>
    ''' <param name="mmc">Mobile Country Code</param>
    ''' <param name="color">Color for Custom Service</param>
    ''' <remarks>Save dynamically created services for later use</remarks>
    Public Shared Sub AssignedNewServiceToDB(ByVal Name As String, ByVal mmc As String, ByVal color As Drawing.Color)
        ' dr is untyped here, so the Item reads and comparisons below are late-bound.
        For Each dr In dsProject.Tables("DataGraphic").Rows
            ' And does not short-circuit, so both tests run on every row. Every unnamed row with
            ' this code gets the name and colour, so one answer covers all rows of that code.
            If dr.Item(8) = "<none>" And dr.Item(2) = mmc Then
                dr.Item(8) = Name
                dr.Item(5) = color.ToArgb()

            End If
        Next
    End Sub


    ''' <summary>
    ''' Create Graphics Based on databases from Scann Network
    ''' </summary>
    ''' <remarks>Create Graphics Based on databases from Scann Network</remarks>
    Public Shared Sub MakeGraphics()
        ' The tables assigned here are replaced at once by copies. Copy followed by Clear leaves
        ' each save table empty but with DataGraphic's columns, ready to receive rows.
        Dim hasDataGraphic As Boolean = False
        Dim save700 As DataTable = dsProject.Tables("DataGraphic")
        Dim save800 As DataTable = dsProject.Tables("DataGraphic")
        Dim save900 As DataTable = dsProject.Tables("DataGraphic")
        Dim save1800 As DataTable = dsProject.Tables("DataGraphic")
        Dim save2100 As DataTable = dsProject.Tables("DataGraphic")
        Dim save2600 As DataTable = dsProject.Tables("DataGraphic")

        ' Reset before any AddBar call runs.
        Config.MoreStrongerSignal = cMinimumSignal

        save700 = dsProject.Tables("DataGraphic").Copy()
        save800 = dsProject.Tables("DataGraphic").Copy()
        save900 = dsProject.Tables("DataGraphic").Copy()
        save1800 = dsProject.Tables("DataGraphic").Copy()
        save2100 = dsProject.Tables("DataGraphic").Copy()
        save2600 = dsProject.Tables("DataGraphic").Copy()

        save700.Clear()
        save800.Clear()
        save900.Clear()
        save1800.Clear()
        save2100.Clear()
        save2600.Clear()


        For Each row In dsProject.Tables("DataGraphic").Rows
            If row.Item(8) = "<none>" Then
                Dim createNewMMC = New fNewCellOperator
                createNewMMC.mmcmnc = row.Item(2)
                If createNewMMC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Dim name = createNewMMC.ServiceOperator
                    Dim Color = createNewMMC.color
                    ' The order matters: save the service to the file, reload the services, then
                    ' rename the project rows.
                    SaveCustomServices(name, row.Item(2), Color)
                    LoadServicesDS()
                    AssignedNewServiceToDB(name, row.Item(2), Color)
                End If


            End If
        Next


        ' Each row of the "graph" table becomes an array. Item 0 is read as the lower bound and
        ' item 1 as the upper bound of one band, and the first six rows are taken as the bands in
        ' order 700, 800, 900, 1800, 2100, 2600.
        Dim table = (From dr As DataRow In dsSoftwareParams.Tables("graph").Rows Select dr.ItemArray).ToArray

        For Each row In dsProject.Tables("DataGraphic").Rows
            ' Ranges are inclusive and tested in order, so a value in two overlapping ranges goes
            ' to the earlier band, and a value in none is dropped. For example, if the first graph
            ' row held 758 and 788, a column 10 value of 770 would go to save700.
            Select Case row.Item(10)

                Case table(0)(0) To table(0)(1)
                    ' Copies items 0 through 13 by position into a new row, which relies on
                    ' DataGraphic having at least fourteen columns in the save table's order.
                    save700.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
                Case table(1)(0) To table(1)(1)
                    save800.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
                Case table(2)(0) To table(2)(1)
                    save900.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
                Case table(3)(0) To table(3)(1)
                    save1800.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
                Case table(4)(0) To table(4)(1)
                    save2100.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
                Case table(5)(0) To table(5)(1)
                    save2600.Rows.Add({row.Item(0), row.Item(1), row.Item(2), row.Item(3) _
                                          , row.Item(4), row.Item(5), row.Item(6), row.Item(7) _
                                          , row.Item(8), row.Item(9), row.Item(10), row.Item(11) _
                                          , row.Item(12), row.Item(13)})
            End Select
        Next

        ' The first argument to AddBar, 1 to 6, follows the same band order as the graph rows.
        If save700.Rows.Count > 0 Then
            AddBar(1, save700)
            hasDataGraphic = True
        End If


        If save800.Rows.Count > 0 Then
            AddBar(2, save800)
            hasDataGraphic = True
        End If


        If save900.Rows.Count > 0 Then
            AddBar(3, save900)
            hasDataGraphic = True
        End If

        If save1800.Rows.Count > 0 Then
            AddBar(4, save1800)
            hasDataGraphic = True
        End If

        If save2100.Rows.Count > 0 Then
            AddBar(5, save2100)
            hasDataGraphic = True
        End If

        If save2600.Rows.Count > 0 Then
            AddBar(6, save2600)
            hasDataGraphic = True
        End If

        ' Runs once, after every band that has data has been added.
        SetAllXGraphicScale()

        ' The checkboxes are only enabled here, never disabled, so with no data they keep whatever
        ' state they had.
        If hasDataGraphic Then
            fMain.chkMK1.Enabled = True
            fMain.chkMK2.Enabled = True
        End If

        ' Labels are added to all six charts, including those with no bars.
        AddLabels700()

        AddLabels800()

        AddLabels900()

        AddLabels1800()

        AddLabels2100()

        AddLabels2600()

    End Sub

End Class
