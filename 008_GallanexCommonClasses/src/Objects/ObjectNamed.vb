' Pairs a value with a display name and optional image bytes for use as a combobox item. ToString
' and DisplayName both return the name, so controls that show an item's string show the name while
' Value carries the data.
Namespace Objects
    Public Class ObjectNamed
        ' Summary:
        '     Represents a named object in the combobox

        Private mValue As Object
        Private mName As String
        Private mImageBytes() As Byte

        Public Sub New(ByVal value As Object, ByVal name As String)
            ' Chains to the full constructor with no image bytes.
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
            Set(ByVal Value As Object)
                mValue = Value
            End Set
        End Property

        Public ReadOnly Property Text() As Object
            Get
                ' Calls ToString on the stored value, so a Nothing value raises
                ' NullReferenceException here.
                Return mValue.ToString
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String
            Get
                Return mName
            End Get
        End Property

        Public Property Name() As String
            Get
                Return mName
            End Get
            Set(ByVal Value As String)
                ' Name and DisplayName share one field, so setting Name also changes what
                ' DisplayName and ToString return.
                mName = Value
            End Set
        End Property

        Public Property ImageBytes() As Byte()
            Get
                Return mImageBytes
            End Get
            Set(ByVal Value As Byte())
                mImageBytes = Value
            End Set
        End Property
        ' Summary:
        '     Returns the name of the object.

        Public Overrides Function ToString() As String
            Return Me.DisplayName
        End Function

    End Class
End Namespace
