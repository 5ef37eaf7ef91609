' Holds one merge field as a plain mutable record. The constructor fills six fields at once. Each
' property then reads or replaces its own backing field with no checks and no link to the others,
' so callers keep Name, ColumnName, DisplayName, AliasName and TableName consistent themselves.
Namespace Objects
    ''' <summary>
    ''' One mail-merge field entry. GetNotesMergeFields fills Value with the column name and Name
    ''' with the text shown in lists.
    ''' </summary>
    Public Class ObjectMergeField
        ''' <summary>
        ''' Typed as Object, so readers must cast it to the type they expect; Nothing is stored as
        ''' given.
        ''' </summary>
        Private _Value As Object = Nothing
        Private _Name As String = String.Empty
        Private _ColumnName As String = String.Empty
        Private _DisplayName As String = String.Empty
        Private _AliasName As String = String.Empty
        Private _TableName As String = String.Empty
        ''' <summary>
        ''' ImageBytes is not set by the constructor and stays Nothing until assigned.
        ''' </summary>
        Private _ImageBytes() As Byte

        ''' <summary>
        ''' Arguments are stored as passed, so a Nothing string replaces the String.Empty default.
        ''' The last four parameters are all String, so swapping two of them still compiles and
        ''' silently mislabels the field.
        ''' </summary>
        Public Sub New(ByVal value As Object, ByVal name As String, ByVal ColumnName As String, ByVal DisplayName As String, _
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
            Set(ByVal Value As Object)
                _Value = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal strName As String)
                _Name = strName
            End Set
        End Property

        ''' <summary>
        ''' Arrays are reference types, so the getter hands out the stored array itself; writing
        ''' into the returned array changes this object's bytes.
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

        Public Property AliasName() As String
            Get
                Return _AliasName
            End Get
            Set(ByVal Value As String)
                _AliasName = Value
            End Set
        End Property

        ''' <summary>
        ''' No property raises a change event, so code showing these values sees an update only when
        ''' it reads the property again.
        ''' </summary>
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
