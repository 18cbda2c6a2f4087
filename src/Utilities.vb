Imports PSTC_for_GRL3_GR2A.StormTrackingData
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D

''' <summary>
''' The Utilities Class provides common methods needed in the application
''' and is a clearinghouse for common shared functionality.
''' </summary>
Public NotInheritable Class Utilities

#Region "Delegates"
    ''' <summary>
    ''' These match the signatures of ConvertSecsToString and InterpolateValues.
    ''' </summary>
    Public Delegate Function ConvertSecsToStringDelegate(totalSeconds As Double, showDays As Boolean, showHours As Boolean) As String
    Public Delegate Function InterpolateValuesDelegate(A1 As Double, A2 As Double, A3 As Double, B1 As Double, B3 As Double) As Double
#End Region

#Region "Enumerators"
    Public Enum DistanceUnits
        Miles
        NauticalMiles
        Kilometers
    End Enum
#End Region

#Region "Constants, Fields, and static objects"
    ''' <summary>
    ''' This is read once, when the class is first used, so MainMenu.userSettings must already
    ''' be set by then. Otherwise type initialization fails and every Utilities member throws.
    ''' </summary>
    Public Shared ReadOnly userSettings As UserSettings = MainMenu.userSettings
    Public Shared ReadOnly LocationsBinaryFilePath As String = IO.Path.Combine(userSettings.getProgramFolder(), "pstc_location_database.bin")
    ''' <summary>
    ''' Path where the system looks for the location database XML data.
    ''' </summary>
    ''' <value>Read-Only</value>
    ''' <returns>A path String</returns>
    Friend Shared ReadOnly LocationsXmlFilePath As String = userSettings.getProgramFolder() & "pstc_location_database.xml"
