Public Class wzdTabControlNew
    Inherits CustomControls.FormGallanex

    Private HostFramework As Act.Framework.ActFramework
    Private ImpactPreferences As Preferences_Impact

    Public ReadOnly Property getTabName As String
        Get
            Return txtTabName.Text
        End Get
    End Property

    ''' <summary>
    ''' The passed name fills the box; the designer starts OK disabled, and the handler below
    ''' decides it from then on.
    ''' </summary>
    Public Sub New(ByVal tabname As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        HostFramework = HostFramework
        ImpactPreferences = ImpactPreferences

        ' Add any initialization after the InitializeComponent() call.

        txtTabName.Text = tabname

    End Sub

    Private Sub txtTabName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabName.ValueChanged
        ' Any text enables OK, even a single space; only an empty box turns it off.
        uiBtnOK.Enabled = txtTabName.Text.Length <> 0
    End Sub
End Class
