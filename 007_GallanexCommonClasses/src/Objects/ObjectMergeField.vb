' Holds the description of one merge field: a value plus name, column, display, alias and table
' labels, all set at once by the six-argument constructor and then read or changed through plain
' properties. GetNotesMergeFields builds one of these for each note field descriptor that has a
' display name, storing the column name as the value and a label as the name.
Namespace Objects
''' -----------------------------------------------------------------------------
''' Project	 : Common.Classes
''' Class	 : Collections.ObjectMergeField
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Collection of base and derived classes
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ObjectMergeField


  ''' <summary>
  ''' Arguments are copied to the fields in order, and this runs after the field initializers. A
  ''' Nothing argument therefore leaves its property Nothing rather than String.Empty, as with the
  ''' AliasName that GetNotesMergeFields passes. ImageBytes is never set here.
  ''' </summary>
  Public Sub New(ByVal value As Object, ByVal name As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal AliasName As String, ByVal TableName As String)
    _Value = value : _Name = name : _ColumnName = ColumnName : _DisplayName = DisplayName : _AliasName = AliasName : _TableName = TableName
  End Sub

  Private _Value As Object = Nothing
  Public Property Value() As Object
    Get
      Return _Value
    End Get
    Set(ByVal Value As Object)
      _Value = Value
    End Set
  End Property

  ''' <summary>
  ''' When column names are shown, the name is the display name followed by " [TABLE.COLUMN]". For
  ''' example, display name Date, table NOTE and column NOTE_DATE give "Date [NOTE.NOTE_DATE]".
  ''' </summary>
  Private _Name As String = String.Empty
  Public Property Name() As String
    Get
      Return _Name
    End Get
    Set(ByVal Value As String)
      _Name = Value
    End Set
  End Property

  Private _ImageBytes As Byte() = Nothing
  Public Property ImageBytes() As Byte()
    Get
      Return _ImageBytes
    End Get
    Set(ByVal Value As Byte())
      _ImageBytes = Value
    End Set
  End Property

  Private _ColumnName As String = String.Empty
  Public Property ColumnName() As String
    Get
      Return _ColumnName
    End Get
    Set(ByVal Value As String)
      _ColumnName = Value
    End Set
  End Property

  Private _DisplayName As String = String.Empty
  Public Property DisplayName() As String
    Get
      Return _DisplayName
    End Get
    Set(ByVal Value As String)
      _DisplayName = Value
    End Set
  End Property

  Private _AliasName As String = String.Empty
  Public Property AliasName() As String
    Get
      Return _AliasName
    End Get
    Set(ByVal Value As String)
      _AliasName = Value
    End Set
  End Property

  Private _TableName As String = String.Empty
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
