''' <summary>
''' Shared hooks let any subscriber react to a view being created or loaded: each RaiseEvent
''' function runs the BeforeNew, AfterNew or Loaded handlers synchronously, then returns e.Cancel,
''' so a handler that sets Cancel tells the caller to stop. BeforeNew always passes Nothing as
''' sender, since its function takes no view.
''' </summary>
Public Class Tabs

#Region " Events"
    Public Delegate Sub CustomViewControlEventHandler(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As Classes.CustomViewEventArgs)

    Public Shared Event BeforeNew As CustomViewControlEventHandler
    Public Shared Event AfterNew As CustomViewControlEventHandler
    Public Shared Event Loaded As CustomViewControlEventHandler

    Public Shared Function RaiseEventBeforeNew(ByVal e As Classes.CustomViewEventArgs) As Boolean
        RaiseEvent BeforeNew(Nothing, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventAfterNew(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As Classes.CustomViewEventArgs) As Boolean
        RaiseEvent AfterNew(sender, e)
        Return e.Cancel
    End Function
    Public Shared Function RaiseEventLoaded(ByVal sender As Global.Gallanex.Common.Views.usrViewGeneric, ByVal e As Classes.CustomViewEventArgs) As Boolean
        RaiseEvent Loaded(sender, e)
        Return e.Cancel
    End Function

#End Region

End Class
