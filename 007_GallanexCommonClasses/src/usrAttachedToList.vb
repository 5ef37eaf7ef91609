' User control that hides its opportunities tab once built and shows one context menu on a
' right-click in any of its five grids, logging any error raised.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Public Class usrAttachedToList
	Public Sub New()

		InitializeComponent()
        ' This must follow InitializeComponent, which creates the tab.
        Me.UiTPOpportunities.TabVisible = False

	End Sub

    Public Sub GridEX_Contacts_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_UsersContacts.MouseDown, GridEX_Users.MouseDown, GridEX_Contacts.MouseDown, GridEX_Companies.MouseDown, GridEX_Groups.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.UiContextMenu1.Show(Me)
            Else

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Contacts_MouseDown")
        End Try
    End Sub

  
End Class
