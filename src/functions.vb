' Shared helpers for a band-scanning program that keep the project data set, the registry and the
' main form in step. InitProjectData builds the two project tables, DataUser and DataGraphic; the
' band and grid helpers read DataGraphic columns by position against the low, high and label
' columns of the graph parameter table. SaveData and ReadData move the whole data set to and from
' XML with its schema, and ReadData then rebuilds every chart and view. The SoftwareStatus flags
' set through SetBitOn drive which commands UpdateCommands enables.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms
Imports System.Management
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Resources


Partial Public Class functions

    ''' <summary>
    ''' Each of the first six rows of the graph table holds a low bound, a high bound and a label;
    ''' bounds are inclusive and rows are tried in order, so a value on a shared edge (row 0 ending
    ''' at 800 and row 1 starting at 800) gets row 0's label. The table must hold at least six rows.
    ''' With no match the numeric 0 is returned, which the String result turns into "0".
    ''' </summary>
    Public Shared Function ReturnBandFromFrequency(value As Double) As String

        Dim rows = From dr As DataRow In dsSoftwareParams.Tables("graph").Rows
                  Select dr.ItemArray

        Dim dataBand As Object()() = rows.ToArray()

        If (value >= dataBand(0)(0) AndAlso value <= dataBand(0)(1)) Then

            Return dataBand(0)(2)
        ElseIf (value >= dataBand(1)(0) AndAlso value <= dataBand(1)(1)) Then

            Return dataBand(1)(2)
        ElseIf (value >= dataBand(2)(0) AndAlso value <= dataBand(2)(1)) Then

            Return dataBand(2)(2)
        ElseIf (value >= dataBand(3)(0) AndAlso value <= dataBand(3)(1)) Then

            Return dataBand(3)(2)
        ElseIf (value >= dataBand(4)(0) AndAlso value <= dataBand(4)(1)) Then

            Return dataBand(4)(2)
        ElseIf (value >= dataBand(5)(0) AndAlso value <= dataBand(5)(1)) Then

            Return dataBand(5)(2)
        Else

            Return 0
        End If

    End Function
    ''' <summary>
    ''' Builds a grid of the DataGraphic rows whose Band (column 10) falls inside graph row value -
    ''' 1, so value runs 1 to 6. Grid columns take, in order, Band, Channel, ServiceName, the
    ''' network text from ServiceType, rxlevel, Tac, cellId, RSRP and RSRQ.
    ''' </summary>
    Public Shared Function DataGridByBand(value As Integer) As DataGridView

        Dim vDataGrid As New DataGridView

        vDataGrid.DefaultCellStyle.Font = New Font("Arial", 8)
        vDataGrid.AutoSize = True

        vDataGrid.Columns.Add("lvFrequency", rsstrings.GetString("lvFrequency"))
        vDataGrid.Columns.Add("lvChannel", rsstrings.GetString("lvChannel"))
        vDataGrid.Columns.Add("lvOperator", rsstrings.GetString("lvOperator"))
        vDataGrid.Columns.Add("lvNetWork", rsstrings.GetString("lvNetWork"))
        vDataGrid.Columns.Add("lvPower", rsstrings.GetString("lvPower"))
        vDataGrid.Columns.Add("lvLAC", rsstrings.GetString("lvLAC"))
        vDataGrid.Columns.Add("lvCellID", rsstrings.GetString("lvCellID"))
        vDataGrid.Columns.Add("lvRSRP", rsstrings.GetString("lvRSRP"))
        vDataGrid.Columns.Add("lvRSRQ", rsstrings.GetString("lvRSRQ"))
        ' Set once the columns are there: Mono sizes every column of the new row on each Add, before
        ' the row has a cell for the column being added.
        vDataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        vDataGrid.Columns(0).Width = 10

        Dim rows = From dr As DataRow In dsSoftwareParams.Tables("graph").Rows
                      Select dr.ItemArray

        Dim dataBand As Object()() = rows.ToArray()
        Dim retrieveData As Object

        For Each row In dsProject.Tables("DataGraphic").Rows

            retrieveData = row.item(10)

            ' Inclusive on both ends, matching ReturnBandFromFrequency.
            If (retrieveData >= dataBand(value - 1)(0) AndAlso retrieveData <= dataBand(value - 1)(1)) Then

                vDataGrid.Rows.Add(New Object() {row.Item(10), row.Item(9), row.Item(8), RetNetwork(row.Item(0)), row.Item(1), row.Item(11), row.Item(3), row.Item(12), row.Item(13)})

            End If


        Next

        ' Sorts on the Band cell values, so rows end up in ascending frequency order.
        vDataGrid.Sort(vDataGrid.Columns(0), ComponentModel.ListSortDirection.Ascending)

        Return vDataGrid

    End Function
    ''' <summary>
    ''' The dialog edits data64, seeded from registry key cKeyF or a default string. Only OK sets
    ''' Bit1 of SoftwareStatus and writes the edited text back; Cancel leaves the registry as it
    ''' was.
    ''' </summary>
    Public Shared Function AddProjectData() As DialogResult

        Dim fProjectEditor As New fProjectData
        fProjectEditor.data64 = clRegKey.ReadKey("cKeyF", "fHx8fHx8fHx8")

        Dim DialogResult As DialogResult = fProjectEditor.ShowDialog()

        If DialogResult = Windows.Forms.DialogResult.OK Then

            Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit1)

            clRegKey.UpdateKey("cKeyF", fProjectEditor.data64)

            ' Reads the key back rather than reusing data64, so InfosDataCfg holds exactly what
            ' the registry now stores.
            InfosDataCfg.ExtraInfosFCFromScan = clRegKey.ReadKey("cKeyF", "fHx8fHx8fHx8")

        End If

        Return DialogResult

    End Function
    ''' <summary>
    ''' Whole seconds since 1970-01-01 UTC.
    ''' </summary>
    Public Shared Function EpochNow() As Long
        ' Math.Floor drops the fraction, so 1.9 seconds after the epoch gives 1.
        Return CLng(Math.Floor((DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds))
    End Function

    ''' <summary>
    ''' A lighter shade of the colour: each channel moves the given percent of the way to 255.
    ''' </summary>
    Public Shared Function Lighten(ByVal inColor As Color, ByVal percent As Integer) As Color
        ' Percent is clamped to 0..100. With R = 100 and 50 percent, R becomes 100 + 155 * 0.5 =
        ' 177.5, which CInt rounds to the even 178; alpha is kept.
        Dim f As Double = Math.Max(0, Math.Min(100, percent)) / 100
        Return Color.FromArgb(inColor.A, CInt(inColor.R + (255 - inColor.R) * f), CInt(inColor.G + (255 - inColor.G) * f), CInt(inColor.B + (255 - inColor.B) * f))
    End Function

    ''' <summary>
    ''' Opens spModule on Config.srPort with the module's settings when it is not open yet. Callers
    ''' check spModule.IsOpen afterwards.
    ''' </summary>
    Public Shared Sub SafetyModemAccess()
        ' Returns early when the port is already open or no port is configured, so repeated calls
        ' are harmless.
        If spModule.IsOpen OrElse String.IsNullOrEmpty(Config.srPort) OrElse Config.srPort = "none" Then Exit Sub
        Try
            ' The port settings are applied before Open. Any failure is logged and swallowed,
            ' leaving the port closed.
            fMain.SettingVirtualComPort(Config.srPort)
            spModule.Open()
        Catch ex As Exception
            WriteLog(5, ex.Message & vbNewLine)
        End Try
    End Sub

    ''' <summary>
    ''' The operators found in a band (1 to 6, the rows 0 to 5 of the graph table), one row each, in
    ''' the layout of DataGraphic.
    ''' </summary>
    Public Shared Function ScanBandForOperator(ByVal band As Integer) As DataTable
        ' Clone copies only the schema, so the result starts empty with the same columns as
        ' DataGraphic.
        Dim dt As DataTable = dsProject.Tables(cDataGraphic).Clone()
        Dim range As DataRow = dsSoftwareParams.Tables("graph").Rows(band - 1)
        Dim found As New List(Of String)
        For Each dr As DataRow In dsProject.Tables(cDataGraphic).Rows
            ' Deduplicates on the text of column 2 (mmcmnc): the first row in table order for each
            ' operator within the inclusive band range is kept, and later rows for that operator
            ' are skipped.
            If dr(10) >= range(0) AndAlso dr(10) <= range(1) AndAlso Not found.Contains(CStr(dr(2))) Then
                found.Add(CStr(dr(2)))
                dt.ImportRow(dr)
            End If
        Next
        Return dt
    End Function

    ''' <summary>True when Mono's Windows Forms runs the program (MyTreeView, OperatorsGrid make up for it).</summary>
    Friend Shared ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    ''' <summary>
    ''' Opens a document or a web address with the system's viewer. Mono hands neither to the
    ''' desktop itself, so on Linux xdg-open gets it (a path with '/' separators).
    ''' </summary>
    Public Shared Sub OpenWithShell(ByVal target As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The whole target is passed in quotes as a single argument, so paths with spaces stay
            ' intact.
            Process.Start("xdg-open", """" & target.Replace("\", "/") & """")
        Else
            Process.Start(target)
        End If
    End Sub

    Public Shared Sub WriteLog(port As Integer, row As String)

    End Sub
    ''' <summary>
    ''' Discards any previous project tables and recreates the empty pair. Column order matters,
    ''' because other methods read DataGraphic by position: 2 is mmcmnc, 10 is Band, 12 and 13 are
    ''' RSRP and RSRQ.
    ''' </summary>
    Public Shared Sub InitProjectData()

        Dim TableOne As New DataTable With {.TableName = "DataUser"}
        TableOne.Columns.Add("ScanDate", GetType(String))
        TableOne.Columns.Add("ModuleFirmware", GetType(String))
        TableOne.Columns.Add("ModuleType", GetType(String))
        TableOne.Columns.Add("ModuleIMEI", GetType(String))
        TableOne.Columns.Add("ExtraInfosU", GetType(String))
        TableOne.Columns.Add("ExtraInfosFC", GetType(String))

        Dim TableTwo As New DataTable With {.TableName = "DataGraphic"}
        TableTwo.Columns.Add("ServiceType", GetType(String))
        TableTwo.Columns.Add("rxlevel", GetType(Double))
        TableTwo.Columns.Add("mmcmnc", GetType(Integer))
        TableTwo.Columns.Add("cellId", GetType(Integer))
        TableTwo.Columns.Add("CellStatus", GetType(String))
        TableTwo.Columns.Add("Coulor", GetType(Integer))
        TableTwo.Columns.Add("latitude", GetType(Double))
        TableTwo.Columns.Add("longitude", GetType(Double))
        TableTwo.Columns.Add("ServiceName", GetType(String))
        TableTwo.Columns.Add("Channel", GetType(Integer))
        TableTwo.Columns.Add("Band", GetType(Double))
        TableTwo.Columns.Add("Tac", GetType(Integer))
        TableTwo.Columns.Add("RSRP", GetType(String))
        TableTwo.Columns.Add("RSRQ", GetType(String))

        dsProject.Tables.Clear()
        dsProject.Tables.Add(TableOne)
        dsProject.Tables.Add(TableTwo)

        ' All status flags are cleared, so UpdateCommands will offer only opening a file and
        ' changing the header.
        Config.SoftwareStatus = 0

        ' The folder under local application data is created when it is missing, so later file
        ' writes there can assume it exists.
        Dim lPath As String = functions.GetLocalAppDataPath() & "\Lorvirix\MireLin"

        If Not Directory.Exists(lPath) Then

            Directory.CreateDirectory(lPath)

        End If

        Config.LocalDataPath = lPath

    End Sub
    Public Shared Function SetBitOn(ByVal i As Integer, ByVal bit As BitMode) As Integer

        ' Or sets the flag's bits and leaves all others as they were.
        Return i Or bit

    End Function
    Public Shared Function SetBitOff(ByVal i As Integer, ByVal bit As BitMode) As Integer

        ' And Not clears only the flag's bits.
        Return i And Not bit

    End Function
    Public Shared Function CheckBitStatus(ByVal i As Integer, ByVal bit As BitMode) As Boolean

        ' True when any bit of the flag is set; for a single-bit flag this is simply its state.
        If (i And bit) <> 0 Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Disables every data command first, then turns on only what the flags allow. Open and the
    ''' header change are always offered. Bit2 allows scanning. Bit2 with Bit4 is the scanning
    ''' state, where only Stop is active. Bit3 allows export and print, and saving also needs Bit5.
    ''' </summary>
    Public Shared Sub UpdateCommands(ByVal sStatus As Byte)

        fMain.miScan.Enabled = False
        fMain.miFileOpen.Enabled = False
        fMain.miFileSave.Enabled = False
        fMain.miExportData.Enabled = False
        fMain.miPrint.Enabled = False


        fMain.tssExchangeData.Enabled = False
        fMain.tssFileOpen.Enabled = False
        fMain.tssSaveAs.Enabled = False
        fMain.tssPrint.Enabled = False
        fMain.tssMakeExcel.Enabled = False
        fMain.tssMakePDF.Enabled = False
        fMain.tssZoomRestore.Enabled = False
        fMain.tssZoomNext.Enabled = False
        fMain.tssZoomPrevious.Enabled = False


        fMain.miFileOpen.Enabled = True
        fMain.tssFileOpen.Enabled = True
        fMain.tssChangeHeader.Enabled = True


        ' tssStopScan is set only inside this branch, so without Bit2 it keeps whatever state it
        ' had before.
        If (sStatus And BitMode.Bit2) = BitMode.Bit2 Then

            fMain.miScan.Enabled = True
            fMain.tssExchangeData.Enabled = True

            If (sStatus And BitMode.Bit4) = BitMode.Bit4 Then

                fMain.miScan.Enabled = False
                fMain.miFileOpen.Enabled = False
                fMain.tssFileOpen.Enabled = False
                fMain.tssExchangeData.Enabled = False
                fMain.tssStopScan.Enabled = True
                fMain.tssChangeHeader.Enabled = False


            Else

                fMain.miScan.Enabled = True
                fMain.miFileOpen.Enabled = True
                fMain.tssFileOpen.Enabled = True
                fMain.tssExchangeData.Enabled = True
                fMain.tssStopScan.Enabled = False
                fMain.tssChangeHeader.Enabled = True

            End If

        End If

        If (sStatus And BitMode.Bit3) = BitMode.Bit3 And (sStatus And BitMode.Bit5) = BitMode.Bit5 Then

            fMain.miFileSave.Enabled = True
            fMain.miExportData.Enabled = True
            fMain.miPrint.Enabled = True

            fMain.tssSaveAs.Enabled = True
            fMain.tssMakeExcel.Enabled = True
            fMain.tssMakePDF.Enabled = True
            fMain.tssPrint.Enabled = True

        End If

        ' Bit3 without Bit5 gives export and print but leaves saving off.
        If (sStatus And BitMode.Bit3) = BitMode.Bit3 And (sStatus And BitMode.Bit5) = 0 Then

            fMain.miExportData.Enabled = True
            fMain.miPrint.Enabled = True
            fMain.tssMakeExcel.Enabled = True
            fMain.tssMakePDF.Enabled = True
            fMain.tssPrint.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Turns the three zoom buttons on or off together.
    ''' </summary>
    Public Shared Sub UpdateMenuZoomTools(mode As Boolean)

        If mode = True Then

            fMain.tssZoomRestore.Enabled = True
            fMain.tssZoomNext.Enabled = True
            fMain.tssZoomPrevious.Enabled = True

        Else

            fMain.tssZoomRestore.Enabled = False
            fMain.tssZoomNext.Enabled = False
            fMain.tssZoomPrevious.Enabled = False


        End If

    End Sub
    ''' <summary>
    ''' Sets the Save, Print and Export menu items on or off together.
    ''' </summary>
    Public Shared Sub oldUpdateMenuSavePrintOption(Mode As Boolean)

        If Mode = True Then

            fMain.miFileSave.Enabled = True
            fMain.miPrint.Enabled = True
            fMain.miExportData.Enabled = True

        Else
            fMain.miFileSave.Enabled = False
            fMain.miPrint.Enabled = False
            fMain.miExportData.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Sets the Scan menu item on or off.
    ''' </summary>
    Public Shared Sub oldUpdateMenuScanOption(mode As Boolean)

        If mode = True Then

            fMain.miScan.Enabled = True

        Else

            fMain.miScan.Enabled = False

        End If

    End Sub
    Public Shared Sub LoadExtraDataFromFile()


    End Sub
    ''' <summary>
    ''' Returns "0" on success and "1" on failure. The file must carry an embedded schema, as
    ''' SaveData writes it, and a DataUser table with at least one row. Otherwise the exception is
    ''' caught and the user is told the file is corrupted.
    ''' </summary>
    Public Shared Function ReadData(value As String) As String
        Dim tempDataSet As New DataSet
        Dim reader As XmlTextReader = Nothing

        Try
            tempDataSet.Clear()

            reader = New XmlTextReader(New StreamReader(value))
            ' The reader rejects any document containing a DTD and resolves no external resources.
            reader.DtdProcessing = DtdProcessing.Prohibit
            reader.XmlResolver = Nothing
            tempDataSet.ReadXml(reader, XmlReadMode.ReadSchema)
            reader.Close()

            InfosDataCfg.ScanDate = tempDataSet.Tables("DataUser").Rows(0)("ScanDate")
            InfosDataCfg.ModuleFirmware = tempDataSet.Tables("DataUser").Rows(0)("ModuleFirmware")
            InfosDataCfg.ModuleType = tempDataSet.Tables("DataUser").Rows(0)("ModuleType")
            InfosDataCfg.ModuleIMEI = tempDataSet.Tables("DataUser").Rows(0)("ModuleIMEI")

            InfosDataCfg.ExtraInfosUFromFile = tempDataSet.Tables("DataUser").Rows(0)("ExtraInfosU")
            InfosDataCfg.ExtraInfosFCFromFile = tempDataSet.Tables("DataUser").Rows(0)("ExtraInfosFC")

            ' The loaded copy replaces the project only after the header values have been read, so
            ' a parse failure leaves the current project untouched.
            dsProject.Clear()
            dsProject = tempDataSet.Copy()

            Config.OpenedFileName = value

            ClearAllGraphs()
            InitializeAllGraph()

            ' Reset before the graphs are rebuilt, so a strongest signal from a previous project
            ' does not carry over.
            Config.MoreStrongerSignal = cMinimumSignal

            MakeGraphics()
            MakeUpdateTreeView()
            MakeUpdateFrameInfo(1, value)

        Catch ex As Exception
            ' A file that fails to parse is released too.
            If reader IsNot Nothing Then reader.Close()
            ' The answer to the message box is not used.
            MsgBox(rsstrings.GetString("cCorruptedFile"), MsgBoxStyle.OkCancel, rsstrings.GetString("cUserMessage"))
            Return 1
        End Try

        Return 0

    End Function
    ''' <summary>
    ''' Returns "0" when there is no project and "1" after writing. File errors are not caught and
    ''' reach the caller.
    ''' </summary>
    Public Shared Function SaveData(value As String) As String

        Dim tempDataSet As New DataSet

        If dsProject Is Nothing Then Return 0

        ' DataUser is rebuilt as exactly one row, which is the row 0 that ReadData expects.
        dsProject.Tables("DataUser").Clear()
        dsProject.Tables("DataUser").Rows.Add()

        dsProject.Tables("DataUser").Rows(0)("ScanDate") = Config.DateOfScan.ToString
        dsProject.Tables("DataUser").Rows(0)("ModuleFirmware") = Config.telitFw.ToString
        dsProject.Tables("DataUser").Rows(0)("ModuleType") = Config.telitModule.ToString
        dsProject.Tables("DataUser").Rows(0)("ModuleIMEI") = Config.imei.ToString
        ' Registry values, or long default strings when the keys are missing.
        dsProject.Tables("DataUser").Rows(0)("ExtraInfosFC") = clRegKey.ReadKey("cKeyF", "PD58PD58PD58PD58PD58PD58PD58PD58PD58")
        dsProject.Tables("DataUser").Rows(0)("ExtraInfosU") = clRegKey.ReadKey("cKeyU", "PD58PD58PD58PD58PD58PD58PD58PD58PD58")

        tempDataSet = dsProject.Copy()

        ' FileMode.Create overwrites an existing file. WriteSchema embeds the schema so that
        ' ReadData can restore the column types.
        Using writer As New FileStream(value, FileMode.Create, FileAccess.Write)
            tempDataSet.WriteXml(writer, XmlWriteMode.WriteSchema)
        End Using

        Return 1

    End Function
    ''' <summary>
    ''' Accepts a Color or an ARGB Integer; any other value leaves 0, which is black, and yields
    ''' white.
    ''' </summary>
    Public Shared Function HighContrastColor(value As Object) As Color

        Dim varColor As Integer
        If TypeOf (value) Is Color Then varColor = value.ToArgb
        If TypeOf (value) Is Integer Then varColor = value

        ' Weighted luma with the weights 0.299, 0.587 and 0.114. Pure blue gives 29.07, below 128,
        ' so the result is white; yellow (255, 255, 0) gives 225.93, so the result is black.
        If ((Color.FromArgb(varColor).R * 0.299 + Color.FromArgb(varColor).G * 0.587 + Color.FromArgb(varColor).B * 0.114) < 128) Then

            Return Color.White
        Else

            Return Color.Black
        End If

    End Function
    Public Shared Sub SetAllXGraphicScale()

        ' Rounds down to a multiple of 5 and adds two steps: 37 gives Int(7.4) = 7, then 9 * 5 =
        ' 45, and a Y maximum of 165. Int floors negatives, so -37 gives -30. The result is stored
        ' back, so every call raises it by at least 10 more.
        Config.MoreStrongerSignal = (Int(Config.MoreStrongerSignal / 5) + 2) * 5

        fMain.chart700.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart700.ChartAreas(0).AxisY.Minimum = 0
        fMain.chart800.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart800.ChartAreas(0).AxisY.Minimum = 0
        fMain.chart900.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart900.ChartAreas(0).AxisY.Minimum = 0
        fMain.chart1800.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart1800.ChartAreas(0).AxisY.Minimum = 0
        fMain.chart2100.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart2100.ChartAreas(0).AxisY.Minimum = 0
        fMain.chart2600.ChartAreas(0).AxisY.Maximum = Config.MoreStrongerSignal + 120
        fMain.chart2600.ChartAreas(0).AxisY.Minimum = 0
        ' Maximum is set before Value because a NumericUpDown rejects a Value above its Maximum.
        fMain.numUpDownMK1.Maximum = Config.MoreStrongerSignal
        fMain.numUpDownMK2.Maximum = Config.MoreStrongerSignal

        fMain.numUpDownMK1.Value = Config.MoreStrongerSignal
        fMain.numUpDownMK2.Value = Config.MoreStrongerSignal

    End Sub
    ''' <summary>
    ''' Each chart is handled in its own Try, so a failure on one chart, such as a missing
    ''' "marker-2" annotation, does not stop the others from being hidden.
    ''' </summary>
    Public Shared Sub DisableMarker2()

        Try
            fMain.chart700.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try

        Try
            fMain.chart800.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try

        Try
            fMain.chart900.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try

        Try
            fMain.chart1800.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try

        Try
            fMain.chart2100.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try

        Try
            fMain.chart2600.Annotations("marker-2").Visible = False
        Catch ex As Exception
        End Try


    End Sub

End Class
