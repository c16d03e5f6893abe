''' <summary>
''' The radio replies' parsers, on replies laid out as they read them.
''' </summary>
Public Class ParserTests

    Const Station As String = "var s = new Array(""STA"",""0"",""00:0E:8E:00:00:12"",""41"",""STA"",""1"",""00:0E:8E:00:00:13"",""27"");"

    <Fact>
    Public Sub ReadingsOfTheFirstStationAndTheClient()
        Dim Info As String = "<td>RSSI:" & Space(41) & "37</td>"
        Assert.Equal("41", New ElleFen.TTCompexZipLine.APStatisticsFromReply().SS(Station))
        Assert.Equal("37", New ElleFen.TTCompexZipLine.ClientInfoFromReply().RSSI(Info))
    End Sub

    <Fact>
    Public Sub DefaultPropertiesReadTheStationMacAndRxMsdu()
        Dim Statistics As New ElleFen.TCompexZipLine.APStatisticsFromReply
        Dim Counters As New ElleFen.TCompexZipLine.ClientStatisticsFromReply
        Assert.Equal("00:0E:8E:00:00:13", Statistics(1, Station))
        Assert.Equal("4521", Counters("Receive ... prompt>  4521 | prompt>  77 |"))
    End Sub

    <Fact>
    Public Sub NumbersFromTextAndMissingLabels()
        Dim Radio As New ElleFen.TCompexZipLine
        Assert.Equal("1204", Radio.NumFromString("Rx 1,204 pk"))
        Assert.Equal("", Radio.NumFromString("none"))
        ' Without its label a reading comes from the top of the page, not from another row.
        Dim Info As New ElleFen.TCompexZipLine.ClientInfoFromReply
        Assert.Equal("", Info.RSSI("short page"))
        Assert.Equal("", Info.Firmware("short page"))
    End Sub
End Class
