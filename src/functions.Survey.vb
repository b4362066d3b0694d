' Shared helpers on the partial functions class that turn survey text and channel numbers into
' data the program can chart. ChannelToFrequency maps a labelled channel number to a frequency in
' MHz. ExtractDataFromSurvey parses survey lines into rows of a copy of the project's DataGraphic
' table, and ReturnRows filters that table by a band range and a service. fCheckAndSetRESXCulture
' fills the shared rsstrings resource set, which Init_Scan_Band reads to title the scan chart, so
' it must run first. fRot5 checks and decodes a digit string that carries a checksum.
Imports System.Data.Sql
Imports Ionic.Zip
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.Management
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.exceptions


Partial Public Class functions
    ''' <summary>
    ''' rfcn must match one of the three labels exactly, colon and case included; any other label
    ''' returns 0.0 without a message. Within a label, the range that holds value picks a base
    ''' frequency and a step. For example ARFCN 10 gives 935 + 0.2 * 10 = 937.0 MHz.
    ''' </summary>
    Public Shared Function ChannelToFrequency(ByVal rfcn As String, ByVal value As Integer) As Double
        Dim result As Double = 0.0
        Select Case rfcn
            Case "ARFCN:"
                Select Case value
                    Case 1 To 124
                        result = 935 + 0.2 * value
                    Case 975 To 1023
                        ' Channels 975 to 1023 are counted back from 1024, so they fall below 935.
                        ' For example 1000 gives 935 + 0.2 * (-24) = 930.2.
                        result = 935 + 0.2 * (value - 1024)
                    Case 128 To 251
                        result = 869.2 + 0.2 * (value - 128)
                    Case 512 To 885
                        ' For example channel 600 gives 1805.2 + 0.2 * 88 = 1822.8.
                        result = 1805.2 + 0.2 * (value - 512)
                    Case Else
                        MsgBox(String.Format("Channel not defined : {0}", value))
                End Select
            Case "EARFCN:"
                ' Each EARFCN range counts in 0.1 MHz steps from its base. For example 1300 gives
                ' 1805 + 0.1 * 100 = 1815.0. Numbers that fall in no listed range, such as 10360
                ' to 35999, reach Case Else.
                Select Case value
                    Case 0 To 599
                        result = 2110 + (value * 0.1)
                    Case 600 To 1199
                        result = 1930 + ((value - 600) * 0.1)
                    Case 1200 To 1949
                        result = 1805 + ((value - 1200) * 0.1)
                    Case 1950 To 2399
                        result = 2110 + ((value - 1950) * 0.1)
                    Case 2400 To 2649
                        result = 869 + ((value - 2400) * 0.1)
                    Case 2650 To 2749
                        result = 875 + ((value - 2650) * 0.1)
                    Case 2750 To 3449
                        result = 2620 + ((value - 2750) * 0.1)
                    Case 3450 To 3799
                        result = 925 + ((value - 3450) * 0.1)
                    Case 3800 To 4149
                        result = 1844.9 + ((value - 3800) * 0.1)
                    Case 4150 To 4749
                        result = 2110 + ((value - 4150) * 0.1)
                    Case 4750 To 4999
                        result = 1475.9 + ((value - 4750) * 0.1)
                    Case 5000 To 5179
                        result = 729 + ((value - 5010) * 0.1)
                    Case 5180 To 5279
                        result = 746 + ((value - 5180) * 0.1)
                    Case 5280 To 5379
                        result = 758 + ((value - 5280) * 0.1)
                    Case 5730 To 5849
                        result = 734 + ((value - 5730) * 0.1)
                    Case 5850 To 5999
                        result = 860 + ((value - 5850) * 0.1)
                    Case 6000 To 6149
                        result = 875 + ((value - 6000) * 0.1)
                    Case 6150 To 6449
                        result = 791 + ((value - 6150) * 0.1)
                    Case 6450 To 6599
                        result = 1495.9 + ((value - 6450) * 0.1)
                    Case 6600 To 7399
                        result = 3510 + ((value - 6600) * 0.1)
                    Case 7500 To 7699
                        result = 2180 + ((value - 7500) * 0.1)
                    Case 7700 To 8039
                        result = 1525 + ((value - 7700) * 0.1)
                    Case 8040 To 8689
                        result = 1930 + ((value - 8040) * 0.1)
                    Case 8690 To 9039
                        result = 859 + ((value - 8690) * 0.1)
                    Case 9040 To 9209
                        result = 852 + ((value - 9040) * 0.1)
                    Case 9210 To 9659
                        result = 758 + ((value - 9210) * 0.1)
                    Case 9660 To 9769
                        result = 717 + ((value - 9660) * 0.1)
                    Case 9770 To 9869
                        result = 2350 + ((value - 9770) * 0.1)
                    Case 9870 To 9919
                        result = 462.5 + ((value - 9870) * 0.1)
                    Case 9920 To 10359
                        result = 1452 + ((value - 9920) * 0.1)
                    Case 36000 To 36199
                        result = 1900 + ((value - 36000) * 0.1)
                    Case 36200 To 36349
                        result = 2010 + ((value - 36200) * 0.1)
                    Case 36350 To 36949
                        result = 1850 + ((value - 36350) * 0.1)
                    Case 36950 To 37549
                        result = 1930 + ((value - 36950) * 0.1)
                    Case 37550 To 37749
                        result = 1910 + ((value - 37550) * 0.1)
                    Case 37750 To 38249
                        result = 2570 + ((value - 37750) * 0.1)
                    Case 38250 To 38649
                        result = 1880 + ((value - 38250) * 0.1)
                    Case 38650 To 39649
                        result = 2300 + ((value - 38650) * 0.1)
                    Case 39650 To 41589
                        result = 2496 + ((value - 39650) * 0.1)
                    Case 41590 To 43589
                        result = 3400 + ((value - 41590) * 0.1)
                    Case 43590 To 45589
                        result = 3600 + ((value - 43590) * 0.1)
                    Case 45590 To 46589
                        result = 703 + ((value - 45590) * 0.1)
                    Case 46590 To 46789
                        result = 1447 + ((value - 46590) * 0.1)
                    Case 46790 To 54539
                        result = 5150 + ((value - 46790) * 0.1)
                    Case 54540 To 55239
                        result = 5855 + ((value - 54540) * 0.1)
                    Case 55240 To 56739
                        result = 3550 + ((value - 55240) * 0.1)
                    Case 56740 To 58239
                        result = 3550 + ((value - 56740) * 0.1)
                    Case 58240 To 59089
                        result = 1432 + ((value - 58240) * 0.1)
                    Case 59090 To 59139
                        result = 1427 + ((value - 59090) * 0.1)
                    Case 59140 To 60139
                        result = 3300 + ((value - 59140) * 0.1)
                    Case 60140 To 60254
                        result = 2483.5 + ((value - 60140) * 0.1)
                    Case 60255 To 60304
                        result = 1670 + ((value - 60255) * 0.1)
                    ' The ranges from 65536 up hold channel numbers above the 16-bit range, which
                    ' is why value is an Integer. For example 65536 gives 2110.0.
                    Case 65536 To 66435
                        result = 2110 + ((value - 65536) * 0.1)
                    Case 66436 To 67335
                        result = 2110 + ((value - 66436) * 0.1)
                    Case 67336 To 67535
                        result = 738 + ((value - 67336) * 0.1)
                    Case 70656 To 71055
                        result = 612 + ((value - 70656) * 0.1)
                    Case 71056 To 73335
                        result = 470 + ((value - 71056) * 0.1)
                    Case Else
                        MsgBox(String.Format("Channel not defined : {0}", value))
                End Select
            Case "UARFCN:"
                ' Unlike the other labels, UARFCN adds value * 0.2 directly to the base instead of
                ' counting from the range start. For example 1600 gives 1805 + 320 = 2125.0.
                Select Case value
                    Case 712 To 763
                        result = 735 + value * 0.2
                    Case 1537 To 1738
                        result = 1805 + value * 0.2
                    Case 2937 To 3088
                        result = 340 + value * 0.2
                    ' Any number above 9965 is simply multiplied by 0.2. For example 10700 gives
                    ' 2140.0.
                    Case Is > 9965
                        result = (value * 0.2)
                    Case Else
                        MsgBox(String.Format("Channel not defined : {0}", value))
                End Select
        End Select
        ' Callers get 0.0 whenever no case matched, even after the message box has been shown.
        Return result
    End Function
    Public Shared Function GetLocalAppDataPath() As String
        Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
    End Function

    ''' <summary>
    ''' Each string is one record of space-separated tokens: the service first, the channel second,
    ''' then labels ending in a colon, each followed by its value. Rows are appended in DataGraphic
    ''' column order with 14 values. Because Copy also copies existing data, the result holds the
    ''' table's current rows plus the parsed ones, and dsProject itself is not changed.
    ''' </summary>
    Public Shared Function ExtractDataFromSurvey(ByVal local As List(Of String)) As DataTable
        Dim dtSurvey As New DataTable

        Dim service As String = ""
        Dim rxlev As Double
        Dim cellid As Integer
        Dim mcc_mnc As Integer
        Dim band As Integer
        Dim cellstatus As String
        Dim latitude As Double = 0
        Dim longitude As Double = 0
        Dim satellites As String = "none"
        Dim channel As Integer
        Dim TA As Integer
        Dim tac As Integer

        Dim rsrp As String = "none"
        Dim rsrq As String = "none"

        dtSurvey = dsProject.Tables("DataGraphic").Copy
        For Each item In local
            ' The per-record fields are reset so that a label missing from one line does not keep
            ' the previous line's value. band and TA are never assigned, so they stay 0. latitude,
            ' longitude and satellites keep their initial values.
            Dim i As Integer = 0
            rxlev = 0
            mcc_mnc = 0
            cellid = 0
            cellstatus = ""
            tac = 0
            rsrp = "none"
            rsrq = "none"
            Dim list As String() = item.Split(" ")
            service = UCase(list.ElementAt(i))
            ' Every line needs at least two tokens. An empty second token, which a double space
            ' produces, gives channel 0.
            If (list(1) = "") Then
                channel = 0
            Else
                channel = list(1)
            End If

            ' The loop scans every token, and when a token matches a label the next token is taken
            ' as its value. For example "GSM 62 RXLEV: -71 MCC: 222 MNC: 1 LAC: 500" gives service
            ' GSM, channel 62, rxlev -71, mcc_mnc 22201 and tac 500.
            While i < list.Count
                If UCase(list(i)) = "RXLEV:" Then
                    rxlev = list(i + 1)
                End If
                If UCase(list(i)) = "MCC:" Then
                    ' The MCC sets the field to MCC * 100 and the MNC is added to it. The MNC must
                    ' therefore come after the MCC in the line, or the MCC assignment overwrites
                    ' it. For example 222 and 10 give 22210.
                    mcc_mnc = list(i + 1) * 100
                End If
                If UCase(list(i)) = "MNC:" Then
                    mcc_mnc += CInt(list(i + 1))
                End If
                If UCase(list(i)) = "CELLID:" Then
                    cellid = list(i + 1)
                End If
                If UCase(list(i)) = "CELLSTATUS:" Then
                    cellstatus = list(i + 1)
                End If
                If UCase(list(i)) = "TAC:" Then
                    tac = list(i + 1)
                End If
                ' LAC and TAC fill the same field, and whichever label comes later in the line
                ' wins.
                If UCase(list(i)) = "LAC:" Then
                    tac = list(i + 1)
                End If

                If UCase(list(i)) = "RSRP:" Then
                    rsrp = list(i + 1)
                End If

                If UCase(list(i)) = "RSRQ:" Then
                    rsrq = list(i + 1)
                End If
                i += 1
            End While
            ' Lines without an MCC or MNC, which leave the sum at zero, are dropped.
            If mcc_mnc <> 0 Then
                dtSurvey.Rows.Add(service, rxlev, mcc_mnc, cellid, cellstatus, band, latitude, longitude, satellites, channel, TA, tac, rsrp, rsrq)
            End If
        Next
        Return dtSurvey.Copy
    End Function

    ''' <summary>
    ''' The first and last characters form a two-digit checksum that must equal the XOR of the
    ''' character codes of the middle characters. Each middle digit d is then mapped through sTable
    ''' at index (d - 1) mod 10, which gives (d + 5) mod 10. For example "0123": '1' XOR '2' (49 XOR
    ''' 50) is 3, which matches "03", and 1 and 2 decode to 6 and 7, so the result is 67. A mismatch
    ''' returns 0.
    ''' </summary>
    Public Shared Function fRot5(ByVal value As String) As Long
        ' Funziona solo con numeri senza separatore delle migliaia!
        ' solo se length(value) > 1
        Dim sTable() As String = {"6", "7", "8", "9", "0", "1", "2", "3", "4", "5"}
        Dim cksum As Short
        ' This conversion is outside the Try, so a non-digit first or last character throws
        ' instead of returning 0.
        cksum = Convert.ToInt16(Mid(value, 1, 1) & Mid(value, Len(value), 1), 10)
        Dim asum As Byte
        Dim i As Integer
        asum = 0
        For i = 2 To Len(value) - 1
            asum = Asc(Mid$(value, i, 1)) Xor asum
        Next
        If asum <> cksum Then
            Return 0
        End If
        Dim f2 As Long
        f2 = 0
        ' A non-digit middle character makes the subtraction fail, and so does a result too large
        ' for Long. Both are caught here and return 0.
        Try
            For i = 2 To Len(value) - 1
                Dim k As Double
                k = Mid(value, i, 1) - 1
                If k < 0 Then k += 10
                f2 = f2 * 10 + Val(sTable(k))
            Next
        Catch xe As Exception
            Return 0
        End Try
        Return f2
    End Function

