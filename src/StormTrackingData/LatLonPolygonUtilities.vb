' Represents latitude/longitude points and simple polygons built from them, and answers whether a
' point lies inside a polygon. LatLonPoint keeps its degrees and also an integer Drawing.Point
' scaled by 100,000, and the containment test works on that scaled form. A LatLonPolygon starts
' with one vertex and grows through the Shared AddVertex overloads, which reject exact duplicates.
' PointIsInPolygon needs at least three vertices before it passes the scaled vertex array and
' point to Utilities.PointIsInPolygon.
Namespace StormTrackingData

    ''' <summary>
    ''' Behaves like StormTrack.LatLon: coordinates are stored as given, and the string forms accept
    ''' 0 to 10 decimal places.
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

        Public ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String Implements ILatLon.Longitude_String
            Get
                Dim fString = "f"
                If decimalPlaces < 0 OrElse decimalPlaces > 10 Then decimalPlaces = 6
                fString += decimalPlaces.ToString
                Return _longitude.ToString(fString)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return String.Format("Destination Latitude: {0}{1}Destination Longitude: {2}", Latitude_String, vbCrLf, Longitude_String)
        End Function

    End Class

    ''' <summary>
    ''' A value type, so each copy is independent. The scaled point is computed once in a
    ''' constructor and never refreshed, and a default LatLonPoint has every member at zero.
    ''' </summary>
    Public Structure LatLonPoint
        Implements ILatLon

        ''' <summary>
        ''' ll must not be Nothing, because its coordinates are read directly.
        ''' </summary>
        Public Sub New(ll As LatLon)
            _latitude = ll.Latitude
            _longitude = ll.Longitude
            ' X holds latitude and Y longitude, each multiplied by 100,000 and converted to
            ' Integer by rounding: 35.123456 gives 3512345.6, stored as 3512346. Points closer
            ' than about 0.00001° can therefore map to the same Drawing.Point.
            _latitudeLongitudePoint = New Drawing.Point(_latitude * 10 ^ 5, _longitude * 10 ^ 5)
        End Sub

        Public Sub New(latitude As Double, longitude As Double)
            _latitude = latitude
            _longitude = longitude
            _latitudeLongitudePoint = New Drawing.Point(_latitude * 10 ^ 5, _longitude * 10 ^ 5)
        End Sub

        Private _latitude As Double
        Public ReadOnly Property Latitude As Double Implements ILatLon.Latitude
            Get
                Return _latitude
            End Get
        End Property

        Public ReadOnly Property Latitude_String(Optional decimalPlaces As Integer = 6) As String
            Get
                ' Allows 0 to 8 places, fewer than LatLon's 0 to 10, so 9 falls back to 6.
                If decimalPlaces < 0 OrElse decimalPlaces > 8 Then decimalPlaces = 6
                Dim fString As String = "f" & decimalPlaces.ToString
                Return _latitude.ToString(fString)
            End Get
        End Property

        Private _latitudeLongitudePoint As Drawing.Point
        Public ReadOnly Property LatitudeLongitudePoint As Drawing.Point
            Get
                Return _latitudeLongitudePoint
            End Get
        End Property

        Private _longitude As Double
        Public ReadOnly Property Longitude As Double Implements ILatLon.Longitude
            Get
                Return _longitude
            End Get
        End Property

        Public ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String Implements ILatLon.Longitude_String
            Get
                If decimalPlaces < 0 OrElse decimalPlaces > 8 Then decimalPlaces = 6
                Dim fString As String = "f" & decimalPlaces.ToString
                Return _longitude.ToString(fString)
            End Get
        End Property

    End Structure

    ''' <summary>
    ''' Vertices are held in insertion order. The constructor supplies the first vertex, and
    ''' AddVertex appends the rest. Each polygon keeps its own vertices.
    ''' </summary>
    Public Class LatLonPolygon

        ''' <summary>
        ''' location must not be Nothing, since the LatLonPoint constructor reads its coordinates.
        ''' </summary>
        Public Sub New(location As LatLon)
            _polygon = {New LatLonPoint(location)}
        End Sub

        Private _polygon() As LatLonPoint
        ''' <summary>
        ''' Returns the current array itself. AddVertex swaps in a new array, so an array taken
        ''' earlier does not show vertices added later.
        ''' </summary>
        Public ReadOnly Property Polygon As LatLonPoint()
            Get
                Return _polygon
            End Get
        End Property

        ''' <summary>
        ''' The duplicate check compares both coordinates for exact Double equality, so 35.0 and
        ''' 35.0000001 count as distinct vertices. The existing array is copied into a list, the new
        ''' vertex is appended, and a new array is stored, so each call costs time proportional to
        ''' the vertex count. Catch followed by Throw passes every exception on unchanged.
        ''' </summary>
        Public Shared Sub AddVertex(ByRef llp As LatLonPolygon, location As LatLonPoint)
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                Dim llpExists = From llPoint As LatLonPoint In llp._polygon
                                Where llPoint.Latitude = location.Latitude AndAlso llPoint.Longitude = location.Longitude
                If llpExists.Count <> 0 Then Throw New ArgumentException("This LatLonPoint is already defined" & vbCrLf & "in this instance of LatLonPolygon.")
                Dim polygonList As New List(Of LatLonPoint)
                For Each llPoint As LatLonPoint In llp._polygon
                    polygonList.Add(llPoint)
                Next llPoint
                polygonList.Add(location)
                llp._polygon = polygonList.ToArray
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Works like the LatLonPoint overload, but also rejects a null location and compares the
        ''' LatLon's raw degrees before wrapping it in a LatLonPoint.
        ''' </summary>
        Public Shared Sub AddVertex(ByRef llp As LatLonPolygon, location As LatLon)
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                If location Is Nothing Then Throw New ArgumentNullException("The location LatLon cannot be null.")
                Dim llpExists = From llPoint As LatLonPoint In llp._polygon
                                Where llPoint.Latitude = location.Latitude AndAlso llPoint.Longitude = location.Longitude
                If llpExists.Count <> 0 Then Throw New ArgumentException("This LatLonPoint is already defined" & vbCrLf & "in this instance of LatLonPolygon.")
                Dim polygonList As New List(Of LatLonPoint)
                For Each llPoint As LatLonPoint In llp._polygon
                    polygonList.Add(llPoint)
                Next llPoint
                polygonList.Add(New LatLonPoint(location))
                llp._polygon = polygonList.ToArray
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Takes raw degrees and runs the duplicate test on them before a LatLonPoint is built.
        ''' </summary>
        Public Shared Sub AddVertex(ByRef llp As LatLonPolygon, locationLatitude As Double, locationLongitude As Double)
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                Dim llpExists = From llPoint As LatLonPoint In llp._polygon
                                Where llPoint.Latitude = locationLatitude AndAlso llPoint.Longitude = locationLongitude
                If llpExists.Count <> 0 Then Throw New ArgumentException("This LatLonPoint is already defined" & vbCrLf & "in this instance of LatLonPolygon.")
                Dim polygonList As New List(Of LatLonPoint)
                For Each llPoint As LatLonPoint In llp._polygon
                    polygonList.Add(llPoint)
                Next llPoint
                polygonList.Add(New LatLonPoint(locationLatitude, locationLongitude))
                llp._polygon = polygonList.ToArray
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Matches the signature of the first PointIsInPolygon overload, so that overload can be
        ''' bound to this delegate.
        ''' </summary>
        Public Delegate Function PointIsInPolygonDelegate(llp As LatLonPolygon, location As LatLonPoint) As Boolean

        ''' <summary>
        ''' Needs at least three vertices. The polygon and the point are both compared in the scaled
        ''' integer form, so the test works at about 0.00001° resolution, with X as latitude and Y
        ''' as longitude. A default LatLonPoint passed as location is tested at 0,0.
        ''' </summary>
        Public Shared Function PointIsInPolygon(llp As LatLonPolygon, location As LatLonPoint) As Boolean
            Dim pointInPolygon As Boolean = False
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                If llp.Polygon.Length < 3 Then Throw New ArgumentException("This instance of LatLonPolygon is not correctly formed.")
                Dim pointList As New List(Of Drawing.Point)
                For Each llPoint As LatLonPoint In llp.Polygon
                    pointList.Add(llPoint.LatitudeLongitudePoint)
                Next llPoint
                pointInPolygon = Utilities.PointIsInPolygon(pointList.ToArray, location.LatitudeLongitudePoint)
            Catch ex As Exception
                Throw
            End Try
            Return pointInPolygon
        End Function

        ''' <summary>
        ''' The vertex count is checked before location, so a polygon with too few vertices is
        ''' reported even when location is also Nothing. Wrapping location in a LatLonPoint gives it
        ''' the same scaled form as the vertices.
        ''' </summary>
        Public Shared Function PointIsInPolygon(llp As LatLonPolygon, location As LatLon) As Boolean
            Dim pointInPolygon As Boolean = False
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                If llp.Polygon.Length < 3 Then Throw New ArgumentException("This instance of LatLonPolygon is not correctly formed.")
                If location Is Nothing Then Throw New ArgumentNullException("The location LatLon cannot be null.")
                Dim pointList As New List(Of Drawing.Point)
                For Each llPoint As LatLonPoint In llp.Polygon
                    pointList.Add(llPoint.LatitudeLongitudePoint)
                Next llPoint
                pointInPolygon = Utilities.PointIsInPolygon(pointList.ToArray, New LatLonPoint(location).LatitudeLongitudePoint)
            Catch ex As Exception
                Throw
            End Try
            Return pointInPolygon
        End Function

        ''' <summary>
        ''' Builds the scaled point from raw degrees through the same LatLonPoint constructor, so it
        ''' is rounded exactly as the vertices were.
        ''' </summary>
        Public Shared Function PointIsInPolygon(llp As LatLonPolygon, locationLatitude As Double, locationLongitude As Double) As Boolean
            Dim pointInPolygon As Boolean = False
            Try
                If llp Is Nothing Then Throw New ArgumentNullException("The instance of LatLonPolygon cannot be null.")
                If llp.Polygon.Length < 3 Then Throw New ArgumentException("This instance of LatLonPolygon is not correctly formed.")
                Dim pointList As New List(Of Drawing.Point)
                For Each llPoint As LatLonPoint In llp.Polygon
                    pointList.Add(llPoint.LatitudeLongitudePoint)
                Next llPoint
                pointInPolygon = Utilities.PointIsInPolygon(pointList.ToArray, New LatLonPoint(locationLatitude, locationLongitude).LatitudeLongitudePoint)
            Catch ex As Exception
                Throw
            End Try
            Return pointInPolygon
        End Function

    End Class

End Namespace
