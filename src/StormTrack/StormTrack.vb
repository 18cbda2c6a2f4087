' Declares a latitude/longitude interface twice, once in StormTrack and once in StormTrackingData,
' with identical members, plus a DateTimeFormat enum with nine date and time display choices.
Namespace StormTrack
    Public Interface ILatLon
        ReadOnly Property Latitude As Double

        ReadOnly Property Longitude As Double

        ''' <summary>
        ''' The longitude text takes an optional decimal-place count that defaults to 6.
        ''' </summary>
        ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String

    End Interface
End Namespace

Namespace StormTrackingData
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

    Public Interface ILatLon
        ReadOnly Property Latitude As Double

        ReadOnly Property Longitude As Double

        ReadOnly Property Longitude_String(Optional decimalPlaces As Integer = 6) As String

    End Interface
End Namespace
