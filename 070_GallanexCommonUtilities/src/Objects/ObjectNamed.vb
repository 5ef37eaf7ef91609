' Pairs a value with a display text and optional image bytes, all held in fields that the
' constructors set and the properties read and write.
Namespace Objects
Public Class ObjectNamed
    Private mValue As Object
    Private mText As String
    Private mImageBytes As Byte()

    Public Sub New(ByVal value As Object, ByVal text As String)
        ' The two-argument form passes Nothing for the image bytes.
        Me.New(value, text, Nothing)
    End Sub
    Public Sub New(ByVal value As Object, ByVal text As String, ByVal imageBytes As Byte())
        MyBase.new()
        Me.mValue = value
        Me.mText = text
        Me.mImageBytes = imageBytes
    End Sub

    Public Property Value() As Object
        Get
            Return Me.mValue
        End Get
        Set(ByVal Value As Object)
            Me.mValue = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return Me.mText
        End Get
        Set(ByVal Value As String)
            Me.mText = Value
        End Set
    End Property
    ''' <summary>
    ''' Name reads and writes the same mText field as Text. After Name = "B", Text also returns "B".
    ''' </summary>
    Public Property Name() As String
        Get
            Return Me.mText
        End Get
        Set(ByVal Value As String)
            Me.mText = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored array reference, so changes a caller makes to its elements are seen by
    ''' later reads.
    ''' </summary>
    Public Property ImageBytes() As Byte()
        Get
            Return Me.mImageBytes
        End Get
        Set(ByVal Value As Byte())
            Me.mImageBytes = Value
        End Set
    End Property
End Class
End Namespace
