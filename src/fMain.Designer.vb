Partial Class fMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMain))
        Dim ChartArea12 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend12 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series12 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea13 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend13 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series13 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea14 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend14 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series14 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea15 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend15 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series15 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea16 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend16 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series16 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea17 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend17 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series17 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miChangeHeader = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExportData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miConfigure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.miOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFactorySetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.miHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAskForUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miExternalWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAboutBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tssChangeHeader = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssExchangeData = New System.Windows.Forms.ToolStripButton()
        Me.tssStopScan = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssFileOpen = New System.Windows.Forms.ToolStripButton()
        Me.tssSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssPrint = New System.Windows.Forms.ToolStripButton()
        Me.tFreeSpace1 = New System.Windows.Forms.ToolStripTextBox()
        Me.tssMakeExcel = New System.Windows.Forms.ToolStripButton()
        Me.tssMakePDF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssZoomRestore = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssZoomPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tssZoomNext = New System.Windows.Forms.ToolStripButton()
        Me.tFreeSpace2 = New System.Windows.Forms.ToolStripTextBox()
        Me.tssAskHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssExternalWeb = New System.Windows.Forms.ToolStripButton()
        Me.tsStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tssModule = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssFW = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssIMEI = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsProgressBar = New usercontrol.MyToolStripProgressBar()
        Me.ttsLabelEmpty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssIconConnected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ttsNextLabelEmpty = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bkgWorker = New System.ComponentModel.BackgroundWorker()
        Me.tCheckTelit = New System.Windows.Forms.Timer(Me.components)
        Me.ofDialog = New System.Windows.Forms.OpenFileDialog()
        Me.sfDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTipOption = New System.Windows.Forms.ToolTip(Me.components)
        Me.tDoWorkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitArea = New SpContainerExt()
        Me.tlpMainGraph = New System.Windows.Forms.TableLayoutPanel()
        Me.chart1800 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart2100 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart2600 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart900 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart800 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.chart700 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.tlpGZomm = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSelector = New System.Windows.Forms.TableLayoutPanel()
        Me.grpParam = New System.Windows.Forms.GroupBox()
        Me.tvListOfOptions = New MyTreeView()
        Me.grpMarkers = New System.Windows.Forms.GroupBox()
        Me.ldBmMarker2 = New System.Windows.Forms.Label()
        Me.ldBmMarker1 = New System.Windows.Forms.Label()
        Me.numUpDownMK2 = New System.Windows.Forms.NumericUpDown()
        Me.chkMK1 = New System.Windows.Forms.CheckBox()
        Me.chkMK2 = New System.Windows.Forms.CheckBox()
        Me.numUpDownMK1 = New System.Windows.Forms.NumericUpDown()
        Me.prtDoc = New System.Drawing.Printing.PrintDocument()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.tsStatusStrip.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        CType(Me.SplitArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitArea.Panel1.SuspendLayout()
        Me.SplitArea.Panel2.SuspendLayout()
        Me.SplitArea.SuspendLayout()
        Me.tlpMainGraph.SuspendLayout()
        CType(Me.chart1800, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart2100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart2600, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart900, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart800, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chart700, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpSelector.SuspendLayout()
        Me.grpParam.SuspendLayout()
        Me.grpMarkers.SuspendLayout()
        CType(Me.numUpDownMK2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numUpDownMK1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile, Me.miConfigure, Me.miAbout})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1023, 28)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miChangeHeader, Me.ToolStripSeparator1, Me.miScan, Me.ToolStripMenuItem1, Me.miFileOpen, Me.miFileSave, Me.ToolStripMenuItem2, Me.miExportData, Me.ToolStripSeparator7, Me.miPrint, Me.ToolStripMenuItem4, Me.miExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(61, 24)
        Me.miFile.Text = "miFile"
        '
        'miChangeHeader
        '
        Me.miChangeHeader.Image = My.Resources.Resources.PageHeader_16x
        Me.miChangeHeader.Name = "miChangeHeader"
        Me.miChangeHeader.Size = New System.Drawing.Size(200, 26)
        Me.miChangeHeader.Text = "miChangeHeader"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'miScan
        '
        Me.miScan.Enabled = False
        Me.miScan.Image = My.Resources.Resources.exchange_data
        Me.miScan.Name = "miScan"
        Me.miScan.Size = New System.Drawing.Size(200, 26)
        Me.miScan.Text = "miScan"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(197, 6)
        '
        'miFileOpen
        '
        Me.miFileOpen.Image = My.Resources.Resources.OpenFile
        Me.miFileOpen.Name = "miFileOpen"
        Me.miFileOpen.Size = New System.Drawing.Size(200, 26)
        Me.miFileOpen.Text = "miFileOpen"
        '
        'miFileSave
        '
        Me.miFileSave.Enabled = False
        Me.miFileSave.Image = My.Resources.Resources.SaveAs
        Me.miFileSave.Name = "miFileSave"
        Me.miFileSave.Size = New System.Drawing.Size(200, 26)
        Me.miFileSave.Text = "miFileSave"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(197, 6)
        '
        'miExportData
        '
        Me.miExportData.Enabled = False
        Me.miExportData.Image = My.Resources.Resources.csv_icon
        Me.miExportData.Name = "miExportData"
        Me.miExportData.Size = New System.Drawing.Size(200, 26)
        Me.miExportData.Text = "miExportData"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(197, 6)
        '
        'miPrint
        '
        Me.miPrint.Enabled = False
        Me.miPrint.Image = My.Resources.Resources.Print
        Me.miPrint.Name = "miPrint"
        Me.miPrint.Size = New System.Drawing.Size(200, 26)
        Me.miPrint.Text = "miPrint"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(197, 6)
        '
        'miExit
        '
        Me.miExit.Image = My.Resources.Resources._Exit
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(200, 26)
        Me.miExit.Text = "miExit"
        '
        'miConfigure
        '
        Me.miConfigure.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.miOptions, Me.ToolStripMenuItem5, Me.miFactorySetup})
        Me.miConfigure.Name = "miConfigure"
        Me.miConfigure.Size = New System.Drawing.Size(103, 24)
        Me.miConfigure.Text = "miConfigure"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(183, 6)
        '
        'miOptions
        '
        Me.miOptions.Name = "miOptions"
        Me.miOptions.Size = New System.Drawing.Size(186, 26)
        Me.miOptions.Text = "miOptions"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(183, 6)
        '
        'miFactorySetup
        '
        Me.miFactorySetup.Name = "miFactorySetup"
        Me.miFactorySetup.Size = New System.Drawing.Size(186, 26)
        Me.miFactorySetup.Text = "miFactorySetup"
        '
        'miAbout
        '
        Me.miAbout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miHelp, Me.ToolStripSeparator6, Me.miAskForUpdate, Me.ToolStripMenuItem3, Me.miExternalWeb, Me.ToolStripSeparator10, Me.miAboutBox})
        Me.miAbout.Name = "miAbout"
        Me.miAbout.Size = New System.Drawing.Size(79, 24)
        Me.miAbout.Text = "miAbout"
        '
        'miHelp
        '
        Me.miHelp.Image = My.Resources.Resources.HelpApplication
        Me.miHelp.Name = "miHelp"
        Me.miHelp.Size = New System.Drawing.Size(194, 26)
        Me.miHelp.Text = "miHelp"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(191, 6)
        '
        'miAskForUpdate
        '
        Me.miAskForUpdate.Name = "miAskForUpdate"
        Me.miAskForUpdate.Size = New System.Drawing.Size(194, 26)
        Me.miAskForUpdate.Text = "miAskForUpdate"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(191, 6)
        '
        'miExternalWeb
        '
        Me.miExternalWeb.Image = My.Resources.Resources.WebBrowserItem
        Me.miExternalWeb.Name = "miExternalWeb"
        Me.miExternalWeb.Size = New System.Drawing.Size(194, 26)
        Me.miExternalWeb.Text = "miExternalWeb"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(191, 6)
        '
        'miAboutBox
        '
        Me.miAboutBox.Name = "miAboutBox"
        Me.miAboutBox.Size = New System.Drawing.Size(194, 26)
        Me.miAboutBox.Text = "miAboutBox"
        '
        'ToolStrip
        '
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssChangeHeader, Me.ToolStripSeparator8, Me.tssExchangeData, Me.tssStopScan, Me.ToolStripSeparator2, Me.ToolStripSeparator11, Me.tssFileOpen, Me.tssSaveAs, Me.ToolStripSeparator3, Me.tssPrint, Me.tFreeSpace1, Me.tssMakeExcel, Me.tssMakePDF, Me.ToolStripSeparator4, Me.tssZoomRestore, Me.ToolStripSeparator5, Me.tssZoomPrevious, Me.tssZoomNext, Me.tFreeSpace2, Me.tssAskHelp, Me.ToolStripSeparator9, Me.tssExternalWeb})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 28)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(1023, 27)
        Me.ToolStrip.TabIndex = 1
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tssChangeHeader
        '
        Me.tssChangeHeader.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssChangeHeader.Image = My.Resources.Resources.PageHeader_16x
        Me.tssChangeHeader.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssChangeHeader.Name = "tssChangeHeader"
        Me.tssChangeHeader.Size = New System.Drawing.Size(24, 24)
        Me.tssChangeHeader.Text = "ToolStripButton1"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tssExchangeData
        '
        Me.tssExchangeData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssExchangeData.Enabled = False
        Me.tssExchangeData.Image = My.Resources.Resources.exchange_data
        Me.tssExchangeData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssExchangeData.Name = "tssExchangeData"
        Me.tssExchangeData.Size = New System.Drawing.Size(24, 24)
        Me.tssExchangeData.Text = "ToolStripButton4"
        '
        'tssStopScan
        '
        Me.tssStopScan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssStopScan.Enabled = False
        Me.tssStopScan.Image = My.Resources.Resources.stop_exchange_data
        Me.tssStopScan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssStopScan.Name = "tssStopScan"
        Me.tssStopScan.Size = New System.Drawing.Size(24, 24)
        Me.tssStopScan.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tssFileOpen
        '
        Me.tssFileOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssFileOpen.Image = My.Resources.Resources.OpenFile
        Me.tssFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssFileOpen.Name = "tssFileOpen"
        Me.tssFileOpen.Size = New System.Drawing.Size(24, 24)
        Me.tssFileOpen.Text = "ToolStripButton3"
        '
        'tssSaveAs
        '
        Me.tssSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssSaveAs.Enabled = False
        Me.tssSaveAs.Image = My.Resources.Resources.SaveAs
        Me.tssSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssSaveAs.Name = "tssSaveAs"
        Me.tssSaveAs.Size = New System.Drawing.Size(24, 24)
        Me.tssSaveAs.Text = "ToolStripButton4"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tssPrint
        '
        Me.tssPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssPrint.Enabled = False
        Me.tssPrint.Image = My.Resources.Resources.Print
        Me.tssPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssPrint.Name = "tssPrint"
        Me.tssPrint.Size = New System.Drawing.Size(24, 24)
        Me.tssPrint.Text = "ToolStripButton3"
        '
        'tFreeSpace1
        '
        Me.tFreeSpace1.AutoSize = False
        Me.tFreeSpace1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tFreeSpace1.Enabled = False
        Me.tFreeSpace1.MaxLength = 10
        Me.tFreeSpace1.Name = "tFreeSpace1"
        Me.tFreeSpace1.Size = New System.Drawing.Size(40, 27)
        '
        'tssMakeExcel
        '
        Me.tssMakeExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssMakeExcel.Enabled = False
        Me.tssMakeExcel.Image = My.Resources.Resources.csv_icon
        Me.tssMakeExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssMakeExcel.Name = "tssMakeExcel"
        Me.tssMakeExcel.Size = New System.Drawing.Size(24, 24)
        Me.tssMakeExcel.Text = "ToolStripButton3"
        '
        'tssMakePDF
        '
        Me.tssMakePDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssMakePDF.Enabled = False
        Me.tssMakePDF.Image = CType(resources.GetObject("tssMakePDF.Image"), System.Drawing.Image)
        Me.tssMakePDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssMakePDF.Name = "tssMakePDF"
        Me.tssMakePDF.Size = New System.Drawing.Size(24, 24)
        Me.tssMakePDF.Text = "ToolStripButton1"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'tssZoomRestore
        '
        Me.tssZoomRestore.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssZoomRestore.Enabled = False
        Me.tssZoomRestore.Image = My.Resources.Resources.ZoomOut
        Me.tssZoomRestore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssZoomRestore.Name = "tssZoomRestore"
        Me.tssZoomRestore.Size = New System.Drawing.Size(24, 24)
        Me.tssZoomRestore.Text = "ToolStripButton3"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tssZoomPrevious
        '
        Me.tssZoomPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssZoomPrevious.Enabled = False
        Me.tssZoomPrevious.Image = My.Resources.Resources.ZoomToFitPrev
        Me.tssZoomPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssZoomPrevious.Name = "tssZoomPrevious"
        Me.tssZoomPrevious.Size = New System.Drawing.Size(24, 24)
        Me.tssZoomPrevious.Text = "ToolStripButton4"
        '
        'tssZoomNext
        '
        Me.tssZoomNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssZoomNext.Enabled = False
        Me.tssZoomNext.Image = My.Resources.Resources.ZoomToFitNext
        Me.tssZoomNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssZoomNext.Name = "tssZoomNext"
        Me.tssZoomNext.Size = New System.Drawing.Size(24, 24)
        Me.tssZoomNext.Text = "ToolStripButton5"
        '
        'tFreeSpace2
        '
        Me.tFreeSpace2.AutoSize = False
        Me.tFreeSpace2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tFreeSpace2.Enabled = False
        Me.tFreeSpace2.MaxLength = 10
        Me.tFreeSpace2.Name = "tFreeSpace2"
        Me.tFreeSpace2.Size = New System.Drawing.Size(40, 27)
        '
        'tssAskHelp
        '
        Me.tssAskHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssAskHelp.Image = My.Resources.Resources.HelpApplication
        Me.tssAskHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssAskHelp.Name = "tssAskHelp"
        Me.tssAskHelp.Size = New System.Drawing.Size(24, 24)
        Me.tssAskHelp.Text = "ToolStripButton3"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 27)
        '
        'tssExternalWeb
        '
        Me.tssExternalWeb.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssExternalWeb.Image = My.Resources.Resources.WebBrowserItem
        Me.tssExternalWeb.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssExternalWeb.Name = "tssExternalWeb"
        Me.tssExternalWeb.Size = New System.Drawing.Size(24, 24)
        Me.tssExternalWeb.Text = "ToolStripButton1"
        '
        'tsStatusStrip
        '
        Me.tsStatusStrip.BackColor = System.Drawing.SystemColors.Control
        Me.tsStatusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssModule, Me.tssFW, Me.tssIMEI, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel1, Me.tsProgressBar, Me.ttsLabelEmpty, Me.tssIconConnected, Me.ttsNextLabelEmpty})
        Me.tsStatusStrip.Location = New System.Drawing.Point(0, 478)
        Me.tsStatusStrip.Name = "tsStatusStrip"
        Me.tsStatusStrip.Size = New System.Drawing.Size(1023, 25)
        Me.tsStatusStrip.TabIndex = 3
        Me.tsStatusStrip.Text = "StatusStrip1"
        '
        'tssModule
        '
        Me.tssModule.Name = "tssModule"
        Me.tssModule.Size = New System.Drawing.Size(70, 20)
        Me.tssModule.Text = "{module}"
        '
        'tssFW
        '
        Me.tssFW.Name = "tssFW"
        Me.tssFW.Size = New System.Drawing.Size(78, 20)
        Me.tssFW.Text = "{firmware}"
        '
        'tssIMEI
        '
        Me.tssIMEI.Name = "tssIMEI"
        Me.tssIMEI.Size = New System.Drawing.Size(48, 20)
        Me.tssIMEI.Text = "{IMEI}"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(752, 20)
        Me.ToolStripStatusLabel2.Spring = True
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 20)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 20)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'tsProgressBar
        '
        Me.tsProgressBar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsProgressBar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tsProgressBar.Name = "tsProgressBar"
        Me.tsProgressBar.Size = New System.Drawing.Size(150, 19)
        Me.tsProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.tsProgressBar.Visible = False
        '
        'ttsLabelEmpty
        '
        Me.ttsLabelEmpty.AutoSize = False
        Me.ttsLabelEmpty.Name = "ttsLabelEmpty"
        Me.ttsLabelEmpty.Size = New System.Drawing.Size(20, 20)
        '
        'tssIconConnected
        '
        Me.tssIconConnected.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssIconConnected.Image = My.Resources.Resources.comm_disconnected
        Me.tssIconConnected.Name = "tssIconConnected"
        Me.tssIconConnected.Size = New System.Drawing.Size(20, 20)
        Me.tssIconConnected.Text = "tssIconConnected"
        '
        'ttsNextLabelEmpty
        '
        Me.ttsNextLabelEmpty.AutoSize = False
        Me.ttsNextLabelEmpty.Name = "ttsNextLabelEmpty"
        Me.ttsNextLabelEmpty.Size = New System.Drawing.Size(20, 20)
        '
        'ofDialog
        '
        Me.ofDialog.FileName = "OpenFileDialog1"
        '
        'ToolTipOption
        '
        Me.ToolTipOption.IsBalloon = True
        Me.ToolTipOption.ShowAlways = True
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 1
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.SplitArea, 0, 0)
        Me.tlpMain.Location = New System.Drawing.Point(171, 67)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Size = New System.Drawing.Size(705, 381)
        Me.tlpMain.TabIndex = 6
        '
        'SplitArea
        '
        Me.SplitArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitArea.isClosePanel2 = False
        Me.SplitArea.IsSplitterFixed = True
        Me.SplitArea.Location = New System.Drawing.Point(3, 3)
        Me.SplitArea.Name = "SplitArea"
        '
        'SplitArea.Panel1
        '
        Me.SplitArea.Panel1.Controls.Add(Me.tlpMainGraph)
        Me.SplitArea.Panel1.Controls.Add(Me.tlpGZomm)
        '
        'SplitArea.Panel2
        '
        Me.SplitArea.Panel2.Controls.Add(Me.tlpSelector)
        Me.SplitArea.Size = New System.Drawing.Size(699, 375)
        Me.SplitArea.SizePanel2 = 1
        Me.SplitArea.SplitterDistance = 480
        Me.SplitArea.SplitterWidth = 25
        Me.SplitArea.SplitToLeft = 10
        Me.SplitArea.TabIndex = 0
        '
        'tlpMainGraph
        '
        Me.tlpMainGraph.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMainGraph.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMainGraph.ColumnCount = 3
        Me.tlpMainGraph.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMainGraph.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMainGraph.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpMainGraph.Controls.Add(Me.chart1800, 0, 1)
        Me.tlpMainGraph.Controls.Add(Me.chart2100, 1, 1)
        Me.tlpMainGraph.Controls.Add(Me.chart2600, 2, 1)
        Me.tlpMainGraph.Controls.Add(Me.chart900, 2, 0)
        Me.tlpMainGraph.Controls.Add(Me.chart800, 1, 0)
        Me.tlpMainGraph.Controls.Add(Me.chart700, 0, 0)
        Me.tlpMainGraph.Location = New System.Drawing.Point(103, 83)
        Me.tlpMainGraph.Name = "tlpMainGraph"
        Me.tlpMainGraph.RowCount = 2
        Me.tlpMainGraph.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMainGraph.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMainGraph.Size = New System.Drawing.Size(377, 292)
        Me.tlpMainGraph.TabIndex = 4
        '
        'chart1800
        '
        Me.chart1800.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea12.Name = "ChartArea1"
        Me.chart1800.ChartAreas.Add(ChartArea12)
        Legend12.Name = "Legend1"
        Me.chart1800.Legends.Add(Legend12)
        Me.chart1800.Location = New System.Drawing.Point(4, 149)
        Me.chart1800.Name = "chart1800"
        Series12.ChartArea = "ChartArea1"
        Series12.Legend = "Legend1"
        Series12.Name = "Series1"
        Me.chart1800.Series.Add(Series12)
        Me.chart1800.Size = New System.Drawing.Size(118, 139)
        Me.chart1800.TabIndex = 2
        Me.chart1800.Text = "Chart3"
        '
        'chart2100
        '
        Me.chart2100.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea13.Name = "ChartArea1"
        Me.chart2100.ChartAreas.Add(ChartArea13)
        Legend13.Name = "Legend1"
        Me.chart2100.Legends.Add(Legend13)
        Me.chart2100.Location = New System.Drawing.Point(129, 149)
        Me.chart2100.Name = "chart2100"
        Series13.ChartArea = "ChartArea1"
        Series13.Legend = "Legend1"
        Series13.Name = "Series1"
        Me.chart2100.Series.Add(Series13)
        Me.chart2100.Size = New System.Drawing.Size(118, 139)
        Me.chart2100.TabIndex = 3
        Me.chart2100.Text = "Chart4"
        '
        'chart2600
        '
        Me.chart2600.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea14.Name = "ChartArea1"
        Me.chart2600.ChartAreas.Add(ChartArea14)
        Legend14.Name = "Legend1"
        Me.chart2600.Legends.Add(Legend14)
        Me.chart2600.Location = New System.Drawing.Point(254, 149)
        Me.chart2600.Name = "chart2600"
        Series14.ChartArea = "ChartArea1"
        Series14.Legend = "Legend1"
        Series14.Name = "Series1"
        Me.chart2600.Series.Add(Series14)
        Me.chart2600.Size = New System.Drawing.Size(119, 139)
        Me.chart2600.TabIndex = 4
        Me.chart2600.Text = "Chart5"
        '
        'chart900
        '
        Me.chart900.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea15.Name = "ChartArea1"
        Me.chart900.ChartAreas.Add(ChartArea15)
        Legend15.Name = "Legend1"
        Me.chart900.Legends.Add(Legend15)
        Me.chart900.Location = New System.Drawing.Point(254, 4)
        Me.chart900.Name = "chart900"
        Series15.ChartArea = "ChartArea1"
        Series15.Legend = "Legend1"
        Series15.Name = "Series1"
        Me.chart900.Series.Add(Series15)
        Me.chart900.Size = New System.Drawing.Size(119, 138)
        Me.chart900.TabIndex = 1
        Me.chart900.Text = "Chart2"
        '
        'chart800
        '
        Me.chart800.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea16.Name = "ChartArea1"
        Me.chart800.ChartAreas.Add(ChartArea16)
        Legend16.Name = "Legend1"
        Me.chart800.Legends.Add(Legend16)
        Me.chart800.Location = New System.Drawing.Point(129, 4)
        Me.chart800.Name = "chart800"
        Series16.ChartArea = "ChartArea1"
        Series16.IsValueShownAsLabel = True
        Series16.Legend = "Legend1"
        Series16.Name = "Series1"
        Me.chart800.Series.Add(Series16)
        Me.chart800.Size = New System.Drawing.Size(118, 138)
        Me.chart800.TabIndex = 0
        Me.chart800.Text = "Chart1"
        '
        'chart700
        '
        Me.chart700.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea17.Name = "ChartArea1"
        Me.chart700.ChartAreas.Add(ChartArea17)
        Legend17.Name = "Legend1"
        Me.chart700.Legends.Add(Legend17)
        Me.chart700.Location = New System.Drawing.Point(4, 4)
        Me.chart700.Name = "chart700"
        Series17.ChartArea = "ChartArea1"
        Series17.Legend = "Legend1"
        Series17.Name = "Series1"
        Me.chart700.Series.Add(Series17)
        Me.chart700.Size = New System.Drawing.Size(118, 138)
        Me.chart700.TabIndex = 5
        Me.chart700.Text = "Chart1"
        '
        'tlpGZomm
        '
        Me.tlpGZomm.ColumnCount = 1
        Me.tlpGZomm.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGZomm.Location = New System.Drawing.Point(3, 3)
        Me.tlpGZomm.Name = "tlpGZomm"
        Me.tlpGZomm.RowCount = 1
        Me.tlpGZomm.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGZomm.Size = New System.Drawing.Size(277, 232)
        Me.tlpGZomm.TabIndex = 5
        Me.tlpGZomm.Visible = False
        '
        'tlpSelector
        '
        Me.tlpSelector.ColumnCount = 1
        Me.tlpSelector.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSelector.Controls.Add(Me.grpParam, 0, 0)
        Me.tlpSelector.Controls.Add(Me.grpMarkers, 0, 1)
        Me.tlpSelector.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSelector.Location = New System.Drawing.Point(0, 0)
        Me.tlpSelector.Name = "tlpSelector"
        Me.tlpSelector.RowCount = 2
        Me.tlpSelector.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSelector.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpSelector.Size = New System.Drawing.Size(194, 375)
        Me.tlpSelector.TabIndex = 0
        '
        'grpParam
        '
        Me.grpParam.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpParam.Controls.Add(Me.tvListOfOptions)
        Me.grpParam.Location = New System.Drawing.Point(3, 3)
        Me.grpParam.Name = "grpParam"
        Me.grpParam.Size = New System.Drawing.Size(188, 269)
        Me.grpParam.TabIndex = 5
        Me.grpParam.TabStop = False
        Me.grpParam.Text = "Parameters"
        '
        'tvListOfOptions
        '
        Me.tvListOfOptions.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvListOfOptions.CheckBoxes = True
        Me.tvListOfOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvListOfOptions.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.tvListOfOptions.Location = New System.Drawing.Point(3, 18)
        Me.tvListOfOptions.Name = "tvListOfOptions"
        Me.tvListOfOptions.Size = New System.Drawing.Size(182, 248)
        Me.tvListOfOptions.TabIndex = 12
        '
        'grpMarkers
        '
        Me.grpMarkers.Controls.Add(Me.ldBmMarker2)
        Me.grpMarkers.Controls.Add(Me.ldBmMarker1)
        Me.grpMarkers.Controls.Add(Me.numUpDownMK2)
        Me.grpMarkers.Controls.Add(Me.chkMK1)
        Me.grpMarkers.Controls.Add(Me.chkMK2)
        Me.grpMarkers.Controls.Add(Me.numUpDownMK1)
        Me.grpMarkers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMarkers.Location = New System.Drawing.Point(3, 278)
        Me.grpMarkers.Name = "grpMarkers"
        Me.grpMarkers.Size = New System.Drawing.Size(188, 94)
        Me.grpMarkers.TabIndex = 6
        Me.grpMarkers.TabStop = False
        Me.grpMarkers.Text = "<Marker>"
        '
        'ldBmMarker2
        '
        Me.ldBmMarker2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ldBmMarker2.AutoSize = True
        Me.ldBmMarker2.Location = New System.Drawing.Point(146, 61)
        Me.ldBmMarker2.Name = "ldBmMarker2"
        Me.ldBmMarker2.Size = New System.Drawing.Size(36, 17)
        Me.ldBmMarker2.TabIndex = 12
        Me.ldBmMarker2.Text = "dBm"
        '
        'ldBmMarker1
        '
        Me.ldBmMarker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ldBmMarker1.AutoSize = True
        Me.ldBmMarker1.Location = New System.Drawing.Point(146, 34)
        Me.ldBmMarker1.Name = "ldBmMarker1"
        Me.ldBmMarker1.Size = New System.Drawing.Size(36, 17)
        Me.ldBmMarker1.TabIndex = 11
        Me.ldBmMarker1.Text = "dBm"
        '
        'numUpDownMK2
        '
        Me.numUpDownMK2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numUpDownMK2.Enabled = False
        Me.numUpDownMK2.Location = New System.Drawing.Point(80, 59)
        Me.numUpDownMK2.Maximum = New Decimal(New Integer() {60, 0, 0, -2147483648})
        Me.numUpDownMK2.Minimum = New Decimal(New Integer() {120, 0, 0, -2147483648})
        Me.numUpDownMK2.Name = "numUpDownMK2"
        Me.numUpDownMK2.Size = New System.Drawing.Size(60, 22)
        Me.numUpDownMK2.TabIndex = 10
        Me.numUpDownMK2.Value = New Decimal(New Integer() {60, 0, 0, -2147483648})
        '
        'chkMK1
        '
        Me.chkMK1.AutoSize = True
        Me.chkMK1.Location = New System.Drawing.Point(6, 33)
        Me.chkMK1.Name = "chkMK1"
        Me.chkMK1.Size = New System.Drawing.Size(74, 21)
        Me.chkMK1.TabIndex = 6
        Me.chkMK1.Text = "Marker"
        Me.chkMK1.UseVisualStyleBackColor = True
        '
        'chkMK2
        '
        Me.chkMK2.AutoSize = True
        Me.chkMK2.Enabled = False
        Me.chkMK2.Location = New System.Drawing.Point(6, 60)
        Me.chkMK2.Name = "chkMK2"
        Me.chkMK2.Size = New System.Drawing.Size(74, 21)
        Me.chkMK2.TabIndex = 9
        Me.chkMK2.Text = "Marker"
        Me.chkMK2.UseVisualStyleBackColor = True
        '
        'numUpDownMK1
        '
        Me.numUpDownMK1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numUpDownMK1.Enabled = False
        Me.numUpDownMK1.Location = New System.Drawing.Point(80, 32)
        Me.numUpDownMK1.Maximum = New Decimal(New Integer() {60, 0, 0, -2147483648})
        Me.numUpDownMK1.Minimum = New Decimal(New Integer() {120, 0, 0, -2147483648})
        Me.numUpDownMK1.Name = "numUpDownMK1"
        Me.numUpDownMK1.Size = New System.Drawing.Size(60, 22)
        Me.numUpDownMK1.TabIndex = 8
        Me.numUpDownMK1.Value = New Decimal(New Integer() {60, 0, 0, -2147483648})
        '
        'fMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1023, 503)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.tsStatusStrip)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "fMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "T Mobile Finder"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.tsStatusStrip.ResumeLayout(False)
        Me.tsStatusStrip.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.SplitArea.Panel1.ResumeLayout(False)
        Me.SplitArea.Panel2.ResumeLayout(False)
        CType(Me.SplitArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitArea.ResumeLayout(False)
        Me.tlpMainGraph.ResumeLayout(False)
        CType(Me.chart1800, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart2100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart2600, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart900, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart800, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chart700, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpSelector.ResumeLayout(False)
        Me.grpParam.ResumeLayout(False)
        Me.grpMarkers.ResumeLayout(False)
        Me.grpMarkers.PerformLayout()
        CType(Me.numUpDownMK2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numUpDownMK1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
