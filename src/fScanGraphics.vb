''' <summary>
''' The scan of one frequency (type 32) or of the whole band (type 34) of the bar clicked in a
''' band chart; row is that bar's DataGraphic row.
''' </summary>
Public Class fScanGraphics
    Inherits System.Windows.Forms.Form

    Friend WithEvents ChartScan As DataVisualization.Charting.Chart
    Public row As DataRow
    Public type As Integer

    Public Sub New()
        ChartScan = New DataVisualization.Charting.Chart
        CType(ChartScan, ComponentModel.ISupportInitialize).BeginInit()
        ChartScan.ChartAreas.Add(New DataVisualization.Charting.ChartArea With {.Name = "ChartArea1"})
        ChartScan.Dock = DockStyle.Fill
        ChartScan.Name = "ChartScan"
        CType(ChartScan, ComponentModel.ISupportInitialize).EndInit()
        Me.Controls.Add(ChartScan)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(700, 400)
    End Sub

End Class
