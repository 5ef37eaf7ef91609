' Holds one merge field: a value with its name, column, display and table names, plus optional
' image bytes. Every part can be read and replaced through its own property.
Namespace Objects

    ''' <summary>
    ''' Object to hold Name - Value pairs.
    ''' </summary>
    Public Class ObjectMergeField

        ''' <summary>
        ''' Sets every field except ImageBytes, which stays Nothing until it is assigned through its
        ''' property.
        ''' </summary>
        Public Sub New(ByVal value As Object, ByVal name As String,
                       ByVal ColumnName As String, ByVal DisplayName As String, ByVal TableName As String)
            _Value = value
            _Name = name
            _ColumnName = ColumnName
            _DisplayName = DisplayName
            _TableName = TableName
        End Sub

        Private _Value As Object
        ''' <summary>
        ''' Value is an Object, so it can hold any type, including Nothing; callers cast it back as
        ''' needed.
        ''' </summary>
        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal value As Object)
                _Value = value
            End Set
        End Property

        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

        Private _ImageBytes As Byte()
        Public Property ImageBytes() As Byte()
            Get
                Return _ImageBytes
            End Get
            Set(ByVal value As Byte())
                _ImageBytes = value
            End Set
        End Property

        Private _ColumnName As String
        Public Property ColumnName() As String
            Get
                Return _ColumnName
            End Get
            Set(ByVal value As String)
                _ColumnName = value
            End Set
        End Property

        Private _DisplayName As String
        Public Property DisplayName() As String
            Get
                Return _DisplayName
            End Get
            Set(ByVal value As String)
                _DisplayName = value
            End Set
        End Property

        Private _TableName As String
        Public Property TableName() As String
            Get
                Return _TableName
            End Get
            Set(ByVal value As String)
                _TableName = value
            End Set
        End Property

    End Class
End Namespace
