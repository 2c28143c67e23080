''' <summary>The rules the readout and the compass rest on: GPSParserClass and SatelliteManagerClass.</summary>
Public Class ParserTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own parser, while GGA, VTG
    ''' and GSV are reached through the class itself.
    ''' </summary>
    Private ReadOnly Parser As New GPSParserClass()

    <Fact>
    Public Sub GgaAndVtgLinesWithTheWrongFieldCountAreIgnored()
        ' This GGA is one field short, because the empty field before the checksum is gone, and
        ' this VTG carries an extra mode field before its checksum.
        GPSParserClass.GGA.ParseString("$GPGGA,123519,4807.038,N,01131.000,E,1,08,0.9,545.4,M,46.9,M,*47")
        GPSParserClass.VTG.ParseString("$GPVTG,054.7,T,034.4,M,005.5,N,010.2,K,A*25")
        ' The empty latitude and the zero speed show that no value was taken from either line.
        Assert.Equal("", GPSParserClass.GGA.Latitude)
        Assert.Equal(0.0, GPSParserClass.VTG.SpeedInMetric)
    End Sub

    <Fact>
    Public Sub ASentenceSplitAcrossTwoReadsIsStillParsed()
        Dim Sample As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.nmea"))
        ' The cut falls inside the second group's GGA sentence.
        Dim Cut As Integer = Sample.IndexOf("4807.040")
        ' The first read holds the whole first group and only the start of the second GGA, so
        ' 4807.038 gives 48 + 7.038/60 = 48.1173.
        Parser.RawGpsData = Sample.Substring(0, Cut)
        Assert.Equal("48.1173°", GPSParserClass.GGA.Latitude)
        Parser.RawGpsData = Sample.Substring(Cut)
        ' The cut GGA counts only once its rest arrives: 48 + 7.040/60 = 48.117333 after rounding.
        Assert.Equal("48.117333°", GPSParserClass.GGA.Latitude)
    End Sub

    ''' <summary>Each satellite is numbered by its place in the whole message, over all its sentences.</summary>
    <Fact>
    Public Sub GsvReadsTheSatellitesOfEachSentenceOfAMessage()
        Dim Satellites As Func(Of String()) = Function() GPSParserClass.GSV.SatelliteData.Cast(Of GPSParserClass.GSV.SatelliteDataClass)().Select(Function(Data) Data.Index & ": " & Data.PrnNo & " " & Data.Elevation & " " & Data.Azimuth).ToArray()
        ' This is sentence 1 of 2 in a message of 5 satellites, with four in each group of PRN,
        ' elevation, azimuth and SNR; leading zeros drop, so 083 reads as 83.
        GPSParserClass.GSV.ParseString("$GPGSV,2,1,05,01,20,083,46,02,17,308,41,12,07,344,39,14,22,228,45*7E")
        Assert.Equal({"1: 1 20 83", "2: 2 17 308", "3: 12 7 344", "4: 14 22 228"}, Satellites())
        ' SatelliteData now holds only this sentence's satellite, numbered 5 rather than 1.
        GPSParserClass.GSV.ParseString("$GPGSV,2,2,05,25,30,300,38*4A")
        Assert.Equal({"5: 25 30 300"}, Satellites())
    End Sub

    <Fact>
    Public Sub SatelliteManagerUpdatesTheSamePrnInPlaceAndRemovesInactiveSatellites()
        Dim Manager As New SatelliteManagerClass()
        Manager.Add(1, 20, 83)
        Manager.Add(2, 17, 308)
        ' PRN 1 again replaces its earlier entry instead of adding a third one.
        Manager.Add(1, 21, 87)
        Dim Satellites As Func(Of String()) = Function() Manager.Cast(Of SatelliteDataClass)().Select(Function(Data) Data.PRN & " " & Data.Elevation & " " & Data.Azimuth).ToArray()
        Assert.Equal({"1 21 87", "2 17 308"}, Satellites())
        ' PRN 2 was last updated two minutes ago.
        GetType(SatelliteDataClass).GetField("_LastUpdateTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Manager.Cast(Of SatelliteDataClass)().Last(), DateTime.Now.AddMinutes(-2))
        ' PRN 2, dated two minutes back, is dropped, and PRN 1, just updated, stays.
        Manager.RemoveInactiveSatellites()
        Assert.Equal({"1 21 87"}, Satellites())
    End Sub
End Class
