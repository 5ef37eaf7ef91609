''' <summary>
''' Converts geographic coordinates to miles. An instance method scales a constant miles-per-degree
''' figure by the cosine of a latitude. A shared method computes the great-circle distance between
''' two longitude/latitude pairs with the haversine formula, using Radians for its degree-to-radian
''' conversions.
''' </summary>
Public Class DistanceAlgorithm
    Private Const MilesPerDegLat As Double = 69.04
    Private Const EarthRadiusMiles As Double = 3963.1676
    Private Const PIx As Double = 3.14159265358979
    Private Const RADIO As Double = 6378.16

    Private Shared PiDiv180 As Double = 0.017453292519943295
    ''' <summary>
    ''' Latitude is in degrees. At 60 the cosine is 0.5, giving 69.04 * 0.5 = 34.52; at 0 the full
    ''' 69.04 comes back.
    ''' </summary>
    Public Function GetMilesPerDegree(ByVal Latitude As Double) As Double
        Return MilesPerDegLat * Math.Cos(Latitude * PiDiv180)
    End Function

    Public Function M2LONG(ByVal m As Object, ByVal l As Object)

    End Function

    Public Function M2LAT(ByVal m As Object)
        Return m / 69.17097222222222
    End Function

    Public Shared Function Radians(ByVal x As Double) As Double
        Return x * PIx / 180
    End Function

    'Function accepts longitudes and latitudes of two locations,
    'Returns distance between those places in miles.
    Public Shared Function DistanceBetweenPlaces( _
        ByVal lon1 As Double, _
        ByVal lat1 As Double, _
        ByVal lon2 As Double, _
        ByVal lat2 As Double _
        ) As Double
        Dim dDistance As Double 'Distance function returns
        Dim dLat As Double 'temporary for latitude
        Dim dLon As Double 'temporary for longitude
        Dim a As Double
        Dim c As Double

        ' Arguments are longitude first. Only the differences are converted here; the absolute
        ' latitudes are converted separately for the cosine terms below.
        dLon = Radians(lon2 - lon1)
        dLat = Radians(lat2 - lat1)

        a = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) + _
            Math.Cos(Radians(lat1)) * Math.Cos(Radians(lat2)) * _
            (Math.Sin(dLon / 2) * Math.Sin(dLon / 2))
        ' Atan2 of sqrt(a) and sqrt(1 - a) gives the central angle. For identical points a is 0,
        ' so c and the returned distance are both 0.
        c = 2 * Math.Atan2(Math.Sqrt(a), Math.Sqrt(1 - a))
        dDistance = c * RADIO * 0.621370

        Return dDistance
    End Function
End Class
