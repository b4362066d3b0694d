Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports iTextSharp.text.pdf

' The two report jobs on a scan's data: the PDF command and Print through the print dialog.
Public Class ReportsTests

    ' One cell per band (700, 800, 900, 1800, 2100, 2600 MHz), two in 900, as the module reports them.
    Private Shared ReadOnly Survey As String() = {
        "earfcn: 9360 rxLev: -71 pci: 101 mcc: 222 mnc: 1 cellId: 2210101 tac: 30101 cellStatus: CELL_SUITABLE rsrp: -98 rsrq: -10",
        "earfcn: 6300 rxLev: -65 pci: 202 mcc: 222 mnc: 10 cellId: 1234567 tac: 30202 cellStatus: CELL_SUITABLE rsrp: -92 rsrq: -8",
        "arfcn: 48 bsic: 24 rxLev: -52 ber: 0.00 mcc: 222 mnc: 1 lac: 33281 cellId: 3648 cellStatus: CELL_SUITABLE",
        "uarfcn: 3011 rxLev: -60 mcc: 222 mnc: 10 scrCode: 101 cellId: 123456 lac: 1001 cellStatus: CELL_SUITABLE rscp: -66 ecio: -3.0",
        "arfcn: 700 bsic: 12 rxLev: -58 ber: 0.00 mcc: 222 mnc: 88 lac: 34001 cellId: 4101 cellStatus: CELL_SUITABLE",
        "uarfcn: 10700 rxLev: -62 mcc: 222 mnc: 10 scrCode: 150 cellId: 323456 lac: 1003 cellStatus: CELL_SUITABLE rscp: -68 ecio: -4.0",
        "earfcn: 3100 rxLev: -74 pci: 601 mcc: 222 mnc: 50 cellId: 2221003 tac: 31001 cellStatus: CELL_SUITABLE rsrp: -101 rsrq: -12"}

    ''' <summary>
    ''' A scan as the program completes it when the survey ends (GoScan clears the charts, the worker
    ''' hands over the module's lines), with the header details the user stored.
    ''' </summary>
    Private Shared Sub LoadScan(Optional lines As IEnumerable(Of String) = Nothing)
        Dim main = Ui.ShowMain()
        Ui.Run(Sub()
                   clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(Encoding.UTF8.GetBytes("Via Roma 1|Roma|Antenne Srl|info@antenne.it|Mario|06 1234|Rossi|00100|www.antenne.it")))
                   clRegKey.UpdateKey("cKeyF", Convert.ToBase64String(Encoding.UTF8.GetBytes("Via Verdi 2|Milano|Condominio Verdi|verdi@mail.it|scala B|Luca|02 9876|Bianchi|20100")))
                   Ui.CompleteScan(main, If(lines, Survey))
               End Sub)
    End Sub

    ' cups-pdf writes each job under ~/PDF of the user who printed (its home in the user database).
    Private Shared ReadOnly Printed As String = Path.Combine(File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = Environment.UserName)(5), "PDF")

    Private Shared Function PrintedFiles() As String()
        Return If(Directory.Exists(Printed), Directory.GetFiles(Printed), {})
    End Function

    ' Prints through the print dialog in the layout of the given radio button; returns the file
    ' cups-pdf writes for the job.
    Private Shared Function Print(layout As Func(Of fCustomPrint, RadioButton), Optional status As Action(Of String) = Nothing) As String
        Dim before = PrintedFiles()
        Dim clicked As Boolean = False
        Ui.Click(Function() MireLin.My.MyProject.Forms.fMain.tssPrint,
                 Function(f)
                     Dim dialog = TryCast(f, fCustomPrint)
                     If dialog Is Nothing Then Return DialogResult.Cancel
                     If clicked Then Return DialogResult.None
                     clicked = True
                     status?.Invoke(dialog.lStatusDescription.Text)
                     layout(dialog).PerformClick()
                     ' Clicked once this answer is done, so a message the print opens gets answered.
                     dialog.BeginInvoke(New Action(AddressOf dialog.btnPrint.PerformClick))
                     Return DialogResult.None
                 End Function)
        Dim limit = DateTime.Now.AddSeconds(60)
        While PrintedFiles().Length = before.Length AndAlso DateTime.Now < limit
            Threading.Thread.Sleep(500)
        End While
        Dim added = PrintedFiles().Except(before).ToList()
        Assert.Single(added)
        ' cups-pdf writes the file while the job runs: read it once its size stops changing.
        Dim size As Long = -1
        While New FileInfo(added(0)).Length <> size
            size = New FileInfo(added(0)).Length
            Threading.Thread.Sleep(1000)
        End While
        Return added(0)
    End Function

    Private Shared Function PageCount(pdf As String) As Integer
        Dim reader As New PdfReader(pdf)
        PageCount = reader.NumberOfPages
        reader.Close()
    End Function

    Private Shared Function MakePDF() As String
        Dim pdf As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".pdf")
        ' The save dialog: the file name typed in, then Save.
        Ui.Click(Function() MireLin.My.MyProject.Forms.fMain.tssMakePDF,
                 Function(f)
                     If f.Text <> "Save As" Then Return DialogResult.Cancel
                     f.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".pdf")).Text = pdf
                     f.BeginInvoke(New Action(AddressOf CType(f.AcceptButton, Button).PerformClick))
                     Return DialogResult.None
                 End Function)
        Return pdf
    End Function

    <Fact>
    Public Sub MakePDF_WritesTheChartPageThenTheTablesThenOnePagePerBand()
        LoadScan()
        Dim pdf As String = MakePDF()

        ' Page 1 the six charts and the legend, page 2 the tables of every band, then each band
        ' with its chart above its table.
        Assert.Equal(8, PageCount(pdf))
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub Print_FullPagePerGraph_ReachesThePrinter()
        LoadScan()
        Dim status As String = Nothing
        Print(Function(d) d.rbFullPage, Sub(s) status = s)
        Assert.Equal(rsstrings.GetString("prtEnabled"), status)
    End Sub

    <Fact>
    Public Sub FirstBandTableLongerThanAPage_GoesOnOnTheNextPage()
        ' 60 cells more in 700 MHz: its table fills the first tables page and goes on over the next.
        LoadScan(Survey.Concat(Enumerable.Range(1, 60).Select(Function(i) $"earfcn: 9360 rxLev: -80 pci: {i} mcc: 222 mnc: 10 cellId: {5000 + i} tac: 30101 cellStatus: CELL_SUITABLE rsrp: -105 rsrq: -12")))
        ' The PDF: the charts, the tables over three pages (700 MHz's goes on over the second, where
        ' 2600 MHz's no longer fits), then each band with its chart above its table (700 MHz's over
        ' three pages).
        Dim pdf As String = MakePDF()
        Assert.Equal(12, PageCount(pdf))
        File.Delete(pdf)
        ' The print's simple layout: the charts, then the tables as in the PDF.
        Assert.Equal(4, PageCount(Print(Function(d) d.rbSimple)))
    End Sub

    <Fact>
    Public Sub PrintTable_PrinterOfDraftResolution_DrawsTheTable()
        LoadScan()
        ' A printer that tells its resolution by kind only (Draft, X -1): the page is drawn in
        ' hundredths of an inch whatever the printer's resolution.
        Dim bottom As Integer = Ui.Run(Function()
                                           Using dialog As New fCustomPrint(), page As New Drawing.Bitmap(827, 1169), g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
                                               Dim settings As New Drawing.Printing.PageSettings() With {.PrinterResolution = New Drawing.Printing.PrinterResolution() With {.Kind = Drawing.Printing.PrinterResolutionKind.Draft, .X = -1, .Y = -1}}
                                               Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(25, 25, 777, 1119), New Drawing.Rectangle(0, 0, 827, 1169), settings)
                                               Return CInt(GetType(fCustomPrint).GetMethod("PrintTable", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {e, 0, 1, False}))
                                           End Using
                                       End Function)
        Assert.True(bottom > 65)
    End Sub

End Class
