' A user control that shows five styled grids on tabs for companies, groups, opportunities, users
' and user contacts. The constructor styles and reloads each grid. Switching tabs moves keyboard
' focus to the matching grid, and a right click on any grid opens one shared context menu. Every
' handler catches its own exceptions and logs them with a label instead of passing them to the
' caller.
Imports Act.Shared.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class usrAttachedToList
    Implements IHostControlBoundComponent

#Region "Constructor and Initializer"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' All five grids get the shared default style before they are redrawn, refetched and
        ' scrolled to their current row. The whole sequence is one Try block, so an exception on
        ' one grid skips the setup of every grid after it and the AddContactList call, leaving
        ' only a log entry.
        Try
            GridExFunctions.GridExSetDefaultStyle(GridEX_Companies)
            GridExFunctions.GridExSetDefaultStyle(GridEX_Groups)
            GridExFunctions.GridExSetDefaultStyle(GridEX_opps)
            GridExFunctions.GridExSetDefaultStyle(GridEX_Users)
            GridExFunctions.GridExSetDefaultStyle(GridEX_UsersContacts)

            GridEX_Companies.Refresh()
            GridEX_Companies.Refetch()
            GridEX_Companies.EnsureVisible()

            GridEX_Groups.Refresh()
            GridEX_Groups.Refetch()
            GridEX_Groups.EnsureVisible()

            GridEX_opps.Refresh()
            GridEX_opps.Refetch()
            GridEX_opps.EnsureVisible()

            GridEX_Users.Refresh()
            GridEX_Users.Refetch()
            GridEX_Users.EnsureVisible()

            GridEX_UsersContacts.Refresh()
            GridEX_UsersContacts.Refetch()
            GridEX_UsersContacts.EnsureVisible()

            AddContactList()

        Catch ex As Exception
            ' The log label is "InitializeComponent" even when the failure comes from the styling
            ' or refresh steps, so search the log by that text.
            LogError.Write(ex, "InitializeComponent")

        End Try
    End Sub

#End Region

#Region "Methods"

    Private Sub AddComponent()

        Try

        Catch ex As Exception
            Me.BackColor = Color.LightGray
            LogError.Write(ex, "addControl")

        End Try
    End Sub

    Private Sub AddContactList()

        Try

        Catch ex As Exception

        End Try
    End Sub

    Public Sub DisposeView()

        Try

            ' Disposing releases this control and the grids it contains, so the instance cannot be
            ' used after this call. A failure here is logged rather than rethrown.
            Me.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "DisposeView")

        End Try
    End Sub

#End Region

#Region "Grid Event "

    ''' <summary>
    ''' One handler serves all five grids, and the same menu opens whichever grid raised the event.
    ''' Other mouse buttons do nothing here.
    ''' </summary>
    Sub GridEX_Contacts_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
                   Handles GridEX_UsersContacts.MouseDown, GridEX_Users.MouseDown, GridEX_Groups.MouseDown, _
                            GridEX_opps.MouseDown, GridEX_Companies.MouseDown
        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiContextMenu1.Show(Me)
            Else

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Contacts_MouseDown")

        End Try
    End Sub

#End Region

#Region "Property Members"

    Public Property HostControl() As Control Implements IHostControlBoundComponent.HostControl

        Get

        End Get
        Set(ByVal value As Control)

        End Set
    End Property

#End Region

    Private Sub uiTabControlGallanex1_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
        Try

            ' A missing selected tab throws here, and the exception is only logged. The contacts
            ' tab matches but moves focus nowhere, and a key that matches no case is ignored.
            Dim selectedTab As String = uiTabControlGallanex1.SelectedTab.Key
            Select Case selectedTab
                Case UiTPContacts.Key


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
            LogError.Write(ex, "uiTabControlGallanex1_SelectedTabChanged")

        End Try
    End Sub


    Private Sub GridEX_opps_FormattingRow(sender As Object, e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_opps.FormattingRow
        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX_FormattingRow")

        End Try
    End Sub

    Private Sub UiButton1_Click(sender As Object, e As System.EventArgs)

    End Sub
End Class
