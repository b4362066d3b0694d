''' <summary>
''' The scan of one frequency (type 32) or of the whole band (type 34) of the bar clicked in a
''' band chart; row is that bar's DataGraphic row.
''' </summary>
Public Class fScanGraphics
    Inherits System.Windows.Forms.Form

    ' One chart for every instance: Init_Scan_Band and clear_Scan_Band reach it through the form's
    ' name, the band charts' click handlers show it in a New fScanGraphics.
    Friend Shared WithEvents ChartScan As DataVisualization.Charting.Chart
    Public row As DataRow
    Public type As Integer

    Shared Sub New()
        ChartScan = New DataVisualization.Charting.Chart
        CType(ChartScan, ComponentModel.ISupportInitialize).BeginInit()
        ChartScan.ChartAreas.Add(New DataVisualization.Charting.ChartArea With {.Name = "ChartArea1"})
        ChartScan.Dock = DockStyle.Fill
        ChartScan.Name = "ChartScan"
        CType(ChartScan, ComponentModel.ISupportInitialize).EndInit()
    End Sub

    Public Sub New()
        Me.Controls.Add(ChartScan)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(700, 400)
    End Sub

    ''' <summary>
    ''' Asks the module for a survey of the clicked channel (32) or of the bands.xml range holding
    ''' it (34) and draws one bar per cell it answers, as the band charts do.
    ''' </summary>
    Private Sub fScanGraphics_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        clear_Scan_Band()
        Init_Scan_Band()

        Dim channel As Integer = row(9)
        Dim bandStart As Integer = channel, bandStop As Integer = channel
        If type = dialogResultEx.FullBand Then
            Me.Text = String.Format(rsstrings.GetString("cfScan_AllBand"), ReturnBandFromFrequency(CDbl(row(10))))
            For Each band As DataRow In dsSoftwareParams.Tables("band").Rows
                If channel >= CInt(band(0)) AndAlso channel <= CInt(band(1)) Then
                    bandStart = band(0) : bandStop = band(1)
                    Exit For
                End If
            Next
        Else
            Me.Text = String.Format(rsstrings.GetString("cfScan_OnlyOneFrequency"), row(10))
        End If

        ' The port is opened here, on the UI thread; only the exchange runs while fWaiting shows.
        Dim answer As New List(Of String)
        SafetyModemAccess()
        If spModule.IsOpen Then
            Using frm As New fWaiting(Sub()
                                          spModule.DiscardInBuffer()
                                          spModule.ReadTimeout = 120000
                                          spModule.WriteLine(String.Format(cAT_Search, bandStart, bandStop) & vbCr)
                                          WriteLog(5, String.Format(cAT_Search, bandStart, bandStop) & vbNewLine)
                                          Do
                                              answer.Add(spModule.ReadLine.Replace(vbCr, "").Replace(vbLf, ""))
                                          Loop Until answer.Last = "OK" Or answer.Last = "ERROR"
                                      End Sub)
                frm.ShowDialog(Me)
            End Using
        End If

        ' As in bkgWorker_DoWork, a line holding "fcn:" is joined to the line after it.
        Dim cells As New List(Of String)
        For i As Integer = 0 To answer.Count - 2
            If answer(i).Contains("fcn:") Then cells.Add(answer(i) & answer(i + 1))
        Next
        ' ExtractDataFromSurvey returns the DataGraphic rows first, then the cells read.
        Dim found As DataTable = ExtractDataFromSurvey(cells)
        Dim serie As DataVisualization.Charting.Series = ChartScan.Series.Add("scan")
        serie.ChartType = If(Config.BarVertical, DataVisualization.Charting.SeriesChartType.Column, DataVisualization.Charting.SeriesChartType.Bar)
        serie.IsXValueIndexed = True
        For n As Integer = dsProject.Tables(cDataGraphic).Rows.Count To found.Rows.Count - 1
            Dim cell As DataRow = found.Rows(n)
            Dim frequency As Double = ChannelToFrequency(cell(0), cell(9))
            Dim service As DataRow = dtServices.Select("id='" & cell(2) & "'").FirstOrDefault
            serie.Points.AddXY(0, 120 + cell(1))
            Dim p As DataVisualization.Charting.DataPoint = serie.Points.Last
            p.Color = If(service Is Nothing, Color.Black, Color.FromArgb(CInt(service(2))))
            p.Label = String.Format("{0}\n{1}", If(service Is Nothing, cell(2), service(0)), cell(1))
            p.AxisLabel = String.Format("{0:0.0}", frequency)
            p.Tag = cell
        Next
        ChartScan.ChartAreas(0).AxisY.Minimum = 0
    End Sub

    ''' <summary>
    ''' The bars stand 120 above their level, as on the band charts: the labels show the level.
    ''' </summary>
    Private Shared Sub ChartScan_Customize(sender As Object, e As EventArgs) Handles ChartScan.Customize
        For Each cl In ChartScan.ChartAreas(0).AxisY.CustomLabels
            cl.Text = (Double.Parse(cl.Text) - 120).ToString
        Next
    End Sub

End Class
