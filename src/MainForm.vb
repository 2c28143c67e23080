' Runs a GPS tracking form. On each OnComm event, text from a serial port is handed to a
' GPSParserClass instance. A timer then copies the parsed GGA, VTG and GSV values into labels and
' a satellite sky plot. The plot is drawn into the off-screen Buffer bitmap through the GDI
' graphics object, with a ShadowBuffer that collects grey trail dots, and the compass panel's
' Paint handler copies Buffer to the screen. Each tick can also copy the last position to the
' clipboard or write it into a PDB file. bProcessing keeps serial input out while a tick runs, and
' SetupGDI must run before StartTracking so the timer has a surface to draw on.
Imports CFSerialClass

Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Private Members "
    ''' <summary>
    ''' Decides what the Start/Stop menu item does and whether each tick checks for the two-minute
    ''' data timeout.
    ''' </summary>
    Private AppStatus As AppStatus = AppStatus.Stopped
    Private GPS As New GPSParserClass
    Private iBytesSaved As Integer = 0 'used with StorePDB
    Private bProcessing As Boolean = False 'tmrRefresh won't start until bProcessing = False
    Private oGPSDetails As New GPSDetails()
    'a structure to store gpsdata
    Private SatelliteManager As New SatelliteManagerClass
    ''' <summary>
    ''' Reset at each start and after each batch of serial input is read; tmrRefresh_Tick compares
    ''' it with the current time.
    ''' </summary>
    Private oLastDataReceivedTime As DateTime = DateTime.Now

#Region " GDI "
    ''' <summary>
    ''' The image the compass panel shows. SetupGDI recreates it on each start, and drawing reaches
    ''' it through GDI.
    ''' </summary>
    Private Buffer As Bitmap = Nothing
    ''' <summary>
    ''' Keeps the grey dots from every tick. It is created once and cleared only by the Clear menu
    ''' item, so trails survive a stop and restart.
    ''' </summary>
    Private ShadowBuffer As Bitmap = Nothing
    Private GDI As Graphics = Nothing
    ''' <summary>
    ''' True only between SetupGDI and DisposeGDI. It guards painting and keeps GDI from being
    ''' disposed twice.
    ''' </summary>
    Private GDILoaded As Boolean = False
#End Region

    ''' <summary>
    ''' Indexed by each GSV entry's Index, so that Index must lie from 0 to 16 to match the 17
    ''' colours here.
    ''' </summary>
    Private SatelliteColors As Color() = {Color.Red, Color.Green, Color.Blue, Color.White, Color.Orange, Color.Cyan, Color.Silver, Color.DarkGoldenrod, Color.Yellow, Color.Black, Color.Purple, Color.LightSkyBlue, Color.BlueViolet, Color.Chocolate, Color.Magenta, Color.LawnGreen, Color.DarkKhaki}
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Its events arrive in SerialPort_OnComm. It is configured in SetUpSerialPort and opened in
    ''' StartTracking.
    ''' </summary>
    Private WithEvents SerialPort As New SerialIO.SerialPort

#End Region

