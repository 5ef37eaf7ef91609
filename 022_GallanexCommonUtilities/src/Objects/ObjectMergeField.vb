' Holds one field's value with its name, column name, display name and table name, all given to
' the constructor, plus image bytes that are set afterwards through ImageBytes. Every property is
' a plain read/write wrapper over its backing field with no checks, so any value, Nothing
' included, is stored as given.
Namespace Objects
Public Class ObjectMergeField


#Region " Constructors "

    ''' <summary>
    ''' Takes every field except the image bytes, which stay Nothing until ImageBytes is set.
    ''' </summary>
    Public Sub New(ByVal value As Object, ByVal name As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal TableName As String)

        _Value = value
        _Name = name
        _ColumnName = ColumnName
        _DisplayName = DisplayName
        _TableName = TableName
    End Sub

#End Region

#Region " Fields and Properties "

   

    Private _Value As Object
    Public Property Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal Value As Object)
            _Value = Value
        End Set
    End Property

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    ''' <summary>
    ''' The only field the constructor leaves unset.
    ''' </summary>
    Private _ImageBytes As Byte()
    Public Property ImageBytes() As Byte()
        Get
            Return _ImageBytes
        End Get
        Set(ByVal Value As Byte())
            _ImageBytes = Value
        End Set
    End Property

    Private _ColumnName As String
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal Value As String)
            _ColumnName = Value
        End Set
    End Property

    Private _DisplayName As String
    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal Value As String)
            _DisplayName = Value
        End Set
    End Property

    Private _TableName As String
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal Value As String)
            _TableName = Value
        End Set
    End Property

#End Region

End Class
End Namespace
