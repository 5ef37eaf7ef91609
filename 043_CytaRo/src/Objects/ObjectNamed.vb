' Pairs a value with a name and optional image bytes, for list entries such as the tables that
' GetMergeTables returns. ToString and DisplayName both return the name, so list controls show the
' name, while Text gives the value's string form.
Option Explicit On

Namespace Objects
Public Class ObjectNamed
        Private mValue As Object
        Private mName As String
        Private mImageBytes() As Byte

        Public Sub New(ByVal value As Object, ByVal name As String)
            ' Chains to the three-argument constructor with no image bytes.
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

        Public ReadOnly Property Text() As Object
            Get
                ' Text calls ToString on the stored value, so it throws when the value is Nothing.
                Return mValue.ToString
            End Get
        End Property
        Public ReadOnly Property DisplayName() As String
            Get
                Return mName
            End Get
        End Property
        ''' <summary>
        ''' Name and DisplayName read the same field, so setting Name also changes what DisplayName
        ''' and ToString return.
        ''' </summary>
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

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    End Class

End Namespace
