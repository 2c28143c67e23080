Public Class GPSParserClass
#Region "Member Variables"
  Private Shared mInternal As GPSParserClass
  Private m_RawGpsData As String = ""
  Private m_MinBufferSizeToParse As Integer = 128
  Private m_SatelliteData As New Collection

  Private mGGA_UTC_Time As Date = System.DateTime.Now
  Private mGGA_Local_Time As Date = System.DateTime.Now
  Private mGGA_Latitude As String = ""
  Private mGGA_Latitude_hemisphere As String = ""
  Private mGGA_Longitude As String = ""
  Private mGGA_Longitude_hemisphere As String = ""
  Private mGGA_PositionFix As PositionFixModes
  Private mGGA_SatelliteCount As Integer = 0
  Private mGGA_Horizontal_Dilution As Double = 0.5
  Private mGGA_MSL_Altitude As Double = 0
  Private mGGA_Geoidal_height As Double = 0
  Private mGGA_RTCM_DataAge As Integer = 0
  Private mGGA_Ref_StationID As Integer = 0
  Private mGGA_Checksum As String = ""

  Private mVTG_TrueCourseDegrees As Double = 0
  Private mVTG_MagneticCourseDegrees As Double = 0
  Private mVTG_SpeedInKnots As Double = 0
  Private mVTG_SpeedInMetric As Double = 0

#End Region
#Region "Enums"
  Public Enum PositionFixModes
    Unavailable = 0
    GPS_SPS_Mode
    Differential_GPS_SPS
    GPS_PPS_Mode
  End Enum
#End Region
#Region "Raw Data Handling Functions"
  Sub New()
    mInternal = Me
  End Sub
  Public Function GetDataString(ByVal BeginningToken As String, ByVal Data As String) As String
    If Data.IndexOf(BeginningToken) < 0 Then Return ""
    Dim mToken As String = Data.Substring(Data.IndexOf(BeginningToken))
    m_RawGpsData = mToken
    If mToken.IndexOf(ControlChars.Cr) > 0 Then
      mToken = mToken.Substring(0, mToken.IndexOf(ControlChars.Cr))
      m_RawGpsData = m_RawGpsData.Substring(mToken.Length)
      Return mToken
    End If
    Return ""
  End Function
#End Region
#Region "Properties"
  Property RawGpsData() As String
    Get
      Return m_RawGpsData
    End Get
    Set(ByVal Value As String)
      m_RawGpsData &= Value
      If m_RawGpsData.Length >= m_MinBufferSizeToParse Then
        GGA.ParseString(GetDataString("$GPGGA", m_RawGpsData))
        GSV.ParseString(GetDataString("$GPGSV", m_RawGpsData))
        VTG.ParseString(GetDataString("$GPVTG", m_RawGpsData))
      End If
    End Set
  End Property

