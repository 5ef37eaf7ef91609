' Rebuilds a contact's history records from the rows of a DataTable. Each row's HISTORYID is
' looked up as an existing history, and a new history is created when none is found. The contact
' is then put at the front of that history's contact list. Field values from the row's columns are
' copied only into newly created histories, and every history is saved with Update. A failure
' outside the per-field guards is logged and skips all remaining rows, because the catch sits
' outside the row loop.
Option Explicit On
Option Infer Off
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Attachments
Imports Gallanex.Common.Views.v12
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx.v12
Imports Act.Shared
Imports Act.Framework.MutableEntities
Imports Gallanex.UI.Designer.v12
Imports Gallanex.Common.Components
Imports Act.Framework.Views
Imports DevExpress.XtraTabPane
Imports Gallanex.Common.UI.v12
Imports System.Linq
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Components.v12
Imports Act.Framework.Utilities

Partial Public Class Contacts

  ''' <summary>
  ''' HostApplication is typed as Object, so its ActFramework member is resolved late at run time,
  ''' while lookups and contact retrieval go through HostFramework. The table must have a HISTORYID
  ''' column, and column names are matched exactly as the Select Case below spells them.
  ''' </summary>
  Public Shared Sub RestoreHistory(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework,
                         ByVal tbl As DataTable, ByVal cContact As Act.Framework.Contacts.Contact)
    Try
      ' An empty table returns at once, so nothing is looked up, created or saved.
      If tbl.Rows.Count = 0 Then Exit Sub
      Dim cHistory As Act.Framework.Histories.History = Nothing
      For Each r As DataRow In tbl.Rows

        Dim bNewHistory As Boolean = False
        ' Resetting to Nothing on each row keeps a failed lookup from reusing the previous row's
        ' history.
        cHistory = Nothing
        ' The raw cell value is passed as an Object. If the HISTORYID column is missing, the
        ' exception goes to the outer catch, is logged, and ends the whole run.
        cHistory = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, r.Item("HISTORYID"))
        If cHistory Is Nothing Then
          bNewHistory = True
          ' A history created here is flagged new, so only it receives the column values below.
          ' Existing histories keep their stored fields.
          cHistory = HostApplication.ActFramework.Histories.CreateHistory
        End If

        ' The ID list always starts with the restored contact, and the history's current contacts
        ' follow it. For example, a history already linked to two contacts gives three IDs: index
        ' 0 is this contact and indexes 1 and 2 are the others. If this contact is already linked,
        ' its ID appears twice.
        Dim ids(0) As Guid
        Dim i As Integer = 1
        ' The contact's ID goes through its string form to build a new Guid.
        ids(0) = New Guid(cContact.ID.ToString)
        If cHistory.ContactList IsNot Nothing Then
          For Each newcontact As Act.Framework.Contacts.Contact In cHistory.ContactList
            ' ReDim Preserve grows the array by one slot per contact, and i always points at the
            ' next free index.
            ReDim Preserve ids(i) : ids(i) = newcontact.ID : i += 1
          Next
        End If
        ' The assignment replaces the whole contact list with the contacts fetched for the built
        ' ID array.
        cHistory.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, ids)


        If bNewHistory Then
          ' Only columns present in the table are visited. Names with an empty Case are
          ' deliberately ignored, and any name not listed falls through without effect.
          For Each c As DataColumn In tbl.Columns
            Select Case c.ColumnName
              Case "CONTACTID"
              Case "HISTORYID"
              Case "ACCESSOR_ACTIVITY_CLEAREDID"
              Case "CREATE_DATE"
              Case "DETAILS"
                ' Each field has its own empty catch, so a bad value leaves that field unchanged
                ' while the other columns are still applied.
                Try : cHistory.Details = r.Item("DETAILS").ToString : Catch ex As Exception : End Try

              Case "DURATION"
              Case "EDIT_DATE"
              Case "END_DATE_TIME"
              Case "HISTORY_TYPE"
                Try
                  ' Access is the fallback: text that matches no case below leaves the type as
                  ' Access.
                  Dim ntype As New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Access)
                  ' Both sides are upper-cased, so the match ignores case. For example,
                  ' "emailsent" becomes "EMAILSENT" and selects EmailSent.
                  Select Case r.Item("HISTORY_TYPE").ToString.ToUpper
                    Case "Access".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Access)
                    Case "AccessChanged".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.AccessChanged)
                    Case "ActivityDeleted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ActivityDeleted)
                    Case "ActivityUpdated".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ActivityUpdated)
                    Case "Attachment".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment)
                    Case "CallAttempted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.CallAttempted)
                    Case "CallCompleted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.CallCompleted)
                    Case "CallErased".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.CallErased)
                    Case "CallLeftMessage".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.CallLeftMessage)
                    Case "CallReceived".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.CallReceived)
                    Case "ContactDeleted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ContactDeleted)
                    Case "ContactLinked".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ContactLinked)
                    Case "ContactUnlinked".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ContactUnlinked)
                    Case "ContactUpdated".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ContactUpdated)
                    Case "DataMoved".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.DataMoved)
                    Case "EmailAttachment".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EmailAttachment)
                    Case "EmailAutoAttached".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EmailAutoAttached)
                    Case "EmailNotSent".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EmailNotSent)
                    Case "EmailSent".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.EmailSent)
                    Case "Error".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Error)
                    Case "FaxNotSent".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.FaxNotSent)
                    Case "FaxSent".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.FaxSent)
                    Case "LetterSent".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.LetterSent)
                    ' The text "Library" maps to SystemHistoryType.None, not to a library-specific
                    ' type.
                    Case "Library".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.None)
                    Case "LibraryDocAttached".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.LibraryDocAttached)
                    Case "MeetingErased".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.MeetingErased)
                    Case "OpportunityInactive".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityInactive)
                    Case "OpportunityLost".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityLost)
                    Case "OpportunityNew".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityNew)
                    Case "OpportunityWon".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityWon)
                    Case "OpportunityWon".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityWon)
                    Case "OpportunityWon".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.OpportunityWon)
                    Case "PersonalActivityCancelled".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.PersonalActivityCancelled)
                    Case "PersonalActivityCompleted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.PersonalActivityCompleted)
                    Case "PersonalActivityErased".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.PersonalActivityErased)
                    Case "PersonalActivityNotCompleted".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.PersonalActivityNotCompleted)
                    Case "PersonalActivityPostponed".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.PersonalActivityPostponed)
                    Case "Quote".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Quote)
                    Case "ReceivedSync".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ReceivedSync)
                    Case "ReplaceFieldsLog".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ReplaceFieldsLog)
                    Case "SentSync".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.SentSync)
                    Case "Timer".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Timer)
                    Case "ToDoDone".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ToDoDone)
                    Case "ToDoErased".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ToDoErased)
                    Case "ToDoNotDone".ToUpper : ntype = New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.ToDoNotDone)
                    Case Else
                  End Select
                  cHistory.HistoryType = ntype
                Catch ex As Exception
                End Try

              Case "HISTORYID1"
              Case "HISTORYTYPEID"
              Case "IS_PRIVATE"
                ' CBool throws on a value it cannot convert, and the empty catch then leaves
                ' IsPrivate at the new history's default.
                Try : cHistory.IsPrivate = CBool(r.Item("IS_PRIVATE")) : Catch ex As Exception : End Try

              Case "LAST_EDITED_BY"
              Case "PRIVATE"
              Case "RECORD_CREATOR"
                Try
                  ' The user is found by comparing the stored full name with each user's FullName,
                  ' and the first exact match wins. If no name matches, CreateUserID is left
                  ' unchanged.
                  For Each c2 As Act.Framework.Contacts.Contact In Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    If c2.FullName = r.Item("RECORD_CREATOR").ToString Then
                      cHistory.CreateUserID = c2.ID
                      Exit For
                    End If
                  Next
                Catch ex As Exception
                End Try

              ' This repeats the creator lookup for the manager and calls GetUsersAsContactList
              ' again, so each of these two columns fetches the user list separately.
              Case "RECORD_MANAGER"
                Try
                  For Each c2 As Act.Framework.Contacts.Contact In Gallanex.Common.Classes.Users.GetUsersAsContactList(HostFramework)
                    If c2.FullName = r.Item("RECORD_MANAGER").ToString Then
                      cHistory.ManageUserID = c2.ID
                      Exit For
                    End If
                  Next
                Catch ex As Exception
                End Try

              Case "REGARDING"
                Try : cHistory.Regarding = r.Item("REGARDING").ToString : Catch ex As Exception : End Try

              ' The end time is set only here, since the END_DATE_TIME case is empty. If
              ' END_DATE_TIME is missing or is not a date, StartTime is already assigned but
              ' EndTime is not.
              Case "START_DATE_TIME"
                Try
                  cHistory.StartTime = CDate(r.Item("START_DATE_TIME"))
                  cHistory.EndTime = CDate(r.Item("END_DATE_TIME"))
                Catch ex As Exception
                  ' The break happens only when a debugger is attached. Otherwise the conversion
                  ' failure is ignored and the history is still saved.
                  If Debugger.IsAttached Then Debugger.Break()
                End Try

            End Select
          Next

        End If
        ' Update is reached for every history. For an existing history, the only change
        ' in this method is the ContactList assignment above.
        cHistory.Update()

      Next


    Catch ex As Exception : LogError.Write(ex, "Contact.RestoreHistry")
    End Try
  End Sub

End Class
