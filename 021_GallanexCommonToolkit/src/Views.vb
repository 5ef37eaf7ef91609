' Application-wide shared events for view lifecycle and field edits: callers fire them through the
' RaiseEvent functions, handlers run synchronously, and the returned e.Cancel reports whether a
' handler vetoed the action. Being Shared, handlers stay attached to the class itself until
' removed.
Imports Gallanex.Common.Classes

Public Class Views

#Region " Events"
    Public Delegate Sub CustomFieldChangedEventHandler(ByVal sender As Object, ByVal e As CustomFieldChangedEventArgs)
    ''' <summary>
    ''' Both arguments are Object, so handlers must cast e, which may be CustomViewEventArgs or
    ''' whatever RaiseEventViewChangedACT is given.
    ''' </summary>
    Public Delegate Sub CustomViewControlEventHandler(ByVal sender As Object, ByVal e As Object)

    Public Shared Event BeforeNew As CustomViewControlEventHandler
    Public Shared Event AfterNew As CustomViewControlEventHandler
    Public Shared Event Loaded As CustomViewControlEventHandler
    Public Shared Event ViewChanged As CustomViewControlEventHandler
    Public Shared Event FieldChanged As CustomFieldChangedEventHandler

    ''' <summary>
    ''' With no subscribers nothing runs and the caller's own Cancel value comes back unchanged; the
    ''' sender is always Nothing.
    ''' </summary>
    Public Shared Function RaiseEventFieldChanged(e As CustomFieldChangedEventArgs) As Boolean
        RaiseEvent FieldChanged(Nothing, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventBeforeNew(ByVal e As CustomViewEventArgs) As Boolean
        RaiseEvent BeforeNew(Nothing, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventAfterNew(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As CustomViewEventArgs) As Boolean
        RaiseEvent AfterNew(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventLoaded(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As CustomViewEventArgs) As Boolean
        RaiseEvent Loaded(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventViewChanged(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As CustomViewEventArgs) As Boolean
        RaiseEvent ViewChanged(sender, e)
        Return e.Cancel
    End Function
    ''' <summary>
    ''' Raises the same ViewChanged event with any sender and arguments, returning no cancel result.
    ''' </summary>
    Public Shared Sub RaiseEventViewChangedACT(ByVal sender As Object, ByVal e As Object)
        RaiseEvent ViewChanged(sender, e)
    End Sub
#End Region

End Class