#End Region
#Region "Classes"
  ' Time the satilites came into view (TTFF)
  ' In order to save our power and get a timely fix on location and time, GPS receivers are now being
  ' designed to wake up and listen for the "overhead" satellites only. Manufacturers have their own
  ' definition of a perfect fix for their products, and so some include more satellites than others in
  ' their fix. Once the GPS receiver puts together a three-dimensional fix on its location it sends an
  ' NMEA sentence that looks like this:
  ' GGA - Global Positioning System Fix Data
  ' eg1. $GPGGA,hhmmss.ss,lll.ll,a,yyyyy.yy,a,x,xx,x.x,x.x,M,x.x,M,x.x,xxxx*hh
  Public Class GGA
    Public Shared Sub ParseString(ByVal Input As String)
      Try
        If Input.Length = 0 Then Exit Sub
        Dim tokens() As String = Input.Split(",")
        If tokens(0) <> "$GPGGA" Then Exit Sub ' invalid line
        If tokens.Length <> 15 Then Exit Sub ' invalid line
        With GPSParserClass.mInternal
          ' A receiver without a fix leaves the time and position fields empty: the time is then
          ' kept, the position stored empty. The sentence has no date, so today's UTC date is used.
          If tokens(1).Length > 0 Then .mGGA_UTC_Time = Date.UtcNow.Date.Add(New TimeSpan(tokens(1).Substring(0, 2), tokens(1).Substring(2, 2), tokens(1).Substring(4, 2)))
          .mGGA_Local_Time = DateTime.FromFileTime(.mGGA_UTC_Time.ToFileTimeUtc)
          .mGGA_Latitude = tokens(2)
          If tokens(2).Length > 0 Then .mGGA_Latitude = Math.Round(Fix(.mGGA_Latitude / 100) + (.mGGA_Latitude / 100 - Fix(.mGGA_Latitude / 100)) * 100 / 60, 6) & Chr(176)
          .mGGA_Latitude_hemisphere = tokens(3)
          .mGGA_Longitude = tokens(4)
          If tokens(4).Length > 0 Then .mGGA_Longitude = Math.Round(Fix(.mGGA_Longitude / 100) + (.mGGA_Longitude / 100 - Fix(.mGGA_Longitude / 100)) * 100 / 60, 6) & Chr(176)
          .mGGA_Longitude_hemisphere = tokens(5)
          .mGGA_PositionFix = Val(tokens(6))
          .mGGA_SatelliteCount = Val(tokens(7))
          .mGGA_Horizontal_Dilution = Val(tokens(8))
          .mGGA_MSL_Altitude = Val(tokens(9))
          .mGGA_Geoidal_height = Val(tokens(11))
          .mGGA_RTCM_DataAge = Val(tokens(13))
          ' The last field is the station ID, then "*" and the checksum.
          .mGGA_Ref_StationID = Val(tokens(14))
          .mGGA_Checksum = tokens(14).Substring(tokens(14).IndexOf("*") + 1)
        End With
      Catch
        Throw New Exception("GGA Error - String Format Incorrect")
      End Try
    End Sub
    Public Shared ReadOnly Property UTC_Time() As Date
      Get
        Return GPSParserClass.mInternal.mGGA_UTC_Time
      End Get
    End Property
    Public Shared ReadOnly Property Latitude() As String
      Get
        Return GPSParserClass.mInternal.mGGA_Latitude
      End Get
    End Property
    Public Shared ReadOnly Property Latitude_hemisphere() As String
      Get
        Return GPSParserClass.mInternal.mGGA_Latitude_hemisphere
      End Get
    End Property
    Public Shared ReadOnly Property Longitude() As String
      Get
        Return GPSParserClass.mInternal.mGGA_Longitude
      End Get
    End Property
    Public Shared ReadOnly Property Longitude_hemisphere() As String
      Get
        Return GPSParserClass.mInternal.mGGA_Longitude_hemisphere
      End Get
    End Property
    Public Shared ReadOnly Property PositionFix() As PositionFixModes
      Get
        Return GPSParserClass.mInternal.mGGA_PositionFix
      End Get
    End Property
    Public Shared ReadOnly Property SatelliteCount() As Integer
      Get
        Return GPSParserClass.mInternal.mGGA_SatelliteCount
      End Get
    End Property
    Public Shared ReadOnly Property Horizontal_Dilution() As Double
      Get
        Return GPSParserClass.mInternal.mGGA_Horizontal_Dilution
      End Get
    End Property
    Public Shared ReadOnly Property MSL_Altitude() As Double
      Get
        Return GPSParserClass.mInternal.mGGA_MSL_Altitude
      End Get
    End Property
    Public Shared ReadOnly Property Geoidal_height() As Double
      Get
        Return GPSParserClass.mInternal.mGGA_Geoidal_height
      End Get
    End Property
    Public Shared ReadOnly Property RTCM_DataAge() As Integer
      Get
        Return GPSParserClass.mInternal.mGGA_RTCM_DataAge
      End Get
    End Property
    Public Shared ReadOnly Property Ref_StationID() As Integer
      Get
        Return GPSParserClass.mInternal.mGGA_Ref_StationID
      End Get
    End Property
    Public Shared ReadOnly Property Checksum() As String
      Get
        Return GPSParserClass.mInternal.mGGA_Checksum
      End Get
    End Property

  End Class
  Public Class VTG
    Public Shared Sub ParseString(ByVal Input As String)
      Try
        If Input.Length = 0 Then Exit Sub
        Dim tokens() As String = Input.Split(",")
        If tokens(0) <> "$GPVTG" Then Exit Sub ' invalid line
        If tokens.Length <> 9 Then Exit Sub ' invalid line
        With GPSParserClass.mInternal
          .mVTG_TrueCourseDegrees = Val(tokens(1))
          .mVTG_MagneticCourseDegrees = Val(tokens(3))
          .mVTG_SpeedInKnots = Val(tokens(5))
          .mVTG_SpeedInMetric = Val(tokens(7))
        End With
      Catch
        Throw New Exception("VTG Error - String Format Incorrect")
      End Try
    End Sub
    Public Shared ReadOnly Property TrueCourseDegrees() As Double
      Get
        Return GPSParserClass.mInternal.mVTG_TrueCourseDegrees
      End Get
    End Property
    Public Shared ReadOnly Property MagneticCourseDegrees() As Double
      Get
        Return GPSParserClass.mInternal.mVTG_MagneticCourseDegrees
      End Get
    End Property
    Public Shared ReadOnly Property SpeedInKnots() As Double
      Get
        Return GPSParserClass.mInternal.mVTG_SpeedInKnots
      End Get
    End Property
    Public Shared ReadOnly Property SpeedInMetric() As Double
      Get
        Return GPSParserClass.mInternal.mVTG_SpeedInMetric
      End Get
    End Property
  End Class
  'GSV - Satellites in View 
  'eg3. $GPGSV,3,1,11,03,03,111,00,04,15,270,00,06,01,010,00,13,06,292,00*74
  '      3: Number of sentences for full data 
  '      1: Sentence 1 of 3 
  '      11: Number of satellites in view 
  '      3: PRN# - Pseudo-random noise or Satellite ID number
  '      3: Elevation in degrees above horizon 
  '      111: Azimuth in degrees 
  '      Signal to noise ratio in dB (10-99, higher ratio means better) 
  '      Data for up to four satellites
  '      The checksum data, always begins with *
  Public Class GSV
    Public Class SatelliteDataClass
      Private _Index As Integer, _PrnNo As Integer
      Private _Elevation As Double, _Azimuth As Double
      Sub New(ByVal Index As Integer, ByVal PrnNo As Integer, ByVal Elevation As Double, ByVal Azimuth As Double)
        _Index = Index
        _PrnNo = PrnNo
        _Elevation = Elevation
        _Azimuth = Azimuth
      End Sub
      Property Index() As Integer
        Get
          Return _Index
        End Get
        Set(ByVal Value As Integer)
          _Index = Value
        End Set
      End Property
      Property PrnNo() As Integer
        Get
          Return _PrnNo
        End Get
        Set(ByVal Value As Integer)
          _PrnNo = Value
        End Set
      End Property
      Property Elevation() As Double
        Get
          Return _Elevation
        End Get
        Set(ByVal Value As Double)
          _Elevation = Value
        End Set
      End Property
      Property Azimuth() As Double
        Get
          Return _Azimuth
        End Get
        Set(ByVal Value As Double)
          _Azimuth = Value
        End Set
      End Property
    End Class
    Public Shared Sub ParseString(ByVal Input As String)
      Try
        If Input.Length = 0 Then Exit Sub
        If Input.IndexOf("*") > 0 Then Input = Input.Substring(0, Input.IndexOf("*"))
        Dim tokens() As String = Input.Split(",")
        If tokens(0) <> "$GPGSV" Then Exit Sub ' invalid line
        Dim intTotal As Double = 0
        Dim intIndex As Integer = 0
        Dim intHowMany As Integer = 4
        Dim startToken As Integer = 0

        ' Array/Collection Overflow errors are occuring 
        ' If the Input, (usually $GPGSV), is in error 
        ' Rather create a new collection class every time a new input is received 
        ' Not exactly efficient since it happens every time the data is updated, but keeps it on the safe side
        GPSParserClass.mInternal.m_SatelliteData = New Collection

        With GPSParserClass.mInternal
          intTotal = Val(tokens(1))
          If intTotal > 0 Then
            ' Sentence 2 of a message starts at its 5th satellite, sentence 3 at its 9th.
            Select Case Val(tokens(2))
              Case 1 : startToken = 0
              Case 2 : startToken = 4
              Case 3 : startToken = 8
            End Select

            While intHowMany < tokens.Length
              intIndex = (intHowMany \ 4) + (startToken)
              GPSParserClass.mInternal.m_SatelliteData.Add(New SatelliteDataClass(intIndex, Val(tokens(intHowMany)), Val(tokens(intHowMany + 1)), Val(tokens(intHowMany + 2))))
              intHowMany += 4 ' Shift array to next Satellite 
            End While
          End If
        End With
      Catch ex As System.Exception
        Throw New Exception(ex.Message)
      End Try
    End Sub
    Public Shared ReadOnly Property SatelliteData() As Collection
      Get
        Return GPSParserClass.mInternal.m_SatelliteData
      End Get
    End Property
  End Class