#End Region

    ''' <summary>
    ''' Determine the destination location reached from an origin
    ''' point on the Earth's surface with a given bearing and distance.
    ''' </summary>
    ''' <param name="bearingDegrees">Starting direction from the origin coordinate in degrees.
    ''' </param>
    ''' <param name="distanceInMiles">Distance in miles.
    ''' </param>
    Public Shared Function GetDestinationLocation(instance As ILatLon, bearingDegrees As Double, distanceInMiles As Double) As LatLon
        Dim retLocation As LatLon = Nothing
        Try
            If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
            retLocation = Utilities.GetDestinationLocation(instance.Latitude, instance.Longitude, bearingDegrees, distanceInMiles)
        Catch ex As Exception
            Throw
        End Try
        Return retLocation
    End Function

    ''' <summary>
    ''' Determine the destination location reached from an origin
    ''' point on the Earth's surface with a given bearing and distance.
    ''' </summary>
    ''' <param name="originLatitudeDegrees">Latitude (North-South) coordinate of the origin point in degrees.
    ''' <para></para>
    ''' Ranges from -90° (South) to +90° (North).
    ''' </param>
    ''' <param name="originLongitudeDegrees">Longitude (East-West) coordinate of the origin point in degrees.
    ''' <para></para>
    ''' Ranges from -180° to +180°.
    ''' </param>
    ''' <param name="bearingDegrees">Starting direction from the origin coordinate in degrees.
    ''' </param>
    ''' <param name="distanceInMiles">Distance in miles.
    ''' </param>
    Public Shared Function GetDestinationLocation(originLatitudeDegrees As Double, originLongitudeDegrees As Double, bearingDegrees As Double, distanceInMiles As Double) As LatLon
        Dim retLocation As LatLon = Nothing
        Try
            ' Bearing must lie in [0, 360). A bearing of 360 is rejected and must be passed as
            ' 0.
            If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "Must be a positive value.")
            If bearingDegrees >= 360.0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "Must be less than 360°.")
            ' Zero or negative distances are rejected, so a stationary point cannot be
            ' projected here.
            If distanceInMiles <= 0 Then Throw New ArgumentOutOfRangeException("Distance In Miles", "Must be a positive value.")
            ' The limit is one full circumference at the radius used below: 2 × π × 6378.1 km
            ' / 1.609344 ≈ 24,902 miles. Keep this radius equal to R.
            If distanceInMiles >= (2 * Math.PI * Utilities.KMtoMiles(6378.1)) Then Throw New ArgumentOutOfRangeException("Distance In Miles", "Not enough frequent flyer miles" & vbCrLf & "Was this a typo?!?")

            Dim lat1 As Double = Utilities.DegreesToRadians(originLatitudeDegrees)
            Dim lon1 As Double = Utilities.DegreesToRadians(originLongitudeDegrees)
            Dim d As Double = Utilities.MilesToKM(distanceInMiles)

            Dim R As Double = 6378.1   'radius of Earth in km
            ' This is the angular distance in radians, so d and R must both be in kilometres.
            ' Example: 100 miles is 160.9344 km, and 160.9344 / 6378.1 ≈ 0.02523 rad.
            Dim d_div_R As Double = d / R

            Dim bearingRadians As Double = Utilities.DegreesToRadians(bearingDegrees)
            ' This is the spherical destination formula for latitude. Asin keeps the result
            ' within -90° to +90°.
            Dim destinationLatitudeRadians As Double = Math.Asin((Math.Sin(lat1) * Math.Cos(d_div_R)) + ((Math.Cos(lat1) * Math.Sin(d_div_R)) * Math.Cos(bearingRadians)))
            ' The longitude is not wrapped. A path that crosses the antimeridian returns a
            ' value outside -180 to +180, for example heading 90° from an origin at 179°.
            Dim destinationLongitudeRadians As Double = lon1 + Math.Atan2(Math.Sin(bearingRadians) * Math.Sin(d_div_R) * Math.Cos(lat1), Math.Cos(d_div_R) - Math.Sin(lat1) * Math.Sin(destinationLatitudeRadians))

            retLocation = New LatLon(Utilities.RadiansToDegrees(destinationLatitudeRadians), Utilities.RadiansToDegrees(destinationLongitudeRadians))
        Catch ex As Exception
            Throw
        End Try
        Return retLocation
    End Function

    ''' <summary>
    ''' Return an lat-lon location where origin location is moving at the
    ''' given speed and bearing after 'x' amount minutes.
    ''' </summary>
    ''' <param name="instance">An Object instance of a Class that meets the ILatLon interface</param>
    ''' <param name="speedMPH">Speed of origin location in miles per hour.</param>
    ''' <param name="bearingDegrees">Direction in degrees that the origin location is travelling.</param>
    ''' <param name="minutes">Amount of time in minutes.</param>
    ''' <returns>A LatLon object.</returns>
    Public Shared Function DetermineLocation(instance As ILatLon, speedMPH As Double, bearingDegrees As Double, minutes As Double) As LatLon
        Dim retLocation As LatLon = Nothing
        Try
            If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
            retLocation = Utilities.DetermineLocation(instance.Latitude, instance.Longitude, speedMPH, bearingDegrees, minutes)
        Catch ex As Exception
            Throw
        End Try
        Return retLocation
    End Function

    ''' <summary>
    ''' Return an lat-lon location where origin location is moving at the
    ''' given speed and bearing after 'x' amount minutes.
    ''' </summary>
    ''' <returns>A LatLon object.</returns>
    Public Shared Function DetermineLocation(originLatitudeDegrees As Double, originLongitudeDegrees As Double, speedMPH As Double, bearingDegrees As Double, minutes As Double) As LatLon
        Dim retLocation As LatLon = Nothing
        Try
            If speedMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In MPH", "Must be a positive value.")
            ' Zero or negative time is rejected, so every projected point has moved from the
            ' origin.
            If minutes <= 0 Then Throw New ArgumentException("Must be a positive value.", "Time In Minutes")

            'Miles per Minute * Minutes = Distance traveled
            Dim milesTraveled As Double = (speedMPH / 60) * minutes
            ' Example: 30 mph for 20 minutes is 0.5 miles per minute × 20 = 10 miles.
            retLocation = Utilities.GetDestinationLocation(originLatitudeDegrees, originLongitudeDegrees, bearingDegrees, milesTraveled)
        Catch ex As Exception
            Throw
        End Try
        Return retLocation
    End Function


    ''' <summary>
    ''' Returns a list of TrackingLatLon objects after location is tracked for a certain number
    ''' of minutes at specified increments of minutes.
    ''' </summary>
    ''' <param name="instance">An Object instance of a Class that meets the ILatLon interface.</param>
    ''' <param name="speedMPH">Speed of origin location in miles per hour.</param>
    ''' <param name="bearingDegrees">Direction in degrees that the origin location is travelling.</param>
    ''' <param name="minutesDuration">Number of minutes to track the location for. For example, 60 for 1 hour.</param>
    ''' <param name="increment">Increment of minutes to track the location.
    ''' <para></para>
    ''' Note: This value will change the Count property of the list.
    ''' </param>
    ''' <returns>A List(Of TrackingLatLon) object.</returns>
    Public Shared Function TrackLocations(instance As ILatLon, speedMPH As Double, bearingDegrees As Double, minutesDuration As Integer, increment As Integer) As List(Of TrackingLatLon)
        Dim retList As List(Of TrackingLatLon) = Nothing
        Try
            If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
            retList = Utilities.TrackLocations(instance.Latitude, instance.Longitude, speedMPH, bearingDegrees, minutesDuration, increment)
        Catch ex As Exception
            Throw
        End Try
        Return retList
    End Function


    ''' <summary>
    ''' Returns a list of TrackingLatLon objects after location is tracked for a certain number
    ''' of minutes at specified increments of minutes.
    ''' </summary>
    ''' <param name="originLatitudeDegrees">Original latitude of the first tracking location.</param>
    ''' <param name="originLongitudeDegrees">Original longitude of the first tracking location.</param>
    ''' <param name="speedMPH">Speed of origin location in miles per hour.</param>
    ''' <param name="bearingDegrees">Direction in degrees that the origin location is travelling.</param>
    ''' <param name="minutesDuration">Number of minutes to track the location for. For example, 60 for 1 hour.</param>
    ''' <param name="increment">Increment of minutes to track the location.
    ''' <para></para>
    ''' Note: This value will change the Count property of the list.
    ''' </param>
    ''' <returns>A List(Of TrackingLatLon) object.</returns>
    Public Shared Function TrackLocations(originLatitudeDegrees As Double,
                                          originLongitudeDegrees As Double,
                                          speedMPH As Double,
                                          bearingDegrees As Double,
                                          minutesDuration As Integer,
                                          increment As Integer) As List(Of TrackingLatLon)
        Dim retList As List(Of TrackingLatLon) = Nothing
        Try
            If minutesDuration <= 0 Then Throw New ArgumentOutOfRangeException("Minutes Duration", "Must be a positive value.")
            If increment <= 0 Then Throw New ArgumentOutOfRangeException("Increment", "Must be a positive value.")
            ' Together with the check above, this limits increment to 1 to 60 minutes.
            If increment > 60 Then Throw New ArgumentOutOfRangeException("Increment", "Can be no greater than 60.")

            Dim StartDateTime As DateTime = Now
            Dim NewDateTime As DateTime = Now

            'Divide the duration into increments of 'x' and start tracking each location
            For i As Integer = 1 To minutesDuration Step increment
                NewDateTime = NewDateTime.AddMinutes(increment)

                ' Each point is projected from the original origin using the total elapsed
                ' minutes. Points are not chained from the previous one, so rounding does not
                ' build up along the track.
                Dim newTimeSpan As TimeSpan = NewDateTime - StartDateTime
                Dim nextLoc As LatLon = DetermineLocation(originLatitudeDegrees,
                                                          originLongitudeDegrees,
                                                          speedMPH,
                                                          bearingDegrees,
                                                          newTimeSpan.TotalMinutes)

                ' minutesDuration is at least 1 here, so the loop runs at least once and a
                ' successful call never returns Nothing.
                If retList Is Nothing Then
                    retList = New List(Of TrackingLatLon)
                End If

                ' Timestamps come from the local clock at the moment of the call.
                retList.Add(New TrackingLatLon(nextLoc.Latitude, nextLoc.Longitude, NewDateTime))
            Next
        Catch ex As Exception
            Throw
        End Try
        Return retList
    End Function

    ''' <summary>
    ''' Compute the arc length distance between two locations'
    ''' latitude-longitude.
    ''' </summary>
    ''' <param name="units">Default is DistanceUnits.Miles.</param>
    ''' <returns>A double value.</returns>
    Public Shared Function GetArcLengthDistance(instance1 As ILatLon,
                                                instance2 As ILatLon,
                                                Optional units As DistanceUnits = DistanceUnits.Miles) As Double
        Dim retDistance As Double = -1
        Try
            ' A null instance raises NullReferenceException here, not ArgumentNullException.
            If instance1 Is Nothing Then Throw New NullReferenceException("The first instance cannot be null.")
            If instance2 Is Nothing Then Throw New NullReferenceException("The second instance cannot be null.")
            retDistance = Utilities.GetArcLengthDistance(instance1.Latitude, instance1.Longitude, instance2.Latitude, instance2.Longitude, units)
        Catch ex As Exception
            Throw
        End Try
        Return retDistance
    End Function


    ''' <summary>
    ''' Compute the arc length distance between two locations'
    ''' latitude-longitude.
    ''' </summary>
    ''' <param name="units">Default is DistanceUnits.Miles.</param>
    ''' <returns>A double value.</returns>
    Public Shared Function GetArcLengthDistance(Lat1 As Double,
                                                Lon1 As Double,
                                                Lat2 As Double,
                                                Lon2 As Double,
                                                Optional units As DistanceUnits = DistanceUnits.Miles) As Double
        Dim retValue As Double

        'GC distance = 60 * d * 180 / pi
        'where d = arcos[(sin(lat1) * sin(lat2)) + (cos(lat 1)* cos(lat2) * cos(lon difference))]
        Dim tmpCalcOne As Double = (Math.Sin(DegreesToRadians(Lat1)) * Math.Sin(DegreesToRadians(Lat2)))
        Dim tmpCalcTwo As Double = Math.Cos(DegreesToRadians(Lat1)) * Math.Cos(DegreesToRadians(Lat2)) * Math.Cos(Math.Abs(DegreesToRadians(Lon2) - DegreesToRadians(Lon1)))
        Dim tmpCalc As Double = tmpCalcOne + tmpCalcTwo
        ' The sum is the cosine of the central angle. Rounding can push it just past ±1 for
        ' identical or opposite points. Above 1 the distance is 0; below -1 it is taken as -1,
        ' half the circumference, so Acos below never yields NaN.
        If (tmpCalc > 1) Then
            retValue = 0
        Else
            ' The central angle in radians, from 0 to π.
            tmpCalc = Math.Acos(Math.Max(tmpCalc, -1))

            ' 111.12 km per degree of arc is 60 nautical miles of 1.852 km each. One degree
            ' gives 111.12 km, about 69.05 miles or exactly 60 nautical miles. Kilometers
            ' falls through the Select unchanged.
            retValue = 111.12 * ((tmpCalc / Math.PI) * 180)
            Select Case units
                Case DistanceUnits.Miles
                    retValue = retValue / 1.609344
                Case DistanceUnits.NauticalMiles
                    retValue = retValue / 1.852
            End Select
            retValue = Math.Abs(retValue)
        End If
        Return retValue

    End Function


    ''' <summary>
    ''' Will return a value indicating whether the target point is inside the polygon.
    ''' </summary>
    Friend Shared Function PointIsInPolygon(polygon() As Point, target_point As Point) As Boolean
        Dim retValue As Boolean = False
        Try
            ' Using disposes the path. IsVisible follows the path's fill mode, which is
            ' Alternate for a new GraphicsPath. Under that even-odd rule, overlapping parts of
            ' a self-intersecting polygon count as outside.
            Using gp As New GraphicsPath()
                gp.AddPolygon(polygon)

                retValue = gp.IsVisible(target_point)
            End Using

        Catch ex As Exception
            Throw
        End Try
        Return retValue
    End Function

    Public Shared Function InterpolateValues(A1 As Double, A2 As Double, A3 As Double, B1 As Double, B3 As Double) As Double
        ' Linear interpolation: B2 = B1 + (B3 - B1) × (A2 - A1) / (A3 - A1). Example: A1 = 0,
        ' A2 = 5, A3 = 10, B1 = 100, B3 = 200 gives 150. If A1 equals A3 this divides by zero,
        ' which with Doubles gives infinity or NaN, not an exception.
        Dim B2 As Double = (((B1 - B3) * (A1 - A2) / (A1 - A3)) - B1) * -1
        Return B2
    End Function

