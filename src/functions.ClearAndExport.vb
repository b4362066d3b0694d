' Holds the chart setup and reset routines for the band charts and the scan chart, plus the
' semicolon-separated report export. ClearAllGraphs empties every chart, resets the marker
' checkboxes and the options tree, and refreshes the command state. ExportToCSV opens file number
' 6 and fills it through PrintHeader and PrintData, which only write to that number, so they work
' only while ExportToCSV holds the file open. Row index 5 of the "graph" parameters table is used
' both for the 2600 chart title and as the frequency range of report band 5, which PrintHeader
' labels as 2600 MHz.
Imports System.Windows.Forms.DataVisualization.Charting
Imports MireLin.declarations

Partial Public Class functions

    ''' <summary>
    ''' Styles chart2600 from Config colours and adds its title from column 2 of row 5 of the
    ''' "graph" table. Titles(0) must be the title added here, so it expects the Titles collection
    ''' to be empty beforehand, as clear_2600_Band leaves it.
    ''' </summary>
    Public Shared Sub Init_2600_Band()


        Dim dataValues = (From dr In dsSoftwareParams.Tables("graph").Rows().Cast(Of DataRow) Select dr.ItemArray()).ToArray()

        fMain.chart2600.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fMain.chart2600.ChartAreas(0).AxisX.MajorGrid.Interval = 5

        fMain.chart2600.Titles.Add(dataValues(5)(2))
        fMain.chart2600.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fMain.chart2600.Titles(0).BackColor = Config.FrameColor

        ' The X major grid interval set just above has no visible effect, because the X major grid
        ' is turned off here.
        fMain.chart2600.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fMain.chart2600.ChartAreas(0).AxisX.MinorGrid.Enabled = False
        fMain.chart2600.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart2600.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fMain.chart2600.BackColor = Config.BkgGraphicsColour
        fMain.chart2600.ChartAreas(0).BackColor = fMain.chart2600.BackColor

        fMain.chart2600.ChartAreas(0).AxisY.IsReversed = False
        fMain.chart2600.BorderSkin.SkinStyle = BorderSkinStyle.None
        fMain.chart2600.BorderSkin.BackColor = Config.FrameColor

        ' Only series already on the chart are aligned, so this affects a chart that already holds
        ' series.
        fMain.chart2600.AlignDataPointsByAxisLabel()

        fMain.chart2600.ChartAreas(0).AxisX.LabelAutoFitStyle = LabelAutoFitStyles.None
        fMain.chart2600.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.None

        fMain.chart2600.ChartAreas(0).AxisX.LabelStyle.Font = New Drawing.Font("Arial", 7, FontStyle.Regular)
        fMain.chart2600.ChartAreas(0).AxisY.LabelStyle.Font = New Drawing.Font("Arial", 7, FontStyle.Regular)



        ' These colours repeat the ones set earlier; the Y auto-fit style set below replaces the
        ' None value given above, so Y labels shrink their font to fit.
        fMain.chart2600.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fMain.chart2600.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        fMain.chart2600.ChartAreas(0).AxisX.Interval = 1
        fMain.chart2600.ChartAreas(0).AxisX.IsLabelAutoFit = True
        fMain.chart2600.ChartAreas(0).AxisY.LabelAutoFitStyle = LabelAutoFitStyles.DecreaseFont

        ' Position values are percentages of the chart, so the area covers the full width and the
        ' lower 90 percent, leaving the top 10 percent for the title.
        fMain.chart2600.ChartAreas(0).Position.X = 0
        fMain.chart2600.ChartAreas(0).Position.Width = 100
        fMain.chart2600.ChartAreas(0).Position.Height = 90
        fMain.chart2600.ChartAreas(0).Position.Y = 10

    End Sub

    ''' <summary>
    ''' Removes series, annotations and titles but leaves axis, colour and position settings in
    ''' place, so the chart keeps its styling after clearing.
    ''' </summary>
    Public Shared Sub clear_Scan_Band()
        fScanGraphics.ChartScan.Series.Clear()
        fScanGraphics.ChartScan.Annotations.Clear()
        fScanGraphics.ChartScan.Titles.Clear()
    End Sub

    Public Shared Sub clear_700_Band()
        fMain.chart700.Series.Clear()
        fMain.chart700.Annotations.Clear()
        fMain.chart700.Titles.Clear()
    End Sub

    Public Shared Sub clear_800_Band()
        fMain.chart800.Series.Clear()
        fMain.chart800.Annotations.Clear()
        fMain.chart800.Titles.Clear()
    End Sub

    Public Shared Sub clear_900_Band()
        fMain.chart900.Series.Clear()
        fMain.chart900.Annotations.Clear()
        fMain.chart900.Titles.Clear()
    End Sub

    Public Shared Sub clear_1800_Band()
        fMain.chart1800.Series.Clear()
        fMain.chart1800.Annotations.Clear()
        fMain.chart1800.Titles.Clear()
    End Sub

    Public Shared Sub clear_2100_Band()
        fMain.chart2100.Series.Clear()
        fMain.chart2100.Annotations.Clear()
        fMain.chart2100.Titles.Clear()
    End Sub

    Public Shared Sub clear_2600_Band()
        fMain.chart2600.Series.Clear()
        fMain.chart2600.Annotations.Clear()
        fMain.chart2600.Titles.Clear()
    End Sub


    ''' <summary>
    ''' Puts the window back into its empty state: both marker checkboxes are unchecked and
    ''' disabled, every chart is emptied, and the options tree is rebuilt.
    ''' </summary>
    Public Shared Sub ClearAllGraphs()

        fMain.chkMK1.Checked = False
        fMain.chkMK1.Enabled = False
        fMain.chkMK2.Checked = False
        fMain.chkMK2.Enabled = False

        clear_Scan_Band()

        clear_700_Band()
        clear_800_Band()
        clear_900_Band()
        clear_1800_Band()
        clear_2100_Band()
        clear_2600_Band()

        ' Bit2 of the status word follows the modem connection, so a reset with a connected modem
        ' keeps it set; UpdateCommands then reads the updated status.
        If Config.IsModemConnected Then
            Config.SoftwareStatus = SetBitOn(Config.SoftwareStatus, BitMode.Bit2)
        Else
            Config.SoftwareStatus = SetBitOff(Config.SoftwareStatus, BitMode.Bit2)
        End If

        UpdateCommands(Config.SoftwareStatus)

        MakeUpdateFrameInfo(2, "")

        Dim tr As New TreeNode(rsstrings.GetString("ctv_Root"))
        Dim trServices As New TreeNode(rsstrings.GetString("ctv_Services"))
        Dim trServicesModes As New TreeNode(rsstrings.GetString("ctv_ServiceModes"))

        ' The Name values are the keys a TreeNodeCollection uses for lookups by key, so other code
        ' can find these nodes without depending on their localized text.
        tr.Name = "root"
        trServices.Name = "services"
        trServicesModes.Name = "modes"

        fMain.tvListOfOptions.Nodes().Clear()
        fMain.tvListOfOptions.Nodes.Add(tr)
        fMain.tvListOfOptions.Nodes(0).Nodes.Add(trServices)
        fMain.tvListOfOptions.Nodes(0).Nodes.Add(trServicesModes)
    End Sub

    Public Shared Sub InitializeAllGraph()
        Init_Scan_Band()
        Init_700_Band()
        Init_800_Band()
        Init_900_Band()
        Init_1800_Band()
        Init_2100_Band()
        Init_2600_Band()
    End Sub

    ''' <summary>
    ''' The name has no extension, and its timestamp follows the same Bit5 switch as ExportToCSV:
    ''' with Bit5 set it uses Config.DateOfScan, otherwise it parses InfosDataCfg.ScanDate.
    ''' </summary>
    Public Shared Function CreateFileName() As String

        Dim ris As String = ""
        If (Config.SoftwareStatus And BitMode.Bit5) = BitMode.Bit5 Then
            If Config.DateOfScan.ToString = "" Then Config.DateOfScan = Today
            ris = $"T_Mobile_Finder_Report_{Config.DateOfScan.ToString("yyyyMMdd")}_{Config.DateOfScan.ToString("HHmmss")}"
        Else
            ' Convert.ToDateTime throws a FormatException if ScanDate cannot be parsed as a date.
            Dim tt As DateTime = Convert.ToDateTime(InfosDataCfg.ScanDate)
            ris = $"T_Mobile_Finder_Report_{tt.ToString("yyyyMMdd")}_{tt.ToString("HHmmss")}"
        End If
        Return ris
    End Function


    ''' <summary>
    ''' Returns the size of the widest text in column c, measured in Arial 8 on a 1x1 bitmap's
    ''' Graphics, which only provides a measuring surface. The header text is the starting value,
    ''' and a cell replaces it only when strictly wider, so on a tie the earlier text wins. The
    ''' height returned belongs to whichever text was widest.
    ''' </summary>
    Public Shared Function RetMaxStringSize(ByVal dd As DataGridView, ByVal c As Integer) As SizeF
        Dim ris As SizeF
        Using bmp As New Drawing.Bitmap(1, 1), gr As Drawing.Graphics = Drawing.Graphics.FromImage(bmp), measureFont As New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Document)
            ris = gr.MeasureString(dd.Columns(c).HeaderText, measureFont)

            ' Empty cells are skipped, so a column with no values returns the header size.
            For i = 0 To dd.Rows.Count - 1
                If dd(c, i).Value <> Nothing Then
                    Dim n As SizeF = gr.MeasureString(dd(c, i).Value.ToString, measureFont)
                    If ris.Width < n.Width Then
                        ris = n
                    End If
                End If
            Next
        End Using
        Return ris
    End Function


    ''' <summary>
    ''' Writes two blank lines, the localized band label for index 0 to 5, and the column header
    ''' line. Any other index writes no label, only the column names. The column order must match
    ''' what PrintData writes.
    ''' </summary>
    Public Shared Sub PrintHeader(ByVal band As Integer)
        Print(6, vbNewLine)
        Print(6, vbNewLine)

        Select Case band
            Case 0
                Print(6, rsstrings.GetString("c700MHZ"))
                Print(6, vbNewLine)
            Case 1
                Print(6, rsstrings.GetString("c800MHZ"))
                Print(6, vbNewLine)
            Case 2
                Print(6, rsstrings.GetString("c900MHZ"))
                Print(6, vbNewLine)
            Case 3
                Print(6, rsstrings.GetString("c1800MHZ"))
                Print(6, vbNewLine)
            Case 4
                Print(6, rsstrings.GetString("c2100MHZ"))
                Print(6, vbNewLine)
            Case 5
                Print(6, rsstrings.GetString("c2600MHZ"))
                Print(6, vbNewLine)
        End Select

        ' Semicolons separate the columns and the last column has none, so each header line has
        ' nine fields.
        Print(6, rsstrings.GetString("csvFrequency") & ";")
        Print(6, rsstrings.GetString("csvChannel") & ";")
        Print(6, rsstrings.GetString("csvOperator") & ";")
        Print(6, rsstrings.GetString("csvMode") & ";")
        Print(6, rsstrings.GetString("csvLevel") & ";")
        Print(6, rsstrings.GetString("csvLAC") & ";")
        Print(6, rsstrings.GetString("csvCellID") & ";")
        Print(6, rsstrings.GetString("csvRSRP") & ";")
        Print(6, rsstrings.GetString("csvRSRQ"))
        Print(6, vbNewLine)
    End Sub

    ''' <summary>
    ''' Writes one report line for a row of DataGraphic in header order: frequency (column 10),
    ''' channel (9), operator (8), mode taken from the channel label in column 0, level (1), LAC
    ''' (11), cell ID (3), RSRP (12) and RSRQ (13).
    ''' </summary>
    Public Shared Sub PrintData(ByVal rr As DataRow)

        ' Dots and commas both become the configured separator; for example, with "," configured,
        ' "2630.5" is written as "2630,5".
        Dim c As String = rr(10).ToString().Replace(".", Config.DecimalSeparator).Replace(",", Config.DecimalSeparator)

        Print(6, c & ";")
        Print(6, rr(9).ToString() & ";")
        Print(6, rr(8).ToString() & ";")

        ' The label text chooses the technology name; any label not listed is written as "UNKNOW".
        Select Case rr(0)
            Case "ARFCN:"
                Print(6, "GSM;")
            Case "UARFCN:"
                Print(6, "UMTS;")
            Case "EARFCN:"
                Print(6, "LTE;")
            Case Else
                Print(6, "UNKNOW;")
        End Select

        Print(6, rr(1).ToString() & ";")
        Print(6, rr(11).ToString() & ";")
        Print(6, rr(3).ToString() & ";")

        Print(6, rr(12) + ";")
        Print(6, rr(13) + "")
        Print(6, vbNewLine)
    End Sub

    ''' <summary>
    ''' Writes the report to fn: a product and version line, one user line, one customer line, then
    ''' a section for each band that has rows. Bands are taken in the order of the first six rows of
    ''' the "graph" table.
    ''' </summary>
    Public Shared Sub ExportToCSV(ByVal ds As DataSet, ByVal fn As String)

        Dim dt As DataTable = ds.Tables("DataGraphic")
        Dim dv As New DataView(dt)
        Dim dfView As DataView = dt.DefaultView

        ' This changes the DefaultView of the table held in the dataset, so the sort stays on that
        ' view after the export.
        dfView.Sort = "Band ASC"

        Dim dtSorted As DataTable = dfView.ToTable()

        Dim AllData As New List(Of List(Of DataRow))

        FileOpen(6, fn, OpenMode.Output, OpenAccess.Write)
        ' The file is closed also when the stored details fail to decode, so it is not left open.
        Try
            Dim UserData As New AncillaryData
            Dim CustomerData As New FinalCustomerData

            Dim b64_user As String = ""
            Dim b64_customer As String = ""

            ' The user and customer details are Base64 UTF-8 text with fields separated by "|".
            ' Each needs at least nine fields, or the indexing below throws.
            If (Config.SoftwareStatus And BitMode.Bit5) = BitMode.Bit5 Then
                b64_user = InfosDataCfg.ExtraInfosUFromScan
                b64_customer = InfosDataCfg.ExtraInfosFCFromScan
            Else
                b64_user = InfosDataCfg.ExtraInfosUFromFile
                b64_customer = InfosDataCfg.ExtraInfosFCFromFile
            End If

            Dim data As Byte() = Convert.FromBase64String(b64_user)
            Dim decodedString As String = System.Text.Encoding.UTF8.GetString(data)

            Dim sl As List(Of String) = decodedString.Split("|"c).ToList
            UserData.UserAddress = sl(0)
            UserData.UserCity = sl(1)
            UserData.UserCompany = sl(2)
            UserData.UserEmail = sl(3)
            UserData.UserName = sl(4)
            UserData.UserPhone = sl(5)
            UserData.UserSurname = sl(6)
            UserData.UserZIP = sl(7)
            UserData.UserWWW = sl(8)


            Dim datac As Byte() = Convert.FromBase64String(b64_customer)
            Dim decodedStringc As String = System.Text.Encoding.UTF8.GetString(datac)
            Dim slc As List(Of String) = decodedStringc.Split("|"c).ToList
            CustomerData.FinalCustomerAddress = slc(0)
            CustomerData.FinalCustomerCity = slc(1)
            CustomerData.FinalCustomerCompany = slc(2)
            CustomerData.FinalCustomerEmail = slc(3)
            CustomerData.FinalCustomerMore = slc(4)
            CustomerData.FinalCustomerName = slc(5)
            CustomerData.FinalCustomerPhone = slc(6)
            CustomerData.FinalCustomerSurname = slc(7)
            CustomerData.FinalCustomerZIP = slc(8)


            Print(6, Application.ProductName & " | " & Application.ProductVersion)
            Print(6, vbNewLine)

            Print(6, rsstrings.GetString("csvUser") & ";" & UserData.UserName & " - " & UserData.UserAddress & " - " & UserData.UserPhone & " - " & UserData.UserEmail & " - " & UserData.UserWWW)
            Print(6, vbNewLine)
            Print(6, rsstrings.GetString("csvCustomer") & ";" & CustomerData.FinalCustomerName & " - " & CustomerData.FinalCustomerAddress & " - " & CustomerData.FinalCustomerMore)
            Print(6, vbNewLine)

            ' One list for each of the six band ranges, indexed the same way PrintHeader indexes
            ' its band labels.
            For x As Integer = 0 To 5
                AllData.Add(New List(Of DataRow))
            Next

            Dim xDataRange = (From dr In dsSoftwareParams.Tables("graph").Rows().Cast(Of DataRow) Select dr.ItemArray()).ToArray()


            ' Bounds are inclusive and the first range that matches wins, so a frequency on a
            ' shared boundary goes to the lower band index. A row that fits no range is left out
            ' of the report. Rows keep the Band order from the sorted copy.
            For Each r As Object In dtSorted.Rows
                Dim frequency As Object = r(10)
                If CType(frequency >= xDataRange(0)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(0)(1), Boolean) = True Then  '700Mhz
                    AllData(0).Add(r)
                ElseIf CType(frequency >= xDataRange(1)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(1)(1), Boolean) = True Then
                    AllData(1).Add(r)
                ElseIf CType(frequency >= xDataRange(2)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(2)(1), Boolean) = True Then
                    AllData(2).Add(r)
                ElseIf CType(frequency >= xDataRange(3)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(3)(1), Boolean) = True Then
                    AllData(3).Add(r)
                ElseIf CType(frequency >= xDataRange(4)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(4)(1), Boolean) = True Then
                    AllData(4).Add(r)
                ElseIf CType(frequency >= xDataRange(5)(0), Boolean) = True AndAlso CType(frequency <= xDataRange(5)(1), Boolean) = True Then

                    AllData(5).Add(r)
                End If
            Next

            ' A band with no rows gets neither a header nor a section.
            For ii As Integer = 0 To 5
                If AllData(ii).Count > 0 Then
                    PrintHeader(ii)
                    For y As Integer = 0 To AllData(ii).Count - 1
                        PrintData(AllData(ii)(y))
                    Next
                End If
            Next
        Finally
            FileClose(6)
        End Try
    End Sub

End Class
