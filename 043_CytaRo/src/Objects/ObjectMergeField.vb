' Carries one merge field: a value, a label, the column and display names, an optional alias, a
' table name and optional image bytes. GetMergeFields fills every field except the image through
' the constructor, passing the column name as both the value and ColumnName. Each member is a
' plain read-write property over its backing field, with no checks.
Option Explicit On

Namespace Objects
Public Class ObjectMergeField
        ''' <summary>
        ''' The String.Empty defaults are replaced by whatever the constructor receives, so
        ''' AliasName can be Nothing when the source row has no function column.
        ''' </summary>
        Private _Value As Object = Nothing
        Private _Name As String = String.Empty
        Private _ColumnName As String = String.Empty
        Private _DisplayName As String = String.Empty
        Private _AliasName As String = String.Empty
        Private _TableName As String = String.Empty
        ''' <summary>
        ''' The constructor does not set the image bytes, so they stay Nothing until the ImageBytes
        ''' property is assigned.
        ''' </summary>
        Private _ImageBytes() As Byte
        Public Sub New(ByVal value As Object, ByVal name As String, _
                   ByVal ColumnName As String, ByVal DisplayName As String, _
                   ByVal AliasName As String, ByVal TableName As String)
            _Value = value
            _Name = name
            _ColumnName = ColumnName
            _DisplayName = DisplayName
            _AliasName = AliasName
            _TableName = TableName

        End Sub

        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal value As Object)
                _Value = value
            End Set
        End Property

        ''' <summary>
        ''' Name is the label shown to users, e.g. "MY:First Name [CONTACT.FIRSTNAME]", while
        ''' DisplayName holds only the plain display name.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property

    Public Property ImageBytes() As Byte()
        Get
            Return _ImageBytes
        End Get
        Set(ByVal value As Byte())
            _ImageBytes = value
        End Set
    End Property
   
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal value As String)
            _ColumnName = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
        End Set
    End Property

    Public Property AliasName() As String
        Get
            Return _AliasName
        End Get
        Set(ByVal value As String)
            _AliasName = value
        End Set
    End Property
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
