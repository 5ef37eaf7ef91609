' Exception types for Act-related failures: a general one, a missing field, and null object,
' contact, activity, entity descriptor and entity manager cases. Each derives from
' ApplicationException and keeps its text in its own CustomMessage property; no constructor passes
' text to the base class, so Message stays the framework default and handlers must read
' CustomMessage.
Imports System.Exception
Imports System.Data.SqlClient

Namespace ExceptionCustom

    Public Class ACTCustomException : Inherits System.ApplicationException
        Public Property CustomMessage As String


        ''' <summary>
        ''' CustomMessage stays Nothing when this constructor is used.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)

            Me.CustomMessage = customMessage
        End Sub


    End Class

    ''' <summary>
    ''' Carries the field and table names so a handler can report which lookup failed without
    ''' parsing text.
    ''' </summary>
    Public Class ACTFieldNotFound : Inherits System.ApplicationException
        Public Property CustomMessage As String
        Public Property FieldName As String
        Public Property TableName As String

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Arguments are stored as given; the parentheses around them have no effect.
        ''' </summary>
        Public Sub New(ByVal customMessage As String, ByVal Fieldname As String, ByVal TableName As String)

            Me.CustomMessage = customMessage
            Me.FieldName = (Fieldname)
            Me.TableName = (TableName)
        End Sub
    End Class

    ''' <summary>
    ''' One type per kind of null reference, so catch blocks can tell them apart by type alone.
    ''' </summary>
    Public Class ACTObjectIsNull : Inherits System.ApplicationException
        Public Property CustomMessage As String


        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTContactIsNull : Inherits System.ApplicationException
        Public Property CustomMessage As String


        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTActivityIsNull : Inherits System.ApplicationException
        Public Property CustomMessage As String


        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTEntityDescriptorIsNull : Inherits System.ApplicationException
        Public Property CustomMessage As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

    Public Class ACTEntityManagerIsNull : Inherits System.ApplicationException
        Public Property CustomMessage As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal customMessage As String)
            Me.CustomMessage = customMessage
        End Sub
    End Class

End Namespace
