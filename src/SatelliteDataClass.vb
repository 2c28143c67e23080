Option Strict On
Option Explicit On

Imports System.Drawing

Public Class SatelliteDataClass

#Region "Data Members"

    Private _PRN As Integer
    Private _Elevation As Double
    Private _Azimuth As Double
    Private _LastUpdateTime As DateTime

    ''' <summary>
    ''' Seventeen colours listed twice, so PRN 1 and PRN 18 both get Red, PRN 2 and PRN 19 both get
    ''' Green, and so on.
    ''' </summary>
    Private SatelliteColors() As Color = { _
    Color.Red, Color.Green, Color.Blue, Color.White, _
    Color.Orange, Color.Cyan, Color.Silver, Color.DarkGoldenrod, _
    Color.Yellow, Color.Black, Color.Purple, Color.LightSkyBlue, _
    Color.BlueViolet, Color.Chocolate, Color.Magenta, Color.LawnGreen, _
    Color.DarkKhaki, Color.Red, Color.Green, Color.Blue, _
    Color.White, Color.Orange, Color.Cyan, Color.Silver, _
    Color.DarkGoldenrod, Color.Yellow, Color.Black, Color.Purple, _
    Color.LightSkyBlue, Color.BlueViolet, Color.Chocolate, Color.Magenta, _
    Color.LawnGreen, Color.DarkKhaki}

#End Region

#Region "Constructor"
    Public Sub New(ByVal PRN As Integer, ByVal Elevation As Double, ByVal Azimuth As Double)
        _PRN = PRN
        _Elevation = Elevation
        _Azimuth = Azimuth
        ' The timestamp is set only here, so a satellite's age starts when this instance is
        ' created.
        _LastUpdateTime = DateTime.Now
    End Sub
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The PseudoRandom Noise Code assigned to this satellite
    ''' </summary>
    Public Property PRN() As Integer
        Get
            Return _PRN
        End Get
        Set(ByVal Value As Integer)
            _PRN = Value
        End Set
    End Property

    ''' <summary>
    ''' The elevation of the satellite, as reported by the GPS data stream
    ''' </summary>
    Public Property Elevation() As Double
        Get
            Return _Elevation
        End Get
        Set(ByVal Value As Double)
            _Elevation = Value
        End Set
    End Property

    ''' <summary>
    ''' The azimuth of the satellite, as reported by the GPS data stream
    ''' </summary>
    Public Property Azimuth() As Double
        Get
            Return _Azimuth
        End Get
        Set(ByVal Value As Double)
            _Azimuth = Value
        End Set
    End Property

    ''' <summary>
    ''' The colour with which to draw this satellite as well as its path
    ''' </summary>
    Public ReadOnly Property Color() As Color
        Get
            ' A PRN past 34, such as an augmentation satellite's, starts the 34 entries over, and
            ' PRN 0 takes the last.
            Return SatelliteColors((_PRN + SatelliteColors.Length - 1) Mod SatelliteColors.Length)
        End Get
    End Property

    ''' <summary>
    ''' Determines whether satellite data is considered applicable for drawing purposes.
    ''' </summary>
    ''' <remarks>A satellite is considred active if an update was performed 
    ''' in the past minute</remarks>
    Public ReadOnly Property IsActive() As Boolean
        Get
            ' The limit is inclusive: an update 59 seconds ago counts as active, one 61 seconds
            ' ago does not.
            Return (DateTime.Now - _LastUpdateTime).TotalMinutes <= 1.0
        End Get
    End Property

#End Region

End Class
