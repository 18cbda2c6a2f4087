''' <summary>The rules the tracking jobs rest on: motion from two fixes, the polygon and the storm track.</summary>
Public Class ProcessorTests
    ''' <summary>
    ''' The earlier fix lies south-west of the current one, so the storm moves north-east: it comes
    ''' from a bearing of about 225 and heads about 45.
    ''' </summary>
    Private Shared ReadOnly now As New DateTime(2026, 5, 20, 21, 0, 0)
    Private Shared ReadOnly current As New GeographicCoordinate(35.4676, -97.5164)
    Private Shared ReadOnly earlier As New GeographicCoordinate(35.404, -97.5944)

    <Fact>
    Public Sub TwoFixes_GiveSpeedBearingHeadingAndAFanAheadOfTheStorm()
        RunUi(Sub()
                  ShowMainMenu()
                  Dim basic As New StormDataProcessor(True, current, earlier, now)
                  ' The advanced processor spreads the same displacement over the 30 minutes
                  ' between the two times and gives about 20 km/h, half the basic speed.
                  Dim advanced As New StormDataProcessor(True, current, earlier, now, now.AddMinutes(-30), 60, 15, 15)
                  Assert.InRange(basic.getStormVelocity_KMH(), 39, 41)
                  Assert.InRange(advanced.getStormVelocity_KMH(), 19.5, 20.5)
                  Assert.InRange(basic.getStormBearing(), 224, 226)
                  Assert.InRange(basic.getStormHeading(), 44, 46)
                  Dim polygon = basic.getPolygon()
                  ' Six vertices, the first at the storm's current position.
                  Assert.Equal(6, polygon.Count)
                  Assert.Equal(current.getLat(), polygon(0).Latitude)
                  ' Vertex 3 lies straight ahead, an hour's travel (about 40 km) to the north-east.
                  Assert.InRange(polygon(3).Latitude, 35.72, 35.73)
                  Assert.InRange(polygon(3).Longitude, -97.21, -97.2)
                  ' Moving vertex 3 must show up in the placefile text with the vertex's new
                  ' coordinates.
                  basic.changePolygonVertex(3, New GeographicCoordinate(36.0, -97.0))
                  Assert.Contains("Text: 36, -97, 1, 3", basic.getPolygon_String())
                  ' A duration of one point offset gives a track of one point.
                  Dim shortTrack = New StormDataProcessor(True, current, earlier, now, now.AddMinutes(-15), 20, 15, 15).createStormTrack(20)
                  ' Each track point is written as a line starting with "Icon: ".
                  Assert.Equal(1, shortTrack.Split(CChar(vbLf)).Count(Function(l) l.StartsWith("Icon: ")))
              End Sub)
    End Sub

    <Fact>
    Public Sub EqualFixesOrTimesAndTimesInTheWrongOrder_AreNotValid()
        RunUi(Sub()
                  ShowMainMenu()
                  ' Invalid cases: equal fixes, equal times, and a current time earlier than the
                  ' earlier time.
                  Assert.False(New StormDataProcessor(True, current, current, now).ValidData())
                  Assert.False(New StormDataProcessor(True, current, earlier, now, now, 60, 15, 15).ValidData())
                  Assert.False(New StormDataProcessor(True, current, earlier, now.AddMinutes(-15), now, 60, 15, 15).ValidData())
                  Assert.False(New StormDataProcessor(False).ValidData())
                  ' Exactly two of the four invalid cases show the advanced processor's bad-input
                  ' message.
                  Assert.Equal(2, Messages.Where(Function(m) m = "PSTC Advanced Processor: Bad Input").Count)
              End Sub)
    End Sub
End Class
