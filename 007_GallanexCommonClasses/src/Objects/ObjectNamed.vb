' Pairs any value with a name and optional image bytes, for items whose ToString shows the name.
' The two-argument constructor chains to the three-argument one, passing Nothing for the image.
Namespace Objects

''' -----------------------------------------------------------------------------
''' Project	 : Common.Classes
''' Class	 : Collections.ObjectNamed
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Collection of base and derived classes
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ObjectNamed

  Private mValue As Object
  Private mName As String
  Private mImageBytes As Byte()

  Public Sub New(ByVal value As Object, ByVal name As String)
    Me.New(value, name, Nothing)
  End Sub

  Public Sub New(ByVal value As Object, ByVal name As String, ByVal imageBytes() As Byte)
    mValue = value
    mName = name
    mImageBytes = imageBytes
  End Sub

  Public Property Value() As Object
    Get
      Return mValue
    End Get
    Set(ByVal value As Object)
      mValue = value
    End Set
  End Property

  ''' <summary>
  ''' Calls ToString on the stored value, so Value must not be Nothing when this is read.
  ''' </summary>
  Public ReadOnly Property Text() As Object
    Get
      Return mValue.ToString()
    End Get
  End Property

  ''' <summary>
  ''' DisplayName and Name read the same field, so setting Name also changes DisplayName and
  ''' ToString.
  ''' </summary>
  Public ReadOnly Property DisplayName() As String
    Get
      Return mName
    End Get
  End Property

  Public Property Name() As String
    Get
      Return mName
    End Get
    Set(ByVal value As String)
      mName = value
    End Set
  End Property

  Public Property ImageBytes() As Byte()
    Get
      Return mImageBytes
    End Get
    Set(ByVal value As Byte())
      mImageBytes = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the name rather than the value, so a list that shows these objects shows their names.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return DisplayName
  End Function

End Class

End Namespace