#Region "Data Saving and Loading"
    Public Shared Sub SaveBinaryData(ByVal data As Object, ByVal filePath As String)
        Try
            ' FileMode.Create replaces any existing file at filePath.
            Using fs As New IO.FileStream(filePath, IO.FileMode.Create)
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                bf.Serialize(fs, data)
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Shared Function SaveBinaryData(data As Object) As IO.MemoryStream
        Dim ms As IO.MemoryStream = Nothing
        Try
            ms = New IO.MemoryStream
            Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' The stream is left positioned after the written data and is not disposed here,
            ' so the caller owns it.
            bf.Serialize(ms, data)
        Catch ex As Exception
            ms = Nothing
            Throw
        End Try
        Return ms
    End Function

    Public Shared Function LoadBinaryData(ByVal filePath As String) As Object
        Dim retVal As Object = Nothing
        Try
            ' FileMode.Open throws when the file does not exist.
            Using fs As New IO.FileStream(filePath, IO.FileMode.Open)
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                retVal = bf.Deserialize(fs)
            End Using
        Catch ex As Exception
            retVal = Nothing
            Throw
        End Try
        Return retVal
    End Function

    Public Shared Function LoadBinaryData(ByVal ms As IO.MemoryStream) As Object
        Dim retVal As Object = Nothing
        Try
            Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' Deserialization reads from the stream's current position. A stream returned by
            ' SaveBinaryData(data) is left at its end, so set its Position to 0 first.
            retVal = bf.Deserialize(ms)
        Catch ex As Exception
            retVal = Nothing
            Throw
        End Try
        Return retVal
    End Function
