''' <summary>
''' Carries a group of values between callers as one object: two latitude bounds, two longitude
''' bounds, a request number, an entity's Guid and position, a distance step with its unit, a file
''' name and an on/off flag. Each property is a plain get/set over its own private field. There is
''' no validation, event or rule linking one field to another, so callers must set every value they
''' need before passing the object on. Numbers left unset read as zero, the Guid as Guid.Empty and
''' the flag as False.
''' </summary>
Public Class BackgroundGeoCodeArgs


    Private _fromLat As Double
    Private _toLat As Double
    Private _fromLong As Double
    Private _toLong As Double
    Private _requestId As Integer

    Private _currentEntityId As Guid
    Private _currentLatitude As Double
    Private _currentLongitude As Double
    Private _distanceIncrement As Integer
    Private _distanceUnit As Common.Utilities.GallanexEnumorators.DistanceUnit
    ''' <summary>
    ''' Starting at String.Empty means the getter returns an empty string rather than Nothing until
    ''' a value is set, although the setter will still store Nothing if given it.
    ''' </summary>
    Private _radiusQueryFileName As String = String.Empty
    Private _radiusFilterOn As Boolean

    ''' <summary>
    ''' The bounds are stored exactly as given, so nothing makes fromLat come out less than or equal
    ''' to toLat or keeps values within any range.
    ''' </summary>
    Property fromLat() As Double
        Get
            Return _fromLat
        End Get
        Set(ByVal value As Double)
            _fromLat = value
        End Set
    End Property

    Property toLat() As Double
        Get
            Return _toLat
        End Get
        Set(ByVal value As Double)
            _toLat = value
        End Set
    End Property

    Property fromLong() As Double
        Get
            Return _fromLong
        End Get
        Set(ByVal value As Double)
            _fromLong = value
        End Set
    End Property

    Property toLong() As Double
        Get
            Return _toLong
        End Get
        Set(ByVal value As Double)
            _toLong = value
        End Set
    End Property


    ''' <summary>
    ''' Reads as 0 until assigned, so a request that never set it cannot be told apart from request
    ''' 0.
    ''' </summary>
    Property RequestId() As Integer
        Get
            Return _requestId
        End Get
        Set(ByVal value As Integer)
            _requestId = value
        End Set
    End Property


    Property CurrentEntityId() As Guid
        Get
            Return _currentEntityId
        End Get
        Set(ByVal value As Guid)
            _currentEntityId = value
        End Set
    End Property

    Property CurrentLatitude() As Double
        Get
            Return _currentLatitude
        End Get
        Set(ByVal value As Double)
            _currentLatitude = value
        End Set
    End Property

    Property CurrentLongitude() As Double
        Get
            Return _currentLongitude
        End Get
        Set(ByVal value As Double)
            _currentLongitude = value
        End Set
    End Property


    ''' <summary>
    ''' Being Integer, a step such as 2.5 cannot be held here, and negative values are accepted
    ''' unchanged.
    ''' </summary>
    Property DistanceIncrement() As Integer
        Get
            Return _distanceIncrement
        End Get
        Set(ByVal value As Integer)
            _distanceIncrement = value
        End Set
    End Property

    Property DistanceUnit() As Common.Utilities.GallanexEnumorators.DistanceUnit
        Get
            Return _distanceUnit
        End Get
        Set(ByVal value As Common.Utilities.GallanexEnumorators.DistanceUnit)
            _distanceUnit = value
        End Set
    End Property
    Property RadiusQueryFileName() As String
        Get
            Return _radiusQueryFileName
        End Get
        Set(ByVal value As String)
            _radiusQueryFileName = value
        End Set
    End Property

    Property RadiusFilterOn() As Boolean
        Get
            Return _radiusFilterOn
        End Get
        Set(ByVal value As Boolean)
            _radiusFilterOn = value
        End Set
    End Property

End Class