#Region "grid"
    ''' <summary>
    ''' Copy followed by Clear gives empty tables with the DataGraphic schema. The first pass keeps
    ''' rows whose column 10 lies within the inclusive bounds held in row band - 1 of the graph
    ''' table. The second pass keeps only those whose column 8 equals service. Only the first 11
    ''' columns are copied, and the returned rows belong to a table held nowhere else.
    ''' </summary>
    Public Shared Function ReturnRows(ByVal band As Integer, ByVal service As String) As DataRowCollection

        Dim dt As DataTable = dsProject.Tables("DataGraphic")
        dt = dsProject.Tables("DataGraphic").Copy
        dt.Clear()
        Dim dt2 As DataTable = dsProject.Tables("DataGraphic")

        dt2 = dsProject.Tables("DataGraphic").Copy
        dt2.Clear()

        ' Each element is one graph row's ItemArray, with index 0 as the lower bound and 1 as the
        ' upper bound. band is 1-based, so 0, or a value above the row count, throws.
        Dim graphRanges As Object()() = (From dr As DataRow In dsSoftwareParams.Tables("graph").Rows Select dr.ItemArray).ToArray
        For Each r In dsProject.Tables("DataGraphic").Rows
            If (r(10) >= graphRanges(band - 1)(0) AndAlso r(10) <= graphRanges(band - 1)(1)) Then
                dt.Rows.Add(r(0), r(1), r(2), r(3), r(4), r(5), r(6), r(7), r(8), r(9), r(10))
            End If
        Next
        For Each r In dt.Rows
            If r(8) = service Then
                dt2.Rows.Add(r(0), r(1), r(2), r(3), r(4), r(5), r(6), r(7), r(8), r(9), r(10))
            End If
        Next
        Return dt2.Rows
    End Function
