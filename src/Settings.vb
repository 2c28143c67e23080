' Keeps the program's configurable options as plain read-write properties, each starting from the
' default set on its field. WriteSettingsFile is Shared, so it ignores any instance it might be
' called through and always saves the module-level AppSettings object. It writes a plain text file
' with one name=value line per option, in a fixed order.
Option Strict On
Option Explicit On

Public Class Settings

    Private _CommPort As Integer = 4
    Private _BitRate As Integer = 9600
    Private _WriteTo As WriteMethod = WriteMethod.ToClipBoard
    Private _ClipBoardInterval As Integer = 5000
    Private _SatelliteTrails As Boolean = False
    Private _SatelliteLabels As Boolean = True
    Private _Key As String = ""

    Public Property CommPort() As Integer
        Get
            Return _CommPort
        End Get
        Set(ByVal Value As Integer)
            _CommPort = Value
        End Set
    End Property

    Public Property BitRate() As Integer
        Get
            Return _BitRate
        End Get
        Set(ByVal Value As Integer)
            _BitRate = Value
        End Set
    End Property

    Public Property WriteTo() As WriteMethod
        Get
            Return _WriteTo
        End Get
        Set(ByVal Value As WriteMethod)
            _WriteTo = Value
        End Set
    End Property

    Public Property ClipBoardInterval() As Integer
        Get
            Return _ClipBoardInterval
        End Get
        Set(ByVal Value As Integer)
            _ClipBoardInterval = Value
        End Set
    End Property

    Public Property SatelliteLabels() As Boolean
        Get
            Return _SatelliteLabels
        End Get
        Set(ByVal Value As Boolean)
            _SatelliteLabels = Value
        End Set
    End Property

    Public Property SatelliteTrails() As Boolean
        Get
            Return _SatelliteTrails
        End Get
        Set(ByVal Value As Boolean)
            _SatelliteTrails = Value
        End Set
    End Property

    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal Value As String)
            _Key = Value
        End Set
    End Property

    Public Shared Sub WriteSettingsFile(ByVal FilePath As String)
        ' CreateText makes the file or overwrites an existing one, so the old contents are
        ' replaced rather than appended to.
        Dim tw As IO.StreamWriter = IO.File.CreateText(FilePath)
        tw.WriteLine("port=" & AppSettings.CommPort)
        tw.WriteLine("bitrate=" & AppSettings.BitRate)
        ' CStr on an enum value gives its underlying number, so this line holds a number such as
        ' 0, not the member's name.
        tw.WriteLine("writeto=" & CStr(AppSettings.WriteTo))
        tw.WriteLine("clipboardinterval=" & AppSettings.ClipBoardInterval)
        ' Boolean.ToString writes True or False.
        tw.WriteLine("labels=" & AppSettings.SatelliteLabels.ToString)
        tw.WriteLine("trails=" & AppSettings.SatelliteTrails.ToString)
        tw.WriteLine("key=" & AppSettings.Key)
        tw.Close()
    End Sub
End Class
