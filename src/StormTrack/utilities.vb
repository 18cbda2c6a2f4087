' Projects a moving storm's future positions on a sphere and writes them out as placefile text.
' Utilities turns a speed, a bearing and a time into a distance, and then into a destination point
' using the great-circle destination formulas. TrackLocations repeats this at fixed minute steps
' from one origin and tags each result with its time as a TrackingLatLon. GetPlaceFileString then
' writes that list, in order, as icon, label and line sections, using values from
' MainMenu.userSettings. Several methods read the current time or position from whichever of
' PSTC_Basic or PSTC_Advanced is visible, checking PSTC_Basic first.
Namespace StormTrack

    ''' <summary>
    ''' Holds coordinates in degrees exactly as given, with no range check or wrapping, and they
    ''' cannot change after construction.
    ''' </summary>
    Public Class LatLon
        Implements ILatLon

        Public Sub New(latitude As Double, longitude As Double)
            _latitude = latitude
            _longitude = longitude
        End Sub

        Private _latitude As Double
        Public ReadOnly Property Latitude As Double Implements ILatLon.Latitude
            Get
                Return _latitude
            End Get
        End Property

        ''' <summary>
        ''' Formats with the fixed-point "f" specifier in the current culture. A place count outside
        ''' 0 to 10 falls back to 6, so 12 gives "f6", and 35.1234567 with 3 places gives "35.123".
        ''' </summary>
        Public ReadOnly Property Latitude_String(Optional decimalPlaces As Integer = 6) As String
            Get
                Dim fString = "f"
                If decimalPlaces < 0 OrElse decimalPlaces > 10 Then decimalPlaces = 6
                fString += decimalPlaces.ToString
                Return _latitude.ToString(fString)
            End Get
        End Property

        Private _longitude As Double
        Public ReadOnly Property Longitude As Double Implements ILatLon.Longitude
            Get
                Return _longitude
            End Get
        End Property

        ''' <summary>
        ''' Follows the same rule as Latitude_String. This getter is the one bound to
        ''' ILatLon.Longitude_String.
        ''' </summary>
        Public ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String Implements ILatLon.Longitude_String
            Get
                Dim fString = "f"
                If decimalPlaces < 0 OrElse decimalPlaces > 10 Then decimalPlaces = 6
                fString += decimalPlaces.ToString
                Return _longitude.ToString(fString)
            End Get
        End Property

        ''' <summary>
        ''' Both values use the default of 6 decimal places and appear on two lines joined by CRLF.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("Destination Latitude: {0}{1}Destination Longitude: {2}", Latitude_String, vbCrLf, Longitude_String)
        End Function

    End Class

    ''' <summary>
    ''' A LatLon plus the time the projected storm is expected at that point; the time is fixed in
    ''' the constructor.
    ''' </summary>
    Public Class TrackingLatLon
        Inherits LatLon

        Public Enum TimeFormat
            UTC
            LocalTime
        End Enum

        ''' <summary>
        ''' Choices for DateTimeOfOccurrence_String. Every value except TwentyFourHourTimeOnly
        ''' follows the current culture's date and time patterns.
        ''' </summary>
        Public Enum DateTimeFormat
            LongDateLongTime
            LongDateShortTime
            ShortDateLongTime
            ShortDateShortTime
            LongDateOnly
            ShortDateOnly
            LongTimeOnly
            ShortTimeOnly
            TwentyFourHourTimeOnly
        End Enum

        ''' <summary>
        ''' Builds three placefile sections from the list, in list order: marker icons, time labels
        ''' and one track line. With a single point the average gap is 0.
        ''' </summary>
        Public Shared Function GetPlaceFileString(tllList As List(Of TrackingLatLon), format As TimeFormat) As String
            Dim sb As New System.Text.StringBuilder
            ' Settings supply the icon folder, the label font and size, the time format string,
            ' and the colour and width of the track line.
            Dim settings As UserSettings = MainMenu.userSettings
            If tllList Is Nothing Then
                Debugger.Break()
                Throw New ArgumentNullException("The collection of TrackingLatLon cannot be null.")
            End If
            If tllList.Count = 0 Then
                Debugger.Break()
                Throw New ArgumentOutOfRangeException("Count", "The collection of TrackingLatLon cannot be empty.")
            End If

            Dim maxIndex = tllList.Count - 1

            Dim timespanMinutesList As New List(Of Integer)
            Dim i, averageMinutesBetweenPoints As Integer
            ' Gaps are taken between neighbouring entries in list order, each rounded to whole
            ' minutes by CInt, so n points give n-1 gaps.
            For i = 0 To maxIndex
                If i > 0 Then
                    Dim ts As TimeSpan = tllList.Item(i).DateTimeOfOccurrence - tllList.Item(i - 1).DateTimeOfOccurrence
                    timespanMinutesList.Add(CInt(ts.TotalMinutes))
                End If
            Next i
            ' A one-point list has no gap, and its average is taken as 0. The Double result is
            ' rounded into an Integer: gaps of 15 and 15 give 15, and gaps of 10 and 15 give 12.5,
            ' which rounds to 12.
            averageMinutesBetweenPoints = timespanMinutesList.DefaultIfEmpty().Average

            With sb
                .AppendLine()
                ' The average gap appears only in these comment lines, for example "; --- BEGIN
                ' 15-MIN POINTS ---".
                .AppendLine(String.Format("; --- BEGIN {0}-MIN POINTS ---", averageMinutesBetweenPoints))
                ' Declares icon file 1 as 25 by 25 icons anchored at 12,12, loaded from
                ' MapMarker.png. The folder is joined directly to the file name, so
                ' getProgramFolder's value has to end with a path separator.
                .AppendLine(String.Concat("IconFile: 1, 25, 25, 12, 12, ", settings.getProgramFolder(), "MapMarker.png"))
                For Each tll As TrackingLatLon In tllList
                    ' Each Icon line refers back to icon file 1 declared above, so the IconFile
                    ' line must stay ahead of these.
                    .AppendLine(String.Format("Icon: {0}, {1}, 0, 1, 1,", tll.Latitude_String, tll.Longitude_String))
                Next
                .AppendLine(String.Format("; --- END {0}-MIN POINTS ---", averageMinutesBetweenPoints))
                .AppendLine(";")
                .AppendLine()
                .AppendLine("; --- BEGIN ETA POINTS ---")
                ' Defines font 1, which each Text line below selects through its third field.
                .AppendLine("Font: 1, " & settings.getTextSize & ", 1, " & settings.getTextFont)
                For Each tll As TrackingLatLon In tllList
                    ' Each label is its own Object block ending in End:, anchored at the point, so
                    ' the 25, -30 offset on the Text line is measured from that point.
                    sb.AppendLine(String.Format("Object: {0}, {1}", tll.Latitude_String, tll.Longitude_String))
                    ' The formatted arrival time is written twice, once as the visible label and
                    ' once as the hover text.
                    sb.AppendLine("Text: 25, -30, 1, " & tll.DateTimeOfOccurrence.ToString(settings.getTimeFormat) & ", Estimated Position @ " & tll.DateTimeOfOccurrence.ToString(settings.getTimeFormat))
                    sb.AppendLine("End:")
                Next
                .AppendLine("; --- END ETA POINTS ---")
                .AppendLine()
                .AppendLine("; --- BEGIN STORM TRACK ---")
                ' The colour and width come from settings, and every coordinate line up to End: is
                ' one vertex of a single line.
                .AppendLine("Color: " & settings.getLineColor)
                .AppendLine("Line: " & settings.getLineWidth & ", 1,")
                ' The visible form's lbl_currentLatLon text is written as the first vertex, so the
                ' track runs from there through the projected points, and that text must already
                ' be in "lat, lon" form. If neither form is visible, the line begins at the first
                ' projected point.
                If PSTC_Basic.Visible = True Then
                    .AppendLine(PSTC_Basic.lbl_currentLatLon.Text)
                ElseIf PSTC_Advanced.Visible = True Then
                    .AppendLine(PSTC_Advanced.lbl_currentLatLon.Text)
                End If
                For Each tll As TrackingLatLon In tllList
                    sb.AppendLine(String.Format("{0}, {1}", tll.Latitude_String, tll.Longitude_String))
                Next
                .AppendLine("End:")
                .AppendLine("; --- END STORM TRACK ---")
            End With

            If sb.Length > 0 Then
                Return sb.ToString 'converts the placefile info to text
            Else
                Return Nothing
            End If

        End Function

        Private _dateTimeOfOccurrence As DateTime
        Public ReadOnly Property DateTimeOfOccurrence As DateTime
            Get
                Return _dateTimeOfOccurrence
            End Get
        End Property

        Public Sub New(latitude As Double, longitude As Double, dt As DateTime)
            MyBase.New(latitude, longitude)
            _dateTimeOfOccurrence = dt
        End Sub

        ''' <summary>
        ''' Case Else returns an empty string for a value outside the enum, such as CType(99,
        ''' DateTimeFormat). TwentyFourHourTimeOnly always uses HH:mm, so 2:05 PM gives "14:05".
        ''' </summary>
        Public ReadOnly Property DateTimeOfOccurrence_String(Optional format As DateTimeFormat = DateTimeFormat.LongDateLongTime) As String
            Get
                Select Case format
                    Case DateTimeFormat.LongDateLongTime
                        Return String.Format("{0} {1}", _dateTimeOfOccurrence.ToLongDateString, _dateTimeOfOccurrence.ToLongTimeString)
                    Case DateTimeFormat.LongDateOnly
                        Return _dateTimeOfOccurrence.ToLongDateString
                    Case DateTimeFormat.LongDateShortTime
                        Return String.Format("{0} {1}", _dateTimeOfOccurrence.ToLongDateString, _dateTimeOfOccurrence.ToShortTimeString)
                    Case DateTimeFormat.LongTimeOnly
                        Return _dateTimeOfOccurrence.ToLongTimeString
                    Case DateTimeFormat.ShortDateLongTime
                        Return String.Format("{0} {1}", _dateTimeOfOccurrence.ToShortDateString, _dateTimeOfOccurrence.ToLongTimeString)
                    Case DateTimeFormat.ShortDateOnly
                        Return _dateTimeOfOccurrence.ToShortDateString
                    Case DateTimeFormat.ShortDateShortTime
                        Return String.Format("{0} {1}", _dateTimeOfOccurrence.ToShortDateString, _dateTimeOfOccurrence.ToShortTimeString)
                    Case DateTimeFormat.ShortTimeOnly
                        Return _dateTimeOfOccurrence.ToShortTimeString
                    Case DateTimeFormat.TwentyFourHourTimeOnly
                        Return _dateTimeOfOccurrence.ToString("HH:mm")
                    Case Else
                        Return String.Empty
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Compares this point's calendar date with a reference time: the visible form's
        ''' lbl_currentTime read through CDate, or the machine clock when neither form is visible. A
        ''' point on the same day shows only the short time, and one on another day adds the long
        ''' date. CDate throws if the label text can't be read as a date.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim CurrentTime As DateTime = Now()
            If PSTC_Basic.Visible = True Then
                CurrentTime = CDate(PSTC_Basic.lbl_currentTime.Text)
            ElseIf PSTC_Advanced.Visible = True Then
                CurrentTime = CDate(PSTC_Advanced.lbl_currentTime.Text)
            End If

            If Me._dateTimeOfOccurrence.Date <> CurrentTime.Date Then
                Return String.Format("At {0} : {1}, {2}", Me.DateTimeOfOccurrence_String(DateTimeFormat.LongDateShortTime), Me.Latitude_String(6), Me.Longitude_String(6))
            Else
                Return String.Format("At {0} : {1}, {2}", Me.DateTimeOfOccurrence_String(DateTimeFormat.ShortTimeOnly), Me.Latitude_String(6), Me.Longitude_String(6))
            End If
        End Function

    End Class

    ''' <summary>
    ''' Holds only Shared methods and an enum, so no instance is needed to call anything here.
    ''' </summary>
    Public NotInheritable Class Utilities

        ''' <summary>
        ''' Any exception, including a null instance, is caught here: a message box is shown and
        ''' Nothing is returned, so callers must check the result.
        ''' </summary>
        Public Shared Function GetDestinationLocation(instance As ILatLon, bearingDegrees As Double, distanceInMiles As Double) As LatLon
            Dim ll As LatLon = Nothing
            Try
                If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
                ll = GetDestinationLocation(instance.Latitude, instance.Longitude, bearingDegrees, distanceInMiles)
            Catch ex As Exception
                MsgBox("Storm Track Error: Destination Location Calculation. #1")
            End Try
            Return ll
        End Function

        ''' <summary>
        ''' Computes the great-circle destination on a sphere of radius 6378.1 km by dividing the
        ''' distance by the radius to get an angle, then applying the standard destination formulas.
        ''' Example: 10 miles is 16.09 km, about 0.002523 radians; with bearing 0 the latitude rises
        ''' by about 0.1446° and the longitude is unchanged. The resulting longitude is not wrapped
        ''' back into ±180.
        ''' </summary>
        Public Shared Function GetDestinationLocation(originLatitudeDegrees As Double, originLongitudeDegrees As Double, bearingDegrees As Double, distanceInMiles As Double) As LatLon
            Dim ll As LatLon = Nothing
            Dim newLat, newLong As Double
            Try
                ' The bearing must be at least 0 and below 360. The distance must be above 0 and
                ' below the sphere's circumference, 2π × 3963.19 ≈ 24,901 miles. Any failure,
                ' these included, shows message #2 and returns Nothing.
                If bearingDegrees < 0 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "Must be a positive value.")
                If bearingDegrees >= 360 Then Throw New ArgumentOutOfRangeException("Bearing Degrees", "Must be less than 360°.")
                If distanceInMiles <= 0 Then Throw New ArgumentOutOfRangeException("Distance In Miles", "Must be a positive value.")
                If distanceInMiles >= (2 * Math.PI * KMtoMiles(6378.1)) Then Throw New ArgumentOutOfRangeException("Distance In Miles", "Not enough frequent flyer miles" & vbCrLf & "Was this a typo?!?")
                ' LATITUDE... 
                Dim originLatitude As Double = DegreesToRadians(originLatitudeDegrees)
                Dim originLongitude As Double = DegreesToRadians(originLongitudeDegrees)
                Dim distanceInKilometers As Double = MilesToKM(distanceInMiles) 'distanceInMiles * KilometersPerMile
                ' Angular distance in radians is arc length over radius; the circumference check
                ' above uses the same 6378.1 km radius.
                Dim angularDistance As Double = distanceInKilometers / 6378.1
                Dim bearingRadians As Double = DegreesToRadians(bearingDegrees)
                newLat = Math.Asin((Math.Sin(originLatitude) * Math.Cos(angularDistance)) + (Math.Cos(originLatitude) * Math.Sin(angularDistance) * Math.Cos(bearingRadians)))
                ' Atan2 keeps the longitude change on the correct side, so a bearing of 270 gives
                ' a negative change and 90 a positive one.
                newLong = originLongitude + Math.Atan2((Math.Sin(bearingRadians) * Math.Sin(angularDistance) * Math.Cos(originLatitude)), (Math.Cos(angularDistance) - (Math.Sin(originLatitude) * Math.Sin(newLat))))
                ll = New LatLon(RadiansToDegrees(newLat), RadiansToDegrees(newLong))
            Catch ex As Exception
                MsgBox("Storm Track Error: Destination Location Calculation. #2")
            End Try
            Return ll
        End Function

        ''' <summary>
        ''' Catches any exception, shows message #3 and returns Nothing.
        ''' </summary>
        Public Shared Function DetermineLocation(instance As ILatLon, speedMPH As Double, bearingDegrees As Double, minutes As Double) As LatLon
            Dim ll As LatLon = Nothing
            Try
                If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
                ll = DetermineLocation(instance.Latitude, instance.Longitude, speedMPH, bearingDegrees, minutes)
            Catch ex As Exception
                MsgBox("Storm Track Error: Destination Location Calculation. #3")
            End Try
            Return ll
        End Function

        ''' <summary>
        ''' Converts speed and time to distance: 30 mph for 20 minutes gives (30 / 60) × 20 = 10
        ''' miles. A non-positive speed or time throws to the caller, but errors inside
        ''' GetDestinationLocation are caught there and come back as Nothing.
        ''' </summary>
        Public Shared Function DetermineLocation(originLatitudeDegrees As Double, originLongitudeDegrees As Double, speedMPH As Double, bearingDegrees As Double, minutes As Double) As LatLon
            Dim ll As LatLon = Nothing
            If speedMPH <= 0 Then Throw New ArgumentOutOfRangeException("Speed In MPH", "Must be a positive value.")
            If minutes <= 0 Then Throw New ArgumentException("Must be a positive value.", "Time In Minutes")
            ll = GetDestinationLocation(originLatitudeDegrees, originLongitudeDegrees, bearingDegrees, ((speedMPH / 60) * minutes)) 'determine distanceInMiles
            Return ll
        End Function

        ''' <summary>
        ''' Catches any exception from the coordinate overload, shows message #5 and returns
        ''' Nothing.
        ''' </summary>
        Public Shared Function TrackLocations(instance As ILatLon, speedMPH As Double, bearingDegrees As Double, minutesDuration As Integer, increment As Integer) As List(Of TrackingLatLon)
            Dim tllList As List(Of TrackingLatLon) = Nothing
            Try
                If instance Is Nothing Then Throw New ArgumentNullException("The instance of the class which" & vbCrLf & "implements ILatLon cannot be null.")
                tllList = TrackLocations(instance.Latitude, instance.Longitude, speedMPH, bearingDegrees, minutesDuration, increment)
            Catch ex As Exception
                MsgBox("Storm Track Error: Destination Location Calculation. #5")
            End Try
            Return tllList
        End Function

        ''' <summary>
        ''' Dates each point from the visible form's lbl_currentTime, or the machine clock, plus a
        ''' multiple of increment minutes. The guards here throw straight to the caller and keep
        ''' increment between 1 and 60.
        ''' </summary>
        Public Shared Function TrackLocations(originLatitudeDegrees As Double, originLongitudeDegrees As Double, speedMPH As Double, bearingDegrees As Double, minutesDuration As Integer, increment As Integer) As List(Of TrackingLatLon)
            Dim tllList As List(Of TrackingLatLon) = Nothing
            Dim ll As LatLon
            If minutesDuration <= 0 Then Throw New ArgumentOutOfRangeException("Minutes Duration", "Must be a positive value.")
            If increment <= 0 Then Throw New ArgumentOutOfRangeException("Increment", "Must be a positive value.")
            If increment > 60 Then Throw New ArgumentOutOfRangeException("Increment", "Can be no greater than 60.")
            Dim originalDT As DateTime = Now()
            Dim newDateTime As DateTime
            If PSTC_Basic.Visible = True Then
                originalDT = CDate(PSTC_Basic.lbl_currentTime.Text)
            ElseIf PSTC_Advanced.Visible = True Then
                originalDT = CDate(PSTC_Advanced.lbl_currentTime.Text)
            End If
            newDateTime = originalDT
            ' The counter runs 1, 1 + increment and so on while it is no more than
            ' minutesDuration. So 60 minutes at 15 gives points at +15, +30, +45 and +60, and 50
            ' minutes at 15 gives the same four points, the last one past the duration.
            For i As Integer = 1 To minutesDuration Step increment
                newDateTime = newDateTime.AddMinutes(increment)
                Dim ts As TimeSpan = newDateTime - originalDT
                ' Each point is projected from the origin using the total elapsed time, not
                ' from the previous point, so rounding errors do not build up along the track.
                ' A heading of 360 (due north) is passed as 0, the form GetDestinationLocation takes.
                ll = DetermineLocation(originLatitudeDegrees, originLongitudeDegrees, speedMPH, bearingDegrees Mod 360, ts.TotalMinutes)
                ' The list is created lazily, but the guards ensure at least one pass through the
                ' loop, so a list with at least one entry is returned.
                If tllList Is Nothing Then tllList = New List(Of TrackingLatLon)
                tllList.Add(New TrackingLatLon(ll.Latitude, ll.Longitude, newDateTime))
            Next i
            Return tllList
        End Function

        ''' <summary>
        ''' In GetArcLengthDistance, Kilometers leaves the computed value unchanged.
        ''' </summary>
        Public Enum DistanceUnits
            Miles
            NauticalMiles
            Kilometers
        End Enum

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns -1 after a message box when either argument is null, so -1 marks failure, while
        ''' real distances are 0 or more.
        ''' </summary>
        Public Shared Function GetArcLengthDistance(instance1 As ILatLon, instance2 As ILatLon, Optional units As DistanceUnits = DistanceUnits.Miles) As Double
            Dim d As Double = -1
            Try
                If instance1 Is Nothing Then Throw New NullReferenceException("The first instance cannot be null.")
                If instance2 Is Nothing Then Throw New NullReferenceException("The second instance cannot be null.")
                d = GetArcLengthDistance(instance1.Latitude, instance1.Longitude, instance2.Latitude, instance2.Longitude, units)
            Catch ex As Exception
                MsgBox("Storm Track Error: Arc Length Calculation.")
            End Try
            Return d
        End Function

        ''' <summary>
        ''' Uses the spherical law of cosines: the cosine of the central angle comes from both
        ''' latitudes and the longitude difference, Acos turns it into an angle, and each degree of
        ''' arc counts as 111.12 km (60 nautical miles of 1.852 km). Example: points one degree of
        ''' latitude apart give 111.12 km, 69.05 miles or 60 nautical miles.
        ''' </summary>
        Public Shared Function GetArcLengthDistance(Lat1 As Double, Lon1 As Double, Lat2 As Double, Lon2 As Double, Optional units As DistanceUnits = DistanceUnits.Miles) As Double
            ' http://www.codeproject.com/Articles/12269/Distance-between-locations-using-latitude-and-long
            Dim theDistance As Double
            Dim theArcLength As Double = (Math.Sin(DegreesToRadians(Lat1)) * Math.Sin(DegreesToRadians(Lat2))) + (Math.Cos(DegreesToRadians(Lat1)) * Math.Cos(DegreesToRadians(Lat2)) * Math.Cos(Math.Abs(DegreesToRadians(Lon2) - DegreesToRadians(Lon1))))
            ' Rounding can push the cosine just past ±1 for identical or opposite points. Above 1
            ' the distance is reported as 0; below -1 it is taken as -1, so Acos never yields NaN.
            If theArcLength > 1.0 Then
                theDistance = 0
            Else
                theArcLength = Math.Acos(Math.Max(theArcLength, -1.0))
                theDistance = 111.12 * (theArcLength / Math.PI * 180)
                Select Case units
                    Case DistanceUnits.Miles
                        theDistance = theDistance / 1.609344
                    Case DistanceUnits.NauticalMiles
                        theDistance = theDistance / 1.852
                End Select
                theDistance = Math.Abs(theDistance)
            End If
            Return theDistance
        End Function

        Public Shared Function DegreesToRadians(degrees As Double) As Double
            Return degrees * (Math.PI / 180.0)
        End Function

        Public Shared Function RadiansToDegrees(radians As Double) As Double
            Return radians * (180.0 / Math.PI)
        End Function

        ''' <summary>
        ''' Uses the exact international mile factor, and KMtoMiles divides by the same constant, so
        ''' converting one way and back returns the input.
        ''' </summary>
        Public Shared Function MilesToKM(miles As Double) As Double
            ' 1 kilometer = ~ 0.6213712 miles
            Return miles * 1.609344 'kilometers per mile
        End Function

        Public Shared Function KMtoMiles(kilometers As Double) As Double
            ' 1 mile = ~ 1.609344 kilometers
            Return kilometers / 1.609344 'miles per kilometer
        End Function

    End Class

End Namespace
