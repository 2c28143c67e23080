''' <summary>
''' GPS > Start and Stop, the readout, the compass, the refresh interval and the copy targets, run
''' behind the licence check through MainForm's own handlers, with the sample receiver's sentences
''' (stubs/sample.nmea) on COM4.
''' </summary>
Public Class TrackingTests
    Inherits FormTest

    ''' <summary>
    ''' Longitude, latitude and altitude joined by commas, taken from the sample's first GGA:
    ''' 01131.000 gives 11 + 31/60 = 11.516667.
    ''' </summary>
    Private Const Position As String = "11.516667°E,48.1173°N,545.4"

    Public Sub New()
        ' What MainForm_Load does with a valid key
        Run("SetRealtimeMenus")
        Run("SetupGDI")
        Run("SetUpSerialPort")
    End Sub

    Private Function Colours(ByVal Name As String) As HashSet(Of Color)
        Dim Image As Bitmap = CType(Field(Name), Bitmap)
        Dim Found As New HashSet(Of Color)
        For X As Integer = 0 To Image.Width - 1
            For Y As Integer = 0 To Image.Height - 1
                ' FromArgb of ToArgb drops the colour's name, and Color equality also compares
                ' names, so named colours below are converted the same way before they are
                ' compared.
                Found.Add(Color.FromArgb(Image.GetPixel(X, Y).ToArgb()))
            Next
        Next
        Return Found
    End Function

    <Fact>
    Public Sub StartOpensThePortAndFeedsTheParserAndStopClosesIt()
        StartTracking()
        Assert.True(Port.PortOpen)
        Assert.Equal("48.1173°", GPSParserClass.GGA.Latitude)
        Assert.Equal("Stop", Form.mmiSetAppStatus.Text)
        Assert.True(Form.tmrRefresh.Enabled)
        ' A second click on the same handler stops tracking again.
        Click("mmiStart_Click")
        Assert.False(Port.PortOpen)
        Assert.Equal("Start", Form.mmiSetAppStatus.Text)
        Assert.False(Form.tmrRefresh.Enabled)
    End Sub

    <Fact>
    Public Sub APortThatCannotOpenShowsAnError()
        Dim Shown As String = Nothing
        OnNextDialog(Sub(Message)
                         Shown = MessageText(Message)
                         Press(Message, "OK")
                     End Sub)
        ' The fresh working directory has no COM4, so the stub cannot open it and PortOpen stays
        ' False.
        Click("mmiStart_Click")
        Assert.Equal("Error opening COM4", Shown)
        Assert.Equal("Start", Form.mmiSetAppStatus.Text)
    End Sub

    <Fact>
    Public Sub TrackingStopsAfterTwoMinutesWithoutData()
        StartTracking()
        ' Three minutes without data is over the two-minute limit, so the next tick stops
        ' tracking.
        SetField("oLastDataReceivedTime", DateTime.Now.AddMinutes(-3))
        Tick()
        Assert.False(Port.PortOpen)
        Assert.Equal("Start", Form.mmiSetAppStatus.Text)
        ' The two minutes count from a new start, not from the data before the stop, even while the
        ' receiver has sent nothing yet.
        File.WriteAllText("COM4", "")
        ' COM4 exists but is empty, so the port opens, and this tick must not stop tracking at
        ' once.
        Click("mmiStart_Click")
        Tick()
        Assert.True(Port.PortOpen)
    End Sub

    ''' <summary>The GGA position ddmm.mmmm is shown in degrees, its UTC time in local time.</summary>
    <Fact>
    Public Sub EachRefreshShowsTheValuesOfTheSentences()
        StartTracking()
        Tick()
        ' The readout reads satellites 08 and HDOP 0.9 from GGA, 010.2 km/h and track 054.7 from
        ' VTG, and altitude 545.4 from GGA.
        Assert.Equal({"8", "10.2 km/h", "54.7 deg", "0.9m", "545.4m", "11.516667°E", "48.1173°N"},
                     {Form.lblSatellites.Text, Form.lblSpeed.Text, Form.lblDirection.Text, Form.lblAccuracy.Text, Form.lblAltitude.Text, Form.lblLongitude.Text, Form.lblLatitude.Text})
        ' GGA time 123519 is 12:35:19 UTC, shown in local time with a trailing space.
        Assert.Equal(Date.UtcNow.Date.Add(New TimeSpan(12, 35, 19)).ToLocalTime().ToString("HH:mm:ss "), Form.lblTime.Text)
    End Sub

    <Fact>
    Public Sub WithoutAFixTheReadoutShowsNoTrackingAndZeros()
        Dim NoTracking() As String = {"No Tracking", "0", "0", "0", "0", "0", "0", "00:00:00"}
        Dim Readout As Func(Of String()) = Function() {Form.lblSatellites.Text, Form.lblSpeed.Text, Form.lblDirection.Text, Form.lblAccuracy.Text, Form.lblAltitude.Text, Form.lblLongitude.Text, Form.lblLatitude.Text, Form.lblTime.Text}
        ' The labels are filled in first, so the test shows that the tick overwrites them.
        Form.lblSpeed.Text = "10.2 km/h"
        Form.lblTime.Text = "12:35:19"
        Tick()
        Assert.Equal(NoTracking, Readout())
        ' The sample's first group, then two seconds of a receiver that has lost its fix: it sends
        ' its sentences with the time and position fields empty.
        Dim Sample As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.nmea"))
        Dim Parser As GPSParserClass = CType(Field("GPS"), GPSParserClass)
        ' Searching from index 1 skips a GGA at the very start, so the cut ends just before the
        ' next group.
        Parser.RawGpsData = Sample.Substring(0, Sample.IndexOf("$GPGGA", 1))
        Tick()
        Assert.Equal("8", Form.lblSatellites.Text)
        ' Fix quality 0, no satellites and empty time and position fields, sent twice.
        Parser.RawGpsData = String.Concat(Enumerable.Repeat("$GPGGA,,,,,,0,00,99.99,,,,,,*48" & vbCrLf & "$GPGSV,1,1,00*79" & vbCrLf & "$GPVTG,,T,,M,,N,,K*4E" & vbCrLf, 2))
        Tick()
        ' A lost fix resets the readout even after good data.
        Assert.Equal(NoTracking, Readout())
    End Sub

    <Fact>
    Public Sub CompassShowsEachSatelliteInItsColourWithItsPrnLabel()
        StartTracking()
        Tick()
        Dim Shown As HashSet(Of Color) = Colours("Buffer")
        ' PRN 1, 2, 12 and 14
        Assert.Subset(Shown, New HashSet(Of Color)({Color.Red, Color.Green, Color.LightSkyBlue, Color.Chocolate}.Select(Function(C) Color.FromArgb(C.ToArgb()))))
        ' Blue is present while PRN labels are on and gone once they are toggled off.
        Assert.Contains(Color.FromArgb(Color.Blue.ToArgb()), Shown)
        Click("mmiCompassPRN_Click")
        Tick()
        Assert.DoesNotContain(Color.FromArgb(Color.Blue.ToArgb()), Colours("Buffer"))
        ' A satellite overhead is drawn at the centre (45,45), whatever its PRN: 120 is an
        ' augmentation satellite's.
        GPSParserClass.GSV.ParseString("$GPGSV,1,1,01,120,90,000,40*4D")
        Tick()
        Assert.Equal(Color.Red.ToArgb(), CType(Field("Buffer"), Bitmap).GetPixel(46, 46).ToArgb())
    End Sub

    <Fact>
    Public Sub TrailsShowEarlierPositionsUntilCleared()
        Dim DarkGray As Color = Color.FromArgb(Color.DarkGray.ToArgb())
        StartTracking()
        Tick()
        ' PRN 1 moves to elevation 10, azimuth 180, so its earlier place can be left as a trail.
        GPSParserClass.GSV.ParseString("$GPGSV,1,1,01,01,10,180,46*74")
        Click("mmiCompassTrails_Click")
        Tick()
        Assert.Contains(DarkGray, Colours("Buffer"))
        ' Turning trails off removes the dark gray from the drawn compass.
        Click("mmiCompassTrails_Click")
        Tick()
        Assert.DoesNotContain(DarkGray, Colours("Buffer"))
        OnNextDialog(Sub(Message) Press(Message, "Yes"))
        ' Clearing is confirmed with Yes and empties the trails kept in ShadowBuffer.
        Click("mmiCompassClear_Click")
        Assert.DoesNotContain(DarkGray, Colours("ShadowBuffer"))
    End Sub

    <Fact>
    Public Sub DisplayIntervalSetsTheRefresh()
        For Each Choice As Tuple(Of MenuItem, Integer) In {Tuple.Create(Form.mmiCompassSec1, 1000), Tuple.Create(Form.mmiCompassSec2, 2000), Tuple.Create(Form.mmiCompassSec5, 5000), Tuple.Create(Form.mmiCompassSec10, 10000)}
            ' One handler serves all four items and takes the interval from the item passed as
            ' sender.
            Click("mmiCompassSec1_Click", Choice.Item1)
            Assert.Equal(Choice.Item2, Form.tmrRefresh.Interval)
            Assert.True(Choice.Item1.Checked)
        Next
    End Sub

    <Fact>
    Public Sub CopyToClipboardCopiesThePositionAtEachRefresh()
        StartTracking()
        Tick()
        Tick()
        ' The clipboard holds exactly the Position text.
        Assert.Equal(Position, Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub DontCopyCopiesNothing()
        Clipboard.SetText("untouched")
        Click("mmiCopyClipboard_Click", Form.mmiCopyNone)
        StartTracking()
        Tick()
        Tick()
        Assert.Equal("untouched", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub CopyToPdbStoresThePositionAsTheRecordInTextfieldPdb()
        ' A template that contains the mark is copied into the working directory.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "textfield.pdb"), "textfield.pdb")
        Click("mmiCopyClipboard_Click", Form.mmiCopyPDB)
        StartTracking()
        Tick()
        Tick()
        ' The length byte, the text in ASCII, a zero byte and FF FF, 8 bytes past the mark
        Dim Record() As Byte = {CByte(Position.Length - 1)}.Concat(System.Text.Encoding.ASCII.GetBytes(Position)).Concat({CByte(0), CByte(&HFF), CByte(&HFF)}).ToArray()
        ' Everything from byte 56 to the end equals the record, so the file ends right after FF
        ' FF.
        Assert.Equal(Record, File.ReadAllBytes("textfield.pdb").Skip(56))
    End Sub

    <Fact>
    Public Sub ATextfieldPdbWithoutTheMarkIsLeftUnchanged()
        ' Sixty spaces contain no mark.
        Dim Unmarked() As Byte = Enumerable.Repeat(CByte(32), 60).ToArray()
        File.WriteAllBytes("textfield.pdb", Unmarked)
        Click("mmiCopyClipboard_Click", Form.mmiCopyPDB)
        StartTracking()
        Tick()
        Assert.Equal(Unmarked, File.ReadAllBytes("textfield.pdb"))
    End Sub
End Class
