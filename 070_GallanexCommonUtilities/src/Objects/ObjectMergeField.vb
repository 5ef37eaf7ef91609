' Holds one merge field: a value with its name, column name, display name and table name. The
' constructor sets all of these, and matching properties read and write them. Image bytes are a
' separate slot that only the ImageBytes property sets.
Namespace Objects
Public Class ObjectMergeField
    Private _Value As Object
    Private _Name As String
    Private _ColumnName As String
    Private _DisplayName As String
    Private _TableName As String
    ''' <summary>
    ''' This is not a constructor parameter, so it stays Nothing until ImageBytes is assigned.
    ''' </summary>
    Private _ImageBytes As Byte()
    ''' <summary>
    ''' Every argument is stored as given; none is checked for Nothing or empty text.
    ''' </summary>
    Public Sub New(ByVal value As Object, ByVal name As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal TableName As String)
        MyBase.new()
        _Value = value
        _Name = name
        _ColumnName = ColumnName
        _DisplayName = DisplayName
        _TableName = TableName
    End Sub
    ''' <summary>
    ''' Typed Object, so any boxed value or Nothing can be stored, with no conversion on get or set.
    ''' </summary>
    Public Property Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal Value As Object)
            _Value = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored array reference itself, so a caller that changes its elements
    ''' changes what later reads see.
    ''' </summary>
    Public Property ImageBytes() As Byte()
        Get
            Return _ImageBytes
        End Get
        Set(ByVal Value As Byte())
            _ImageBytes = Value
        End Set
    End Property
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal Value As String)
            _ColumnName = Value
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal Value As String)
            _DisplayName = Value
        End Set
    End Property
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property
End Class
End Namespace
