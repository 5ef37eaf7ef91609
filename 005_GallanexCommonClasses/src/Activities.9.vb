' Fills DataRows behind a Janus GridEX that lists activities and their contacts, reading the
' values from Act framework objects. The contact routine first ties the row to its activity by id.
' It then walks the visible columns of the grid's first child table, looks up a contact field
' descriptor for each column's data member, and copies that field's value from the contact into
' the row. The thirteen-argument activity routine just forwards to a longer overload with fixed
' trailing values. All writes to a contact row happen between BeginEdit and EndEdit.
#Region " Imports "


Imports WinForms = System.Windows.Forms
Imports xrl = DevExpress.XtraRichEdit.Layout
Imports xrd = DevExpress.XtraRichEdit.DocumentFormat

Imports Act.Shared
Imports Act.Shared.Sql
Imports Act.UI
Imports Act.Common
Imports Act.Framework
Imports Act.Framework.AddressFormats
Imports Act.UI.AddressFormats
Imports Act.Framework.Contacts
Imports Act.Framework.ListDefs
Imports Act.Framework.ListItems
Imports Act.Framework.Activities
Imports Act.Framework.Currencies
Imports Act.Framework.Syncs
Imports Act.Framework.Accounts
Imports Act.Framework.Groups
Imports Act.Framework.Policies
Imports Act.Framework.ActivityRestrictions
Imports Act.Framework.Collections
Imports Act.Framework.MutableEntities
Imports Act.Framework.Templates
Imports Act.Framework.CustomEntities
Imports Act.Framework.Statistics
Imports Act.Framework.UserDefinedColumns
Imports Act.Data
Imports Act.UI.DataGrids
Imports Act.UI.TabControlUtilities
Imports Act.UI.UserControlUtilities
Imports Act.UI.GridExUtilities
Imports Act.UI.InputUtilities

Imports Gallanex.Common.Utilities

Imports Janus.Windows
Imports Janus.Windows.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.GridEX

#End Region ' Imports

Partial Public Class Activities

#Region " Populate GridEx Rows "

    ''' <summary>
    ''' The row must already have the columns "ParentID", "ACTIVITY ActivityId" and "ACTIVITY
    ''' ContactID", because writing them is not guarded and a missing one ends the method with an
    ''' exception. Contact values are copied only for columns whose data member resolves to a
    ''' contact field.
    ''' </summary>
    Public Shared Sub PopulateContactRowGridEx(ByRef HostApplication As ActApplication, _
                                               ByVal HostFramework As ActFramework, _
                                               ByRef cContactRow As DataRow, _
                                               ByRef cActivityContact As ActivityContact, _
                                               ByVal cActivityID As Guid, _
                                               ByVal m_Grid As GridEX, _
                                               ByVal sDataMembers As String, _
                                               ByVal lPullContactFields As Boolean)
        Try
            '	Populate the row
            cContactRow.BeginEdit()

            ' The contact is fetched again using its key as a string, so the row shows the field
            ' values returned by that lookup rather than anything held on the ActivityContact
            ' itself.
            Dim cCurrentContact As Contact = GetCurrentContact(HostApplication, _
                                                               HostFramework, _
                                                               cActivityContact.Key.ToString, _
                                                               False)

            '	Janus GridEx ---------------------------
            cContactRow.Item("ParentID") = cActivityID
            cContactRow.Item("ACTIVITY ActivityId") = cActivityID
            cContactRow.Item("ACTIVITY ContactID") = cActivityContact.Key

            ' With no child tables, no contact field is copied and the row holds only the three id
            ' values. When there are several child tables, only the columns of the first one are
            ' used.
            If m_Grid.RootTable.ChildTables.Count <> 0 Then
                For Each c As GridEXColumn In m_Grid.RootTable.ChildTables.Item(0).Columns
                    ' Hidden columns are skipped entirely and keep whatever value the row already
                    ' holds.
                    If c.Visible Then
                        ' The descriptor is looked up from the column's data member, so the same
                        ' string serves as both the grid binding and the DataRow column name.
                        Dim cContactColumn As ContactFieldDescriptor =
                        Contacts.GetContactFieldDescriptorByDataMember(HostFramework,
                        c.DataMember)

                        ' A data member that maps to no contact field gives Nothing here, and that
                        ' column is left untouched.
                        If cContactColumn IsNot Nothing Then
                            ' The cast gives access to GetValue, which reads this one field from
                            ' the contact fetched above.
                            Dim oValue As Object = CType(cContactColumn, MutableEntityFieldDescriptor).GetValue(cCurrentContact)

                            '	may need to reset number to nothing
                            Try
                                ' Nothing and an empty string both become DBNull, so missing
                                ' values are blank. Other values, including numbers and
                                ' dates, are written as they are.
                                If oValue Is Nothing OrElse (TypeOf oValue Is String AndAlso CStr(oValue) = String.Empty) Then
                                    cContactRow(c.DataMember) = DBNull.Value
                                Else
                                    cContactRow(c.DataMember) = oValue
                                End If
                            Catch ex As Exception
                                ' If storing the value fails, for example because its type does
                                ' not fit the column's DataType, the cell is blanked instead of
                                ' abandoning the row. If the column does not exist at all, this
                                ' assignment fails too, and the exception passes to the outer
                                ' handler.
                                cContactRow(c.DataMember) = DBNull.Value
                            End Try
                        End If
                    End If
                Next
            End If

            ' EndEdit is reached only when every write above succeeded. Any exception skips it and
            ' goes straight to the rethrow below.
            cContactRow.EndEdit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub PopulateActivityRowGridExSNFA(ByVal HostFramework As ActFramework, _
                                                ByRef cRow As DataRow, _
                                                ByRef cActivity As Activity, _
                                                ByVal lShowActColorRules As Boolean, _
                                                ByVal m_Grid As GridEX, _
                                                ByVal sDataMembers As String, _
                                                ByVal lPullContactFields As Boolean, _
                                                ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                                ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                                ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                ByVal RTFBox As WinForms.RichTextBox, _
                                                ByVal HourFormat As Integer)


    End Sub


    ''' <summary>
    ''' This overload takes no values for the longer overload's last three parameters. It passes 0,
    ''' False and False for them, and the actual filling of the activity row is done by that
    ''' overload.
    ''' </summary>
    Public Shared Sub PopulateActivityRowGridEx(ByRef HostApplication As ActApplication, _
                                        ByVal HostFramework As ActFramework, _
                                        ByRef cRow As DataRow, _
                                        ByRef cActivity As Activity, _
                                        ByVal lShowActColorRules As Boolean, _
                                        ByVal m_Grid As GridEX, _
                                        ByVal sDataMembers As String, _
                                        ByVal lPullContactFields As Boolean, _
                                        ByVal ProjectSubEntity As CustomSubEntityGallanex, _
                                        ByVal EntityManagerProject As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal ActivityEntendedSubEntity As CustomSubEntityGallanex, _
                                        ByVal EntityManagerActivityEntended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                        ByVal RTFBox As WinForms.RichTextBox)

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

#End Region ' Populate GridEx Rows



End Class ' Activities 
