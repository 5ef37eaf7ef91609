Namespace Objects
    '''--------------------------------------------------------------------------------------------
    ''' Class - ObjectNamed
    '''--------------------------------------------------------------------------------------------
    ''' <summary>
    '''     Container for a Name/Value Pair
    ''' </summary>
    ''' <remarks>
    '''    Mainly used for passing objects to a method for processing.
    '''     ie. Flow Control on a report to only print if == "XYZ"
    ''' <example>
    '''     Adding object to a Collection to be passed in to a method
    '''     <code>
    '''         Dim Params As New Collection()
    '''         Params.Add(New ObjectNamed("XYZ", "MyName"))
    ''' 
    '''         'Get Value
    '''         Dim NewValue As String = CType(Params.Item(1), ObjectNamed).Value
    '''         'Value Property holds the value "XYZ"
    ''' 
    '''         'Get Name
    '''         Dim NewName As String = CType(Params.Item(1), ObjectNamed).Name
    '''         'Name Property holds the value "MyName"
    '''
    '''  </code>
    ''' </example>
    ''' </remarks>
    '''--------------------------------------------------------------------------------------------
    Public Class ObjectNamed

        '''--------------------------------------------------------------------------------------------
        ''' mValue
        '''--------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Object - Holding Value
        ''' </summary>
        '''--------------------------------------------------------------------------------------------
        Private mValue As Object
        ''' <summary>
        ''' mObject and mImageBytes are each filled by only one constructor; the other stays
        ''' Nothing.
        ''' </summary>
        Private mObject As Object
        Private mText As String
        Private mImageBytes() As Byte

        '''--------------------------------------------------------------------------------------------
        ''' Method - ToString
        '''--------------------------------------------------------------------------------------------
        ''' <summary>
        '''     String representation
        ''' </summary>
        '''--------------------------------------------------------------------------------------------
        Public Overrides Function ToString() As String
            ' Requires Name to be set: with Nothing, Name.ToString throws a
            ' NullReferenceException.
            Return Me.Name.ToString
        End Function
        '''--------------------------------------------------------------------------------------------
        ''' Method    - New
        '''--------------------------------------------------------------------------------------------
        ''' <summary>
        '''     Initialize class with a Value and Name/Text
        ''' </summary>
        '''--------------------------------------------------------------------------------------------
        Public Sub New(ByVal value As Object, ByVal text As String)
            ' The Nothing literal fits both three-argument overloads, and VB binds it to the
            ' Byte() one as the more specific type. Either way Obj and ImageBytes start as
            ' Nothing.
            Me.New(value, text, Nothing)
        End Sub
        '''-------------------------------------------------------------------------------------------- 
        ''' Method    - New
        '''--------------------------------------------------------------------------------------------
        ''' <summary>
        '''     Initialize class with a Value and Name/Text and Object
        ''' </summary>
        '''--------------------------------------------------------------------------------------------
        Public Sub New(ByVal value As Object, ByVal text As String, ByVal obj As Object)
            mValue = value
            mText = text
            mObject = obj
        End Sub
        ''' <summary>
        ''' Obj stays Nothing. The array is held by reference, so later changes to it show through
        ''' ImageBytes.
        ''' </summary>
        Public Sub New(ByVal value As Object, ByVal text As String, ByVal imageBytes() As Byte)
            mValue = value
            mText = text
            mImageBytes = imageBytes
        End Sub

        Public Property Value() As Object
            Get
                Return Me.mValue
            End Get
            Set(ByVal value As Object)
                Me.mValue = value
            End Set
        End Property
        Public Property Obj() As Object
            Get
                Return Me.mObject
            End Get
            Set(ByVal value As Object)
                Me.mObject = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return Me.mText
            End Get
            Set(ByVal value As String)
                Me.mText = value
            End Set
        End Property

        ''' <summary>
        ''' Name and Text share mText, so setting one changes the other.
        ''' </summary>
        Public Property Name() As String
            Get
                Return Me.mText
            End Get
            Set(ByVal value As String)
                Me.mText = value
            End Set
        End Property

        Public Property ImageBytes() As Byte()
            Get
                Return Me.mImageBytes
            End Get
            Set(ByVal value As Byte())
                Me.mImageBytes = value
            End Set
        End Property

    End Class
End Namespace
