' Pairs a value with a display text and optional image bytes, all held in plain read/write
' properties that store whatever they are given.
Namespace Objects

Public Class ObjectNamed

#Region " Constructors "

    ''' <summary>
    ''' Chains to the three-argument constructor with Nothing for the image bytes.
    ''' </summary>
    Public Sub New(ByVal value As Object, ByVal text As String)
        MyClass.New(value, text, Nothing)
    End Sub

    Public Sub New(ByVal value As Object, ByVal text As String, ByVal imageBytes As Byte())
        mValue = value
        mText = text
        mImageBytes = imageBytes
    End Sub

#End Region

#Region " Fields and Properties "

    Private mValue As Object
    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal Value As Object)
            mValue = Value
        End Set
    End Property

    Private mText As String
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes mText, the same field as Text, so setting either one changes both.
    ''' </summary>
    Public Property Name() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Private mImageBytes As Byte()
    Public Property ImageBytes() As Byte()
        Get
            Return mImageBytes
        End Get
        Set(ByVal Value As Byte())
            mImageBytes = Value
        End Set
    End Property

#End Region

End Class
End Namespace
