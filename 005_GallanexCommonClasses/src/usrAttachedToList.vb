' Shows six Janus grids (contacts, companies, groups, opportunities, users, users' contacts) on
' the pages of one tab control. The constructor passes each grid to GridExSetDefaultStyle only
' after InitializeComponent has created it. All six grids share one mouse-down handler that opens
' a single context menu. Changing tabs moves focus to that page's grid, and the opportunities grid
' shows its numeric status cells as text.
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Tab

Public Class usrAttachedToList
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GridExSetDefaultStyle(GridEX_Contacts)
        GridExSetDefaultStyle(GridEX_Companies)
        GridExSetDefaultStyle(GridEX_Groups)
        GridExSetDefaultStyle(GridEX_opps)
        GridExSetDefaultStyle(GridEX_Users)
        GridExSetDefaultStyle(GridEX_UsersContacts)

    End Sub

    Public Sub DisposeView()
        Call MyBase.Dispose()

    End Sub
    ''' <summary>
    ''' Every grid uses this handler, so the same menu appears whichever grid was clicked and all
    ''' errors are logged under this one name. Only a right click opens the menu, which is shown at
    ''' this control rather than at the grid.
    ''' </summary>
    Public Sub GridEX_Contacts_MouseDown(sender As Object, e As MouseEventArgs) Handles GridEX_Contacts.MouseDown, GridEX_Users.MouseDown _
        , GridEX_UsersContacts.MouseDown, GridEX_Groups.MouseDown, GridEX_Companies.MouseDown, GridEX_opps.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                UiContextMenu1.Show(Me)
            Else
            End If

        Catch ex As Exception
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_Contacts_MouseDown")

        End Try
    End Sub

    Private Sub uiTabControlGallanex1_SelectedTabChanged(sender As Object, e As TabEventArgs) Handles uiTabControlGallanex1.SelectedTabChanged
        Try
            ' A page whose key matches none below leaves focus unchanged. Any exception here, such
            ' as from having no selected tab, is swallowed without being logged.
            Dim Key As String = uiTabControlGallanex1.SelectedTab.Key

            If Key = UiTPContacts.Key Then
                GridEX_Contacts.Focus()
            ElseIf Key = UiTPCompanies.Key Then
                GridEX_Companies.Focus()
            ElseIf Key = UiTPGroups.Key Then
                GridEX_Groups.Focus()
            ElseIf Key = UiTPOpportunities.Key Then
                GridEX_opps.Focus()
            ElseIf Key = UiTPUsers.Key Then
                GridEX_Users.Focus()

            ElseIf Key = UiTPUsersContacts.Key Then
                GridEX_UsersContacts.Focus()

            End If
        Catch
        End Try

    End Sub

    Private Sub GridEX_opps_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles GridEX_opps.FormattingRow
        Try

            ' Only record rows are changed, and only in the visible column bound to
            ' TBL_OPPORTUNITY.STATUSNUM. For example, a stored 2 shows as Closed - Lost, while a
            ' value outside 0 to 3 keeps its original text.
            If e.Row.RowType = RowType.Record Then
                For Each col As GridEXColumn In GridEX_opps.RootTable.Columns
                    If col.Visible And col.DataMember = "TBL_OPPORTUNITY.STATUSNUM" Then
                        Select Case e.Row.Cells(col).Value
                            Case 0
                                e.Row.Cells(col).Text = "Open"

                            Case 1
                                e.Row.Cells(col).Text = "Closed - Won"

                            Case 2
                                e.Row.Cells(col).Text = "Closed - Lost"

                            Case 3
                                e.Row.Cells(col).Text = "Inactive"


                        End Select

                    End If
                    If col.Visible Then
                        If col.BoundMode <> 0 Then
                            Dim temp As String = "DD"
                            col.BoundMode = 0
                        End If

                    End If

                Next
            End If
        Catch ex As Exception
            Call Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_FormattingRow")

        End Try
    End Sub


End Class
