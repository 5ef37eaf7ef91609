' Reports a field's new value, with the field name and current view name, to handlers that may set
' Cancel to True.
Option Compare Binary
Option Explicit On
Option Strict On
Public Class CustomFieldChangedEventArgs
    Inherits System.EventArgs
    Public CurrentViewName As String = String.Empty
    Public FieldName As String = String.Empty
    Public NewValue As Object = Nothing
    Public Cancel As Boolean = False
    ''' <summary>
    ''' The Fieldname parameter fills FieldName; values are stored without any check.
    ''' </summary>
    Public Sub New(ByVal CurrentViewName As String, ByVal Fieldname As String, ByVal NewValue As Object)
        Me.CurrentViewName = CurrentViewName
        Me.FieldName = Fieldname
        Me.NewValue = NewValue
    End Sub
End Class
