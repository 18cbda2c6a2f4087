Imports PSTC_for_GRL3_GR2A.StormTrackingData

''' <summary>
''' Works out storm speed and heading from two timed positions and builds a six-point warning fan
''' ahead of the current position. Positions are in degrees and distances in kilometers.
''' </summary>
Public Class StormDataProcessor
#Region "Private Class Variables"

    Private userSettings As New UserSettings
    Private dataAvailable As Boolean = False 'Indicates whether has enough dataAvailable to create a track.
    Private currentPos As GeographicCoordinate 'Storm's current position.
    Private previousPos As GeographicCoordinate 'Storm's previous position.
    Private currentTime As DateTime  'Time for current storm position.
    Private previousTime As DateTime  'Time for previous storm position.
    Private stormMotion As Double  'Storm bearing.
    Private stormVelocity As Double 'Storm velocity (in kilometers per hour).
    ''' <summary>
    ''' Minutes. It sets how far ahead the fan and track reach, since range is speed times endurance
    ''' in hours.
    ''' </summary>
    Private endurance As Double = 60 'Time data is considered valid.
    ''' <summary>
    ''' Kilometers. This is the base width of the fan; createPolygon replaces it with the width at
    ''' the far end.
    ''' </summary>
    Private extent As Double = 15 'The polygon's statistical bias default.
    ''' <summary>
    ''' Degrees either side of the heading for the fan's far corners.
    ''' </summary>
    Private fanout As Double = 15
    Private polygon As New List(Of StormTrackingData.LatLon)
    ''' <summary>
    ''' Used only by getNewLatLon.
    ''' </summary>
    Private Const earthRadiusKM = 6378.1 ' Earth's radius in KM
    Private Const kmPerNauticalMile As Double = 1.852
    Private Const kmPerMile As Double = 1.609344
#End Region

