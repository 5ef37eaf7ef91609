' Defines seven exception types for code working with the Act framework, each deriving directly
' from System.ApplicationException. Each type stores its text in a CustomMessage property set by
' its one-argument constructor, and ACTFieldNotFound also records the field and table involved.
' The text is not passed to the base constructor, so Exception.Message keeps its default wording
' and handlers must read CustomMessage to get it. No type derives from another, so catching one
' never catches the others, while catching ApplicationException catches all of them.
Imports Act.Framework
Imports Act.Framework.Database

Namespace ExceptionCustom

    ''' <summary>
    ''' General-purpose variant. Its parameterless constructor leaves CustomMessage as Nothing.
    ''' </summary>
    Public Class ACTCustomException
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' MyBase.New() receives no message, so the text lives only in CustomMessage and can still
        ''' be replaced later through the property.
        ''' </summary>
        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

    ''' <summary>
    ''' Adds FieldName and TableName, so a handler can tell which field in which table was missing
    ''' without parsing the message.
    ''' </summary>
    Public Class ACTFieldNotFound
        Inherits System.ApplicationException

        Private _customMessage As String
        Private _FieldName As String
        Private _TableName As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Property FieldName() As String
            Get
                Return _FieldName
            End Get
            Set(ByVal value As String)
                _FieldName = value
            End Set
        End Property

        Public Property TableName() As String
            Get
                Return _TableName
            End Get
            Set(ByVal value As String)
                _TableName = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Arguments are stored in the order message, field, table. Swapping the last two at a call
        ''' site compiles silently, since both are strings, and records the table as the field.
        ''' </summary>
        Public Sub New(ByVal customMessage As String, ByVal Fieldname As String, ByVal TableName As String)
            MyBase.New()
            Me.CustomMessage = customMessage
            Me.FieldName = Fieldname
            Me.TableName = TableName
        End Sub
    End Class

    ''' <summary>
    ''' This and the remaining types have the same shape as ACTCustomException and differ only in
    ''' their class. Handlers tell the cases apart by catching the specific type.
    ''' </summary>
    Public Class ACTObjectIsNull
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTContactIsNull
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTActivityIsNull
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTEntityDescriptorIsNull
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTEntityManagerIsNull
        Inherits System.ApplicationException

        Private _customMessage As String

        Public Property CustomMessage() As String
            Get
                Return _customMessage
            End Get
            Set(ByVal value As String)
                _customMessage = value
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            MyBase.New()
            Me.CustomMessage = customMessage
        End Sub
    End Class

End Namespace
