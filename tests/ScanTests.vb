Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

' The network scan and what the user does with its charts, against the Telit module stand-in that
' .ci/run starts (stubs/TelitModule/cells.txt). The licence check in GoScan stays in force: each
' scan starts with what GoScan starts after it.
Public Class ScanTests

    ' stubs/TelitModule/cells.txt: its cells of 700 … 2600 MHz, all of them and the LTE ones.
    Private Shared ReadOnly CellsPerBand As Integer() = {2, 3, 6, 4, 4, 2}
    Private Shared ReadOnly LteCellsPerBand As Integer() = {2, 3, 2, 3, 2, 2}
    ' services/italy.xml
    Private Shared ReadOnly OperatorColour As New Dictionary(Of Integer, Integer) From {
        {22201, -16759136}, {22210, -1703936}, {22250, -8388480}, {22288, -34816}}

    Private Shared Function Charts(f As fMain) As Chart()
        Return {f.chart700, f.chart800, f.chart900, f.chart1800, f.chart2100, f.chart2600}
    End Function

    ''' <summary>fMain shown with the module connected: at start, or (other tests clear the status)
    ''' by the module check a device arrival starts.</summary>
    Private Shared Function MainConnected() As fMain
        Dim f = Ui.ShowMain()
        Ui.Run(Sub() If Not CheckBitStatus(Config.SoftwareStatus, BitMode.Bit2) Then f.tCheckTelit.Enabled = True)
        Assert.True(Ui.WaitFor(Function() Not f.tCheckTelit.Enabled AndAlso CheckBitStatus(Config.SoftwareStatus, BitMode.Bit2)))
        Return f
    End Function

    ''' <summary>What GoScan starts once the licence check has passed and "No" was answered to saving
    ''' the buffer (other tests leave bars without the "has data" bit); then waits for the worker.
    ''' With stopAt, Stop is pressed while the progress text counts stopAt.</summary>
    Private Shared Sub Scan(f As fMain, Optional stopAt As Integer = 0)
        Ui.Run(Sub()
                   If Config.GraphZoomed <> 0 Then f.RestoreFullGraphics()
                   ClearAllGraphs()
                   Config.MoreStrongerSignal = -120
                   MakeModuleSettingForSearch()
                   f.tsProgressBar.Text = "Start"
                   ProgressSearch = 1
                   f.tsProgressBar.Visible = True
                   f.tDoWorkTimer.Enabled = True
                   Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit5)
                   Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit3)
                   Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit4)
                   UpdateCommands(Config.SoftwareStatus)
                   f.bkgWorker.WorkerReportsProgress = True
                   f.bkgWorker.WorkerSupportsCancellation = True
                   f.bkgWorker.RunWorkerAsync()
               End Sub)
        If stopAt > 0 Then
            Dim counted = Ui.Run(Function() String.Format(rsstrings.GetString("pBarOnSearch"), stopAt))
            Assert.True(Ui.WaitFor(Function() f.tsProgressBar.Text = counted))
            Ui.Run(Sub()
                       Assert.True(f.bkgWorker.IsBusy)
                       f.tssStopScan.PerformClick()
                   End Sub)
        End If
        ' RunWorkerCompleted clears "in progress" first; the dialogs it opens then pump the messages.
        Dim done = Function() Not f.bkgWorker.IsBusy AndAlso Not CheckBitStatus(Config.SoftwareStatus, BitMode.Bit4) AndAlso
                       Not Application.OpenForms.Cast(Of Form).Any(Function(d) d.Modal)
        Assert.True(Ui.WaitFor(done))
        Threading.Thread.Sleep(500)
        Assert.True(Ui.WaitFor(done))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Scan_FillsEachBandChartWithABarPerCellInItsOperatorsColour(fullScanMode As Boolean)
        Dim f = MainConnected()
        Dim mode = Config.FullScanMode
        Config.FullScanMode = fullScanMode
        Try
            Scan(f)
        Finally
            Config.FullScanMode = mode
        End Try

        ' Band by band the stand-in answers as a module in one radio mode: its LTE cells.
        Dim expected = If(fullScanMode, CellsPerBand, LteCellsPerBand)
        Ui.Run(Sub()
                   Assert.True(CheckBitStatus(Config.SoftwareStatus, BitMode.Bit3) AndAlso CheckBitStatus(Config.SoftwareStatus, BitMode.Bit5))
                   For band = 0 To 5
                       Dim points = Charts(f)(band).Series("data").Points
                       Assert.Equal(expected(band), points.Count)
                       For Each p As DataPoint In points
                           Dim row As DataRow = p.Tag
                           Dim colour = Color.FromArgb(OperatorColour(row(2)))
                           Assert.Equal(colour.ToArgb(), row(5))
                           Assert.Contains(colour, {p.Color, p.BackSecondaryColor})
                       Next
                   Next
                   ' The tree lists the four operators and the three network types; the title the date.
                   Assert.Equal(5, f.tvListOfOptions.Nodes(0).Nodes("services").Nodes.Count)
                   Assert.Equal(4, f.tvListOfOptions.Nodes(0).Nodes("modes").Nodes.Count)
                   Assert.Contains(Config.DateOfScan.ToString("dd/MM/yyyy"), f.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub StopScan_CancelsTheWorkerAndKeepsNoData()
        Dim f = MainConnected()
        ' Mid-survey: the stand-in .ci/run starts takes 4 s to send it.
        Scan(f, stopAt:=3)
        Ui.Run(Sub()
                   Assert.False(CheckBitStatus(Config.SoftwareStatus, BitMode.Bit3))
                   Assert.True(f.tssExchangeData.Enabled AndAlso f.miScan.Enabled)
                   Assert.False(f.tssStopScan.Enabled)
                   Assert.All(Charts(f), Sub(c) Assert.Empty(c.Series))
               End Sub)
        ' The stop reached the module too: nothing more of its survey comes.
        Ui.Run(Sub() SafetyModemAccess())
        Threading.Thread.Sleep(3000)
        Ui.Run(Sub() Assert.Equal(0, spModule.BytesToRead))
        ' The module answers the next scan, started a moment later, as before.
        Threading.Thread.Sleep(1000)
        Scan(f)
        Ui.Run(Sub() Assert.Equal(CellsPerBand.Sum(), Charts(f).Sum(Function(c) c.Series("data").Points.Count)))
    End Sub

    <Fact>
    Public Sub Scan_OnAPortThatDoesNotOpen_EndsAsFailedWithoutTheLastScansBars()
        Dim f = MainConnected()
        Scan(f)
        Dim port = Config.srPort
        Try
            Ui.Run(Sub()
                       spModule.Close()
                       Config.srPort = "/dev/ttyACM7"
                   End Sub)
            Scan(f)
        Finally
            Ui.Run(Sub() Config.srPort = port)
        End Try
        Ui.Run(Sub()
                   Assert.True(fObj.cmStatus)
                   Assert.False(CheckBitStatus(Config.SoftwareStatus, BitMode.Bit3))
                   Assert.All(Charts(f), Sub(c) Assert.Empty(c.Series))
               End Sub)
    End Sub

    <Fact>
    Public Sub Scan_AsksOnceForEachUnknownOperatorAndDrawsItInItsNewColour()
        Dim f = MainConnected()
        ' A second stand-in answering with cells-unknown.txt: 222 99 (two cells) and 222 98 are
        ' named by no services file.
        Dim root = Path.GetFullPath("../../../..")
        Dim link = "/dev/ttyACM9"
        Dim start = Sub(args As String) Process.Start(New ProcessStartInfo("bash", $"{root}/stubs/start-module.sh {args} --port {link}") With {.UseShellExecute = False}).WaitForExit()
        start($"--cells {root}/stubs/TelitModule/cells-unknown.txt --survey-seconds 1")
        Dim port = Config.srPort
        Dim asked As New List(Of Integer)
        Ui.OnDialog = Function(d)
                          Dim op = TryCast(d, fNewCellOperator)
                          If op Is Nothing Then Return DialogResult.Cancel
                          asked.Add(op.mmcmnc)
                          op.txOperator.Text = "Op" & op.mmcmnc
                          op.color = Color.FromArgb(255, 10, 20, op.mmcmnc Mod 100)
                          op.btnOk.PerformClick()
                          Return DialogResult.None
                      End Function
        Try
            Ui.Run(Sub()
                       spModule.Close()
                       Config.srPort = link
                   End Sub)
            Scan(f)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
            Ui.Run(Sub()
                       spModule.Close()
                       Config.srPort = port
                   End Sub)
            start("stop")
        End Try

        Assert.Equal({22299, 22298}, asked)
        Dim local = File.ReadAllText(Config.LocalDataPath & "\local.xml")
        Assert.Contains("Op22299", local)
        Assert.Contains("Op22298", local)
        Ui.Run(Sub()
                   Dim p As DataPoint = f.chart1800.Series("data").Points.Single()
                   Assert.Equal("Op22298", p.Tag(8))
                   Assert.Contains(Color.FromArgb(255, 10, 20, 98), {p.Color, p.BackSecondaryColor})
               End Sub)
    End Sub

    <Fact>
    Public Sub TreeFilter_DrawsOnlyTheCheckedNetworkTypeUntilAllIsCheckedAgain()
        Dim f = MainConnected()
        Scan(f)
        Ui.Run(Sub()
                   Dim modes = f.tvListOfOptions.Nodes(0).Nodes("modes").Nodes
                   modes("M_LTE").Checked = True
                   Assert.False(modes("M_ALL").Checked)
                   For band = 0 To 5
                       Assert.Equal(LteCellsPerBand(band), Charts(f)(band).Series("data").Points.Count)
                   Next
                   modes("M_ALL").Checked = True
                   Assert.False(modes("M_LTE").Checked)
                   Assert.Equal(CellsPerBand.Sum(), Charts(f).Sum(Function(c) c.Series("data").Points.Count))
               End Sub)
    End Sub

    <Fact>
    Public Sub Marker1_DrawsALineOnEveryChartAtTheValueSet()
        Dim f = MainConnected()
        Scan(f)
        Ui.Run(Sub()
                   f.chkMK1.Checked = True
                   f.numUpDownMK1.Value = -80
                   For Each c In Charts(f)
                       Dim line = CType(c.Annotations("marker-1"), LineAnnotation)
                       Assert.True(line.Visible)
                       Assert.Equal(40.0, If(Config.BarVertical, line.AnchorY, line.AnchorX))
                   Next
                   f.chkMK1.Checked = False
                   Assert.All(Charts(f), Sub(c) Assert.False(c.Annotations("marker-1").Visible))
               End Sub)
    End Sub

    <Fact>
    Public Sub BarClick_WholeBand_ShowsTheModulesAnswerForThatBand()
        Dim f = MainConnected()
        Scan(f)
        Dim drawn As New List(Of Integer)
        Ui.OnDialog = Function(d)
                          Dim choice = TryCast(d, fScan)
                          If choice IsNot Nothing Then
                              choice.btnMakeScanBand.PerformClick()
                              Return DialogResult.None
                          End If
                          If Not TypeOf d Is fScanGraphics Then Return DialogResult.Cancel
                          ' Open while its survey runs (fWaiting); then it shows what came back.
                          If Application.OpenForms.OfType(Of fWaiting).Any() OrElse fScanGraphics.ChartScan.Series.Count = 0 Then Return DialogResult.None
                          drawn.AddRange(fScanGraphics.ChartScan.Series("scan").Points.Select(Function(p) CInt(p.Tag(3))))
                          Return DialogResult.Cancel
                      End Function
        Try
            Ui.Run(Sub()
                       Dim c = f.chart800
                       Dim bar = (From y In Enumerable.Range(0, c.Height) From x In Enumerable.Range(0, c.Width)
                                  Where c.HitTest(x, y).ChartElementType = ChartElementType.DataPoint Select New Point(x, y)).First()
                       GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                           Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, bar.X, bar.Y, 0)})
                   End Sub)
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
        ' The 800 MHz cells of the stand-in: earfcn 6300, 6200 and 6400 in the row 6150-6449.
        Assert.Equal({1234567, 2210102, 2225001}, drawn.OrderBy(Function(id) id))
    End Sub

End Class
