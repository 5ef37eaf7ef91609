''' <summary>
''' Pairs an arbitrary value with a display name and optional image bytes, all kept in plain
''' read-write fields with no checks. The two-argument constructor chains to the three-argument one
''' with Nothing for the image, so the image is the only part left unset.
''' </summary>
Public Class ObjectNamed
    Private mValue As Object
    Private mName As String
    Private mImageBytes As Byte()

    Public Sub New(ByVal value As Object, ByVal name As String)
        Me.New(value, name, Nothing)
    End Sub


    Public Sub New(ByVal value As Object, ByVal name As String, ByVal imageBytes As Byte())
        MyBase.New()
        Me.mValue = value
        Me.mName = name
        Me.mImageBytes = imageBytes
    End Sub

    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal value As Object)
            mValue = value
        End Set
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
End Class