#End Region

    ''' <summary>
    ''' The parent culture is requested, for example "it" for "it-IT". tryParents is False, so a
    ''' missing set returns Nothing and the invariant set is loaded instead. An unknown configured
    ''' name makes CreateSpecificCulture throw, which the Catch also handles by loading the
    ''' invariant set. The function always returns True.
    ''' </summary>
    Public Shared Function fCheckAndSetRESXCulture() As Boolean
        Dim man As ResourceManager = New ResourceManager("MireLin.T_Mobile_Finder", Assembly.GetExecutingAssembly())

        Dim cultureInf As CultureInfo = CultureInfo.InvariantCulture
        Try
            If Config.language = "auto" Then
                rsstrings = man.GetResourceSet(CultureInfo.CurrentCulture.Parent, True, False)
                If (rsstrings Is Nothing) Then
                    rsstrings = man.GetResourceSet(cultureInf, True, False)
                End If
            Else
                rsstrings = man.GetResourceSet(CultureInfo.CreateSpecificCulture(Config.language).Parent, True, False)
                If (rsstrings Is Nothing) Then
                    rsstrings = man.GetResourceSet(cultureInf, True, False)
                End If
            End If


        Catch ex As Exception
            rsstrings = man.GetResourceSet(cultureInf, True, False)
        End Try
        Try
            ' The help path is always the Italian folder, whatever language was chosen above.
            Config.HelpPath = Application.StartupPath + "\help\it\index.htm"
        Catch ex As Exception
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Titles.Add appends a title on every call, but only Titles(0) is recoloured, so calling this
    ''' more than once stacks extra titles. Grid lines, labels and axis lines use HighContrastColor
    ''' of the background so they stay visible on whatever colour Config holds.
    ''' </summary>
    Public Shared Sub Init_Scan_Band()

        fScanGraphics.ChartScan.ChartAreas(0).AxisY.MajorGrid.Interval = 5
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MajorGrid.Interval = 5
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fScanGraphics.ChartScan.Titles.Add(rsStrings.GetString("cScanBand"))
        fScanGraphics.ChartScan.Titles(0).ForeColor = HighContrastColor(Config.FrameColor)
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MajorGrid.Enabled = False
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MinorGrid.Enabled = False

        fScanGraphics.ChartScan.ChartAreas(0).AxisY.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.ChartAreas(0).AxisY.LabelStyle.ForeColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.ChartAreas(0).AxisY.LineColor = HighContrastColor(Config.BkgGraphicsColour)
        fScanGraphics.ChartScan.BackColor = Config.BkgGraphicsColour
        fScanGraphics.ChartScan.ChartAreas(0).BackColor = fScanGraphics.ChartScan.BackColor

        fScanGraphics.ChartScan.ChartAreas(0).AxisY.IsReversed = False
        fScanGraphics.ChartScan.ChartAreas(0).AxisX.MajorGrid.LineColor = HighContrastColor(Config.BkgGraphicsColour)

        fScanGraphics.ChartScan.BorderSkin.SkinStyle = BorderSkinStyle.None
        fScanGraphics.ChartScan.BorderSkin.BackColor = Config.FrameColor
        ' Aligning data points by axis label makes series that share X labels line up at the same
        ' positions.
        fScanGraphics.ChartScan.AlignDataPointsByAxisLabel()

    End Sub

End Class
