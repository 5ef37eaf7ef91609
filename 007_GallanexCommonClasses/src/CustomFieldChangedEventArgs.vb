''' <summary>
''' Event data for a field value change in a named view: the view name, the field name and the new
''' value, plus a Cancel flag that starts False.
''' </summary>
Public Class CustomFieldChangedEventArgs
    Inherits System.EventArgs
    Public CurrentViewName As String = String.Empty
    Public FieldName As String = String.Empty
    Public NewValue As Object = Nothing
    Public Cancel As Boolean = False
    Public Sub New(ByVal CurrentViewName As String, ByVal Fieldname As String, ByVal NewValue As Object)
        MyBase.New()
        Me.CurrentViewName = CurrentViewName
        Me.FieldName = Fieldname
        Me.NewValue = NewValue
    End Sub
End Class
