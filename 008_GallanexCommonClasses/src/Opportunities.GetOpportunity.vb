Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

' 006's Opportunities.GetOpportunity, which Data's Script calls and the built copies of Opportunities lack
' (006's Opportunities.vb repeats the other members of the built ones and stays out).
Partial Public Class Opportunities

    ''' <summary>
    ''' Returns the first opportunity the user selected. Returns Nothing if the dialog is not
    ''' confirmed or if the call fails.
    ''' </summary>
    Public Shared Function GetOpportunity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework) As Opportunity
        Try
            Using ActionsContactView As New frmSelectOpportunities(HostApplication, HostFramework)

            If ActionsContactView.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only index 0 is used, so any further selections are ignored.
                Return ActionsContactView.SelectedOpportuinities(0)
            End If
            End Using

        Catch ex As PermissionDeniedException
            ' A permission failure is shown to the user. Any other failure is only written to the
            ' log.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToOpportunities")
        End Try
        Return Nothing
    End Function

End Class