#End Region

    Public Shared Function ConvertSecsToString(totalSeconds As Double, showDays As Boolean, showHours As Boolean) As String
        Dim retString As String = ""
        ' Negative values, NaN and infinity fail this test and return "N/A". NaN fails because
        ' any comparison with NaN is false.
        If (totalSeconds >= 0 And totalSeconds <= Double.MaxValue) Then
            Dim time As TimeSpan = TimeSpan.FromSeconds(totalSeconds)

            Dim strDay As String = ""
            Dim strHour As String = ""
            Dim strMin As String = ""
            Dim strSec As String = ""

            ' Example: 90061 seconds gives "1:01:01:01" with days, "25:01:01" with hours only,
            ' and "1501:01" otherwise. Fractions of a second are dropped.
            If showDays = True Then
                ' "f0" prints the day count without padding or decimals. The other fields are
                ' zero-padded to two digits.
                strDay = time.Days.ToString("f0")
                strHour = time.Hours.ToString("00")
                strMin = time.Minutes.ToString("00")
                strSec = time.Seconds.ToString("00")

                retString = String.Format("{0}:{1}:{2}:{3}", strDay, strHour, strMin, strSec)
            Else
                If showHours = True Then
                    ' Days are folded into the leading field when they are not shown
                    ' separately.
                    strHour = ((time.Days * 24) + time.Hours).ToString("00")
                    strMin = time.Minutes.ToString("00")
                    strSec = time.Seconds.ToString("00")

                    retString = String.Format("{0}:{1}:{2}", strHour, strMin, strSec)
                Else
                    strMin = (((time.Days * 24) + time.Hours) * 60 + time.Minutes).ToString("00")
                    strSec = time.Seconds.ToString("00")

                    retString = String.Format("{0}:{1}", strMin, strSec)
                End If
            End If
        Else
            retString = "N/A"
        End If
        Return retString
    End Function

#Region "Static Conversions"
    ''' <summary>
    ''' Convert degrees to radians
    ''' </summary>
    ''' <param name="degrees">Degrees to convert</param>
    ''' <returns>Radians</returns>
    Public Shared Function DegreesToRadians(degrees As Double) As Double
        Return degrees * (Math.PI / 180.0)
    End Function

    ''' <summary>
    ''' Convert radians to degrees
    ''' </summary>
    ''' <param name="radians">Radians to convert</param>
    ''' <returns>Degrees</returns>
    Public Shared Function RadiansToDegrees(radians As Double) As Double
        Return radians * (180.0 / Math.PI)
    End Function

    Public Shared Function MilesToKM(miles As Double) As Double
        Return miles * 1.609344
    End Function

    Public Shared Function KMtoMiles(kilometers As Double) As Double
        Return kilometers / 1.609344
    End Function
#End Region

End Class
