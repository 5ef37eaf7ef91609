' Shared helpers that turn Act users into contact lists, let the user pick users in a selection
' dialog, and build merge-field lists from the history field descriptors. The class keeps no
' state; each call works only on its arguments. Most helpers log exceptions and return Nothing.
' GetUsers passes its exceptions on to the caller instead.
Option Explicit On

Imports Act.UI
Imports Act.Framework.Contacts

Imports System.Collections.Generic
Imports Janus.Windows.GridEX

Public Class Users

    Public Shared Function GetUserListRemoveContacts(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                                  ByVal cContactList As Act.Framework.Contacts.ContactList) As Act.Framework.Contacts.ContactList
        Try
            ' A VB array bound is the upper index, so this has Count + 1 slots. For example, 3
            ' contacts with 1 user give 4 slots: one ID and three Guid.Empty entries, all passed
            ' on below.
            Dim didlist(cContactList.Count) As System.Guid
            Dim cc As Integer = 0
            For Each c As Act.Framework.Contacts.Contact In cContactList
                If c.ContactType = Act.Framework.Contacts.ContactType.User Then
                    didlist(cc) = c.ID
                    cc = cc + 1
                End If
            Next
            ' The whole array, including unfilled slots, goes to the lookup.
            Return (HostFramework.Contacts.GetContactsByID(Nothing, didlist))
        Catch ex As Exception
            ' A failure is logged under this method's name, and the caller gets Nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "GetUserListRemoveContacts")
        End Try
        Return (Nothing)
    End Function

    Public Shared Function GetUsersAsContactList(ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Contacts.ContactList
        Try
            ' This has Users.Length + 1 slots. Each user fills one, and the last slot stays
            ' Guid.Empty.
            Dim didlist(HostFramework.Users.Users.Length) As System.Guid
            Dim cc As Integer = 0

            For Each cuser As Act.Framework.Users.User In HostFramework.Users.Users
                didlist(cc) = cuser.ID
                cc = cc + 1
            Next

            Return (Contacts.GetContactListByIDs(HostFramework, Nothing, didlist))

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetUsersAsContactList")
        End Try
        Return (Nothing)
    End Function
    Public Shared Function GetUsers(ByVal HostFramework As Act.Framework.ActFramework, _
                                    ByVal cContactList As Act.Framework.Contacts.ContactList,
                                    ByVal sEntityName As String) As Act.Framework.Contacts.ContactList
        Try
            ' Using disposes the dialog on every exit, including the Return inside the block.
            Using frm As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, sEntityName)

            'Get selected list for merge action
            frm.SelectedUsers = cContactList
            ' The dialog is seeded with the incoming list. Its possibly edited list comes back
            ' only on OK; any other result falls through to Nothing.
            frm.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.childcompany
            If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Return (frm.SelectedUsers)
            End If
            End Using
        Catch ex As Exception
            ' Errors here are not logged; they reach the caller.
            Throw ex
        End Try
        Return (Nothing)
    End Function

    Public Shared Function GetHistoryMergeFields(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean) As System.Collections.ArrayList
        ' Forwards to the overload that takes the flag first.
        Return GetHistoryMergeFields(lShowColumnNames, HostFramework)
    End Function
    Public Shared Function GetHistoryMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As Act.Framework.ActFramework) As System.Collections.ArrayList

        ' Declared As Object, so the Add calls below bind late; the value is cast back on return.
        Dim alMergeFields As Object = New System.Collections.ArrayList

        Dim DatabaseFieldList As Act.Framework.ComponentModel.DBFieldDescriptor() = ACTFM.Histories.GetFieldDescriptors()
        Dim ehistoryfieldlist As Act.Framework.Histories.HistoryFieldDescriptor

        For i As Integer = 0 To DatabaseFieldList.Length - 1
            ' Every descriptor must be a HistoryFieldDescriptor. Otherwise DirectCast throws, and
            ' with no handler here the exception reaches the caller.
            ehistoryfieldlist = DirectCast(DatabaseFieldList(i), Act.Framework.Histories.HistoryFieldDescriptor)
            ' Descriptors without a display name are left out of the list.
            If ehistoryfieldlist.DisplayName IsNot Nothing Then
                If lShowColumnNames Then
                    ' With the flag set, the label gets the table and column appended. For
                    ' example, display name Notes, table H and column N give "Notes [H.N]".
                    alMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(ehistoryfieldlist.ColumnName, ehistoryfieldlist.DisplayName & " [" & ehistoryfieldlist.TableName & "." & ehistoryfieldlist.ColumnName & "]", ehistoryfieldlist.ColumnName, ehistoryfieldlist.DisplayName, Nothing, ehistoryfieldlist.TableName))
                Else
                    alMergeFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(ehistoryfieldlist.ColumnName, ehistoryfieldlist.DisplayName, ehistoryfieldlist.ColumnName, ehistoryfieldlist.DisplayName, Nothing, ehistoryfieldlist.TableName))

                End If

            End If
        Next i

        Return DirectCast(alMergeFields, System.Collections.ArrayList)


    End Function
End Class
