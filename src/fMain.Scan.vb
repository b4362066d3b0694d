' Handles the main form's file, scan, marker and chart-zoom commands. A scan starts in GoScan,
' runs on bkgWorker, and bkgWorker_RunWorkerCompleted turns the survey lines in fObj.lList into
' DataGraphic rows before rebuilding the charts and tree. Config.SoftwareStatus is the shared
' state: Bit3 marks loaded data, Bit4 a scan in progress, and Bit5 data from a live scan rather
' than a file; every change is followed by UpdateCommands. ExpandGraphic moves one chart into
' tlpGZomm and records its cell, and RestoreFullGraphics needs that record to put the chart back.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports System.Threading
Imports System.Management
Imports System.Security

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a data file chosen by the user. Only a zero result from ReadData counts as a
    ''' successful load; any other value leaves the status bits, commands and tree as they were.
    ''' </summary>
    Sub AsktoOpen()

        With ofDialog
            ' With upgrading off, the dialog keeps the older Windows dialog style.
            .AutoUpgradeEnabled = False
            ' Clears any earlier name so the dialog does not preselect the last file opened.
            .FileName = ""
            .Filter = rsstrings.GetString("cKeyFile")
            .InitialDirectory = Config.pathdata
        End With

        If ofDialog.ShowDialog() = DialogResult.OK Then

            ' ReadData's return is converted with CDbl, so it must be numeric text or a number, or
            ' the conversion throws.
            If CDbl(ReadData(ofDialog.FileName)) = 0 Then

                If Config.ShowFileInfo = True Then
                    fShowInfosFromLoaded.ShowDialog()
                End If

                ' File data counts as loaded (Bit3 set) but not scanned (Bit5 clear), so the chart
                ' click handlers will refuse to open scan details for it.
                Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit3)  'Has Data
                Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit5)  'buffer from File

                UpdateCommands(Config.SoftwareStatus)

                ' Expanding the tree shows all option nodes for the newly loaded data.
                tvListOfOptions.ExpandAll()
            End If

        End If
    End Sub

    Private Sub tssFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles tssFileOpen.Click
        AsktoOpen()
    End Sub

    Private Sub miFileSave_Click(sender As System.Object, e As System.EventArgs) Handles miFileSave.Click
        AsktoSave()
    End Sub

    Private Sub tssSaveAs_Click(sender As System.Object, e As System.EventArgs) Handles tssSaveAs.Click
        AsktoSave()
    End Sub

    ''' <summary>
    ''' The toolbar entry always requests a manual check (mode 1).
    ''' </summary>
    Private Sub miAskForUpdate_Click(sender As System.Object, e As System.EventArgs) Handles miAskForUpdate.Click
        '-----------------toolbar
        CheckUpdates(1)
        '----------------------------------
    End Sub

    ''' <summary>
    ''' Runs one update check and then persists when the next automatic check is due, so the
    ''' schedule moves forward after every check, whether manual or automatic.
    ''' </summary>
    Public Sub CheckUpdates(mode As Integer)

        '==========================================================================
        '03/03/2013
        'Added to launch AutoUpdate process 

        '(mode)  0 is auto check update
        '        1 is MANUAL check
        '==========================================================================

        Dim upd As New BriribexAutoUpdate

        ' Disabling the menu item stops a second check from being started while this one is
        ' running.
        miAskForUpdate.Enabled = False

        upd.CheckSoftwareUpdate(mode)

        ' cRecheckUpdate is 15 × 86400, so the next automatic check falls 15 days later when EpochNow
        ' counts seconds. It is written to the registry after both manual and automatic checks.
        Config.ScheduleUpdTimer = CULng(EpochNow() + cRecheckUpdate)

        ' Storing the schedule in the registry keeps it across restarts of the program.
        clRegKey.UpdateKey("schedule check update", Config.ScheduleUpdTimer)


        miAskForUpdate.Enabled = True

    End Sub

    ''' <summary>
    ''' Marker 1 is active only while its box is checked; the spinner is enabled with it, so changes
    ''' in the spinner reach the chart only in that state.
    ''' </summary>
    Private Sub chkMK1_CheckedChanged(sender As Object, e As EventArgs) Handles chkMK1.CheckedChanged

        If chkMK1.CheckState = CheckState.Checked Then
            numUpDownMK1.Enabled = True
            ' Marker values are stored 120 above the spinner value, for example -85 is stored as
            ' 35, matching the chart axes, which show each label minus 120.
            Config.Mrk1Value.value = numUpDownMK1.Value + 120
            EnableMarker1(Config.Mrk1Value.value)
            Config.Mrk1Value.enabled = True
        Else
            numUpDownMK1.Enabled = False
            DisableMarker1()
            Config.Mrk1Value.enabled = False
        End If
    End Sub

    Private Sub tssExchangeData_Click(sender As System.Object, e As System.EventArgs) Handles tssExchangeData.Click
        GoScan()
    End Sub

    Private Sub miScan_Click(sender As System.Object, e As System.EventArgs) Handles miScan.Click
        GoScan()
    End Sub

    ''' <summary>
    ''' Prepares and starts a background scan: it checks the registration, offers to save or discard
    ''' existing data, sets search settings, then starts bkgWorker. Each cancel or failed save
    ''' returns before any state is changed.
    ''' </summary>
    Private Sub GoScan()
        Dim userchoose As DialogResult

        '--------------------------------------------------------------------------
        'initialize new operation
        '--------------------------------------------------------------------------

        If Config.imei <> fRot5(Config.cKeyRegistrationValue) Then

            ' When the stored value does not match, the user is sent to the configuration dialog,
            ' the registry is updated, and End then stops the whole process, so no scan starts.
            MsgBox(rsstrings.GetString("cNoAuthKeyValid"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
            fConfig.ShowDialog()
            UpdateRegisty()
            End

        End If

        ' On the first scan after start-up only AskNew is asked; the save-current-data question is
        ' skipped, and the flag is cleared only when the user does not cancel.
        If Config.IsFirstAppStarted = True Then

            If AskNew() = DialogResult.Cancel Then
                Exit Sub
            End If

            Config.IsFirstAppStarted = False

        Else
            '================================================================
            '161220
            'correct the question asking whether to save the current buffer content
            'only when current buffer will be scan or buffer from file (Data !equals 0)

            Dim f As New fAskSaveScan
            ' The default of Cancel is replaced by the dialog answer whenever Bit3 is set.
            userchoose = DialogResult.Cancel

            ' Tests Bit3 (Has data); when it is clear the buffer is not offered for
            ' saving and is not cleared here.
            If (Config.SoftwareStatus And BitMode.Bit3) = BitMode.Bit3 Then
                '============================================================

                userchoose = f.ShowDialog()

                ' Yes saves first; if the save fails or is cancelled, the scan is abandoned and
                ' the current graphs stay.
                If userchoose = DialogResult.Yes Then

                    ' AsktoSave returns False on failure or cancel, which keeps the existing
                    ' buffer unsaved and unchanged.
                    If AsktoSave() = False Then
                        Exit Sub
                    End If

                    ' A zoomed chart is restored to its grid cell before the graphs are cleared,
                    ' because RestoreFullGraphics needs the chart to be inside tlpGZomm.
                    If Config.GraphZoomed <> 0 Then
                        RestoreFullGraphics()
                    End If

                    ClearAllGraphs()

                    ' Resets the strongest-signal tracking so the coming scan starts from the
                    ' minimum again.
                    Config.MoreStrongerSignal = cMinimumSignal

                ElseIf userchoose = DialogResult.Cancel Then
                    Exit Sub
                Else
                    ' Any answer other than Yes or Cancel discards the data without saving, with
                    ' the same restore and clear steps as the Yes branch.
                    If Config.GraphZoomed <> 0 Then
                        RestoreFullGraphics()
                    End If

                    ClearAllGraphs()

                    Config.MoreStrongerSignal = cMinimumSignal
                End If
            End If

        End If

        '--------------------------------------------------------------------------

        '===================================================================================
        'variabile in modstrumenti
        MakeModuleSettingForSearch()
        '===================================================================================

        If bkgWorker.IsBusy = False Then

            ' When the worker is already busy nothing is started and no message is shown.
            cProg = "Start"
            tsProgressBar.Text = cProg
            ProgressSearch = 1
            tsProgressBar.MarqueeAnimationSpeed = 30
            tsProgressBar.Font = New Font("Arial", 8, FontStyle.Regular)
            tsProgressBar.Visible = True
            tDoWorkTimer.Enabled = True
            '=============================================================================
            '
            ' MASCHERE GRAFICHE  -  Has Data
            '=============================================================================
            Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit5)  'Current buffer
            ' Bit5 and Bit3 are cleared before the worker starts; bkgWorker_RunWorkerCompleted
            ' sets them again only when the scan returns at least one line.
            Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit3)  'Has data
            Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit4)   'in progress
            '---------------------------------------------------------------------------
            UpdateCommands(Config.SoftwareStatus)
            '----------------------------------------------------------------------------

            bkgWorker.WorkerReportsProgress = True
            bkgWorker.WorkerSupportsCancellation = True
            ' The scan work runs on the worker thread; completion comes back through
            ' bkgWorker_RunWorkerCompleted on the UI thread.
            bkgWorker.RunWorkerAsync()

        End If

    End Sub

    ''' <summary>
    ''' Clicking a data point opens the scan detail dialog for the DataGraphic row stored in that
    ''' point's Tag, and then, depending on the chosen option, the single-frequency or full-band
    ''' graph window.
    ''' </summary>
    Private Sub chart800_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart800.MouseClick

        'check if we clicked a series point, if yes open datarow info
        Dim htResult As HitTestResult = chart800.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.DataPoint) Then

            ' A clear Bit5 means the points came from a file, not a scan; the message is shown and
            ' the handler always exits, whatever button is pressed.
            If CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) = 0 Then
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            Dim ptIndex As Integer = htResult.PointIndex

            ' The full-band option is offered only when the series has more than one point.
            If chart800.Series("data").Points.Count > 1 Then
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            ' The same point Tag is passed first to fScan and then to the graph window, so both
            ' show the same row.
            fScan.row = chart800.Series("data").Points(ptIndex).Tag
            fScan.ShowDialog()

            If fScan.DialogResult = DialogResult.OK Then
                ' Any result other than SingleFreq or FullBand closes without opening a graph.
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim frm As New fScanGraphics
                        frm.row = chart800.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.SingleFreq
                        frm.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim frm As New fScanGraphics
                        frm.row = chart800.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.FullBand
                        frm.ShowDialog()
                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Title tooltips describe what a double-click will do in the current zoom state; data point
    ''' tooltips are built from the row in the point's Tag.
    ''' </summary>
    Private Sub chart800_GetToolTipText(sender As Object, e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart800.GetToolTipText

        Dim ptIndex As Integer

        Select Case e.HitTestResult.ChartElementType

            Case ChartElementType.Title
                If GraphMode.isZoom = False Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                End If

            Case ChartElementType.DataPoint
                ' A negative index means no real point was hit, so the tooltip text is left
                ' unchanged.
                If e.HitTestResult.PointIndex >= 0 Then
                    Dim dp As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    ptIndex = e.HitTestResult.PointIndex
                    Dim row As Object = chart800.Series("data").Points(ptIndex).Tag
                    e.Text = TTipCreator(row)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Each Y label is shifted down by 120, for example a stored 35 is shown as -85, matching the
    ''' +120 added when marker values are stored; the label text must parse as a number or
    ''' Double.Parse throws.
    ''' </summary>
    Private Sub chart800_Customize(sender As System.Object, e As System.EventArgs) Handles chart800.Customize

        For Each cl In chart800.ChartAreas(0).AxisY.CustomLabels
            cl.Text = (Double.Parse(cl.Text) - 120).ToString
        Next

    End Sub

    ''' <summary>
    ''' A double-click on the title zooms this chart, or restores the grid if a chart is already
    ''' zoomed, so the same gesture toggles both ways.
    ''' </summary>
    Private Sub chart800_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart800.MouseDoubleClick

        'check if we clicked on a title, if yes zoom on that graph
        Dim htResult As HitTestResult = chart800.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.Title) Then

            Dim x As Control

            '================================================================================================
            x = tlpMainGraph.GetControlFromPosition(1, 0)
            '================================================================================================

            If GraphMode.isZoom = False Then
                ' Cell 2 is column 1, row 0 of tlpMainGraph, where this chart sits.
                ExpandGraphic(2)
            Else
                RestoreFullGraphics()
            End If

            'need to update the availability (enabled/disabled state) of the zoom commands 
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If

    End Sub

    ''' <summary>
    ''' Same tooltip logic as chart800, read from chart900's own data series.
    ''' </summary>
    Private Sub chart900_GetToolTipText(sender As Object, e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart900.GetToolTipText

        Dim ptIndex As Integer

        Select Case e.HitTestResult.ChartElementType

            Case ChartElementType.Title
                If GraphMode.isZoom = False Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                End If

            Case ChartElementType.DataPoint
                If e.HitTestResult.PointIndex >= 0 Then
                    Dim dp As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    ptIndex = e.HitTestResult.PointIndex
                    Dim obj As Object = chart900.Series("data").Points(ptIndex).Tag
                    e.Text = TTipCreator(obj)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Same minus-120 label shift as chart800, applied to this chart's Y axis.
    ''' </summary>
    Private Sub chart900_Customize(sender As System.Object, e As System.EventArgs) Handles chart900.Customize

        For Each cl In chart900.ChartAreas(0).AxisY.CustomLabels
            cl.Text = (Double.Parse(cl.Text) - 120).ToString
        Next

    End Sub

    ''' <summary>
    ''' Same click flow as chart800: file data is refused, otherwise the detail dialog and graph
    ''' window open for the clicked point's row.
    ''' </summary>
    Private Sub chart900_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart900.MouseClick

        'check if we clicked a series point, if yes open datarow info
        Dim htResult As HitTestResult = chart900.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.DataPoint) Then

            If CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) = 0 Then
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            Dim ptIndex As Integer = htResult.PointIndex

            If chart900.Series("data").Points.Count > 1 Then
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            fScan.row = chart900.Series("data").Points(ptIndex).Tag
            fScan.ShowDialog()

            If fScan.DialogResult = DialogResult.OK Then
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim frm As New fScanGraphics
                        frm.row = chart900.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.SingleFreq
                        frm.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim frm As New fScanGraphics
                        frm.row = chart900.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.FullBand
                        frm.ShowDialog()
                End Select

            End If

        End If
    End Sub

    ''' <summary>
    ''' Toggles zoom for this chart through its title, as for chart800.
    ''' </summary>
    Private Sub chart900_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart900.MouseDoubleClick

        'check if we clicked on a title, if yes zoom on that graph
        Dim htResult As HitTestResult = chart900.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.Title) Then

            Dim x As Control

            '================================================================================================
            x = tlpMainGraph.GetControlFromPosition(2, 0)
            '================================================================================================

            If GraphMode.isZoom = False Then
                ' Cell 3 is column 2, row 0 of tlpMainGraph.
                ExpandGraphic(3)
            Else
                RestoreFullGraphics()
            End If

            'need to update the availability (enabled/disabled state) of the zoom commands 
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If

    End Sub

    ''' <summary>
    ''' Toggles zoom for this chart through its title, as for chart800.
    ''' </summary>
    Private Sub chart1800_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart1800.MouseDoubleClick

        'check if we clicked on a title, if yes zoom on that graph
        Dim htResult As HitTestResult = chart1800.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.Title) Then

            Dim x As Control

            '================================================================================================
            x = tlpMainGraph.GetControlFromPosition(0, 1)
            '================================================================================================

            If GraphMode.isZoom = False Then
                ' Cell 4 is column 0, row 1 of tlpMainGraph.
                ExpandGraphic(4)
            Else
                RestoreFullGraphics()
            End If

            'need to update the availability (enabled/disabled state) of the zoom commands 
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If

    End Sub

    ''' <summary>
    ''' Same click flow as chart800, using chart1800's data series and point Tags.
    ''' </summary>
    Private Sub chart1800_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles chart1800.MouseClick

        'check if we clicked a series point, if yes open datarow info
        Dim htResult As HitTestResult = chart1800.HitTest(e.X, e.Y)

        If (htResult.ChartElementType = ChartElementType.DataPoint) Then

            If CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) = 0 Then
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            Dim ptIndex As Integer = htResult.PointIndex

            If chart1800.Series("data").Points.Count > 1 Then
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            fScan.row = chart1800.Series("data").Points(ptIndex).Tag
            fScan.ShowDialog()

            If fScan.DialogResult = DialogResult.OK Then
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim frm As New fScanGraphics
                        frm.row = chart1800.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.SingleFreq
                        frm.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim frm As New fScanGraphics
                        frm.row = chart1800.Series("data").Points(ptIndex).Tag
                        frm.type = dialogResultEx.FullBand
                        frm.ShowDialog()
                End Select

            End If


        End If

    End Sub

    ''' <summary>
    ''' Same tooltip logic as chart800, read from chart1800's data series.
    ''' </summary>
    Private Sub chart1800_GetToolTipText(sender As Object, e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart1800.GetToolTipText

        Dim ptIndex As Integer

        Select Case e.HitTestResult.ChartElementType

            Case ChartElementType.Title
                If GraphMode.isZoom = False Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                End If

            Case ChartElementType.DataPoint
                If e.HitTestResult.PointIndex >= 0 Then
                    Dim dp As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    ptIndex = e.HitTestResult.PointIndex
                    Dim obj As Object = chart1800.Series("data").Points(ptIndex).Tag
                    e.Text = TTipCreator(obj)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Same minus-120 label shift as chart800, applied to this chart's Y axis.
    ''' </summary>
    Private Sub chart1800_Customize(sender As System.Object, e As System.EventArgs) Handles chart1800.Customize

        For Each cl In chart1800.ChartAreas(0).AxisY.CustomLabels
            cl.Text = (Double.Parse(cl.Text) - 120).ToString
        Next

    End Sub

    ''' <summary>
    ''' Spinner changes move marker 1 only while its box is checked; while it is unchecked the new
    ''' value is first used when the box is checked again.
    ''' </summary>
    Private Sub numUpDownMK1_ValueChanged(sender As Object, e As System.EventArgs) Handles numUpDownMK1.ValueChanged

        If chkMK1.Checked = True Then
            ' sender is read late-bound as the spinner; the same +120 offset as in
            ' chkMK1_CheckedChanged applies.
            Config.Mrk1Value.value = sender.value + 120
            EnableMarker1(Config.Mrk1Value.value)
            Config.Mrk1Value.enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Marker 2 follows the same rules as marker 1, including the +120 stored offset.
    ''' </summary>
    Private Sub chkMK2_CheckedChanged(sender As Object, e As EventArgs) Handles chkMK2.CheckedChanged

        If chkMK2.CheckState = CheckState.Checked Then
            numUpDownMK2.Enabled = True
            Config.Mrk2Value.value = numUpDownMK2.Value + 120
            EnableMarker2(Config.Mrk2Value.value)
            Config.Mrk2Value.enabled = True
        Else
            numUpDownMK2.Enabled = False
            DisableMarker2()
            Config.Mrk2Value.enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves marker 2 only while chkMK2 is checked, storing the spinner value plus 120.
    ''' </summary>
    Private Sub numUpDownMK2_ValueChanged(sender As Object, e As System.EventArgs) Handles numUpDownMK2.ValueChanged

        If chkMK2.Checked = True Then
            Config.Mrk2Value.value = sender.value + 120
            EnableMarker2(Config.Mrk2Value.value)
            Config.Mrk2Value.enabled = True
        End If
    End Sub

    Private Sub miExportData_Click(sender As System.Object, e As System.EventArgs) Handles miExportData.Click
        '-----------------toolbar
        Asktoexport()
    End Sub

    ''' <summary>
    ''' Suggests a generated file name in the data folder and writes the whole dsProject to CSV only
    ''' when the user confirms.
    ''' </summary>
    Sub Asktoexport()

        With sfDialog
            .FileName = CreateFileName()
            .Filter = rsstrings.GetString("cKeyExportFile")
            .InitialDirectory = Config.pathdata
        End With

        If sfDialog.ShowDialog() = DialogResult.OK Then
            ExportToCSV(dsProject, sfDialog.FileName)
        End If

    End Sub

    Private Sub tssZoomRestore_Click(sender As System.Object, e As System.EventArgs) Handles tssZoomRestore.Click
        RestoreFullGraphics()
    End Sub

    ''' <summary>
    ''' Returns the zoomed chart to the grid cell recorded in GraphMode.zoomcell and clears the zoom
    ''' state. ShowMain is False when the caller will zoom another chart right away, so the full
    ''' grid is not shown in between.
    ''' </summary>
    Sub RestoreFullGraphics(Optional ByVal ShowMain As Boolean = True)

        Dim x As Control
        x = tlpGZomm.GetControlFromPosition(0, 0)
        ' Adding the chart to tlpMainGraph takes it out of tlpGZomm, since a control has only one
        ' parent.
        tlpMainGraph.Controls.Add(x, GraphMode.zoomcell.Column, GraphMode.zoomcell.Row)

        ' The grid is shown only if the caller asks for it, and the zoom panel is always hidden.
        tlpMainGraph.Visible = ShowMain
        tlpGZomm.Visible = False
        GraphMode.isZoom = False

        UpdateMenuZoomTools(False)

        ' A zero GraphZoomed means no chart is zoomed; the next, previous and GoScan paths check
        ' this before calling here.
        Config.GraphZoomed = 0
        UpdateMenuZoomTools(GraphMode.isZoom)

    End Sub

    ''' <summary>
    ''' Moves one chart from the 3×2 grid into the zoom panel and records both its cell and its
    ''' number, which RestoreFullGraphics and the next and previous commands need. Only values 1 to
    ''' 6 select a chart cell.
    ''' </summary>
    Sub ExpandGraphic(ByVal value As Integer)

        Dim x As New Control

        ' Numbers run row by row: column is (value-1) Mod 3 and row is (value-1) \ 3, for example
        ' 5 gives column 1, row 1.
        Select Case value

            Case 1
                x = tlpMainGraph.GetControlFromPosition(0, 0)
                GraphMode.zoomcell.Column = 0
                GraphMode.zoomcell.Row = 0
            Case 2
                x = tlpMainGraph.GetControlFromPosition(1, 0)
                GraphMode.zoomcell.Column = 1
                GraphMode.zoomcell.Row = 0
            Case 3
                x = tlpMainGraph.GetControlFromPosition(2, 0)
                GraphMode.zoomcell.Column = 2
                GraphMode.zoomcell.Row = 0
            Case 4
                x = tlpMainGraph.GetControlFromPosition(0, 1)
                GraphMode.zoomcell.Column = 0
                GraphMode.zoomcell.Row = 1
            Case 5
                x = tlpMainGraph.GetControlFromPosition(1, 1)
                GraphMode.zoomcell.Column = 1
                GraphMode.zoomcell.Row = 1
            Case 6
                x = tlpMainGraph.GetControlFromPosition(2, 1)
                GraphMode.zoomcell.Column = 2
                GraphMode.zoomcell.Row = 1
        End Select

        ' The panel is emptied first, so it holds only the chart being zoomed.
        tlpGZomm.Controls.Clear()
        ' Adding the chart here removes it from tlpMainGraph; its cell stays empty until
        ' RestoreFullGraphics puts it back.
        tlpGZomm.Controls.Add(x, 0, 0)
        GraphMode.isZoom = True

        tlpGZomm.BorderStyle = BorderStyle.FixedSingle
        tlpGZomm.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        tlpGZomm.Visible = True
        tlpMainGraph.Visible = False
        tlpGZomm.BringToFront()

        ' The number stored here is what the next and previous commands step from.
        Config.GraphZoomed = value

    End Sub

    ''' <summary>
    ''' Steps the zoom to the following chart number, wrapping after the last one; it does nothing
    ''' when no chart is zoomed.
    ''' </summary>
    Private Sub tssZoomNext_Click(sender As System.Object, e As System.EventArgs) Handles tssZoomNext.Click

        Dim cell As Integer = 0

        If Config.GraphZoomed = 0 Then
            Exit Sub
        End If

        ' Wraps from 6 back to 1; otherwise, for example, 3 becomes 4 (column 0, row 1).
        If Config.GraphZoomed = 6 Then
            cell = 1
        Else
            cell = Config.GraphZoomed
            cell = cell + 1
        End If

        ' The current chart must go back to its cell before ExpandGraphic runs, or clearing
        ' tlpGZomm would remove it from the form.
        RestoreFullGraphics(False)
        ExpandGraphic(cell)
        'need to update the availability (enabled/disabled state) of the zoom commands 
        UpdateMenuZoomTools(GraphMode.isZoom)

    End Sub

    ''' <summary>
    ''' Steps the zoom to the preceding chart number, wrapping before the first one; it does nothing
    ''' when no chart is zoomed.
    ''' </summary>
    Private Sub tssZoomPrevious_Click(sender As System.Object, e As System.EventArgs) Handles tssZoomPrevious.Click

        Dim cell As Integer = 0

        If Config.GraphZoomed = 0 Then
            Exit Sub
        End If

        ' Wraps from 1 to 6; otherwise, for example, 4 becomes 3 (column 2, row 0).
        If Config.GraphZoomed = 1 Then
            cell = 6
        Else
            cell = Config.GraphZoomed
            cell = cell - 1
        End If

        RestoreFullGraphics(False)
        ExpandGraphic(cell)

        'need to update the availability (enabled/disabled state) of the zoom commands 
        UpdateMenuZoomTools(GraphMode.isZoom)

    End Sub


    ''' <summary>
    ''' Runs on the UI thread when the scan ends. It clears the in-progress state, and then builds
    ''' DataGraphic and every view from the survey lines only if the scan was not cancelled,
    ''' cmStatus is False and at least one line was returned.
    ''' </summary>
    Private Sub bkgWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkgWorker.RunWorkerCompleted

        tDoWorkTimer.Enabled = False
        tsProgressBar.Visible = False
        ' Clearing Bit4 first makes the commands usable again on every way this handler ends,
        ' including the early exits below.
        Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit4)  'not in progress
        UpdateCommands(Config.SoftwareStatus)

        ' A cancelled scan leaves Bit3 clear, so no data is treated as present.
        If e.Cancelled = True Then

            'stato del comando Scan
            '==================================================
            '

            Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit3)
            UpdateCommands(Config.SoftwareStatus)

        Else

            Dim surveyLines As List(Of String)

            ' When cmStatus is True no status bit is set and no view is rebuilt, so Bit3 stays as
            ' GoScan left it.
            If fObj.cmStatus = False Then

                ' A missing or empty list counts as no data: Bit3 is cleared and the old
                ' DataGraphic rows and charts remain.
                If fObj.lList Is Nothing OrElse fObj.lList.Count = 0 Then

                    Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit3)
                    UpdateCommands(Config.SoftwareStatus)

                    Exit Sub

                End If

                ' Scan data now counts as loaded (Bit3) and as live (Bit5), which lets the chart
                ' click handlers open point details.
                Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit3)
                Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit5)
                UpdateCommands(Config.SoftwareStatus)

                ' Values from the registry, or the given defaults when a key is missing, are kept
                ' with the scan data.
                InfosDataCfg.ExtraInfosUFromScan = CStr(clRegKey.ReadKey("cKeyU", "PD58PD58PD58PD58PD58PD58PD58PD58PD58"))
                InfosDataCfg.ExtraInfosFCFromScan = CStr(clRegKey.ReadKey("cKeyF", "PD58PD58PD58PD58PD58PD58PD58PD58PD58"))

                surveyLines = fObj.lList

                ' Clearing before the merge keeps rows of the previous scan from mixing with the
                ' new ones.
                dsProject.Tables("DataGraphic").Clear() 'svuota i valori
                dsProject.Tables("DataGraphic").Merge(ExtractDataFromSurvey(surveyLines))  'riprende i nuovi valori

                For Each row In dsProject.Tables("DataGraphic").Rows
                    ' Column 10 gets the frequency computed from columns 0 and 9; a result of 0 is
                    ' reported below.
                    row(10) = ChannelToFrequency(row(0), row(9))                        'make new channel frequency to take to the next step
                    '=============================================
                    Dim serviceRows As DataRow() = dtServices.Select("id='" & row(2) & "'")

                    If serviceRows.Count > 0 Then
                        row(8) = serviceRows.First()(0)
                        row(5) = serviceRows.First()(2)
                    Else
                        row(8) = "<none>"
                        row(5) = 0
                    End If

                    '=====================================================================
                    '10/08/2016
                    'avvisa che non è possibile calcolare il canale e la relativa fz
                    '------------------------
                    If row(10) = 0 Then
                        ' One message box is shown for each row whose frequency came out as 0,
                        ' naming its columns 9 and 0.
                        MsgBox("Channel not calculated " & row(9) & "-" & row(0))
                    End If
                    '=====================================================================

                Next

                ' The debug dialog is modal, so the charts are built only after it closes.
                If Config.ShowDebug = True Then
                    fDebug.ShowDialog()
                End If

                'qua generazione della maschera grafica
                MakeGraphics()

                ' Tree and info frame are rebuilt after the charts, from the same updated
                ' DataGraphic table.
                MakeUpdateTreeView()
                MakeUpdateFrameInfo(0, "")
                tvListOfOptions.ExpandAll()

            End If

        End If

    End Sub

#Region "     ui controls    "

#End Region


End Class
