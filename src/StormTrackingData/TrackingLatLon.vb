' Holds a LatLon together with the moment it was observed. The timestamp is fixed at construction
' and exposed both raw and as formatted text. The string property maps each DateTimeFormat choice
' to the matching long or short date and time strings. ToString uses that property together with
' the base class's Latitude_String and Longitude_String to build a short summary.
Namespace StormTrackingData
    Public Class TrackingLatLon : Inherits LatLon

        ''' <summary>
        ''' Assigned only in the constructor and exposed without a setter, so the timestamp stays
        ''' fixed for the object's lifetime.
        ''' </summary>
        Private _dateTimeOfOccurrence As DateTime
#Region "Constructor"
        Public Sub New(latitude As Double, longitude As Double, dt As DateTime)
            MyBase.New(latitude, longitude)

            Me._dateTimeOfOccurrence = dt
        End Sub
#End Region
#Region "Properties"
        Public ReadOnly Property DateTimeOfOccurrence As DateTime
            Get
                Return Me._dateTimeOfOccurrence
            End Get
        End Property

        ''' <summary>
        ''' Returns the DateTimeOfOccurence as a string with the specified DateTimeFormat format
        ''' </summary>
        ''' <param name="format">Default value is DateTimeFormat.LongDateLongTime. A member of the DateTimeFormat enumerator.</param>
        ''' <value>Read-only.</value>
        ''' <returns>A String.</returns>
        Public ReadOnly Property DateTimeOfOccurrence_String(Optional format As DateTimeFormat = DateTimeFormat.LongDateLongTime) As String
            Get
                ' The combined cases join the date part and the time part with a single space. The
                ' Long and Short strings follow the current culture's patterns.
                Select Case format
                    Case DateTimeFormat.LongDateLongTime
                        Return String.Format("{0} {1}", Me._dateTimeOfOccurrence.ToLongDateString, Me._dateTimeOfOccurrence.ToLongTimeString)
                    Case DateTimeFormat.LongDateOnly
                        Return Me._dateTimeOfOccurrence.ToLongDateString
                    Case DateTimeFormat.LongDateShortTime
                        Return String.Format("{0} {1}", Me._dateTimeOfOccurrence.ToLongDateString, Me._dateTimeOfOccurrence.ToShortTimeString)
                    Case DateTimeFormat.LongTimeOnly
                        Return Me._dateTimeOfOccurrence.ToLongTimeString
                    Case DateTimeFormat.ShortDateLongTime
                        Return String.Format("{0} {1}", Me._dateTimeOfOccurrence.ToShortDateString, Me._dateTimeOfOccurrence.ToLongTimeString)
                    Case DateTimeFormat.ShortDateOnly
                        Return Me._dateTimeOfOccurrence.ToShortDateString
                    Case DateTimeFormat.ShortDateShortTime
                        Return String.Format("{0} {1}", Me._dateTimeOfOccurrence.ToShortDateString, Me._dateTimeOfOccurrence.ToShortTimeString)
                    Case DateTimeFormat.ShortTimeOnly
                        Return Me._dateTimeOfOccurrence.ToShortTimeString
                    Case DateTimeFormat.TwentyFourHourTimeOnly
                        ' "HH" is the 24-hour clock with a leading zero, so 2:05 PM gives "14:05"
                        ' whatever the culture's AM/PM settings.
                        Return Me._dateTimeOfOccurrence.ToString("HH:mm")
                    Case Else
                        ' A value outside the listed members, such as an integer cast to the enum,
                        ' yields an empty string instead of throwing.
                        Return String.Empty
                End Select
            End Get
        End Property
#End Region
        ''' <summary>
        ''' Returns a more abbreviated, user friendly string version of this Class
        ''' </summary>
        Public Overrides Function ToString() As String
            ' Compares calendar days against the local clock. An occurrence on any other day shows
            ' the long date and short time, while one from today shows only the short time.
            If Me._dateTimeOfOccurrence.Date <> Now.Date Then
                Return String.Format("At {0} : {1}, {2}", Me.DateTimeOfOccurrence_String(DateTimeFormat.LongDateShortTime), Me.Latitude_String, Me.Longitude_String)
            Else
                Return String.Format("At {0} : {1}, {2}", Me.DateTimeOfOccurrence_String(DateTimeFormat.ShortTimeOnly), Me.Latitude_String, Me.Longitude_String)
            End If
        End Function

#Region "Enumerators"
        Public Enum TimeFormat
            UTC
            LocalTime
        End Enum
#End Region
    End Class
End Namespace
