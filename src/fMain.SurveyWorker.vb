' Runs a cell survey on a serial-attached module inside a BackgroundWorker and drives the form's
' UI while it runs. The worker sends AT#CSURV once for a full scan, or once for each row of the
' "band" table with that row's start and stop values. It collects every reply line until OK or
' ERROR, then joins each "fcn:" line with the line after it and hands the list to the form through
' fObj, with cmStatus set on a serial failure. Meanwhile a timer animates the progress bar and
' icon, and the stop button requests a cancellation that the worker checks between reads.
' Tree-view checks are held to an "all, or chosen items" rule stored as bitmasks in Config. The
' 2100, 700 and 2600 charts share the same label shift, tooltip, title zoom and point drill-down
' handling.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports System.Text
Imports System.Timers
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class fMain
    Inherits System.Windows.Forms.Form

    ' Questo codice viene eseguito su un thread separato. 
    ' Il codice deve evitare di accedere direttamente agli oggetti dell'interfaccia utente. 
    ' Utilizzare sempre il metodo ReportProgress per comunicare qualsiasi tentativo di aggiornamento dell'interfaccia utente.
    ' Se occorre aggiornare l'interfaccia utente si usi il ReportProgress
    Private Sub bkgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bkgWorker.DoWork

        ' RetList carries the result back to the form: cmStatus becomes True on any serial
        ' failure, and lList is filled at ErrorSerial in every case that reaches it.
        Dim RetList As New declarations.ListCom
        ' Receives one joined string per station, built by the pairing pass after all bands are
        ' read.
        Dim surveyLines As New List(Of String)
        Dim replyLines As List(Of String)
        ' i indexes the band rows and afterwards counts the bands sent; j and iState drive the
        ' pairing pass.
        Dim i, j, iState As Integer
        Dim sTemp As String

        ' The port is opened only when it is closed. On failure the worker jumps to ErrorSerial,
        ' so the form gets an empty list with cmStatus set.
        Try

            'Open com module
            If spModule.IsOpen = False Then
                spModule.Open()
            End If
        Catch ex As Exception
            RetList.cmStatus = True
            spModule.Close()
            GoTo ErrorSerial
        End Try

        ' *****************************************
        ' Read DATA
        ' *****************************************

        replyLines = New List(Of String)

        Try
            'Open com module
            If spModule.IsOpen = False Then
                spModule.Open()
            End If
        Catch ex As Exception
            RetList.cmStatus = True
            spModule.Close()
            GoTo ErrorSerial
        End Try

        replyLines.Clear()

        ' *******************************************************************
        '              PERFORM SCAN OF ALL THE AVAILABLE BANDS
        ' *******************************************************************
        spModule.ReadTimeout = -1
        ' With CR LF as NewLine, WriteLine ends each AT command with that pair and ReadLine splits
        ' the module's replies on it.
        spModule.NewLine = vbCrLf

        ' Band scanning starts at the first table row; in full-scan mode i is not used.
        i = 0

        Try
            ' A full scan sends one command with no range; otherwise the code below runs once per
            ' band row and returns here through NextBand.
            If Config.FullScanMode = True Then

                spModule.WriteLine("AT#CSURV")
                WriteLog(5, "AT#CSURV")

            Else

