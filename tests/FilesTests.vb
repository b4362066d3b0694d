Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

' Open, save and export a scan, and exit with the save prompt, as a user does it through the
' window: the scan comes from the program's own completion of a survey, files through its dialogs.
Public Class FilesTests

    ' One cell per band, as the module stand-in reports them (700, 800, 900, 1800, 2100, 2600).
    Private Shared ReadOnly Cells As String() = {
        "earfcn: 9360 rxLev: -70 pci: 1 mcc: 222 mnc: 1 cellId: 101 tac: 3001 cellStatus: CELL_SUITABLE rsrp: -95 rsrq: -9",
        "earfcn: 6300 rxLev: -65 pci: 202 mcc: 222 mnc: 10 cellId: 1234567 tac: 30202 cellStatus: CELL_SUITABLE rsrp: -92 rsrq: -8",
        "arfcn: 48 bsic: 24 rxLev: -52 ber: 0.00 mcc: 222 mnc: 1 lac: 33281 cellId: 3648 cellStatus: CELL_SUITABLE",
        "arfcn: 700 bsic: 12 rxLev: -80 ber: 0.00 mcc: 222 mnc: 88 lac: 1201 cellId: 7001 cellStatus: CELL_SUITABLE",
        "uarfcn: 10700 rxLev: -60 mcc: 222 mnc: 1 scrCode: 101 cellId: 123456 lac: 1001 cellStatus: CELL_SUITABLE rscp: -66 ecio: -3.0",
        "earfcn: 3100 rxLev: -75 pci: 7 mcc: 222 mnc: 10 cellId: 3100 tac: 30202 cellStatus: CELL_SUITABLE rsrp: -101 rsrq: -11"}

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test writes its files into a fresh folder
    ''' of its own.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "mirelin-files-" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly main As fMain

    ''' <summary>
    ''' The constructor runs before each test. ShowFileInfo is turned off so that opening a file
    ''' doesn't bring up the info dialog; only the first-argument test turns it on, and only around
    ''' its own open.
    ''' </summary>
    Public Sub New()
        main = Ui.ShowMain()
        Ui.Run(Sub() Config.ShowFileInfo = False)
    End Sub

    ' A scan of the cells, completed by the program (Ui.CompleteScan).
    Private Sub Scan()
        ' Each call replaces the data with the six cells above, one row per cell, as the row
        ' counts below assume.
        Ui.Run(Sub() Ui.CompleteScan(main, Cells))
    End Sub

    ' Answers the file dialog (Mono's is a form) by typing the name and pressing Open/Save; other
    ' dialogs get the given answer.
    Private Shared Function FileDialogAnswer(fileName As String, Optional other As DialogResult = DialogResult.Cancel) As Func(Of Form, DialogResult)
        ' pending lives in the closure of each returned function. It is set when the name is typed
        ' and cleared after the click, so a dialog asked about again before its button was clicked
        ' is left alone instead of being filled twice.
        Dim pending As Form = Nothing
        Return Function(f)
                   If f.GetType().Name <> "DialogForm" Then Return other
                   If f Is pending Then Return DialogResult.None
                   pending = f
                   ' The exact type check skips controls derived from ComboBox; the first plain
                   ' editable one is taken as the file name box.
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   f.BeginInvoke(New Action(Sub()
                                                ' The click is posted with BeginInvoke, so it runs
                                                ' once the dialog is processing messages; its own
                                                ' Open/Save button then decides the result, and None
                                                ' is returned meanwhile.
                                                CType(f.AcceptButton, Button).PerformClick()
                                                pending = Nothing
                                            End Sub))
                   Return DialogResult.None
               End Function
    End Function

    ''' <summary>
    ''' Scans, then saves through the File Save menu into the test folder, and returns the path for
    ''' the tests that open it again.
    ''' </summary>
    Private Function SavedScan() As String
        Scan()
        Dim file = Path.Combine(dir, "scan.xml")
        Ui.Click(Function() main.miFileSave, FileDialogAnswer(file))
        Return file
    End Function

    Private Shared Function Rows() As List(Of String)
        ' Each row is flattened to its values joined by "|", so whole tables can be compared in
        ' order with one Equal.
        Return Ui.Run(Function() dsProject.Tables("DataGraphic").Rows.Cast(Of DataRow) _
                          .Select(Function(r) String.Join("|", r.ItemArray)).ToList())
    End Function

    Private Shared Sub AssertBarsInTheirBands(f As fMain)
        Dim charts = {f.chart700, f.chart800, f.chart900, f.chart1800, f.chart2100, f.chart2600}
        ' One bar in each of the six charts, its label in the same five-significant-figure format
        ' as the band charts use.
        Assert.Equal({"773.00", "806.00", "944.60", "1842.8", "2140.0", "2655.0"},
                     charts.Select(Function(c) c.Series("data").Points.Single().AxisLabel))
    End Sub

    <Fact>
    Public Sub OpenScan_FromMenuAndToolbar_FillsBandChartsTreeAndTitle()
        Dim file = SavedScan()
        ' The cast gives both lambdas the same return type, so the array holds one delegate type,
        ' and the menu item and the toolbar button go through the same steps.
        For Each item In {Function() main.miFileOpen, Function() CType(main.tssFileOpen, ToolStripItem)}
            Ui.Run(Sub()
                       ' The data and charts are emptied first, so the checks below can only pass
                       ' if opening the file filled them again.
                       InitProjectData()
                       ClearAllGraphs()
                   End Sub)
            Click(item, FileDialogAnswer(file))
            Ui.Run(Sub()
                       AssertBarsInTheirBands(main)
                       Dim services = main.tvListOfOptions.Nodes(0).Nodes("services").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text)
                       ' The first child under services is left out, and the rest are compared
                       ' sorted, so the tree's own order does not matter.
                       Assert.Equal({"TIM", "Vodafone", "WINDTRE"}, services.Skip(1).OrderBy(Function(t) t))
                       Assert.EndsWith("scan.xml", main.Text)
                       ' The tree draws (its group nodes go through user32's SendMessage).
                       Using bmp As New Drawing.Bitmap(main.tvListOfOptions.Width, main.tvListOfOptions.Height)
                           main.tvListOfOptions.DrawToBitmap(bmp, New Drawing.Rectangle(Drawing.Point.Empty, bmp.Size))
                       End Using
                       ' Data from a file: export and print, no save.
                       Assert.True(main.miExportData.Enabled)
                       Assert.False(main.miFileSave.Enabled)
                   End Sub)
        Next
    End Sub

    <Fact>
    Public Sub OpenScan_ThreeTimes_KeepsTheParametersTreeWidth()
        Dim file = SavedScan()
        Dim widths As New List(Of Integer)
        For i = 1 To 3
            Ui.Click(Function() main.miFileOpen, FileDialogAnswer(file))
            widths.Add(Ui.Run(Function() main.tvListOfOptions.ClientSize.Width))
        Next
        ' Every width must equal the first one; a width that shrank or grew on a later open fails
        ' the check.
        Assert.Equal({widths(0), widths(0), widths(0)}, widths)
    End Sub

    <Fact>
    Public Sub OpenScan_AsFirstArgument_ShowsFileInfo()
        Ui.Run(Sub()
                   ' Customer (header editor order) and installer (Options order), as the program stores them.
                   clRegKey.UpdateKey("cKeyF", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Via Roma 1|Roma|Rossi Srl|m@r.it|more|Mario|06123||00100")))
                   clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Via Po 2|Torino|Acme|l@a.it|Luca|011|Bianchi|10100|www|")))
               End Sub)
        Dim file = SavedScan()
        Dim shown As String() = Nothing
        ' The labels of the file info form are read before it is cancelled; every other dialog is
        ' cancelled too.
        Ui.OnDialog = Function(f)
                          Dim info = TryCast(f, fShowInfosFromLoaded)
                          If info IsNot Nothing Then shown = {info.lFileNameDetail.Text, info.lFileNameSizeDetail.Text, info.lFileNameCreatedDetail.Text, info.lFinalCustomerDetail.Text, info.lOperatorFullNameDetail.Text}
                          Return DialogResult.Cancel
                      End Function
        Try
            Ui.Run(Sub()
                       InitProjectData()
                       ClearAllGraphs()
                       ' ShowFileInfo is on only around this one call and is turned off again at
                       ' once, the state the constructor set.
                       Config.ShowFileInfo = True
                       ' What fMain_Load does with the first command-line argument.
                       main.OpenFileData(file)
                       Config.ShowFileInfo = False
                       AssertBarsInTheirBands(main)
                   End Sub)
        Finally
            ' The default answer is put back even when an assertion fails, so later tests in the
            ' same run get normal answers.
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
        Dim fi As New FileInfo(file)
        Assert.EndsWith("scan.xml", shown(0))
        ' Worked example: "Mario" is the sixth field of cKeyF, and "Luca,Bianchi,Acme" joins the
        ' fifth, seventh and third fields of cKeyU. The size and creation time come from the saved
        ' file itself.
        Assert.Equal({fi.Length & " Bytes", fi.CreationTime.ToString(), "Mario", "Luca,Bianchi,Acme"}, shown.Skip(1))
    End Sub

    <Fact>
    Public Sub SaveScan_FromToolbar_OpensAgainWithSameRows()
        Scan()
        ' The rows are taken before saving; after the reset and reopen they must match in every
        ' column and in the same order.
        Dim scanned = Rows()
        Dim file = Path.Combine(dir, "saved.xml")
        Ui.Click(Function() main.tssSaveAs, FileDialogAnswer(file))
        Ui.Run(Sub()
                   InitProjectData()
                   ClearAllGraphs()
                   main.OpenFileData(file)
               End Sub)
        Assert.Equal(6, scanned.Count)
        Assert.Equal(scanned, Rows())
    End Sub

    <Fact>
    Public Sub ExportCsv_FromMenuAndToolbar_WritesEveryRowUnderItsBand()
        Scan()
        Dim csv = Path.Combine(dir, "scan.csv"), csv2 = Path.Combine(dir, "scan2.csv")
        Ui.Click(Function() main.miExportData, FileDialogAnswer(csv))
        Ui.Click(Function() main.tssMakeExcel, FileDialogAnswer(csv2))
        ' A title line per band, the column header, then the band's rows (frequency first).
        Dim sections = File.ReadAllText(csv).Split({vbCrLf & vbCrLf}, StringSplitOptions.None).Skip(1) _
            .Select(Function(s) s.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)).ToList()
        Dim titles = Ui.Run(Function() {"c700MHZ", "c800MHZ", "c900MHZ", "c1800MHZ", "c2100MHZ", "c2600MHZ"}.Select(Function(k) rsstrings.GetString(k)).ToList())
        Assert.Equal(titles, sections.Select(Function(s) s(0)))
        ' The frequency is written with the configured decimal separator, so "," is turned into
        ' "." before comparing.
        Assert.Equal({"773", "806", "944.6", "1842.8", "2140", "2655"}, sections.Select(Function(s) s.Skip(2).Single().Split(";"c)(0).Replace(",", ".")))
        ' A GSM cell has no RSRP/RSRQ: it does not take the LTE cell's before it.
        Assert.Equal("944,6;48;TIM;GSM;-52;33281;3648;none;none".Replace(",", Config.DecimalSeparator), sections(2)(2))
        ' The menu and the toolbar must produce byte-identical files.
        Assert.Equal(File.ReadAllText(csv), File.ReadAllText(csv2))
    End Sub

    <Fact>
    Public Sub ExportCsv_StoredDetailsOfTwoFields_FailsAndTheNextExportWrites()
        ' Details of only two fields are stored here, so the export is expected to throw from
        ' inside the click.
        Ui.Run(Sub() clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Via Po 2|Torino"))))
        Scan()
        Dim csv = Path.Combine(dir, "short.csv")
        Assert.ThrowsAny(Of Exception)(Sub() Ui.Click(Function() main.miExportData, FileDialogAnswer(csv)))
        ' Nine fields again: the export writes its file.
        Ui.Run(Sub() clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("Via Po 2|Torino|Acme|l@a.it|Luca|011|Bianchi|10100|www"))))
        Scan()
        ' The file is deleted first, so the check below reads only what this export wrote.
        File.Delete(csv)
        Ui.Click(Function() main.miExportData, FileDialogAnswer(csv))
        ' "Luca - Via Po 2" joins the fifth and the first stored fields.
        Assert.Contains("Luca - Via Po 2", File.ReadAllText(csv))
    End Sub

    <Fact>
    Public Sub Exit_WithScannedData_AsksAndDoesWhatTheAnswerSays()
        Scan()
        ' The module that made the scan is connected: MakeTerminate offers to save only then.
        Ui.Run(Sub() Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit2))
        ' Dialogs are counted against the number logged before this test, because the log may
        ' already hold earlier entries.
        Dim asked = Function() Ui.Dialogs.Where(Function(d) d.StartsWith(Ui.Run(Function() rsstrings.GetString("fAskSaveScan")) & ":")).Count()
        Dim count = asked()
        ' Cancel, from the menu and from the window's close box: the program stays, with its scan.
        Ui.Click(Function() main.miExit)
        Ui.Run(Sub() main.Close())
        Assert.Equal(count + 2, asked())
        Assert.True(Ui.Run(Function() main.Visible))
        Assert.Equal(6, Rows().Count)

        Dim file = Path.Combine(dir, "atexit.xml")
        ' One answer function serves both dialogs: the save prompt gets Yes and the file dialog
        ' gets the name typed in.
        Ui.OnDialog = FileDialogAnswer(file, DialogResult.Yes)
        Try
            Assert.True(Ui.Run(Function() main.MakeTerminate()))
            Assert.True(IO.File.Exists(file))
            ' The scan is repeated so that the No path also has data to ask about.
            Scan()
            IO.File.Delete(file)
            Ui.OnDialog = FileDialogAnswer(file, DialogResult.No)
            Assert.True(Ui.Run(Function() main.MakeTerminate()))
            Assert.False(IO.File.Exists(file))
            ' Answering No ends without writing a file and clears the charts.
            Assert.Equal(0, Ui.Run(Function() main.chart800.Series.Count))
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
        ' Four prompts in all: the two cancels, Yes and No.
        Assert.Equal(count + 4, asked())
    End Sub

    <Fact>
    Public Sub OpenFile_NotAScan_ShowsDamagedMessageAndChangesNothing()
        Scan()
        Dim scanned = Rows()
        Dim title = Ui.Run(Function() main.Text)
        Dim text = Path.Combine(dir, "notes.xml")
        File.WriteAllText(text, "not a scan")
        ' Mono's message box keeps its text in a field (it draws it, no label holds it).
        Dim messages As New List(Of String)
        Ui.OnDialog = Function(f)
                          ' The ?. makes this Nothing for a dialog that has no such field, so any
                          ' other dialog adds Nothing and fails the equality below.
                          messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))
                          Return DialogResult.OK
                      End Function
        Try
            ' A text file, and well-formed XML that is not a scan (the program's own band table).
            For Each notScan In {text, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "graphics.xml")}
                messages.Clear()
                Ui.Run(Sub() main.OpenFileData(notScan))
                ' Exactly one message, the damaged-file text, and the rows, the title and the bars
                ' all stay as they were before the open.
                Assert.Equal({Ui.Run(Function() rsstrings.GetString("cCorruptedFile"))}, messages)
                Assert.Equal(scanned, Rows())
                Assert.Equal(title, Ui.Run(Function() main.Text))
                Ui.Run(Sub() AssertBarsInTheirBands(main))
            Next
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
    End Sub

End Class
