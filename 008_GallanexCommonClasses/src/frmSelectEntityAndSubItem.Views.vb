' frmSelectEntityAndSubItem's constructor without an application mode, which its callers (Views' usrViewGeneric, 008's
' AttachedTo) use as 005's and 008's copies declare it, over 006's copy (the one built), which takes the mode: the form
' runs in the program, so its mode is Runtime. With it the view the form shows, which 006's copy uses and does not declare
' (007's and 008's copies declare it so).
Partial Public Class frmSelectEntityAndSubItem

    Friend usrViewGeneric As Views.usrViewGeneric

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact, ByVal CurrentEntityName As String)
        Me.New(HostApplication, HostFramework, Preferences, CurrentEntityName, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime)
    End Sub

End Class