NextBand:
                ' These Config values are written from the worker thread and are 1-based: with
                ' three band rows, ActualBandScan goes 1, 2, 3 while HowManyBands stays 3.
                Config.HowManyBands = dsSoftwareParams.Tables("band").Rows.Count
                Config.ActualBandScan = i + 1

                ' Columns 0 and 1 of the row are the start and stop, sent as they stand: a row
                ' holding 100 and 200 sends "AT#CSURV=100,200". An empty band table makes Rows(0)
                ' throw, which the outer Catch turns into a failed scan.
                Dim BndStart As Integer = CInt(dsSoftwareParams.Tables("band").Rows(i).Item(0))
                Dim BndStop As Integer = CInt(dsSoftwareParams.Tables("band").Rows(i).Item(1))

                spModule.WriteLine(String.Format("AT#CSURV={0},{1}", BndStart, BndStop))
                WriteLog(5, String.Format("AT#CSURV={0},{1}", BndStart, BndStop))

                ' After this increment, i equals the number of bands sent so far, which is the
                ' value compared with the row count once the band's reply ends.
                i = i + 1

            End If

            ' Reading starts only once more than 50 bytes are buffered. Nothing else limits this
            ' wait, so only that data or a cancellation ends it, and cancellation is checked on
            ' every pass.
            Do
                If bkgWorker.CancellationPending = True Then
                    spModule.WriteLine("AT")
                    Thread.Sleep(300)
                    spModule.DiscardInBuffer()
                    e.Cancel = True
                    Exit Sub
                End If
            Loop While (spModule.BytesToRead <= 50)

            'module the reading of the file
            spModule.ReadTimeout = 300

' From here on ReadLine gives up after 300 ms. A timeout lands in the catch below and retries, so
' a band ends only on an OK or ERROR line, on cancellation or on a failed read.
ReadLine:

            While (True)

                If bkgWorker.CancellationPending = True Then
                    ' The AT aborts the survey; the port is released once its answer is dropped.
                    spModule.WriteLine("AT")
                    Thread.Sleep(300)
                    spModule.DiscardInBuffer()
                    spModule.Close()
                    e.Cancel = True
                    Exit Sub
                End If

                ' The same value 5 is reported on every pass, including each retry after a
                ' timeout, so it signals activity rather than a percentage. ReportProgress raises
                ' the progress event on the UI thread.
                bkgWorker.ReportProgress(5)
                sTemp = ""

                Try
                    sTemp = spModule.ReadLine()
                Catch ex As TimeoutException
                    ' This jumps back to the top of the read loop, so cancellation is still
                    ' checked between timeouts. Any other read failure ends the scan as failed.
                    GoTo ReadLine
                End Try

                ' replyLines is not cleared between bands, so the lines from every band are
                ' collected into one list.
                replyLines.Add(sTemp.Replace(vbCr, "").Replace(vbLf, ""))
                ' The logged text is the stripped line, as stored in the list.
                WriteLog(5, replyLines.Last)

                ' Only an exact "OK" or "ERROR" line ends a band. An ERROR does not stop the scan:
                ' the next band is still sent below.
                If replyLines.Last = "OK" Or replyLines.Last = "ERROR" Then
                    Exit While
                End If

            End While

            ' With three rows, i reaches 3 after the third band and equals the row count, so
            ' control falls through to the pairing pass. In full-scan mode, the single reply ends
            ' the reading.
            If Not Config.FullScanMode AndAlso i <> dsSoftwareParams.Tables("band").Rows.Count Then GoTo NextBand

        Catch ex As Exception
            ' Any failure other than a read timeout (read error, port fault, bad band row) lands
            ' here. The list returned is still empty because the pairing pass has not run.
            RetList.cmStatus = True
            spModule.Close()
            e.Cancel = True
            GoTo ErrorSerial
        End Try

        ' *****************************************
        ' Join each station line with the line that follows it
        ' *****************************************
        j = 0
        sTemp = ""
        ' iState 0 means no station is pending, 1 means a "fcn:" line is held waiting for its next
        ' line, and 2 means the last pair was emitted.
        iState = 0
        ' The list is never empty here, because the read loop only leaves after adding an OK or
        ' ERROR line. That is why replyLines(0) can be read before the count is checked.
        Do
            ' This runs before the "fcn:" test, so the line after a station line is always
            ' appended first. The two are joined with no separator: "fcn: A" followed by "B" gives
            ' "fcn: AB".
            If iState = 1 Then
                sTemp &= replyLines(j)
                surveyLines.Add(sTemp)
                iState = 2
            End If

            ' A line that is appended to the previous station and also contains "fcn:" then starts
            ' a new pair. A station line directly before the final OK is joined with "OK".
            If replyLines(j).Contains("fcn:") Then
                sTemp = replyLines(j)
                iState = 1
            End If

            j += 1
        Loop While replyLines.Count <> j

