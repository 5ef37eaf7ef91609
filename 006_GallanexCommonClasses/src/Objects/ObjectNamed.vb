' Pairs an arbitrary value with a name and optional image bytes; ToString and DisplayName both
' return the name, and Name is the member ObjectNameSort reads when sorting.
Namespace Objects

    Public Class ObjectNamed

#Region " Member Variables "

        Private mValue As Object
        Private mName As String
        Private mImageBytes() As Byte

#End Region

#Region " Constructor "

        Public Sub New(ByVal value As Object, ByVal name As String)
            ' Chains to the three-argument constructor with no image bytes.
            Me.New(value, name, Nothing)
        End Sub

        Public Sub New(ByVal value As Object, ByVal name As String, ByVal imageBytes() As Byte)
            mValue = value
            mName = name
            mImageBytes = imageBytes
        End Sub

#End Region

#Region " Properties "

        Public Property Value() As Object
            Get
                Return mValue
            End Get
            Set(ByVal Value As Object)
                mValue = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns the value's own ToString text, typed as Object; a Nothing value throws
        ''' NullReferenceException.
        ''' </summary>
        Public ReadOnly Property Text() As Object
            Get
                Return mValue.ToString
            End Get
        End Property

        ''' <summary>
        ''' Read-only view of the same field Name sets, so changing Name also changes DisplayName
        ''' and ToString.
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
            Set(ByVal Value As String)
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

        Public Overrides Function ToString() As String
            Return Me.DisplayName
        End Function

#End Region

    End Class


End Namespace
