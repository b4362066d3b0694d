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

    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "mirelin-files-" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly main As fMain

    Public Sub New()
        main = Ui.ShowMain()
        Ui.Run(Sub() Config.ShowFileInfo = False)
    End Sub

    ' What GoScan's worker hands over when a survey ends: the program completes the scan from it.
    Private Sub Scan()
        Ui.Run(Sub()
                   fObj = New ListCom With {.lList = Cells.ToList(), .cmStatus = False}
                   GetType(fMain).GetMethod("bkgWorker_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance) _
                       .Invoke(main, {main.bkgWorker, New RunWorkerCompletedEventArgs(Nothing, Nothing, False)})
               End Sub)
    End Sub

    ' Answers the file dialog (Mono's is a form) by typing the name and pressing Open/Save; other
    ' dialogs get the given answer.
    Private Shared Function FileDialogAnswer(fileName As String, Optional other As DialogResult = DialogResult.Cancel) As Func(Of Form, DialogResult)
        Dim pending As Form = Nothing
        Return Function(f)
                   If f.GetType().Name <> "DialogForm" Then Return other
                   If f Is pending Then Return DialogResult.None
                   pending = f
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   f.BeginInvoke(New Action(Sub()
                                                CType(f.AcceptButton, Button).PerformClick()
                                                pending = Nothing
                                            End Sub))
                   Return DialogResult.None
               End Function
    End Function

    Private Sub Click(item As Func(Of ToolStripItem), Optional answer As Func(Of Form, DialogResult) = Nothing)
        Ui.OnDialog = If(answer, AddressOf Ui.DefaultAnswer)
        Try
            Ui.Run(Sub() item().PerformClick())
        Finally
            Ui.OnDialog = AddressOf Ui.DefaultAnswer
        End Try
    End Sub

    Private Function SavedScan() As String
        Scan()
        Dim file = Path.Combine(dir, "scan.xml")
        Click(Function() main.miFileSave, FileDialogAnswer(file))
        Return file
    End Function

    Private Shared Function Rows() As List(Of String)
        Return Ui.Run(Function() dsProject.Tables("DataGraphic").Rows.Cast(Of DataRow) _
                          .Select(Function(r) String.Join("|", r.ItemArray)).ToList())
    End Function

End Class