#Region "Public Constructors"

    ''' <summary>
    ''' Positions stay Nothing here, so track and polygon calls on this object hit a null position.
    ''' </summary>
    Public Sub New(ByVal status As Boolean)
        userSettings = MainMenu.userSettings
        dataAvailable = status
    End Sub

    Public Sub New(ByVal status As Boolean, ByVal p1 As GeographicCoordinate, ByVal p2 As GeographicCoordinate, ByVal d1 As DateTime)

        'Basic Constructor: Takes the current latitude and longitude positions and estimates
        'velocity based on the distance between the current latitude and longitude and the 
        'previous latitude and longitude separated by 15 minutes.

        userSettings = MainMenu.userSettings
        dataAvailable = status

        currentPos = p1
        previousPos = p2
        ' previousTime is not set here and keeps DateTime.MinValue.
        currentTime = d1

        If Not currentPos Is Nothing AndAlso Not previousPos Is Nothing Then

            Dim distance = getLatLonDistance(currentPos, previousPos)
            ' With the default endurance of 60 this is 0.25 hours, so 10 km between fixes gives 40
            ' km/h. A different endurance changes the assumed gap.
            Dim timeSpan = 15 / endurance 'using 15 because it was built for near 15 min frame rate
            stormVelocity = getVelocity(timeSpan, distance)
            ' The bearing runs from the current fix back toward the previous one; getStormHeading
            ' turns it round.
            stormMotion = getLatLonBearing(currentPos, previousPos)

        End If
        ' Speed and bearing are checked once they are computed.
        If Not ValidData() Then
            MsgBox("PSTC Basic Processor: Bad Input")
        End If

    End Sub

    Public Sub New(ByVal status As Boolean, ByVal p1 As GeographicCoordinate, ByVal p2 As GeographicCoordinate,
               ByVal d1 As DateTime, ByVal d2 As DateTime, ByVal m As Double, ByVal e As Double,
               ByVal f As Double)

        'Advanced Constructor: Takes the current latitude and longitude positions and estimates 
        'velocity based on the distance between the current latitude and longitude and the 
        'previous latitude and longitude.

        userSettings = MainMenu.userSettings
        dataAvailable = status

        currentPos = p1
        previousPos = p2
        currentTime = d1
        previousTime = d2
        endurance = m
        extent = e
        fanout = f

        If Not currentPos Is Nothing AndAlso Not previousPos Is Nothing Then

            Dim distance = getLatLonDistance(currentPos, previousPos)
            ' Current minus previous time in hours. Equal times divide by zero in Double and give
            ' infinity or NaN rather than an exception, and a previous time later than the current
            ' one makes the speed negative; ValidData below rejects both.
            Dim timeSpan = getTimeSpan(d1, d2)
            stormVelocity = getVelocity(timeSpan, distance)
            stormMotion = getLatLonBearing(currentPos, previousPos)

        End If
        If Not ValidData() Then
            MsgBox("PSTC Advanced Processor: Bad Input")
        End If

    End Sub

#End Region

#Region "Public Functions and Subroutines"

    ''' <summary>
    ''' Any exception while checking counts as invalid.
    ''' </summary>
    Function ValidData() As Boolean

        'Determines if the data collected is valid.

        Try

            If dataAvailable Then

                ' Points are compared by their text, so two fixes that print the same are
                ' rejected, because zero distance gives no speed or bearing.
                If Not currentPos Is Nothing AndAlso Not previousPos Is Nothing _
                    AndAlso currentPos.ToString <> previousPos.ToString _
                    AndAlso stormMotion >= 0 AndAlso stormMotion <= 360 _
                    AndAlso stormVelocity > 0 AndAlso stormVelocity < 999 AndAlso endurance > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function getFanout() As Double
        Return fanout
    End Function

    Public Function getExtent_NM() As Double

        'Returns the extent in nautical miles.

        Return KMtoNauticalMiles(extent)

    End Function

    Public Function getExtent_KM() As Double

        'Returns the extent in kilometers.

        Return extent

    End Function

    Public Function getExtent_MI() As Double

        'Returns the extent in miles.

        Return KMtoMiles(extent)

    End Function

    Public Function getEndurance_Minutes() As Double

        'Returns the endurance in minutes.

        Return endurance

    End Function

    Public Function getEndurance_Hours() As Double

        'Returns the endurance in hours.

        Return endurance / 60

    End Function

    Public Function getCurrentPos() As GeographicCoordinate

        'Returns the current position of the storm as a GeographicCoordinate.

        Return currentPos

    End Function

    Public Function getPreviousPos() As GeographicCoordinate

        'Returns the previous position of the storm as a GeographicCoordinate. 
        'This is the position of the storm prior the current position.

        Return previousPos

    End Function

    Public Function getCurrentTime() As DateTime

        'Returns the current time in a DateTime data format.

        Return currentTime

    End Function

    Public Function getPreviousTime() As DateTime

        'Returns the previous time in a DateTime data format.

        Return previousTime

    End Function

    Public Function getStormBearing() As Double

        'Returns the storm's bearing, a directional heading  between the current
        'and previous position of the storm.

        Return stormMotion

    End Function

    Public Function getStormHeading() As Double

        ' Reverses the back-bearing into the direction of travel. Example: a back-bearing of 270
        ' gives 450, reduced to 90. The result lies in [0, 360), so due north is 0, the form the
        ' storm track and the pathcast take.
        Dim heading As Double = stormMotion + 180

        While heading >= 360
            heading -= 360
        End While

        Return heading

    End Function

    Public Function getStormVelocity_KMH() As Double

        'Returns the storm's velocity in kilometers per hour (KM/H).

        Return stormVelocity

    End Function

    Public Function getStormVelocity_KTS() As Double

        'Returns the storm's velocity in knots (Kts).

        Return KMtoNauticalMiles(stormVelocity)

    End Function

    Public Function getStormVelocity_MPH() As Double

        'Returns the storm's velocity in miles per hour (MPH).

        Return KMtoMiles(stormVelocity)

    End Function

    ''' <summary>
    ''' Speed goes in as mph and the heading as the direction of travel; the string uses local
    ''' times.
    ''' </summary>
    Public Function createStormTrack(offset As Double) As String

        'Returns a list of points representing the storm's future position track.
        'Points are separated by fifteen min. at a certain bearing and velocity,
        'this is expensive regarding computer resources.

        Dim trackingLatLons As List(Of StormTrack.TrackingLatLon) = StormTrack.Utilities.TrackLocations(currentPos.getLat, currentPos.getLon,
                    getStormVelocity_MPH, getStormHeading, endurance, offset)

        Dim track As String = StormTrack.TrackingLatLon.GetPlaceFileString(trackingLatLons, StormTrack.TrackingLatLon.TimeFormat.LocalTime)

        Return track

    End Function

    ''' <summary>
    ''' Vertex order is A current position, B left flank, C left far corner, D straight ahead, E
    ''' right far corner, F right flank. Example: 40 km/h with 60 minutes of endurance puts C, D and
    ''' E 40 km out, and an extent of 15 puts B and F 7.5 km either side.
    ''' </summary>
    Public Function createPolygon()

        'Creates the storm's statistical bias polygon along its future position track.

        Dim pointA As GeographicCoordinate = currentPos
        Dim pointB, pointC, pointD, pointE, pointF As GeographicCoordinate

        Dim heading As Double = getStormHeading()
        Dim separation1 As Double = stormVelocity * getEndurance_Hours()
        Dim separation2 As Double = extent / 2
        Dim separation3 As Double = fanout

        ' The +360 branches only keep bearings positive; sine and cosine give the same point
        ' either way.
        If heading - 90 <= 0 Then
            pointB = getNewLatLon(currentPos, heading - 90 + 360, separation2)
        ElseIf heading - 90 > 0 Then
            pointB = getNewLatLon(currentPos, heading - 90, separation2)
        End If

        If heading - separation3 <= 0 Then
            pointC = getNewLatLon(currentPos, heading - separation3 + 360, separation1)
        ElseIf heading - separation3 > 0 Then
            pointC = getNewLatLon(currentPos, heading - separation3, separation1)
        End If

        If heading <= 0 Then
            pointD = getNewLatLon(currentPos, heading + 360, separation1)
        ElseIf heading > 0 Then
            pointD = getNewLatLon(currentPos, heading, separation1)
        End If

        If heading - separation3 <= 0 Then
            pointE = getNewLatLon(currentPos, heading + separation3 + 360, separation1)
        ElseIf heading - separation3 > 0 Then
            pointE = getNewLatLon(currentPos, heading + separation3, separation1)
        End If

        If heading - 90 <= 0 Then
            pointF = getNewLatLon(currentPos, heading + 90 + 360, separation2)
        ElseIf heading - 90 > 0 Then
            pointF = getNewLatLon(currentPos, heading + 90, separation2)
        End If

        With polygon

            .Clear()
            .Add(New LatLon(pointA.getLat, pointA.getLon))
            .Add(New LatLon(pointB.getLat, pointB.getLon))
            .Add(New LatLon(pointC.getLat, pointC.getLon))
            .Add(New LatLon(pointD.getLat, pointD.getLon))
            .Add(New LatLon(pointE.getLat, pointE.getLon))
            .Add(New LatLon(pointF.getLat, pointF.getLon))

        End With

        ' After this, extent is the width between C and E, so a second call builds its base from
        ' that width. Example: ±15 degrees at 40 km gives about 20.7 km.
        extent = calculateExtent()

    End Function

    ''' <summary>
    ''' vertex is converted from the string to an index 0 to 5 in the order set by createPolygon.
    ''' Index 0 is ignored by getPolygon_String, which always uses currentPos. Before there is a
    ''' motion to build the polygon from, nothing is changed.
    ''' </summary>
    Public Function changePolygonVertex(ByVal vertex As String, ByVal geo As GeographicCoordinate)
        If ValidData() Then getPolygon()(vertex) = New LatLon(geo.getLat, geo.getLon)
    End Function

    ''' <summary>
    ''' Returns the live list, so changes made through it show up in later strings. It is built on
    ''' first use, while it holds fewer than six points.
    ''' </summary>
    Public Function getPolygon() As List(Of StormTrackingData.LatLon)

        If polygon.Count < 6 Then
            createPolygon()
        End If

        Return polygon

    End Function

    Public Function getPolygon_String() As String

        'Returns the storm's statistical bias polygon as a polygon styled string for GRLevel3.

        Dim pointA, pointB, pointC, pointD, pointE, pointF As GeographicCoordinate

        If polygon.Count < 6 Then
            createPolygon()
        End If

        ' Vertex A always comes from currentPos, not from the list.
        pointA = currentPos
        pointB = New GeographicCoordinate(polygon(1).Latitude, polygon(1).Longitude)
        pointC = New GeographicCoordinate(polygon(2).Latitude, polygon(2).Longitude)
        pointD = New GeographicCoordinate(polygon(3).Latitude, polygon(3).Longitude)
        pointE = New GeographicCoordinate(polygon(4).Latitude, polygon(4).Longitude)
        pointF = New GeographicCoordinate(polygon(5).Latitude, polygon(5).Longitude)

        ' The ring repeats A at the end to close the shape.
        Dim polygonString As String = "Color: " + userSettings.getLineColor +
            " 84" + vbNewLine + "Polygon: " + CStr(userSettings.getLineWidth()) +
            ", 0," + vbNewLine +
             pointA.ToString + vbNewLine +
             pointB.ToString + vbNewLine +
             pointC.ToString + vbNewLine +
             pointD.ToString + vbNewLine +
             pointE.ToString + vbNewLine +
             pointF.ToString + vbNewLine +
             pointA.ToString + vbNewLine +
             "End:"

        Dim lineString As String = "Color: " + userSettings.getLineColor +
            vbNewLine + "Line: " + CStr(userSettings.getLineWidth()) + ", 0," +
            vbNewLine + pointA.ToString + vbNewLine + pointB.ToString + vbNewLine +
            pointC.ToString + vbNewLine + pointD.ToString + vbNewLine +
            pointE.ToString + vbNewLine + pointF.ToString + vbNewLine +
            pointA.ToString + vbNewLine + "End:"

        ' Labels the five outer vertices 1 to 5, matching their list indexes and the vertex
        ' numbers changePolygonVertex takes.
        Dim pointString As String = "Text: " + pointB.ToString + ", 1, 1" + vbNewLine +
            "Text: " + pointC.ToString + ", 1, 2" + vbNewLine +
            "Text: " + pointD.ToString + ", 1, 3" + vbNewLine +
            "Text: " + pointE.ToString + ", 1, 4" + vbNewLine +
            "Text: " + pointF.ToString + ", 1, 5"

        Return polygonString + vbNewLine + vbNewLine + lineString + vbNewLine + pointString

    End Function

    Public Function calculateExtent() As Double

        'Returns the distance between the third and fifth points in the Storm's Statistical Bias Polygon.
        'This is an approximate measure of area covered by the storms footprint.

        Dim pointC, pointE As GeographicCoordinate
        pointC = New GeographicCoordinate(polygon(2).Latitude, polygon(2).Longitude)
        pointE = New GeographicCoordinate(polygon(4).Latitude, polygon(4).Longitude)

        Return getLatLonDistance(pointC, pointE)

    End Function
