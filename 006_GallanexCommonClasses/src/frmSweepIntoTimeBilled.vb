' Form whose constructor first builds its controls with InitializeComponent, then keeps the given
' Act host application, Act framework and Preferences_Impact objects in private fields of the same
' names.
Partial Public Class frmSweepIntoTimeBilled

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal Preferences As Preferences_Impact)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

    End Sub
End Class
