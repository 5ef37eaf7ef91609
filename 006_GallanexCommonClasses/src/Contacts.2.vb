' Restores notes from a DataTable into the ACT framework and links each one to a given contact.
' For each row, the shared RestoreNote looks up the note by the row's NOTEID through
' Notes.GetNoteByGuid, or creates a new one if none is found. It then rebuilds the note's contact
' list with the given contact first, followed by any contacts already linked. Only newly created
' notes get text, date, type, privacy and user fields copied from named columns. Every note is
' saved with Update, and an exception outside the per-field guards stops the remaining rows and is
' logged.
#Region "Imports"
Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.LogSending
Imports Act.Framework.Log
Imports Gallanex.Common.Components

Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.Views

Imports System.Drawing
Imports System.Windows.Forms


#End Region


Partial Public Class Contacts

#Region "Utility Functions"

    ''' <summary>
    ''' For each row, look up the note by NOTEID. If none exists, create it, fill it from the row's
    ''' columns and save it. For an existing note, only its ContactList is reassigned and the
    ''' note is then saved.
    ''' </summary>
    Public Shared Sub RestoreNote(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal tbl As DataTable, ByVal cContact As Act.Framework.Contacts.Contact)
        Try
            ' An empty table returns before any framework call, so nothing is saved or logged.
            If tbl.Rows.Count = 0 Then Return

            Dim dRow As DataRow
            Dim nTemp As Act.Framework.Notes.Note = Nothing
            Dim bDataListEmpty As Boolean

            '[][] LOOP THROUGH EACH ROW AND EXTRACT THE NOTE AND SET THE PROPERTY IN THE ACT NOTE
            For Each dRow In tbl.Rows
                bDataListEmpty = False
                ' Both values are reset for each row so a note from the previous row never carries
                ' over. bDataListEmpty marks a newly created note that still needs its fields
                ' filled.
                nTemp = Nothing

                nTemp = Notes.GetNoteByGuid(HostFramework, dRow("NOTEID"))

                If nTemp Is Nothing Then
                    bDataListEmpty = True
                    ' HostApplication is typed Object, so this call is late-bound and ActFramework
                    ' is resolved at run time.
                    nTemp = HostApplication.ActFramework.Notes.CreateNote
                End If

                ' Guids starts with one slot for the selected contact, and i is the next free
                ' index. For example, a note already linked to two contacts ends with three GUIDs,
                ' with the selected contact at index 0.
                Dim Guids(0) As Guid
                Dim i As Integer = 1

                'Add the currently selected Contact "cContact"
                Guids(0) = New Guid(cContact.ID.ToString)

                '[][] IF NOTE ALREADY HAS CONTACTS TO GO WITH IT, ADD IT HERE
                If nTemp.ContactList IsNot Nothing Then
                    For Each c As Act.Framework.Contacts.Contact In nTemp.ContactList
                        ' ReDim Preserve grows the array by one slot per linked contact and keeps
                        ' the earlier entries. If the selected contact is already linked, its ID
                        ' appears twice in Guids.
                        ReDim Preserve Guids(i)
                        Guids(i) = c.ID
                        i += 1
                    Next
                End If

                '[] REBUILD THE ContactList PROPERTY
                nTemp.ContactList = HostFramework.Contacts.GetContactsByID(Nothing, Guids)

                '[][] LOOP For Each COLUMN In THE Note RECORD
                If bDataListEmpty = True Then
                    Dim OldDisplayDate As String = ""

                    For Each col As DataColumn In tbl.Columns
                        Dim ColumnName As String = col.ColumnName

                        ' Columns not named here are ignored. Each assignment has its own Try, so
                        ' a bad value leaves that property at its default and processing moves on
                        ' to the next column.
                        Select Case ColumnName
                            Case "NOTEID"
                                'Not Used
                            Case "CREATE_DATE"
                                'Not Used
                            Case "EDIT_DATE"
                                'Not Used
                            Case "NOTE"
                                Try
                                    nTemp.NoteText = dRow("NOTE").ToString()
                                Catch ex As Exception
                                End Try
                            Case "NOTE_DATE"
                                Try
                                    ' The raw cell value is assigned directly, so a DBNull or an
                                    ' unconvertible value throws inside the Try and DisplayDate
                                    ' stays unchanged.
                                    nTemp.DisplayDate = dRow("NOTE_DATE")
                                Catch ex As Exception
                                End Try
                            Case "NOTE_TYPE"

                                Try
                                    Dim newnote As New Act.Framework.Notes.NoteType(Act.Framework.Notes.SystemNoteType.Note)

                                    ' The text is upper-cased before matching, so "email" and
                                    ' "Email" both map to Email. Any other value, including an
                                    ' empty cell, falls back to the plain Note type.
                                    Select Case dRow("NOTE_TYPE").ToString().ToUpper()
                                        Case "NOTE"
                                            newnote = New Act.Framework.Notes.NoteType(Act.Framework.Notes.SystemNoteType.Note)
                                        Case "EMAIL"
                                            newnote = New Act.Framework.Notes.NoteType(Act.Framework.Notes.SystemNoteType.Email)
                                        Case "ATTACHMENT"
                                            newnote = New Act.Framework.Notes.NoteType(Act.Framework.Notes.SystemNoteType.FileAttachment)
                                        Case Else
                                            newnote = New Act.Framework.Notes.NoteType(Act.Framework.Notes.SystemNoteType.Note)
                                    End Select

                                    nTemp.NoteType = newnote
                                Catch ex As Exception
                                End Try
                            Case "NOTEID1"
                                'Not Used
                            Case "NOTETYPEID"
                                'Not Used
                            Case "PRIVATE"

                                Try
                                    ' Only the text "NO", in any case, makes the note non-private.
                                    ' A blank or DBNull cell (which becomes an empty string),
                                    ' "FALSE" or "0" all set IsPrivate to True.
                                    If dRow("PRIVATE").ToString().ToUpper() = "NO" Then
                                        nTemp.IsPrivate = False
                                    Else
                                        nTemp.IsPrivate = True
                                    End If
                                Catch ex As Exception
                                End Try
                            Case "RECORD_CREATOR"
                                Try

                                    ' The creator is matched by exact FullName, and the first
                                    ' match wins. If no user matches, CreateUserID is left
                                    ' unchanged. The user list is fetched again for every row that
                                    ' has this column.
                                    For Each user As Act.Framework.Contacts.Contact In Users.GetUsersAsContactList(HostFramework)
                                        If user.FullName = CStr(dRow("RECORD_CREATOR").ToString()) Then
                                            nTemp.CreateUserID = user.ID
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                            Case "RECORD_MANAGER"
                                Try
                                    For Each user As Act.Framework.Contacts.Contact In Users.GetUsersAsContactList(HostFramework)
                                        If user.FullName = CStr(dRow("RECORD_MANAGER").ToString()) Then
                                            nTemp.ManageUserID = user.ID
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try
                        End Select
                    Next   'Next Column

                End If
                ' Both new and existing notes are saved here, which is how an existing note keeps
                ' its rebuilt contact list.
                nTemp.Update()
            Next    'Next row
        Catch ex As Exception
            ' Rows before the failure are already saved. The failing row and all rows after it are
            ' skipped.
            Gallanex.Common.Utilities.LogError.Write(ex, "Contact.RestoreNote")
        End Try
    End Sub

#End Region

End Class