#End Region
End Class
Public Class GPSDetails

  Public Property SatelliteCount() As Integer
    Get
      Return _SatelliteCount
    End Get
    Set(ByVal Value As Integer)
      _SatelliteCount = Value
    End Set
  End Property
  Public Property Latitude() As String
    Get
      Return _Latitude
    End Get
    Set(ByVal Value As String)
      _Latitude = Value
    End Set
  End Property
  Public Property Longitude() As String
    Get
      Return _Longitude
    End Get
    Set(ByVal Value As String)
      _Longitude = Value
    End Set
  End Property
  Public Property UTC_Time() As Date
    Get
      Return _UTC_Time
    End Get
    Set(ByVal Value As Date)
      _UTC_Time = Value
    End Set
  End Property
  Public Property MSL_Altitude() As Double
    Get
      Return _MSL_Altitude
    End Get
    Set(ByVal Value As Double)
      _MSL_Altitude = Value
    End Set
  End Property
  Public Property Geoidal_height() As Double
    Get
      Return _Geoidal_height
    End Get
    Set(ByVal Value As Double)
      _Geoidal_height = Value
    End Set
  End Property

  Private _SatelliteCount As Integer = 0
  Private _Latitude As String = ""
  Private _Longitude As String = ""
  Private _UTC_Time As Date
  Private _MSL_Altitude As Double = 0
  Private _Geoidal_height As Double = 0

End Class
