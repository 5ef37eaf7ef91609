''' <summary>
''' Keeps a display string and an arbitrary value together as one item; the constructor sets both,
''' and the properties can change either one later.
''' </summary>
Public Class TimeLineComboItem
    Private mValue As Object
    Private mText As String
    Public Sub New(ByVal text As String, ByVal itemValue As Object)
        mText = text
        mValue = itemValue
    End Sub
    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal Value As Object)
            mValue = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

End Class