#Region " Startup/Shutdown Code "

    Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

    ''' <summary>
    ''' Reads key=value lines from handgps.ini into AppSettings. Keys match case-sensitively, and
    ''' lines without exactly one "=" are skipped. A missing file counts as success, leaving the
    ''' defaults in place. If CInt or CBool cannot convert a value, the exception makes the function
    ''' return False, but settings from earlier lines have already been applied.
    ''' </summary>
    Private Function LoadSettings() As Boolean
        Try
            Dim sPathName As String = "handgps.ini"
            If System.IO.File.Exists(sPathName) Then
                Dim sFileData As String = ""
                Using sr As New System.IO.StreamReader(sPathName)

                'parse the settings data
                While sr.Peek >= 0
                    sFileData = sr.ReadLine
                    If sFileData.Trim.Length > 0 Then
                        Dim sArray As String() = Split(sFileData, "=")
                        If sArray.Length = 2 Then
                            Select Case sArray(0)
                                Case "port"
                                    Dim dPort As Double = Val(sArray(1))
                                    ' A port outside 1 to 8, including text that Val reads as 0,
                                    ' leaves the previous port in place.
                                    If dPort >= 1 And dPort <= 8 Then AppSettings.CommPort = dPort
                                Case "bitrate"
                                    Dim dBitRate As Double = Val(sArray(1))
                                    If dBitRate > 0 Then AppSettings.BitRate = dBitRate
                                Case "writeto"
                                    AppSettings.WriteTo = Val(sArray(1))
                                Case "clipboardinterval"
                                    AppSettings.ClipBoardInterval = CInt(sArray(1))
                                Case "trails"
                                    AppSettings.SatelliteTrails = CBool(sArray(1))
                                Case "labels"
                                    AppSettings.SatelliteLabels = CBool(sArray(1))
                                Case "key"
                                    AppSettings.Key = sArray(1)
                            End Select

                        End If
                    End If
                End While

                'close the filehandler, also when a value fails to convert
                End Using
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets 8 data bits, no parity, one stop bit, CTS handshaking and the stored bit rate. It does
    ''' not open the port, so the result only reports whether the port was already open.
    ''' </summary>
    Private Function SetUpSerialPort() As Boolean
        Try
            With SerialPort
                .EnableOnComm = True
                .CTSHandshaking = True
                .StopBits = 1

                .DataBits = 8
                .Parity = "N"
                .BitRate = AppSettings.BitRate
                .MaxInputLen = 32768
                .XonXoffHandshaking = False
                'set the Port
                Try
                    .CommPort = AppSettings.CommPort
                Catch
                End Try
            End With
            Return SerialPort.PortOpen
        Catch
            MessageBox.Show("Error opening COM" & AppSettings.CommPort)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the port that SetUpSerialPort configured, and enables the timer only if the open
    ''' succeeds. On failure, the drawing surface the caller built with SetupGDI is released again.
    ''' </summary>
    Private Sub StartTracking()
        Me.SerialPort.PortOpen = True
        If Me.SerialPort.PortOpen Then
            ' The two minutes without data that stop tracking count from this start.
            oLastDataReceivedTime = DateTime.Now
            Me.AppStatus = AppStatus.Started
            mmiSetAppStatus.Text = "Stop"
            tmrRefresh.Enabled = True
            mmiSettings.Enabled = False
        Else
            Me.DisposeGDI()
            MessageBox.Show("Error opening COM" & AppSettings.CommPort)
        End If
    End Sub

    ''' <summary>
    ''' Clearing bProcessing lets the next start accept serial input even if the flag was left set.
    ''' </summary>
    Private Sub StopTracking()
        Try
            Me.SerialPort.PortOpen = False
            tmrRefresh.Enabled = False
            Me.AppStatus = AppStatus.Stopped
            mmiSetAppStatus.Text = "Start"
            mmiSettings.Enabled = True
            bProcessing = False
        Catch
            MessageBox.Show("Error closing COM" & AppSettings.CommPort)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one record near the end of textfield.pdb. Nothing is written if the file is missing
    ''' or its last bytes lack the expected marker.
    ''' </summary>
    Private Sub WritePDBValue(ByVal Value As String)
        ' iRecLen must fit in a Byte, so Value needs 1 to 256 characters. Otherwise the conversion
        ' throws.
        Dim iRecLen As Byte = Value.Length - 1
        ' bData holds Value.Length + 3 bytes: the characters of Value, one zero byte, then FF FF.
        ' For "ABCD" it is 41 42 43 44 00 FF FF and iRecLen is 3.
        Dim bData(Value.Length + 2) As Byte
        Array.Copy(System.Text.Encoding.ASCII.GetBytes(Value), 0, bData, 0, Value.Length)
        bData(bData.Length - 1) = &HFF
        bData(bData.Length - 2) = &HFF

        Dim sFilename As String = "textfield.pdb"
        If System.IO.File.Exists(sFilename) Then 'The file exists
            Dim brEof() As Byte
            Dim iEOF As Integer = 0

            Dim cData(49) As Char
            Dim sr As New System.IO.StreamReader(sFilename)

            ' Only the last 50 bytes are examined, and iEOF is where that window starts in the
            ' file.
            iEOF = sr.BaseStream.Length - 50 'Start Postion
            sr.BaseStream.Seek(iEOF, System.IO.SeekOrigin.Begin)
            sr.Read(cData, 0, 49)
            sr.Close()

            'The Footprint
            'XX FF FF [whitespaces] 8E FF FF#
            'Where XX is non Fixed. This is actually the decimal equivalent of the next record
            brEof = System.Text.Encoding.ASCII.GetBytes(cData)

            'Store the pointer
            Dim iEOM As Integer = 0 'End of memoir
            ' Scans the window backwards for a "#" directly preceded by byte 3; the record starts
            ' 8 bytes past that "#". For a "#" at index 20, iEOM is 28, so writing starts 22 bytes
            ' before the end of the file.
            For i As Integer = brEof.Length - 1 To 0 Step -1
                If brEof(i) = Asc("#") Then
                    If brEof(i - 1) = 3 Then
                        iEOM = i + 1
                        iEOM = iEOM + 7 'eomm pointer
                        Exit For
                    End If
                End If
            Next

            If iEOM > 0 Then
                'We need to save the start saving record
                'First we need to get the pointer
                'Then we insert the record in the pointer point
                Dim objFS As System.IO.FileStream = New System.IO.FileStream(sFilename, System.IO.FileMode.Open, System.IO.FileAccess.Write)
                Dim bw As New System.IO.BinaryWriter(objFS)
                ' The length byte and then bData overwrite the bytes at that position rather than
                ' shifting them.
                bw.BaseStream.Seek(iEOF + iEOM, System.IO.SeekOrigin.Begin)
                bw.Write(iRecLen)
                bw.Write(bData)
                bw.Flush()
                bw.Close()
            End If
        End If
    End Sub

#End Region

#Region " Timer and SerialPort Events "

    ''' <summary>
    ''' A valid key sets up the menus, the drawing surface and the GPS menu. Otherwise the
    ''' registration dialog runs and the settings are saved for the next launch. If loading the
    ''' settings fails, the GPS menu is disabled and the port is never configured.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If LoadSettings() = True Then
            If DeviceIDModule.IsValidKey(AppSettings.Key) Then
                SetRealtimeMenus()
                SetupGDI()
                mmiGPS.Enabled = True
            Else
                Dim RegForm As New RegisterForm()
                RegForm.ShowDialog()
                MessageBox.Show("Please restart Hand GPS to complete the registration process. Thank you.", "GPS", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Settings.WriteSettingsFile("handgps.ini")
            End If
            SetUpSerialPort()
        Else
            mmiGPS.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Tracking is stopped before the current AppSettings are written back to handgps.ini, so menu
    ''' changes persist across launches.
    ''' </summary>
    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        nfiMain.Visible = False
        nfiMain.Dispose()
        Me.DisposeGDI()
        Me.StopTracking()
        Settings.WriteSettingsFile("handgps.ini")
    End Sub

    ''' <summary>
    ''' Input that arrives while a tick holds bProcessing is not read in this event. Any exception
    ''' from the parser stops tracking and releases the drawing surface.
    ''' </summary>
    Private Sub SerialPort_OnComm() Handles SerialPort.OnComm
        Try
            If Not bProcessing Then
                bProcessing = True
                GPS.RawGpsData = SerialPort.InputString
                bProcessing = False
                oLastDataReceivedTime = DateTime.Now 'used by tmrRefresh to stop tracking if no data was received in the last 2 minutes
            End If
        Catch ex As Exception
            DisposeGDI()
            StopTracking()
            MessageBox.Show("Error: " & ex.ToString)
        End Try
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        If AppStatus = AppStatus.Started Then
            ' The timeout applies only while tracking. A tick that stops tracking returns before
            ' it touches bProcessing or the display.
            If (DateTime.Now - oLastDataReceivedTime).TotalMinutes > 2 Then
                DisposeGDI()
                StopTracking()
                Return
            End If
        End If


        ' Held for the whole tick so SerialPort_OnComm skips input while the parsed GPS values are
        ' read.
        bProcessing = True
        If AppSettings.WriteTo = WriteMethod.ToClipBoard Then

            ' The position written here is the one copied from GGA on the previous tick, because
            ' oGPSDetails is only refreshed further down.
            If Not oGPSDetails Is Nothing Then
                Dim sClipboardText(4) As String
                sClipboardText(0) = oGPSDetails.Longitude
                sClipboardText(1) = ","
                sClipboardText(2) = oGPSDetails.Latitude
                sClipboardText(3) = ","
                sClipboardText(4) = oGPSDetails.MSL_Altitude.ToString 'this may be the elipsoidal height, which defaults to the hae height
                OpenNETCF.Windows.Forms.Clipboard.SetClipboardText(String.Concat(sClipboardText))
            End If
        ElseIf AppSettings.WriteTo = WriteMethod.ToPdb Then
            ' Writes the same comma-joined text as the clipboard branch. Its length must stay
            ' within the 1 to 256 characters that WritePDBValue accepts.
            WritePDBValue(oGPSDetails.Longitude & "," & oGPSDetails.Latitude & "," & oGPSDetails.MSL_Altitude.ToString)
        End If

        oGPSDetails.SatelliteCount = GPSParserClass.GGA.SatelliteCount
        oGPSDetails.Latitude = GPSParserClass.GGA.Latitude & GPSParserClass.GGA.Latitude_hemisphere
        oGPSDetails.Longitude = GPSParserClass.GGA.Longitude & GPSParserClass.GGA.Longitude_hemisphere
        oGPSDetails.UTC_Time = GPSParserClass.GGA.UTC_Time
        oGPSDetails.MSL_Altitude = GPSParserClass.GGA.MSL_Altitude
        oGPSDetails.Geoidal_height = GPSParserClass.GGA.Geoidal_height

        ' An empty latitude or longitude string means there is no fix, so every label is reset
        ' instead of showing partial data.
        If oGPSDetails.Latitude.Length = 0 Or oGPSDetails.Longitude.Length = 0 Then
            lblSatellites.Text = "No Tracking"
            lblLatitude.Text = "0"
            lblLongitude.Text = "0"
            lblAltitude.Text = "0"
            lblTime.Text = "00:00:00"
            lblDirection.Text = "0"
            lblAccuracy.Text = "0"
            lblSpeed.Text = "0"
        Else
            lblSatellites.Text = oGPSDetails.SatelliteCount.ToString
            lblLatitude.Text = oGPSDetails.Latitude
            lblLongitude.Text = oGPSDetails.Longitude
            lblAltitude.Text = oGPSDetails.MSL_Altitude.ToString & "m"
            lblDirection.Text = CStr(GPSParserClass.VTG.TrueCourseDegrees) & " deg"
            lblAccuracy.Text = GPSParserClass.GGA.Horizontal_Dilution.ToString & "m"
            lblSpeed.Text = CStr(GPSParserClass.VTG.SpeedInMetric) & " km/h"
            ' GGA time is UTC and is shown here in the device's local time zone.
            lblTime.Text = Format(TimeZone.CurrentTimeZone.ToLocalTime(oGPSDetails.UTC_Time), "HH:mm:ss ")
        End If

        ' Every satellite leaves a grey dot on ShadowBuffer whether or not trails are shown, so
        ' turning trails on later reveals the full history.
        Dim ShadowLayer As Graphics = Graphics.FromImage(ShadowBuffer)
        For Each Data As GPSParserClass.GSV.SatelliteDataClass In GPSParserClass.GSV.SatelliteData
            PlotSatellite(Data.PrnNo, Data.Elevation, Data.Azimuth, SatelliteColors(Data.Index), ShadowLayer)
        Next
        ShadowLayer.Dispose()

        ' Buffer's background is replaced on each tick, which erases the previous tick's coloured
        ' markers. With trails on, the shadow image becomes the background; otherwise the bare
        ' compass image does.
        If AppSettings.SatelliteTrails Then
            GDI.DrawImage(ShadowBuffer, 0, 0)
        Else
            GDI.DrawImage(pnlCompass.Image, 0, 0)
        End If

        ' SatelliteManager keeps its own list. After this tick's GSV entries are added, inactive
        ' ones are removed, and the remaining entries supply the marker colours.
        For Each Data As GPSParserClass.GSV.SatelliteDataClass In GPSParserClass.GSV.SatelliteData
            SatelliteManager.Add(Data.PrnNo, Data.Elevation, Data.Azimuth)
        Next

        SatelliteManager.RemoveInactiveSatellites()
        For Each Data As SatelliteDataClass In SatelliteManager
            PlotSatellite(Data.PRN, Data.Elevation, Data.Azimuth, Data.Color)
        Next

        ' Invalidate raises pnlCompass_Paint, which copies Buffer to the screen.
        pnlCompass.Invalidate() 'redraw the PictureBox

        bProcessing = False
    End Sub
#End Region

#Region "GUI Events"

    ''' <summary>
    ''' Builds a new Buffer the size of the compass panel, with a white fill under the compass
    ''' image.
    ''' </summary>
    Private Sub SetupGDI()

        ' The previous start's drawing surface and buffer are released first.
        Me.DisposeGDI()
        If Not Buffer Is Nothing Then Buffer.Dispose()
        Buffer = New Bitmap(pnlCompass.Size.Width, pnlCompass.Size.Height)
        Me.GDI = Graphics.FromImage(Buffer)
        GDI.FillRectangle(Brushes.White, 0, 0, Buffer.Width, Buffer.Height)
        GDI.DrawImage(pnlCompass.Image, 0, 0)

        ' Created only the first time, so trails drawn before a stop remain after the next start.
        If ShadowBuffer Is Nothing Then
            ShadowBuffer = New Bitmap(pnlCompass.Size.Width, pnlCompass.Size.Height)

            Dim ShadowLayer As Graphics = Graphics.FromImage(ShadowBuffer)
            ShadowLayer.Clear(Color.White)
            ShadowLayer.DrawImage(pnlCompass.Image, 0, 0)
            ShadowLayer.Dispose()
        End If

        Me.GDILoaded = True
    End Sub

    Private Sub pnlCompass_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlCompass.Paint
        If Me.GDILoaded Then
            e.Graphics.DrawImage(Buffer, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Releases only the Graphics object. Buffer stays allocated until the next SetupGDI replaces
    ''' it, and clearing GDILoaded also stops pnlCompass_Paint from drawing.
    ''' </summary>
    Private Sub DisposeGDI()
        If Me.GDILoaded Then
            Me.GDILoaded = False
            Me.GDI.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Converts elevation and azimuth into a point on the sky plot. Without a shadow layer, it
    ''' draws a coloured 3x3 marker, its outline and an optional PRN label onto Buffer through GDI.
    ''' With a shadow layer, it draws only a small grey dot on that layer.
    ''' </summary>
    Public Sub PlotSatellite(ByVal PRN As Integer, ByVal Elevation As Double, ByVal Azimuth As Double, ByVal DrawColor As Color, Optional ByVal DrawShadowLayer As Graphics = Nothing)
        Dim PI As Single = 3.1415927F
        ' Subtracting 90 turns a compass azimuth that starts at north into a screen angle that
        ' starts at the x axis, and because y grows downward, north lands at the top. Mod keeps
        ' the sign, so azimuth 0 becomes -90, which the cosine and sine below handle normally.
        Azimuth = (Azimuth - 90) Mod 360
        ' The plot centre (45,45) is the zenith, and each degree below it moves half a pixel out, to
        ' the horizon 45 pixels away. For example, elevation 10 and azimuth 90 give (85,45), and
        ' elevation 10 and azimuth 0 give (45,5).
        Dim iFixX As Integer = 45 + (90 - Elevation) * Math.Cos(Azimuth * PI / 180) / 2
        Dim iFixY As Integer = 45 + (90 - Elevation) * Math.Sin(Azimuth * PI / 180) / 2

        If DrawShadowLayer Is Nothing Then
            Using Marker As New SolidBrush(DrawColor)
                GDI.FillEllipse(Marker, iFixX, iFixY, 3, 3)
            End Using
            GDI.DrawEllipse(Pens.Black, iFixX, iFixY, 3, 3)

            If AppSettings.SatelliteLabels Then
                Using LabelFont As New Font("Tahoma", 8, FontStyle.Regular)
                    GDI.DrawString(PRN.ToString, LabelFont, Brushes.Blue, iFixX, iFixY + 2)
                End Using
            End If
        Else
            ' The 2x2 dot is shifted one pixel so it sits inside the area the 3x3 marker covers.
            DrawShadowLayer.FillEllipse(Brushes.DarkGray, iFixX + 1, iFixY + 1, 2, 2)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves three menu items. All are unchecked, then only the clicked item is
    ''' checked and its write method stored, so they behave as a radio group.
    ''' </summary>
    Private Sub mmiCopyClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiCopyPDB.Click, mmiCopyNone.Click, mmiCopyClipboard.Click
        mmiCopyClipboard.Checked = False
        mmiCopyPDB.Checked = False
        mmiCopyNone.Checked = False
        If sender.Equals(mmiCopyClipboard) Then
            mmiCopyClipboard.Checked = True
            AppSettings.WriteTo = WriteMethod.ToClipBoard
        ElseIf sender.Equals(mmiCopyPDB) Then
            mmiCopyPDB.Checked = True
            AppSettings.WriteTo = WriteMethod.ToPdb
        ElseIf sender.Equals(mmiCopyNone) Then
            mmiCopyNone.Checked = True
            AppSettings.WriteTo = WriteMethod.None
        End If
    End Sub

    Private Sub mmiFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiFileExit.Click
        If MessageBox.Show("Exit?", "GPS", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The port is closed before the dialog opens and is reconfigured afterwards with the new
    ''' settings. This menu item is disabled while tracking.
    ''' </summary>
    Private Sub mmiSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiSettings.Click
        SerialPort.PortOpen = False
        Dim oSettings As New SettingsForm()
        oSettings.ShowDialog()
        SetUpSerialPort()
        SetRealtimeMenus()
    End Sub

    ''' <summary>
    ''' Toggles tracking. Starting builds the drawing surface before opening the port, because each
    ''' timer tick draws through GDI.
    ''' </summary>
    Private Sub mmiStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiSetAppStatus.Click
        Select Case AppStatus
            Case AppStatus.Started
                Me.DisposeGDI()
                Me.StopTracking()
            Case AppStatus.Stopped
                SetupGDI()
                Me.StartTracking()
        End Select
    End Sub

    ''' <summary>
    ''' The chosen interval reaches the timer through SetRealtimeMenus.
    ''' </summary>
    Private Sub mmiCompassSec1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiCompassSec10.Click, mmiCompassSec5.Click, mmiCompassSec2.Click, mmiCompassSec1.Click
        If sender.Equals(mmiCompassSec1) Then
            AppSettings.ClipBoardInterval = 1000
        ElseIf sender.Equals(mmiCompassSec2) Then
            AppSettings.ClipBoardInterval = 2000
        ElseIf sender.Equals(mmiCompassSec5) Then
            AppSettings.ClipBoardInterval = 5000
        ElseIf sender.Equals(mmiCompassSec10) Then
            AppSettings.ClipBoardInterval = 10000
        End If
        SetRealtimeMenus()
    End Sub

    ''' <summary>
    ''' Syncs the timer interval and every menu check mark with AppSettings. If an interval or write
    ''' method loaded from the file matches none of the cases, no item in that group is checked.
    ''' </summary>
    Private Sub SetRealtimeMenus()
        tmrRefresh.Interval = AppSettings.ClipBoardInterval
        mmiCompassSec1.Checked = False : mmiCompassSec2.Checked = False : mmiCompassSec5.Checked = False : mmiCompassSec10.Checked = False
        Select Case AppSettings.ClipBoardInterval
            Case 1000
                mmiCompassSec1.Checked = True
            Case 2000
                mmiCompassSec2.Checked = True
            Case 5000
                mmiCompassSec5.Checked = True
            Case 10000
                mmiCompassSec10.Checked = True
        End Select

        mmiCopyNone.Checked = False : mmiCopyClipboard.Checked = False : mmiCopyPDB.Checked = False
        Select Case AppSettings.WriteTo
            Case WriteMethod.None
                mmiCopyNone.Checked = True
            Case WriteMethod.ToClipBoard
                mmiCopyClipboard.Checked = True
            Case WriteMethod.ToPdb
                mmiCopyPDB.Checked = True
        End Select

        mmiCompassPRN.Checked = AppSettings.SatelliteLabels
        mmiCompassTrails.Checked = AppSettings.SatelliteTrails
    End Sub

    ''' <summary>
    ''' The change takes effect on the next tick, because no redraw happens here.
    ''' </summary>
    Private Sub mmiCompassTrails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiCompassTrails.Click
        mmiCompassTrails.Checked = Not mmiCompassTrails.Checked
        AppSettings.SatelliteTrails = mmiCompassTrails.Checked
    End Sub

    Private Sub mmiCompassPRN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiCompassPRN.Click
        mmiCompassPRN.Checked = Not mmiCompassPRN.Checked
        AppSettings.SatelliteLabels = mmiCompassPRN.Checked
    End Sub

    Private Sub mmiCompassClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmiCompassClear.Click
        If MessageBox.Show("Clear satellite trails?", "GPS", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' Resets the trail image to white under the compass image, the same state SetupGDI
            ' first gives it.
            Dim ShadowLayer As Graphics = Graphics.FromImage(ShadowBuffer)
            ShadowLayer.Clear(Color.White)
            ShadowLayer.DrawImage(pnlCompass.Image, 0, 0)
            ShadowLayer.Dispose()
        End If
    End Sub

    Private Sub mmiFileAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mmiFileAbout.Click
        Dim oAbout As New AboutForm
        oAbout.ShowDialog()
    End Sub

#End Region

End Class