#End Region

#Region "Private Functions and Subroutines"

    Private Function DegreesToRadians(ByVal degrees As Double) As Double

        'Converts Degrees To Radians

        Return degrees * (Math.PI / 180.0)

    End Function

    Private Function RadiansToDegrees(ByVal radians As Double) As Double

        'Converts Radians To Degrees

        Return radians * (180.0 / Math.PI)

    End Function

    Private Function MilesToKM(ByVal miles As Double) As Double

        'Coverts Miles To Kilometers

        Return miles * kmPerMile

    End Function

    Private Function KMtoMiles(ByVal kilometers As Double) As Double

        'Converts Kilometers To Miles

        Return kilometers / kmPerMile

    End Function

    Private Function KMtoNauticalMiles(ByVal kilometers As Double) As Double

        'Converts Kilometers To Nautical Miles

        Return kilometers / kmPerNauticalMile

    End Function

    Private Function NauticalMilesToKM(ByVal NM As Double) As Double

        'Coverts Nautical Miles To Kilometers

        Return NM * kmPerNauticalMile

    End Function

    Private Function getTimeSpan(ByVal d1 As DateTime, ByVal d2 As DateTime) As Double

        'Returns the time span between two different dates in Hours.

        Return d1.Subtract(d2).TotalHours

    End Function

    ''' <summary>
    ''' Zero time gives infinity or NaN, not an exception.
    ''' </summary>
    Private Function getVelocity(ByVal t As Double, ByVal d As Double) As Double

        '(t) time in HOURS, (d) distance in KM,
        'returns the speed in KM/Hour.

        Return d / t

    End Function

    Private Function getTimeTo(ByVal v As Double, ByVal d As Double) As Double

        'Returns the time that it will take to travel a distance at a specific speed.

        Return d / v
    End Function

    Private Function getDistanceTo(ByVal v As Double, ByVal t As Double) As Double

        'Returns the distance able to travel based on time and velocity.

        Return v * t

    End Function

    Private Function getLatLonDistance(ByVal p1 As GeographicCoordinate, ByVal p2 As GeographicCoordinate) As Double

        Dim dlon As Double = p1.getLon - p2.getLon

        ' Spherical law of cosines; the sum is the cosine of the central angle.
        Dim dist As Double = Math.Sin(DegreesToRadians(p1.getLat)) * Math.Sin(DegreesToRadians(p2.getLat)) +
            Math.Cos(DegreesToRadians(p1.getLat)) * Math.Cos(DegreesToRadians(p2.getLat)) *
            Math.Cos(DegreesToRadians(dlon))

        ' Rounding can push the sum just above 1 for nearly identical points, and Math.Acos then
        ' returns NaN.
        dist = Math.Acos(dist)
        dist = RadiansToDegrees(dist)
        ' One minute of arc is one nautical mile, so degrees times 60 gives nautical miles.
        ' Example: 1 degree is 60 NM, or 111.12 km.
        dist *= 60

        Return NauticalMilesToKM(dist)

    End Function

    Private Function getLatLonBearing(ByVal p1 As GeographicCoordinate, ByVal p2 As GeographicCoordinate) As Double

        Dim y As Double = Math.Sin(DegreesToRadians(p2.getLon) - DegreesToRadians(p1.getLon)) * Math.Cos(DegreesToRadians(p2.getLat))
        Dim x As Double = (Math.Cos(DegreesToRadians(p1.getLat)) * Math.Sin(DegreesToRadians(p2.getLat))) - (Math.Sin(DegreesToRadians(p1.getLat)) * Math.Cos(DegreesToRadians(p2.getLat)) * Math.Cos(DegreesToRadians(p2.getLon) - DegreesToRadians(p1.getLon)))

        ' Atan2 returns -180 to 180, so adding 360 and trimming leaves (0, 360]. Example: -90
        ' becomes 270.
        Dim angle As Double = RadiansToDegrees((Math.Atan2(y, x))) + 360

        While angle > 360
            angle -= 360
        End While

        Return angle

    End Function

    Public Function getNewLatLon(ByVal originaLatLon As GeographicCoordinate, ByVal bearingDegrees As Double, ByVal distanceInKM As Double) As GeographicCoordinate

        Dim originalLatRadians As Double = DegreesToRadians(originaLatLon.getLat)
        Dim originalLonRadians As Double = DegreesToRadians(originaLatLon.getLon)
        ' Turns the distance into an angle in radians on a sphere of earthRadiusKM.
        Dim distanceRadians As Double = distanceInKM / earthRadiusKM
        Dim bearingRadians As Double = DegreesToRadians(bearingDegrees)

        Dim newLatRadians As Double = Math.Asin(Math.Sin(originalLatRadians) * Math.Cos(distanceRadians) _
                                                + Math.Cos(originalLatRadians) * Math.Sin(distanceRadians) _
                                                * Math.Cos(bearingRadians))

        ' Longitude is not wrapped, so results near the antimeridian can fall outside -180 to 180.
        Dim newLonRadians As Double = originalLonRadians + Math.Atan2(Math.Sin(bearingRadians) _
                                                * Math.Sin(distanceRadians) * Math.Cos(originalLatRadians),
                                                Math.Cos(distanceRadians) - Math.Sin(originalLatRadians) _
                                                * Math.Sin(newLatRadians))

        Return New GeographicCoordinate(RadiansToDegrees(newLatRadians), RadiansToDegrees(newLonRadians))

    End Function

#End Region

End Class
