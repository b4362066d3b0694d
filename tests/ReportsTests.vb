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
    Private Shared Sub LoadScan()
        Dim main = Ui.ShowMain()
        Ui.Run(Sub()
                   clRegKey.UpdateKey("cKeyU", Convert.ToBase64String(Encoding.UTF8.GetBytes("Via Roma 1|Roma|Antenne Srl|info@antenne.it|Mario|06 1234|Rossi|00100|www.antenne.it")))
                   clRegKey.UpdateKey("cKeyF", Convert.ToBase64String(Encoding.UTF8.GetBytes("Via Verdi 2|Milano|Condominio Verdi|verdi@mail.it|scala B|Luca|02 9876|Bianchi|20100")))
                   Ui.CompleteScan(main, Survey)
               End Sub)
    End Sub

    <Fact>
    Public Sub MakePDF_WritesTheChartPageThenTheTablesThenOnePagePerBand()
        LoadScan()
        Dim pdf As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".pdf")
        ' The save dialog: the file name typed in, then Save.
        Ui.Click(Function() MireLin.My.MyProject.Forms.fMain.tssMakePDF,
                 Function(f)
                     If f.Text <> "Save As" Then Return DialogResult.Cancel
                     f.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".pdf")).Text = pdf
                     f.BeginInvoke(New Action(AddressOf CType(f.AcceptButton, Button).PerformClick))
                     Return DialogResult.None
                 End Function)

        ' Page 1 the six charts and the legend, page 2 the tables of every band, then each band
        ' with its chart above its table.
        Dim reader As New PdfReader(pdf)
        Assert.Equal(8, reader.NumberOfPages)
        reader.Close()
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub Print_FullPagePerGraph_ReachesThePrinter()
        LoadScan()
        ' cups-pdf writes each job under ~/PDF of the user who printed (its home in the user database).
        Dim home As String = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = Environment.UserName)(5)
        Dim printed As String = Path.Combine(home, "PDF")
        Dim count = Function() If(Directory.Exists(printed), Directory.GetFiles(printed).Length, 0)
        Dim before As Integer = count()
        Dim status As String = Nothing
        Ui.Click(Function() MireLin.My.MyProject.Forms.fMain.tssPrint,
                 Function(f)
                     Dim dialog = TryCast(f, fCustomPrint)
                     If dialog Is Nothing Then Return DialogResult.Cancel
                     If status IsNot Nothing Then Return DialogResult.None
                     status = dialog.lStatusDescription.Text
                     dialog.rbFullPage.PerformClick()
                     ' Clicked once this answer is done, so a message the print opens gets answered.
                     dialog.BeginInvoke(New Action(AddressOf dialog.btnPrint.PerformClick))
                     Return DialogResult.None
                 End Function)

        Assert.Equal(rsstrings.GetString("prtEnabled"), status)
        Dim limit = DateTime.Now.AddSeconds(60)
        While count() = before AndAlso DateTime.Now < limit
            Threading.Thread.Sleep(500)
        End While
        Assert.Equal(before + 1, count())
    End Sub

End Class
