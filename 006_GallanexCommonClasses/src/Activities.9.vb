' Fills data rows for a Janus GridEX grid that shows activities with their contacts as child rows.
' For each contact, the contact row method looks up the contact, writes the activity and contact
' keys, and then copies one contact field for each visible column of the grid's first child table.
' The grid's column layout therefore decides which contact fields are read. The shorter activity
' row overload passes its arguments on to a longer overload, adding fixed trailing values.
#Region " Option Statements "

Option Explicit On

#End Region

#Region " Imports "

Imports Act.Shared
Imports Act.Framework.ActFramework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CBActivities
Imports Act.Framework.Sql
Imports Act.Framework.Contacts
Imports Act.Framework.Addresses
Imports Gallanex.Common.Components
Imports Gallanex.Common.UI
Imports Gallanex.Common.Data
Imports Act.Framework.Projects
Imports Act.Framework.Jobs
Imports Act.Framework.Migration
Imports Act.Framework.Events
Imports Act.Framework.EmailAddresses
Imports Act.Framework.Activities
Imports Gallanex.Common.Views
Imports Act.Framework.MutableEntities
Imports Act.Framework.Correspondences
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.EditEngines
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Act.UI
Imports Janus.Windows.UI.CommandBars
Imports DevExpress.XtraBars
Imports Act.UI.Extensibility
Imports Act.Framework
Imports Act.Framework.Settings
Imports Act.Shared.Rtf
Imports Gallanex.Common.Utilities.IO
Imports System.Data.Common
Imports Gallanex.Common.Utilities.Extensions
Imports DevExpress.XtraEditors
Imports Act.Framework.Locks
Imports System.Net.Mail

#End Region

Partial Public Class Activities

    Public Shared Sub PopulateContactRowGridEx(ByRef HostApplication As Act.UI.ActApplication, _
 HostFramework As Act.Framework.ActFramework, _
 ByRef cContactRow As DataRow, _
 ByRef cActivityContact As Act.Framework.Activities.ActivityContact, _
 ByVal cActivityID As Guid, _
 ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
 sDataMembers As String, _
 ByVal lPullContactFields As Boolean)

        Dim sValue As Object
        Dim cColumn As GridEXColumn

        Try
            ' BeginEdit holds the row's changes until EndEdit at the end, so the key and field
            ' values are applied as one edit rather than cell by cell.
            cContactRow.BeginEdit()

            'get contact
            Dim cContact = Gallanex.Common.Classes.Activities.GetCurrentContact(HostApplication, HostFramework, cActivityContact.Key.ToString, False)

            ' ParentID and ACTIVITY ActivityId both receive the activity's ID. The contact's key
            ' goes to ACTIVITY ContactID. These three cells are written even when no field columns
            ' follow.
            cContactRow.Item("ParentID") = cActivityID
            cContactRow.Item("ACTIVITY ActivityId") = cActivityID
            cContactRow.Item("ACTIVITY ContactID") = cActivityContact.Key

            ' With no child tables, the loop is skipped and the row ends up holding only the three
            ' key cells.
            If m_Grid.RootTable.ChildTables.Count <> 0 Then
                ' Only the first child table's columns are examined. Each column's DataMember is
                ' used both to find the contact field and as the row column name to write.
                For Each cColumn In m_Grid.RootTable.ChildTables(0).Columns

                    ' Hidden columns are skipped, so their cells keep whatever the row already
                    ' held.
                    If cColumn.Visible = False Then Continue For

                    ' A column whose data member matches no contact field descriptor is skipped
                    ' and left unchanged.
                    Dim cDescriptor = Contacts.GetContactFieldDescriptorByDataMember(HostFramework, cColumn.DataMember)
                    If cDescriptor Is Nothing Then
                        Continue For
                    End If

                    ' The descriptor is cast to MutableEntityFieldDescriptor to read the field
                    ' from the contact. If the cast fails, the exception is not caught by the
                    ' inner handler below; it goes to the outer handler and stops the row.
                    sValue = DirectCast(cDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).GetValue(cContact)

                    Try
                        ' Nothing and an empty string are both stored as DBNull. Other
                        ' values, including numbers and dates, are stored as they are.
                        If sValue Is Nothing OrElse (TypeOf sValue Is String AndAlso CStr(sValue) = String.Empty) Then
                            cContactRow.Item(cColumn.DataMember) = System.DBNull.Value

                        Else
                            cContactRow.Item(cColumn.DataMember) = sValue
                        End If

                    Catch ex As Exception
                        ' Any value whose assignment throws is stored as DBNull instead. This
                        ' covers a column missing from the row and a type the column rejects.
                        ' One bad field never aborts the row.
                        cContactRow.Item(cColumn.DataMember) = System.DBNull.Value
                    End Try

                Next
            End If

            cContactRow.EndEdit()

        Catch ex As Exception
            ' Any failure outside the per-field handler, such as the contact lookup, BeginEdit or
            ' the cast, is passed on to the caller.
            Throw ex
        End Try
    End Sub

    Public Shared Sub PopulateActivityRowGridExSNFA(HostFramework As Act.Framework.ActFramework, _
                                                    ByRef cRow As DataRow, _
ByRef cActivity As Act.Framework.Activities.Activity, _
ByVal lShowActColorRules As Boolean, _
ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
sDataMembers As String, _
ByVal lPullContactFields As Boolean, _
ByVal ProjectSubEntity As CustomSubEntityGallanex, _
ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
ByVal RTFBox As RichTextBox, _
ByVal HourFormat As Integer)

    End Sub

    ''' <summary>
    ''' Callers that have no hour format use this overload. It fills the same row through the longer
    ''' overload.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As Act.UI.ActApplication, _
                                        ByVal HostFramework As Act.Framework.ActFramework, _
                                        ByRef cRow As DataRow, _
                                        ByRef cActivity As Act.Framework.Activities.Activity, _
                                        ByVal lShowActColorRules As Boolean, _
                                        ByVal m_Grid As Janus.Windows.GridEX.GridEX, _
                                        sDataMembers As String, _
                                        ByVal lPullContactFields As Boolean, _
                                        ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                        ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                        ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal RTFBox As RichTextBox)

        ' The extra trailing arguments are fixed at 0, False and False. All other arguments are
        ' passed through unchanged.
        PopulateActivityRowGridEx(HostApplication, _
                                         HostFramework, _
                                         cRow, _
                                         cActivity, _
                                         lShowActColorRules, _
                                         m_Grid, _
                                         sDataMembers, _
                                         lPullContactFields, _
                                         ProjectSubEntity, _
                                         EntityManagerProject, _
                                         ActivityEntendedSubEntity, _
                                         EntityManagerActivityEntended, _
                                         RTFBox, _
                                         0, _
                                         False, _
                                         False)

    End Sub

End Class
