' Rebuilds six band bar charts from the project's DataGraphic table. Each row is routed by its
' frequency column into one of six empty copies of that table, using inclusive lower and upper
' bounds read in order from the first six rows of the software parameters' graph table. A row is
' kept only if it passes the radio-mode and service bit-mask filters. Each non-empty copy is drawn
' with AddBar under band numbers 1 to 6, and the marker checkboxes, marker state and axis titles
' are then refreshed. The seven clear calls run before any bar is added.
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class functions



    ''' <summary>
    ''' Reads Config.iSetFullMode and Config.iSetFullService, where a value of exactly 1 turns the
    ''' matching filter off, plus the marker checkboxes on fMain. It writes each marker's enabled
    ''' flag back into Config.Mrk1Value and Config.Mrk2Value.
    ''' </summary>
    Public Shared Sub MakeGraphicsFiltered()
        ' Set once any band table has received rows. It only ever turns the marker checkboxes on;
        ' nothing here turns them off when every table ends up empty.
        Dim bInsertedBar As Boolean = False
        ' Reset to cMinimumSignal at the start of every rebuild, before the charts are cleared and
        ' before any bar is added.
        Config.MoreStrongerSignal = cMinimumSignal

        clear_Scan_Band()
        clear_700_Band()
        clear_800_Band()
        clear_900_Band()
        clear_1800_Band()
        clear_2100_Band()
        clear_2600_Band()

        Dim rDataScan700 As DataTable = dsProject.Tables("DataGraphic")
        Dim rDataScan800 As DataTable = dsProject.Tables("DataGraphic")
        Dim rDataScan900 As DataTable = dsProject.Tables("DataGraphic")
        Dim rDataScan1800 As DataTable = dsProject.Tables("DataGraphic")
        Dim rDataScan2100 As DataTable = dsProject.Tables("DataGraphic")
        Dim rDataScan2600 As DataTable = dsProject.Tables("DataGraphic")

        ' Copy duplicates both the schema and the rows, and the Clear calls below then drop the
        ' rows. Each band gets an empty table with DataGraphic's columns, so the later Rows.Add
        ' calls never touch dsProject's own table.
        rDataScan700 = dsProject.Tables("DataGraphic").Copy()
        rDataScan800 = dsProject.Tables("DataGraphic").Copy()
        rDataScan900 = dsProject.Tables("DataGraphic").Copy()
        rDataScan1800 = dsProject.Tables("DataGraphic").Copy()
        rDataScan2100 = dsProject.Tables("DataGraphic").Copy()
        rDataScan2600 = dsProject.Tables("DataGraphic").Copy()

        rDataScan700.Clear()
        rDataScan800.Clear()
        rDataScan900.Clear()
        rDataScan1800.Clear()
        rDataScan2100.Clear()
        rDataScan2600.Clear()

        ' Each graph row becomes an object array whose items 0 and 1 are the inclusive lower and
        ' upper frequency bounds. Row k feeds the (k+1)th band table and AddBar number k+1. A row
        ' is indexed only when all earlier ranges have missed, so with fewer than six graph rows
        ' only frequencies that reach a missing row throw.
        Dim graphRows As Object()() = (From dr2 As DataRow In dsSoftwareParams.Tables("graph").Rows
                                       Select dr2.ItemArray).ToArray()

        ' Ranges are tried in order and the first match wins. With overlapping bounds such as
        ' 10–20 and 20–30, a frequency of 20 goes to the first band only. Rows whose frequency
        ' matches no range are copied nowhere.
        For Each dr As Object In dsProject.Tables("DataGraphic").Rows
            ' Column 10 holds the frequency. It is compared as an Object, so the comparison with
            ' the graph bounds is resolved at run time.
            Dim dFreq As Object = dr(10)

            If dFreq >= graphRows(0)(0) AndAlso dFreq <= graphRows(0)(1) Then

                ' A row starts as kept, and either filter can only veto it. A mode or service
                ' value that matches no entry leaves the row kept.
                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signalsonly the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    ' The index i in aMode is the bit that must be set in iSetFullMode: ARFCN:
                    ' needs 2, EARFCN: needs 4 and UARFCN: needs 8. With iSetFullMode = 6, an
                    ' ARFCN: row passes (2 And 6 = 2) and a UARFCN: row is dropped (8 And 6 = 0).
                    ' Only the exact value 1, not bit 1 alone, skips this check.
                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    ' Services are matched against the Name of each child of the first child under
                    ' the tree's first root node. Node i needs bit 2^i in iSetFullService, and
                    ' node 0 is never checked. With iSetFullService = 4, a row naming node 2 is
                    ' kept and one naming node 1 is dropped (2 And 4 = 0).
                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Fourteen values are copied by position. The band table shares DataGraphic's
                    ' columns, so columns 0 to 13 land in the same places.
                    rDataScan700.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            ElseIf dFreq >= graphRows(1)(0) AndAlso dFreq <= graphRows(1)(1) Then

                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signals only the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Same two filters as the first range; kept rows go to the second band table.
                    rDataScan800.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            ElseIf dFreq >= graphRows(2)(0) AndAlso dFreq <= graphRows(2)(1) Then

                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signals only the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Same filters; kept rows go to the third band table.
                    rDataScan900.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            ElseIf dFreq >= graphRows(3)(0) AndAlso dFreq <= graphRows(3)(1) Then

                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signals only the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Same filters; kept rows go to the fourth band table.
                    rDataScan1800.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            ElseIf dFreq >= graphRows(4)(0) AndAlso dFreq <= graphRows(4)(1) Then

                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signals only the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Same filters; kept rows go to the fifth band table.
                    rDataScan2100.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            ElseIf dFreq >= graphRows(5)(0) AndAlso dFreq <= graphRows(5)(1) Then

                Dim bInserted As Boolean = True

                If Config.iSetFullMode <> 1 Then ' Check We get signals only the same radio as activated in interface

                    Dim tvtParentMode As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(1).Nodes

                    Dim aMode = {"", "ARFCN:", "EARFCN:", "UARFCN:"}

                    For i = 1 To aMode.Count - 1
                        If dr(0) = aMode(i) Then
                            If (2 ^ i And Config.iSetFullMode) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullService <> 1 Then ' Check We get only the services selected in interface

                    Dim tvtParent As TreeNodeCollection = fMain.tvListOfOptions.Nodes.Item(0).Nodes(0).Nodes

                    For i = 1 To tvtParent.Count - 1
                        If dr(2) = tvtParent(i).Name Then
                            If (2 ^ i And Config.iSetFullService) <> 2 ^ i Then
                                bInserted = False
                            End If
                        End If
                    Next

                End If

                If Config.iSetFullMode = 1 And Config.iSetFullService = 1 Then 'Full is selected no need to check changes
                    bInserted = True
                End If

                If bInserted Then
                    ' Same filters; kept rows go to the sixth band table.
                    rDataScan2600.Rows.Add(dr(0), dr(1), dr(2), dr(3), dr(4), dr(5), dr(6), dr(7), dr(8), dr(9), dr(10), dr(11), dr(12), dr(13))
                End If

            End If

        Next

        ' Empty tables are skipped, so a band with no kept rows gets no AddBar call. The first
        ' argument is the band number, which equals the graph row index plus one.
        If rDataScan700.Rows.Count > 0 Then
            AddBar(1, rDataScan700)
            bInsertedBar = True
        End If

        If rDataScan800.Rows.Count > 0 Then
            AddBar(2, rDataScan800)
            bInsertedBar = True
        End If

        If rDataScan900.Rows.Count > 0 Then
            AddBar(3, rDataScan900)
            bInsertedBar = True
        End If

        If rDataScan1800.Rows.Count > 0 Then
            AddBar(4, rDataScan1800)
            bInsertedBar = True
        End If

        If rDataScan2100.Rows.Count > 0 Then
            AddBar(5, rDataScan2100)
            bInsertedBar = True
        End If

        If rDataScan2600.Rows.Count > 0 Then
            AddBar(6, rDataScan2600)
            bInsertedBar = True
        End If

        ' Runs whether or not any bar was added.
        SetAllXGraphicScale()
        ' The marker checkboxes are enabled only once at least one bar exists.
        If bInsertedBar Then
            fMain.chkMK1.Enabled = True
            fMain.chkMK2.Enabled = True
        End If

        ' Marker 1 is reapplied on every rebuild according to its checkbox, using the position
        ' stored in Config.Mrk1Value. The enabled flag in Config is kept in step with the
        ' checkbox.
        If fMain.chkMK1.CheckState = CheckState.Checked Then
            EnableMarker1(Config.Mrk1Value.value)
            Config.Mrk1Value.enabled = True
        Else
            DisableMarker1()
            Config.Mrk1Value.enabled = False
        End If

        ' Marker 2 follows the same rule with Config.Mrk2Value.
        If fMain.chkMK2.CheckState = CheckState.Checked Then
            EnableMarker2(Config.Mrk2Value.value)
            Config.Mrk2Value.enabled = True
        Else
            DisableMarker2()
            Config.Mrk2Value.enabled = False
        End If


        ' Axis titles are added last, after the bars and markers, for all six charts, including
        ' bands that drew no bar.
        AddLabels700()
        AddLabels800()
        AddLabels900()
        AddLabels1800()
        AddLabels2100()
        AddLabels2600()

    End Sub

    ''' <summary>
    ''' Sets the bar text orientation from Config.BarVertical. It then adds the Y-axis label docked
    ''' at the top left and the X-axis label docked at the bottom middle right of chart2600, both in
    ''' 7.5-point italic Arial coloured to contrast with Config.BkgGraphicsColour.
    ''' </summary>
    Public Shared Sub AddLabels2600()
        'Add Labels of Bar Chart

        DefineTextBar(Config.BarVertical)

        Dim titleYAxisG As New Title(Config.YLabel)
        titleYAxisG.Font = New Drawing.Font("Arial", 7.5, Drawing.FontStyle.Italic)
        titleYAxisG.Docking = Docking.Top
        titleYAxisG.DockingOffset = -3
        titleYAxisG.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        titleYAxisG.Alignment = Drawing.ContentAlignment.TopLeft

        ' Titles.Add appends, so each call adds another pair of titles to chart2600's collection.
        fMain.chart2600.Titles.Add(titleYAxisG)

        Dim titleXAxisG As New Title(Config.XLabel)
        titleXAxisG.Font = New Drawing.Font("Arial", 7.5, Drawing.FontStyle.Italic)
        titleXAxisG.Docking = Docking.Bottom
        titleXAxisG.DockingOffset = 3
        titleXAxisG.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        titleXAxisG.Alignment = Drawing.ContentAlignment.MiddleRight

        fMain.chart2600.Titles.Add(titleXAxisG)

    End Sub


End Class
