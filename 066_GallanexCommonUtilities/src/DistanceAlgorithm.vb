Public Class DistanceAlgorithm
    ' The following functions perform various conversions to and from some very
    ' useful degree-related units. Here is a brief summary of some of the more
    ' obscure units used here:
    '
    ' degrees:		The usual units for latitude and longitude.
    ' radians:		Another unit for latitude and longitude. Since the circumference
    ' of the Earth is 2 * Pi * R, there are 2 * Pi radians in 360 degrees. And
    ' thus each radian corresponds to 360/(2*Pi) or 57.3 degrees.
    ' sphere units:	Using radians for lat/lon tends to make the math difficult.
    ' Thus another very useful unit is the distance along a great circle on a
    ' sphere with a radius of one. This is like a "unit circle" for a trigonometric
    ' function. Consequently, there are 2*Pi "sphere units" in the circumference
    ' of a sphere of any radius. Probably the handiest thing about sphere units
    ' is this: The distance in sphere units between two points on a sphere is GIVEN
    ' BY THE ANGLE BETWEEN THE TWO POINTS AS VIEWED FROM THE CENTER OF THE EARTH!
    Const MilesPerDegLat As Double = 69.04
    Const EarthRadiusMiles As Double = 3963.1676
    Const PIx As Double = 3.14159265358979
    Const RADIO As Double = 6378.16

    ' The length of a degree of longitude (or the distance between two adjacent
    ' North/South lines) also varies depending on how far you are from the equator.
    ' Note that the formula below uses Cos of the latitude which is given in degrees.
    ' Since VB requires angles in radians, we need the factor at the beginning to convert
    ' to degrees, which PiDiv180 (= 0.0174...) takes care of.
    Private Shared PiDiv180 As Double = Math.PI / 180.0R

    ''' <summary>
    ''' Miles in one degree of longitude at this latitude in degrees: 69.04 at the equator,
    ''' 34.52 at 60 degrees.
    ''' </summary>
    Public Function GetMilesPerDegree(ByVal Latitude As Double) As Double
        GetMilesPerDegree = (MilesPerDegLat * Math.Cos(Latitude * PiDiv180))
    End Function

    Public Function M2LONG(ByVal m As Object, ByVal l As Object) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts miles to degrees of latitude; the division is late-bound, so m must convert to
    ''' a number.
    ''' </summary>
    Public Function M2LAT(ByVal m As Object) As Object
        Return m / 69.17097222222222
    End Function

    Public Shared Function Radians(ByVal x As Double) As Double
        Radians = x * PIx / 180
    End Function

    ''' <summary>
    ''' Haversine distance in miles. Longitude comes before latitude in each pair, both in
    ''' degrees.
    ''' </summary>
    Public Shared Function DistanceBetweenPlaces(ByVal lon1 As Double, ByVal lat1 As Double, ByVal lon2 As Double, ByVal lat2 As Double) As Double
        Dim dLon As Double = Radians(lon2 - lon1)
        Dim dLat As Double = Radians(lat2 - lat1)

        Dim iA As Double = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) + Math.Cos(Radians(lat1)) * Math.Cos(Radians(lat2)) * (Math.Sin(dLon / 2) * Math.Sin(dLon / 2))
        ' iC is the central angle in radians, which is the distance in sphere units described
        ' above.
        Dim iC As Double = 2 * Math.Atan2(Math.Sqrt(iA), Math.Sqrt(1 - iA))

        ' 6378.16 km radius times 0.62137 miles per km, about 3963.2 miles per radian.
        Return (iC * RADIO * 0.62137)


    End Function

End Class
