Imports Gallanex.Common.Classes

Namespace Global.Gallanex.UI.Toolkit

    ''' <summary>
    ''' The toolkit's notices of its custom-entity views and tabs, that plug-ins subscribe to (no folder
    ''' holds it; written from Attendee's calls). A custom-entity grid tells of its view or tab loading,
    ''' and of a new item about to be made, through the Raise methods.
    ''' </summary>
    Public NotInheritable Class UIToolkitManager

        Public Delegate Sub CustomViewEventHandler(ByVal sender As Object, ByVal e As CustomViewEventArgs)

        Public Shared Event CustomViewBeforeNew As CustomViewEventHandler
        Public Shared Event CustomTabBeforeNew As CustomViewEventHandler
        Public Shared Event CustomViewLoaded As CustomViewEventHandler
        Public Shared Event CustomTabLoaded As CustomViewEventHandler

        Private Sub New()
        End Sub

        Public Shared Sub RaiseCustomViewBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)
            RaiseEvent CustomViewBeforeNew(sender, e)
        End Sub

        Public Shared Sub RaiseCustomTabBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)
            RaiseEvent CustomTabBeforeNew(sender, e)
        End Sub

        Public Shared Sub RaiseCustomViewLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
            RaiseEvent CustomViewLoaded(sender, e)
        End Sub

        Public Shared Sub RaiseCustomTabLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
            RaiseEvent CustomTabLoaded(sender, e)
        End Sub

    End Class

End Namespace
