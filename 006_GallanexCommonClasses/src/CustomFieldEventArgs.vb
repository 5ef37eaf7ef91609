' Describes a custom field by its entity, column, display, field and table names plus an arbitrary
' Tag, with a Cancel flag handlers may set.
Option Compare Binary
Option Explicit On
Option Strict On
Public Class CustomFieldEventArgs
    Inherits System.EventArgs

    Public EntityName As String = String.Empty
    Public ColumnName As String = String.Empty
    Public DisplayName As String = String.Empty
    Public Name As String = String.Empty
    Public TableName As String = String.Empty
    Public Tag As Object = Nothing
    Public Cancel As Boolean = False
    ''' <summary>
    ''' Only Tag is set, so the five name fields stay empty strings rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal Tag As Object)
        Me.Tag = Tag
    End Sub
    Public Sub New(ByVal Tag As Object, ByVal EntityName As String, ByVal ColumnName As String, ByVal DisplayName As String, ByVal Name As String, ByVal TableName As String)
        Me.Tag = Tag
        Me.EntityName = EntityName
        Me.ColumnName = ColumnName
        Me.DisplayName = DisplayName
        Me.Name = Name
        Me.TableName = TableName
    End Sub

End Class
