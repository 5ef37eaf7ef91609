Namespace ExceptionCustom
''' <summary>
''' The constructors never pass text to the base class, so Message keeps the default
''' ApplicationException text. Catchers must read CustomMessage for the real detail.
''' </summary>
Public Class ACTCustomException
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage As String
    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we'll take it as a parameter in the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class

    ''' <summary>
    ''' Carries the field and table that could not be found, along with the message.
    ''' </summary>
    Public Class ACTFieldNotFound
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String
        Public Property FieldName() As String
        Public Property TableName() As String

        ''' <summary>
        ''' Leaves CustomMessage, FieldName and TableName all Nothing.
        ''' </summary>
        Sub New()

        End Sub

    Sub New(customMessage As String, Fieldname As String, TableName As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
        ' The parameter names differ only in case from the properties, and VB ignores case, so Me.
        ' is what makes these assign the properties rather than the parameters.
        Me.FieldName = Fieldname
        Me.TableName = TableName
    End Sub


End Class
'Custom Exception Section
Public Class ACTObjectIsNull
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String

    ''' <summary>
    ''' Leaves CustomMessage Nothing, so handlers should allow for an empty message.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class

''' <summary>
''' Same pattern as ACTObjectIsNull, with only CustomMessage set.
''' </summary>
Public Class ACTContactIsNull
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String

    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class

Public Class ACTActivityIsNull
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String

    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class

Public Class ACTEntityDescriptorIsNull
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String

    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class


''' <summary>
''' Same pattern again, and Message likewise stays the base default.
''' </summary>
Public Class ACTEntityManagerIsNull
    Inherits System.ApplicationException
    'ACT!s own custom exception message that will contain a custom message wrappers.
    Public Property CustomMessage() As String

    Sub New()

    End Sub

    Sub New(customMessage As String)
        'if we want a custom message information the we can take it as a parameter in 
        'the constructor
        Me.CustomMessage = customMessage
    End Sub


End Class

End Namespace
