' The rules the scan rests on: reading the module's survey lines, mapping channels to
' frequencies, and refusing a licence key whose checksum fails.
Public Class SurveyRulesTests

    Public Sub New()
        InitProjectData()
    End Sub

    <Fact>
    Public Sub ExtractDataFromSurvey_ReadsEachCellAndDropsLinesWithoutOperator()
        Dim lines As New List(Of String) From {
            "earfcn: 6300 rxLev: -65 pci: 202 mcc: 222 mnc: 10 cellId: 1234567 tac: 30202 cellStatus: CELL_SUITABLE rsrp: -92 rsrq: -8",
            "arfcn: 48 bsic: 24 rxLev: -52 ber: 0.00 mcc: 222 mnc: 1 lac: 33281 cellId: 3648 cellStatus: CELL_SUITABLE",
            "arfcn: 50 rxLev: -70 mcc: 0 mnc: 0 cellId: 1"}
        Dim dt As DataTable = ExtractDataFromSurvey(lines)

        Assert.Equal(2, dt.Rows.Count)
        Dim lte As DataRow = dt.Rows(0)
        Assert.Equal("EARFCN:", lte(0))
        Assert.Equal(-65.0, lte(1))
        Assert.Equal(22210, lte(2))
        Assert.Equal(1234567, lte(3))
        Assert.Equal("CELL_SUITABLE", lte(4))
        Assert.Equal(6300, lte(9))
        Assert.Equal(30202, lte(11))
        Assert.Equal("-92", lte(12))
        Assert.Equal("-8", lte(13))
        ' GSM: the lac goes where LTE keeps its tac.
        Assert.Equal(22201, dt.Rows(1)(2))
        Assert.Equal(33281, dt.Rows(1)(11))
    End Sub

    <Theory>
    <InlineData("EARFCN:", 9360, 773.0)>
    <InlineData("EARFCN:", 6300, 806.0)>
    <InlineData("ARFCN:", 48, 944.6)>
    <InlineData("UARFCN:", 3011, 942.2)>
    <InlineData("ARFCN:", 700, 1842.8)>
    <InlineData("EARFCN:", 1300, 1815.0)>
    <InlineData("UARFCN:", 10700, 2140.0)>
    <InlineData("EARFCN:", 3100, 2655.0)>
    Public Sub ChannelToFrequency_MapsEachRadioIntoItsBand(rfcn As String, channel As Integer, mhz As Double)
        Assert.Equal(mhz, ChannelToFrequency(rfcn, channel), 3)
    End Sub

    <Fact>
    Public Sub fRot5_RefusesKeyWhoseChecksumFails()
        ' XOR of the inner characters "1234" is 4, which the outer "1" and "9" (19) do not match.
        Assert.Equal(0L, fRot5("112349"))
    End Sub

End Class
