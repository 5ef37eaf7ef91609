' Turns the host's user records into contact lists, lets a person choose users in a modal dialog,
' and builds merge-field entries from history field descriptors. The two list builders gather user
' GUIDs into an array and pass it to a contacts lookup. If a lookup fails, the error is logged and
' Nothing is returned. The history merge-field builder has two overloads, and one simply forwards
' to the other.
#Region " Imports "

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI
Imports Act.Framework.Histories
Imports Act.Framework.Process.Files
Imports Gallanex.Common.Utilities


#End Region
Public Class Users

    Public Shared Function GetUserListRemoveContacts(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal cContactList As Framework.Contacts.ContactList) As ContactList
        Try

            ' A VB array bound is the last index, so Count + 1 slots can hold every contact
            ' without overflow; the ReDim below trims the spare slots.
            Dim GuidList(cContactList.Count) As Guid
            Dim nCounter As Integer = 0

            For Each cContact As Contact In cContactList
                ' Only user-type contacts are kept, so ordinary contacts are filtered out of the
                ' result.
                If cContact.ContactType = ContactType.User Then
                    GuidList(nCounter) = cContact.ID
                    nCounter += 1
                End If
            Next

            ' If 3 of 5 contacts are users, nCounter is 3 and indexes 0 to 2 are kept; if none are
            ' users, the bound becomes -1 and the array is empty.
            ReDim Preserve GuidList(nCounter - 1)
            Return HostFramework.Contacts.GetContactsByID(Nothing, GuidList)

        Catch ex As Exception
            LogError.Write(ex, "GetUserListRemoveContacts")
        End Try

        ' This is reached only after a logged failure, so callers must handle Nothing.
        Return Nothing
    End Function

    Public Shared Function GetUsersAsContactList(ByVal HostFramework As ActFramework) As ContactList
        Try
            ' The array is sized exactly to the user count, so each user fills one slot in order.
            Dim GuidList(HostFramework.Users.Users.Length - 1) As Guid
            Dim nCounter As Integer = 0

            For Each User As Act.Framework.Users.User In HostFramework.Users.Users
                GuidList(nCounter) = User.ID
                nCounter += 1
            Next

            Return Contacts.GetContactListByIDs(HostFramework, Nothing, GuidList)

        Catch ex As Exception
            LogError.Write(ex, "GetUsersAsContactList")
        End Try

        Return Nothing
    End Function

    Public Shared Function GetUsers(ByVal HostFramework As ActFramework, ByVal cContactList As Framework.Contacts.ContactList, ByVal sEntityName As String) As ContactList
        Try
            ' Using disposes the form on exit, including the early Return.
            Using objSelectionForm As New Views.frmSelectGroupCompany(HostFramework, sEntityName)
                objSelectionForm.SelectedUsers = cContactList
                objSelectionForm.SelectedEntityType = Views.frmSelectGroupCompany.EntityType.User

                ' Any result other than OK, such as Cancel, falls through and returns Nothing.
                If objSelectionForm.ShowDialog = DialogResult.OK Then
                    Return objSelectionForm.SelectedUsers
                End If
            End Using

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetHistoryMergeFields(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        ' Forwards to the overload below; the application argument is not passed on.
        Return GetHistoryMergeFields(lShowColumnNames, HostFramework)
    End Function

    Public Shared Function GetHistoryMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As ArrayList
        Dim arrFields As Object = New ArrayList

        Dim objHistoryFieldDescriptor As HistoryFieldDescriptor

        For Each objHistoryFieldDescriptor In ACTFM.Histories.GetFieldDescriptors
            ' Descriptors with no display name are skipped entirely.
            If objHistoryFieldDescriptor.DisplayName IsNot Nothing Then
                ' With the flag set, display name Notes, table H and column N give the label
                ' "Notes [H.N]"; otherwise the label is just "Notes".
                If lShowColumnNames = True Then
                    arrFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(objHistoryFieldDescriptor.ColumnName, objHistoryFieldDescriptor.DisplayName & " [" & objHistoryFieldDescriptor.TableName & "." & objHistoryFieldDescriptor.ColumnName & "]", objHistoryFieldDescriptor.ColumnName, objHistoryFieldDescriptor.DisplayName, Nothing, objHistoryFieldDescriptor.TableName))
                Else
                    arrFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(objHistoryFieldDescriptor.ColumnName, objHistoryFieldDescriptor.DisplayName, objHistoryFieldDescriptor.ColumnName, objHistoryFieldDescriptor.DisplayName, Nothing, objHistoryFieldDescriptor.TableName))
                End If
            End If
        Next

        Return arrFields
    End Function

End Class
