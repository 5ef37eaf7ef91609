' Hosts a set of tabbed grids listing what something is attached to. A right click on most grids
' opens one shared context menu, and switching tabs moves focus to that tab's grid. The
' opportunities tab starts hidden.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Objects.User
Imports Janus.Windows.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Tab
Imports Gallanex.Common.Objects.Query
Public Class usrAttachedToList

    Public Sub New()
        ' This call is required by Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        UiTPOpportunities.TabVisible = False
    End Sub
    ''' <summary>
    ''' One handler serves five grids, but not the opportunities grid. Only right clicks open the
    ''' menu, which is shown against this control rather than the clicked grid.
    ''' </summary>
    Public Sub GridEX_Contacts_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Contacts.MouseDown, GridEX_Companies.MouseDown, GridEX_Groups.MouseDown, GridEX_Users.MouseDown, GridEX_UsersContacts.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.UiContextMenu1.Show(Me)
            End If
        Catch ex As Exception
            ' Errors are logged under this handler's name and then swallowed, so a mouse event
            ' does not throw.
            LogError.Write(ex, "GridEX_Contacts_MouseDown")
        End Try
    End Sub

    Private Sub uiTabControlGallanex1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
        Try


            ' Matches the selected tab's key against each page's key to focus that page's grid. A
            ' key that matches no case leaves focus unchanged.
            Select Case uiTabControlGallanex1.SelectedTab.Key
                Case UiTPContacts.Key
                    GridEX_Contacts.Focus()
                Case UiTPCompanies.Key
                    GridEX_Companies.Focus()
                Case UiTPGroups.Key
                    GridEX_Groups.Focus()
                Case UiTPOpportunities.Key
                    GridEX_opps.Focus()
                Case UiTPUsers.Key
                    GridEX_Users.Focus()
                Case UiTPUsersContacts.Key
                    GridEX_UsersContacts.Focus()
            End Select
        Catch ex As Exception

        End Try
    End Sub
End Class
