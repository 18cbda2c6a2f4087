' Looks up US locations (zip code, city, state and coordinates) from a location database, either
' by exact zip code or by distance from a given point. Both shared queries call Initialize, which
' fills a fresh list from a saved binary file if one exists. Otherwise it parses the XML database
' and saves the result as that binary file, so later calls skip the XML. Each query reloads the
' whole list, and nothing is kept in memory between calls. Instances are built only inside
' Initialize and expose their coordinates through ILatLon, so they can be passed to
' Utilities.GetArcLengthDistance.
Namespace StormTrackingData

    ''' <summary>
    ''' Marked serializable because Initialize writes and reads the whole list through Utilities'
    ''' binary save and load.
    ''' </summary>
    <Serializable> _
    Public Class USLocations
        Implements ILatLon

        Private _zipCode As String
        Private _cityName As String
        Private _stateFullName As String
        Private _stateInitials As String
        Private _longitude As Double
        Private _latitude As Double

        ''' <summary>
        ''' Private, so instances are only created while Initialize reads the location database.
        ''' </summary>
        Private Sub New(zipCode As String, cityName As String, stateFullName As String, stateInitials As String,
                        latitude As Double, longitude As Double)
            _zipCode = zipCode
            _cityName = cityName
            _stateFullName = stateFullName
            _stateInitials = stateInitials
            _longitude = longitude
            _latitude = latitude
        End Sub

        Public ReadOnly Property CityName As String
            Get
                Return _cityName
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                ' Puts two spaces before the zip code, for example "Denver, Colorado  80202".
                Return String.Format("{0}, {1}  {2}", _cityName, _stateFullName, _zipCode)
            End Get
        End Property

        Public ReadOnly Property Latitude As Double Implements StormTrackingData.ILatLon.Latitude
            Get
                Return _latitude
            End Get
        End Property

        Public ReadOnly Property Latitude_String(Optional decimalPlaces As Integer = 6) As String
            Get
                ' Values outside 0 to 8 fall back to six decimals, so -1 or 9 behave like the
                ' default. With 3, the format is "f3" and 39.7392 prints as "39.739".
                If decimalPlaces < 0 OrElse decimalPlaces > 8 Then
                    decimalPlaces = 6
                End If
                Dim format As String = "f" & decimalPlaces.ToString
                Return _latitude.ToString(format)
            End Get
        End Property

        Public ReadOnly Property Longitude As Double Implements StormTrackingData.ILatLon.Longitude
            Get
                Return _longitude
            End Get
        End Property

        ''' <summary>
        ''' Only the longitude string is part of ILatLon; Latitude_String is a plain member of this
        ''' class.
        ''' </summary>
        Public ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String Implements StormTrackingData.ILatLon.Longitude_String
            Get
                If decimalPlaces < 0 OrElse decimalPlaces > 8 Then
                    decimalPlaces = 6
                End If
                Dim format As String = "f" & decimalPlaces.ToString
                Return _longitude.ToString(format)
            End Get
        End Property

        Public ReadOnly Property StateFullName As String
            Get
                Return _stateFullName
            End Get
        End Property

        Public ReadOnly Property StateInitials As String
            Get
                Return _stateInitials
            End Get
        End Property

        Public ReadOnly Property ZipCode As String
            Get
                Return _zipCode
            End Get
        End Property

        Public Shared Function GetInstance(zipCode As String, Optional throwIfNotFound As Boolean = False) As USLocations
            Dim zc As USLocations = Nothing

            Try
                ' A blank zip code throws whatever throwIfNotFound says.
                If String.IsNullOrWhiteSpace(zipCode) Then
                    Throw New System.ArgumentException("The zip code cannot be null or empty.")
                End If
                Dim zcList As New List(Of USLocations)
                Initialize(zcList)
                If zcList.Count > 0 Then
                    Dim query = From zcTemp In zcList.AsParallel
                                Where zcTemp.ZipCode = zipCode
                    ' Requires exactly one match, so a zip code listed twice counts as not found
                    ' and is thrown only when throwIfNotFound is set.
                    If query.Count = 1 Then
                        zc = query.First
                    ElseIf throwIfNotFound Then
                        Throw New System.ArgumentException("The US Location specified by the stated" & ControlChars.CrLf &
                                                           "zip code was not found in the collection.")
                    End If
                End If
            Catch ex As Exception
                Throw
            End Try

            ' Nothing when the zip code is missing and throwIfNotFound is False, or when the
            ' database loaded no rows.
            Return zc
        End Function
        Public Shared Function GetLocationsWithinStatedDistance(startingLocation As ILatLon, distanceInMiles As Double) As List(Of USLocations)
            Dim locations As List(Of USLocations) = Nothing

            Try
                ' Zero and negative distances are rejected before the database is loaded.
                If distanceInMiles <= 0 Then
                    Throw New System.ArgumentOutOfRangeException("Distance In Miles", "Must be a positive value." & ControlChars.CrLf)
                End If
                Dim allLocations As New List(Of USLocations)
                Initialize(allLocations)
                If allLocations.Count > 0 Then
                    Dim query = From usl In allLocations.AsParallel
                                Where Utilities.GetArcLengthDistance(usl, startingLocation, Utilities.DistanceUnits.Miles) <= distanceInMiles
                    If query.Count > 0 Then
                        locations = query.ToList
                    End If
                End If
            Catch ex As Exception
                Throw
            End Try

            ' Nothing, not an empty list, when no location lies within range.
            Return locations
        End Function
        Public Overrides Function ToString() As String
            Return String.Format("{0} (Latitude: {1} / Longitude: {2})", FullName, Latitude_String, Longitude_String)
        End Function
        Public Overloads Function ToString(prefaceSpaces As Integer) As String
            Dim retBuilder As New System.Text.StringBuilder
            ' Indents outside 0 to 10 become no indent, so 11 or -2 give flush-left lines.
            If prefaceSpaces < 0 OrElse prefaceSpaces > 10 Then prefaceSpaces = 0
            ' Splitting on both CR and LF turns each CrLf into an empty entry, which the Trim test
            ' below drops.
            Dim lines As String() = Me.ToString.Split(ControlChars.CrLf.ToCharArray)
            For Each line In lines
                If line.Trim <> "" Then
                    retBuilder.AppendLine(Space(prefaceSpaces) & line.Trim)
                End If
            Next
            Return retBuilder.ToString
        End Function
        ''' <summary>
        ''' ByRef is needed because the binary branch replaces the caller's list with the
        ''' deserialized one rather than filling it. A Nothing list returns without loading
        ''' anything.
        ''' </summary>
        Private Shared Sub Initialize(ByRef zcList As List(Of USLocations))
            Try
                If zcList Is Nothing Then
                    Exit Sub
                End If
                With zcList
                    .Clear()
                    .TrimExcess()
                End With
                ' The local copy always wins, so the XML database is read only when no saved
                ' file exists yet.
                If My.Computer.FileSystem.FileExists(Utilities.LocationsBinaryFilePath) Then
                    zcList = DirectCast(Utilities.LoadBinaryData(Utilities.LocationsBinaryFilePath), List(Of USLocations))
                Else
                    Dim usTable As XElement = XElement.Load(Utilities.LocationsXmlFilePath)
                    For Each node In usTable.Descendants("Listing")
                        zcList.Add(New USLocations(zipCode:=node...<ZipCode>.Value,
                                                   cityName:=node...<CityName>.Value,
                                                   stateFullName:=node...<StateFullName>.Value,
                                                   stateInitials:=node...<StateInitials>.Value,
                                                   latitude:=Xml.XmlConvert.ToDouble(node...<Latitude>.Value),
                                                   longitude:=Xml.XmlConvert.ToDouble(node...<Longitude>.Value)))
                    Next
                    ' Saving here sends every later call down the binary branch.
                    Utilities.SaveBinaryData(zcList, Utilities.LocationsBinaryFilePath)
                End If
            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Class

End Namespace
