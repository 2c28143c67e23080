Option Strict On
Option Explicit On

Imports System.Drawing

Public Class SatelliteManagerClass
    Inherits System.Collections.CollectionBase

#Region "Public Methods"

    ''' <summary>
    ''' Add or update satellite data. 
    ''' </summary>
    ''' <param name="PRN">The Pseudorandom Noise Code of the satellite.</param>
    ''' <param name="Elevation">Elevation of the satellite</param>
    ''' <param name="Azimuth">Azimuth of the satellite</param>
    ''' <remarks>This procedure checks if a particular satellite already exists in the 
    ''' collection. If it does, it updates its values. If not, it is added. 
    ''' This procedure is to be called whenever a satellite update string comes in
    ''' via a serial port.</remarks>
    Public Sub Add(ByVal PRN As Integer, _
                    ByVal Elevation As Double, _
                    ByVal Azimuth As Double)

        For Each CurrentSat As SatelliteDataClass In InnerList
            If CurrentSat.PRN = PRN Then
                ' Replacing the whole instance rather than its fields also resets its update time,
                ' so IsActive restarts its minute.
                InnerList(InnerList.IndexOf(CurrentSat)) = New SatelliteDataClass(PRN, Elevation, Azimuth)
                ' Leaving at once means the enumerator is never advanced after the list has
                ' changed, and a PRN is never stored twice.
                Exit Sub
            End If
        Next

        InnerList.Add(New SatelliteDataClass(PRN, Elevation, Azimuth))

    End Sub

    ''' <summary>
    ''' Removes inactive satellite data from the list
    ''' </summary>
    ''' <remarks>This procedure checks the IsActive property of every 
    ''' SatelliteDataClass instance. If the elapsed time since last update 
    ''' exceeds the threshold, the instance is removed from the collection. 
    ''' This is to be called before a redraw is issued.</remarks>
    Public Sub RemoveInactiveSatellites()

        Dim Finished As Boolean = False

        While Finished = False
            Finished = True

            For Each CurrentSat As SatelliteDataClass In InnerList
                If CurrentSat.IsActive = False Then
                    Finished = False 'Case the collection has to be looped again
                    ' Removing an item invalidates the For Each enumerator, so the loop exits and
                    ' restarts; three inactive satellites take four passes.
                    InnerList.Remove(CurrentSat)
                    Exit For
                End If
            Next
        End While

    End Sub

    Public Sub ResetSatelliteData()
        ' After this the next Add starts from an empty collection.
        InnerList.Clear()
    End Sub

#End Region

End Class
