''' <summary>
''' Pairs a display string with a value of any type; the constructor sets both, and either can be
''' replaced later through its property.
''' </summary>
Public Class TimeLine_ComboItem
    Sub New(ByVal text As String, ByVal itemValue As Object)
        mText = text
        mValue = itemValue
    End Sub
    Private mValue As Object
    Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal value As Object)
            mValue = value
        End Set
    End Property

    Private mText As String
    Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property
End Class