' Normal completion and every serial failure arrive here. The two cancellation paths use Exit Sub
' before this point, so fObj is not set when the scan is cancelled.
ErrorSerial:

        RetList.lList = surveyLines
        ' The result reaches the UI side only through the form field fObj, not through the DoWork
        ' event's Result.
        fObj = RetList

    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending. The worker notices it at its next check, either
    ''' in the wait loop or within about one 300 ms read timeout, while the UI is reset at once
    ''' without waiting for it.
    ''' </summary>
    Private Sub tssStopScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tssStopScan.Click
        bkgWorker.CancelAsync()
        tDoWorkTimer.Enabled = False
        tssStopScan.Enabled = False
        tssExchangeData.Enabled = True
        tssIconConnected.Image = My.Resources.comm_standby
        tsProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' Each tick steps the bar through 0 to 100 and then wraps: a value of 100 becomes 0 on the
    ''' next tick, so both appear.
    ''' </summary>
    Private Sub tDoWorkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tDoWorkTimer.Tick
        Dim value As Integer = tsProgressBar.Value
        If value > 99 Then
            value = 0
        Else
            value += 1
        End If

        tsProgressBar.Value = value
        ' Multiples of 10 show the active icon and values ending in 5 show the standby icon, so
        ' the icon blinks every five ticks. ProgressSearch rises once per multiple of 10, which is
        ' twice in a row when 100 wraps to 0.
        If (value Mod 10) = 0 Then
            tssIconConnected.Image = My.Resources.comm_active
            ProgressSearch += 1
            ' Only the exact count 100 shows the extra-time text. From 101 on, the counting text
            ' returns with the current number.
            If ProgressSearch = 100 Then
                tsProgressBar.Text = String.Format(rsstrings.GetString("pBarExtraTime"))
            Else
                tsProgressBar.Text = String.Format(rsstrings.GetString("pBarOnSearch"), ProgressSearch)
            End If
        ElseIf ((value Mod 10) = 5) Then
            tssIconConnected.Image = My.Resources.comm_standby
        End If

    End Sub

    Private Sub fMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' MakeTerminate decides whether the form may close; a False result cancels the close, so
        ' the form stays open.
        If MakeTerminate() = False Then
            e.Cancel = True
        End If
    End Sub

    ' *********************************************************
    '      T r e e V i e w U s e r   S e l e c t i o n
    ' *********************************************************
    Private Sub tvListOfOptions_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvListOfOptions.AfterCheck
        ' onSelectChildren and onSelectChildrenMode record whether any specific item, other than
        ' the ALL node, is still checked in the group.
        Dim onSelectChildren As Boolean = False
        Dim onSelectChildrenMode As Boolean = False
        Dim bMakeGraphs As Boolean = False

        ' This is evaluated before the masks below change, so graphs are rebuilt only when both
        ' settings were nonzero before this check.
        If Config.iSetFullMode <> 0 And Config.iSetFullService <> 0 Then
            bMakeGraphs = True
        End If

        ' Only checks on children of the "services" node update iSetFullService.
        If e.Node.Parent.Name = "services" Then
            'come prima scelta si posizioni solo serivents tutti
            If e.Node.Name = "S_ALL" Then
                ' The handler is detached around each change it makes to Checked, so those changes
                ' do not raise AfterCheck again and re-enter this method.
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                ' Clicking S_ALL, even to clear it, leaves it checked and clears every other
                ' service, so ALL cannot be turned off directly.
                e.Node.Checked = True
                For Each Cha As Object In e.Node.Parent.Nodes
                    If Cha.name <> "S_ALL" Then Cha.checked = False
                Next
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            Else
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                ' Nodes(0) is treated as the ALL node, which is cleared as soon as a specific
                ' service is checked.
                e.Node.Parent.Nodes(0).Checked = False
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            End If

            For Each Cha As Object In e.Node.Parent.Nodes
                If Cha.checked = True And Cha.name <> "S_ALL" Then
                    onSelectChildren = True
                    Exit For
                End If
            Next

            ' If the last specific service was unchecked, the group falls back to ALL, stored as
            ' 1, which is bit 0 for the ALL node's position.
            If onSelectChildren = False Then
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                e.Node.Parent.Nodes(0).Checked = True
                Config.iSetFullService = 1
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            End If

            ' The mask sets bit n for each checked node at index n. The ALL node at index 0 is
            ' unchecked here, so checks at indexes 1 and 3 give 2 + 8 = 10.
            If onSelectChildren Then
                tvListOfOptions.Invalidate()
                Config.iSetFullService = 0
                Dim incRotate As Integer = 0
                ' The services group is taken to be the first child of the first root node; the
                ' modes group is taken to be the second child.
                For Each node As Object In tvListOfOptions.Nodes(0).Nodes(0).Nodes
                    If node.checked = True Then Config.iSetFullService = SetBitOn(Config.iSetFullService, 2 ^ incRotate)
                    incRotate += 1
                Next
            End If
        End If

        ' Same rules as the services group, applied with M_ALL and iSetFullMode.
        If e.Node.Parent.Name = "modes" Then
            'come prima scelta si posizioni solo serivents tutti
            If e.Node.Name = "M_ALL" Then
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                e.Node.Checked = True
                For Each Cha As Object In e.Node.Parent.Nodes
                    If Cha.name <> "M_ALL" Then Cha.checked = False
                Next
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            Else
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                e.Node.Parent.Nodes(0).Checked = False
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            End If

            For Each Cha As Object In e.Node.Parent.Nodes
                If Cha.checked = True And Cha.name <> "M_ALL" Then
                    onSelectChildrenMode = True
                    Exit For
                End If
            Next

            If onSelectChildrenMode = False Then
                RemoveHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
                e.Node.Parent.Nodes(0).Checked = True
                Config.iSetFullMode = 1
                AddHandler tvListOfOptions.AfterCheck, AddressOf tvListOfOptions_AfterCheck
            End If

            If onSelectChildrenMode Then
                tvListOfOptions.Invalidate()
                Config.iSetFullMode = 0
                Dim incRotate As Integer = 0
                For Each node As Object In tvListOfOptions.Nodes(0).Nodes(1).Nodes
                    If node.checked = True Then Config.iSetFullMode = SetBitOn(Config.iSetFullMode, 2 ^ incRotate)
                    incRotate += 1
                Next
            End If
        End If

        ' MakeGraphicsFiltered is called only when both settings were nonzero at entry.
        If bMakeGraphs Then MakeGraphicsFiltered()

    End Sub

    Private Sub tvListOfOptions_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles tvListOfOptions.DrawNode

        ' Level-1 nodes, the group level that the AfterCheck handler walks, lose their check box
        ' and are drawn by the control.
        If e.Node.Level = 1 Then
            HideCheckBox(e.Node)
            e.DrawDefault = True
        End If

        If e.Node.Parent Is Nothing Then

            ' The glyph box is inset by 20% of the row height: a 20-pixel row gives an inset of 4
            ' and a 12-by-12 box.
            Dim fillrectangle As Integer = CInt(0.2 * e.Bounds.Height)
            Dim LeftMargin As New Rectangle(fillrectangle + tvListOfOptions.Margin.Left, fillrectangle + e.Bounds.Top, e.Bounds.Height - fillrectangle * 2, e.Bounds.Height - fillrectangle * 2)

            'Fill a rectangle (height of a node) to indent the node.
            e.Graphics.FillRectangle(SystemBrushes.Control, LeftMargin)
            'Draw a border around the last rectangle to make it more attractive.
            e.Graphics.DrawRectangle(Pens.Silver, LeftMargin)

            'Draw the Expand/Collapse glyphs into the rectangle 
            Dim glyphFormat As New StringFormat()
            glyphFormat.LineAlignment = StringAlignment.Center
            glyphFormat.Alignment = StringAlignment.Center
            ' Shows "-" for an expanded root and "+" for a collapsed one, centred in the box.
            e.Graphics.DrawString(If(e.Node.IsExpanded, "-", "+"), tvListOfOptions.Font, Brushes.Blue, LeftMargin, glyphFormat)

            'Draw the connecting lines 
            Using myPen As New Pen(Color.Black)
                myPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                ' A short dotted stub, 3 pixels long, joins the box to the text at its vertical
                ' centre.
                e.Graphics.DrawLine(myPen, New Point(LeftMargin.Right + 1, CType(LeftMargin.Top + LeftMargin.Height / 2, Integer)), New Point(LeftMargin.Right + 4, CType(LeftMargin.Top + LeftMargin.Height / 2, Integer)))
            End Using

            'Draw Node Text. 
            Dim nodeRectangle As New Rectangle(e.Bounds.Left + LeftMargin.Right + 4, e.Bounds.Top, e.Bounds.Width - LeftMargin.Right - 4, e.Bounds.Height)
            ' The same StringFormat is reused for the text, now left-aligned but still centred
            ' vertically.
            glyphFormat.Alignment = StringAlignment.Near

            'If the node is Selected then show it highlighted 
            If e.Node.IsSelected Then
                ' The highlight is only as wide as the measured text, not the whole row.
                Dim strsize As SizeF = e.Graphics.MeasureString(e.Node.Text, tvListOfOptions.Font)
                e.Graphics.FillRectangle(SystemBrushes.Highlight, New RectangleF(nodeRectangle.Left, nodeRectangle.Top, strsize.Width, nodeRectangle.Height))
            End If

            Using textBrush As New SolidBrush(tvListOfOptions.ForeColor)
                e.Graphics.DrawString(e.Node.Text, tvListOfOptions.Font, textBrush, nodeRectangle, glyphFormat)
            End Using
            glyphFormat.Dispose()
        Else
            ' Non-root nodes use the control's own drawing.
            e.DrawDefault = True
        End If


    End Sub
    ' *********************************************************
    '      GRAPHIC  BAND 2100
    ' *********************************************************
    Private Sub chart2100_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart2100.MouseClick
        ' Only a click on a data point opens the detail dialogs; clicks elsewhere on the chart are
        ' ignored.
        Dim ht As HitTestResult = chart2100.HitTest(e.X, e.Y)

        If (ht.ChartElementType = ChartElementType.DataPoint) Then

            Dim dataPointIndex As Integer = ht.PointIndex

            ' The dialogs are shown only while Bit5 of SoftwareStatus is set. The message box
            ' result is not used, so either button just returns.
            If Not CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) Then
                ' The Bit5 = 0 means that it is an empty list
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            ' The band option in fScan is offered only when the series has more than one point.
            If chart2100.Series("data").Points.Count > 1 Then
                ' Show the details 
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            ' Each point's Tag holds the row passed to the dialogs; the same Tag goes to
            ' fScanGraphics below.
            fScan.row = chart2100.Series("data").Points.Item(dataPointIndex).Tag
            fScan.ShowDialog()
            ' fScanGraphics opens only when fScan closes with OK, and Result chooses a
            ' single-frequency or full-band view.
            If fScan.DialogResult = DialogResult.OK Then
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim fSG As New fScanGraphics
                        fSG.row = chart2100.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.SingleFreq
                        fSG.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim fSG As New fScanGraphics
                        fSG.row = chart2100.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.FullBand
                        fSG.ShowDialog()
                End Select
            End If
        End If
    End Sub

    Private Sub chart2100_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart2100.MouseDoubleClick
        Dim pos = chart2100.HitTest(e.X, e.Y)
        ' Only a double-click on the title toggles zoom: a zoomed layout is restored, and
        ' otherwise this chart is expanded.
        If pos.ChartElementType = ChartElementType.Title Then
            tlpMainGraph.GetControlFromPosition(1, 1)
            If GraphMode.isZoom Then
                RestoreFullGraphics(True)
            Else
                ExpandGraphic(5)
            End If
            ' The zoom menu items are synced to GraphMode.isZoom after either branch.
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If
    End Sub

    Private Sub chart2100_Customize(ByVal sender As Object, ByVal e As System.EventArgs) Handles chart2100.Customize
        For Each cb As System.Windows.Forms.DataVisualization.Charting.CustomLabel In chart2100.ChartAreas(0).AxisY.CustomLabels
            ' Each Y label is parsed as a number and shifted down by 120, so a label of "50" reads
            ' "-70". Labels that are not numbers make Double.Parse throw.
            cb.Text = (Double.Parse(cb.Text) - 120).ToString()
        Next
    End Sub

    Private Sub chart2100_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart2100.GetToolTipText

        ' A title tooltip tells the user what a double-click will do in the current zoom state. A
        ' point tooltip is built by TTipCreator from that point's Tag.
        Select Case (e.HitTestResult.ChartElementType)
            Case ChartElementType.Title
                If GraphMode.isZoom Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                End If

            Case ChartElementType.DataPoint
                If (e.HitTestResult.PointIndex >= 0) Then

                    Dim p As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    Dim dataSource = chart2100.Series("data").Points.Item(e.HitTestResult.PointIndex).Tag

                    e.Text = TTipCreator(dataSource)
                End If
        End Select

    End Sub

    ' *********************************************************
    '      GRAPHIC    BAND    700
    ' *********************************************************

    Private Sub chart700_Customize(ByVal sender As Object, ByVal e As System.EventArgs) Handles chart700.Customize
        ' Adjust each label (of de-ionized value) on the y-axis of Chart1
        For Each cb As System.Windows.Forms.DataVisualization.Charting.CustomLabel In chart700.ChartAreas(0).AxisY.CustomLabels
            ' Same shift as on the 2100 chart: a label of "80" becomes "-40".
            cb.Text = (Double.Parse(cb.Text) - 120).ToString()
        Next
    End Sub

    Private Sub chart700_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart700.GetToolTipText
        ' Same tooltip rules as the 2100 chart, read from this chart's "data" series.
        Select Case (e.HitTestResult.ChartElementType)
            Case ChartElementType.Title
                If GraphMode.isZoom Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                End If

            Case ChartElementType.DataPoint
                If (e.HitTestResult.PointIndex >= 0) Then

                    Dim p As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    Dim dataSource = chart700.Series("data").Points.Item(e.HitTestResult.PointIndex).Tag

                    e.Text = TTipCreator(dataSource)
                End If
        End Select
    End Sub

    Private Sub chart700_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart700.MouseDoubleClick
        Dim pos = chart700.HitTest(e.X, e.Y)
        ' Same title-only zoom toggle as the 2100 chart, expanding this chart with argument 1.
        If pos.ChartElementType = ChartElementType.Title Then
            tlpMainGraph.GetControlFromPosition(0, 0)
            If GraphMode.isZoom Then
                RestoreFullGraphics(True)
            Else
                ExpandGraphic(1)
            End If
            UpdateMenuZoomTools(GraphMode.isZoom)
        End If
    End Sub

    Private Sub chart700_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart700.MouseClick
        ' Call HitTest
        Dim ht As HitTestResult = chart700.HitTest(e.X, e.Y)

        ' Same click flow as the 2100 chart: Bit5 gate, band option for more than one point, then
        ' dialogs fed by the point's Tag.
        If (ht.ChartElementType = ChartElementType.DataPoint) Then

            Dim dataPointIndex As Integer = ht.PointIndex

            If Not CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) Then
                ' The Bit5 = 0 means that it is an empty list
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            If chart700.Series("data").Points.Count > 1 Then
                ' Show the details 
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            fScan.row = chart700.Series("data").Points.Item(dataPointIndex).Tag
            fScan.ShowDialog()
            If fScan.DialogResult = DialogResult.OK Then
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim fSG As New fScanGraphics
                        fSG.row = chart700.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.SingleFreq
                        fSG.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim fSG As New fScanGraphics
                        fSG.row = chart700.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.FullBand
                        fSG.ShowDialog()
                End Select
            End If
        End If

    End Sub


    ' *********************************************************
    '      GRAPHIC  BAND 2600
    ' *********************************************************

    Private Sub chart2600_Customize(ByVal sender As Object, ByVal e As System.EventArgs) Handles chart2600.Customize

        ' Adjust each label (of de-ionized value) on the y-axis of Chart1
        For Each cb As System.Windows.Forms.DataVisualization.Charting.CustomLabel In chart2600.ChartAreas(0).AxisY.CustomLabels
            ' The same minus-120 label shift is applied to this chart's Y axis.
            cb.Text = (Double.Parse(cb.Text) - 120).ToString()
        Next

    End Sub

    Private Sub chart2600_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chart2600.GetToolTipText
        ' Same tooltip rules as the other two charts, using this chart's series.
        Select Case (e.HitTestResult.ChartElementType)
            Case ChartElementType.Title
                If GraphMode.isZoom Then
                    e.Text = rsstrings.GetString("ttpDoubleClickToRestore")
                Else
                    e.Text = rsstrings.GetString("ttpDoubleClickToZoom")
                End If

            Case ChartElementType.DataPoint
                If (e.HitTestResult.PointIndex >= 0) Then

                    Dim p As DataPoint = CType(e.HitTestResult.Object, DataPoint)
                    Dim dataSource = chart2600.Series("data").Points.Item(e.HitTestResult.PointIndex).Tag

                    e.Text = TTipCreator(dataSource)
                End If
        End Select
    End Sub

    Private Sub chart2600_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chart2600.MouseClick
        ' Call HitTest
        Dim ht As HitTestResult = chart2600.HitTest(e.X, e.Y)

        ' Same click flow as the other charts, using chart2600's "data" series for the point count
        ' and the Tag.
        If (ht.ChartElementType = ChartElementType.DataPoint) Then

            Dim dataPointIndex As Integer = ht.PointIndex
            If Not CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5) Then
                ' The Bit5 = 0 means that it is an empty list
                MsgBox(rsstrings.GetString("cDataFromFIleNoScan"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
                Exit Sub
            End If

            If chart2600.Series("data").Points.Count > 1 Then
                ' Show the details 
                fScan.EnableBand = True
            Else
                fScan.EnableBand = False
            End If

            fScan.row = chart2600.Series("data").Points.Item(dataPointIndex).Tag
            fScan.ShowDialog()

            ' As on the other charts, only an OK result from fScan opens the chosen fScanGraphics
            ' view.
            If fScan.DialogResult = DialogResult.OK Then
                Select Case fScan.Result
                    Case dialogResultEx.SingleFreq
                        Dim fSG As New fScanGraphics
                        fSG.row = chart2600.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.SingleFreq
                        fSG.ShowDialog()
                    Case dialogResultEx.FullBand
                        Dim fSG As New fScanGraphics
                        fSG.row = chart2600.Series("data").Points.Item(dataPointIndex).Tag
                        fSG.type = dialogResultEx.FullBand
                        fSG.ShowDialog()
                End Select
            End If
        End If
    End Sub


End Class
