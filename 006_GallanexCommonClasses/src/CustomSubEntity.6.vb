' Shared helpers on the partial CustomSubEntity class for editing and creating Act custom
' sub-entity records. SubEntityItemEdit moves a binding source to the item and creates or reuses
' an edit form. It then shows the form, either modeless or as a dialog, and on OK or Yes calls
' Update on the binding source's current row. SubEntityItemAdd creates an item from the named
' entity manager, links contacts, and writes the parent ID and name fields.
' SubEntityItemAddDefaultValues links contact, company, group and opportunity lists, writes parent
' fields, and replaces "<TBL_X.field>" placeholder values with data from the first linked record.
' It then raises the shared AddNewEvent.
Imports System.ComponentModel

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Security
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Membership
Imports Act.Framework.Opportunities
Imports Gallanex.Common.UI
Imports Gallanex.Common.Data
Imports Gallanex.Common.Components
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Partial Public Class CustomSubEntity

#Region "Enums"

#End Region

#Region "Events"

    ''' <summary>
    ''' Shared event, so one handler list serves the whole class, not one per instance. It is raised
    ''' only at the end of SubEntityItemAddDefaultValues, with the prepared item as sender and a
    ''' CustomEntityItemEventArgs holding the context.
    ''' </summary>
    Public Shared Event AddNewEvent As EventHandlerEntity

#End Region

#Region "Functions/Subs"

    ''' <summary>
    ''' The form is passed ByRef so the caller keeps it between calls: a live form is reused, and a
    ''' missing or disposed one is replaced and handed back. Only the dialog path returns the form's
    ''' result; a modeless show ends at the final Return DialogResult.Abort.
    ''' </summary>
    Public Shared Function SubEntityItemEdit(ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
     ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
    ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
    ByVal SubEntityItem As CustomSubEntityGallanex, _
    ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
  ByVal parententityitem As CustomSubEntityGallanex, _
             ByVal entityname As String, _
            ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
         ByVal entitybindingsource As BindingSource, _
         ByVal gridex As Janus.Windows.GridEX.GridEX, _
           ByVal prefsEntityView As Preferences_View, _
          ByVal prefsToolkit As Preferences_Impact, _
          ByVal ShowAsDialog As Boolean, _
                ByVal CurrentLayoutFileNameandPath As String, _
                ByRef frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex) As DialogResult

        Try


            ' frmLoaded takes IsDisposed, so it is True when the earlier form has been closed and
            ' disposed, and that forces a new form below.
            Dim frmLoaded As Boolean = False
            If Not frmSubEntityItemEditGallanex Is Nothing Then
                frmLoaded = frmSubEntityItemEditGallanex.IsDisposed
            End If

            ' Or does not short-circuit, but frmLoaded was computed under its own null check, so
            ' neither side touches a null form. A reused form skips the position loop and keeps
            ' whatever row the binding source already has.
            If frmSubEntityItemEditGallanex Is Nothing Or frmLoaded = True Then

                'Set the position of the localbindingsource
                Dim i As Integer = 0
                ' Linear scan by ID over the late-bound DataSource. For example, with IDs [A, B,
                ' C] and item B, Position becomes 1. With no match, Position is left unchanged. An
                ' empty source runs the loop zero times (0 To -1).
                For i = 0 To entitybindingsource.DataSource.Count - 1

                    If SubEntityItem.ID = entitybindingsource.DataSource(i).ID Then
                        Try
                            entitybindingsource.Position = i
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next

                ' The new form receives the custom table name together with every manager, the
                ' binding source, the grid, both preference objects and the layout path, so it can
                ' edit and lay out the row itself.
                frmSubEntityItemEditGallanex = New frmSubEntityItemEditGallanex(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, _
                                                 EntityViewMode, EntityTabMode, entitymanager, entitybindingsource, SubEntityItem, parententitymanager, parententityitem, gridex, prefsEntityView, prefsToolkit, CurrentLayoutFileNameandPath)
            Else
            End If

            ' Window chrome is forced to sizable, scrollable and with a control box on every call,
            ' for both new and reused forms.
            If Not frmSubEntityItemEditGallanex Is Nothing Then
                If frmSubEntityItemEditGallanex.FormBorderStyle <> Windows.Forms.FormBorderStyle.Sizable Then
                    frmSubEntityItemEditGallanex.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                End If
                If frmSubEntityItemEditGallanex.AutoScroll = False Then
                    frmSubEntityItemEditGallanex.AutoScroll = True
                End If
                If frmSubEntityItemEditGallanex.ControlBox = False Then
                    frmSubEntityItemEditGallanex.ControlBox = True
                End If
            End If

            ' No null check is needed here: the form was either reused or just constructed, and a
            ' failing constructor would already have jumped to the Catch.
            If frmSubEntityItemEditGallanex.MinimizeBox = False Then
                frmSubEntityItemEditGallanex.MinimizeBox = True
            End If

            If frmSubEntityItemEditGallanex.ShowInTaskbar = False Then
                frmSubEntityItemEditGallanex.ShowInTaskbar = True
            End If

            ' ShowEntity returns at once, so execution falls through to the final Return
            ' DialogResult.Abort.
            If ShowAsDialog = False Then
                'Not a dialog
                frmSubEntityItemEditGallanex.ShowEntity(SubEntityItem, entitybindingsource.DataSource)
            Else

                Dim _DialogResult As System.Windows.Forms.DialogResult
                'It is a dialog
                _DialogResult = frmSubEntityItemEditGallanex.ShowEntityDialog(SubEntityItem, entitybindingsource.DataSource)
                ' OK and Yes are both treated as acceptance. Any other result, such as Cancel, is
                ' returned without calling Update.
                If (_DialogResult = Windows.Forms.DialogResult.OK) Or (_DialogResult = Windows.Forms.DialogResult.Yes) Then
                    ' Update runs on the binding source's current row, not on SubEntityItem.
                    ' This is the row chosen by the position loop, or the one already current
                    ' on a reused form. CType throws if that row is not a
                    ' CustomSubEntityGallanex.
                    Dim localitem As CustomSubEntityGallanex = CType(entitybindingsource.Current, CustomSubEntityGallanex)
                    ' Both branches return the same result; the only difference is whether Update
                    ' runs.
                    If Not localitem Is Nothing Then
                        localitem.Update()
                        Return _DialogResult
                    Else
                        Return _DialogResult
                    End If
                Else
                    Return _DialogResult
                End If
            End If

        Catch ex As Exception

            ' Every failure in this method, including form construction, reaches the caller.
            Throw ex
        End Try
        ' Reached only after a modeless show, because each dialog branch returns earlier.
        Return DialogResult.Abort
    End Function

    ''' <summary>
    ''' Returns Nothing when cContactList is Nothing, when permission is denied (after a warning
    ''' box), or on any other error (logged). Otherwise it returns the new item even if writing the
    ''' parent fields failed.
    ''' </summary>
    Public Shared Function SubEntityItemAdd(ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal cContactList As ContactList, ByVal EntityItemParent As CustomSubEntityGallanex, ByVal sParentEntityNameString As String) As CustomSubEntityGallanex
        Try

            If cContactList Is Nothing Then
                Return Nothing
            End If

            If Not cContactList Is Nothing Then

                ' When no manager is found, the ACTEntityManagerIsNull thrown next is caught by
                ' the outer Catch Exception, logged, and the method returns Nothing.
                Dim ps As CustomSubEntityManager(Of CustomSubEntityGallanex) = GetEntityManager(HostFramework, EntityName)
                If ps Is Nothing Then
                    Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" + EntityName)
                End If

                Dim entityItem As CustomSubEntityGallanex
                entityItem = ps.CreateEntity()
                ' Contacts are linked before the parent fields are written. A failure here skips
                ' the inner Try and lands in the outer handler.
                entityItem.SetContacts(cContactList)

                ' Failures while writing parent fields are logged and swallowed, so the item is
                ' still returned without them.
                Try

                    If EntityItemParent IsNot Nothing Then
                        ' The field is found by the alias "ParentEntityID" and receives the
                        ' parent's ID as a string. If the manager has no field with that alias,
                        ' nothing is written.
                        Dim fdID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", ps)
                        If fdID IsNot Nothing Then
                            fdID.SetValue(entityItem, EntityItemParent.ID.ToString)

                        End If
                    End If

                    ' Only Nothing skips this step; an empty string is still written to the
                    ' ParentEntityName field.
                    If sParentEntityNameString IsNot Nothing Then
                        Dim fdName As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", ps)
                        If fdName IsNot Nothing Then
                            fdName.SetValue(entityItem, sParentEntityNameString)
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "SetValue:ParentEntityID")
                End Try

                Return entityItem

            End If

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "Custom:NewSubEntityItem:Contact")
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Changes the SubEntityItem passed in rather than creating one. parententityitem, entityname,
    ''' entitymanager, entitybindingsource, cGridex and prefsEntityView are passed into the event
    ''' args at the end.
    ''' </summary>
    Public Shared Sub SubEntityItemAddDefaultValues(ByVal HostApplication As Object, _
  ByVal HostFramework As ActFramework, _
   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
  ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
             ByVal entityname As String, _
            ByVal entitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
         ByVal entitybindingsource As BindingSource, _
           ByVal parententitymanager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
  ByVal parententityitem As CustomSubEntityGallanex, _
ByVal cGridex As Janus.Windows.GridEX.GridEX, _
  ByVal cContactList As ContactList, _
  ByVal cCompanyList As CompanyList, _
  ByVal cGroupList As GroupList, _
  ByVal cOpportunityList As OpportunityList, _
ByVal prefsEntityView As Preferences_View, _
ByVal prefsNetwork As Preferences_Impact, ByVal CurrentLayoutFileName As String, ByVal sParentEntityIDString As String, ByVal sParentEntityNameString As String, ByVal SubEntityItem As CustomSubEntityGallanex)

        Try

            ' Each list is linked only when it is non-null and non-empty, so an empty list leaves
            ' existing links as they are. Linking has to come before the placeholder loop, which
            ' reads the first linked record.
            If cContactList Is Nothing = False Then
                If cContactList.Count <> 0 Then
                    SubEntityItem.SetContacts(cContactList)
                End If
            End If

            If cCompanyList Is Nothing = False Then
                If cCompanyList.Count <> 0 Then
                    SubEntityItem.SetCompanies(cCompanyList)
                End If
            End If

            If cGroupList Is Nothing = False Then
                If cGroupList.Count <> 0 Then
                    SubEntityItem.SetGroups(cGroupList)
                End If
            End If

            If cOpportunityList Is Nothing = False Then
                If cOpportunityList.Count <> 0 Then
                    SubEntityItem.SetOpportunities(cOpportunityList)
                End If
            End If

            Try

                ' Here the parent ID arrives already as a string and is written unchanged, unlike
                ' SubEntityItemAdd, which converts the parent item's ID.
                If sParentEntityIDString IsNot Nothing Then
                    Dim fdID As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityID", entitymanager)
                    If fdID IsNot Nothing Then
                        fdID.SetValue(SubEntityItem, sParentEntityIDString)
                    End If
                End If

                If sParentEntityNameString IsNot Nothing Then
                    Dim fdName As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("ParentEntityName", entitymanager)
                    If fdName IsNot Nothing Then
                        fdName.SetValue(SubEntityItem, sParentEntityNameString)
                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "SetValue:ParentEntityID")
            End Try


            ' Each custom field is checked for a placeholder. An error on one field is logged by
            ' the inner Catch, and the loop moves on to the next field.
            Dim fds() As CustomEntityFieldDescriptor = entitymanager.GetCustomEntityFieldDescriptors

            For Each fd As CustomEntityFieldDescriptor In fds
                Try

                    'Contact Extended Fields
                    Dim sEntityField As String = fd.GetValue(SubEntityItem)
                    ' A stored value such as "<TBL_CONTACT.CITY>" marks the field as a placeholder
                    ' to fill from a linked record. A value without one of the four prefixes is
                    ' left as it is.
                    If Not sEntityField Is Nothing Then

                        'Contacts
                        If sEntityField.ToString().StartsWith("<TBL_CONTACT.") = True Then
                            ' The placeholder is cleared before the lookup: FieldDataType values 7
                            ' through 9 get 0, other types get an empty string, and "na" is used
                            ' if the empty string is rejected. This way the placeholder text never
                            ' stays, even when no linked record supplies a value.
                            Select Case fd.ACTFieldType
                                Case CType(7, FieldDataType) To CType(9, FieldDataType)
                                    fd.SetValue(SubEntityItem, 0)
                                    Exit Select
                                Case Else
                                    Try
                                        fd.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        fd.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select


                            Dim cFieldDescriptor As ContactFieldDescriptor = Nothing
                            ' The table prefix and every ">" are stripped: "<TBL_CONTACT.CITY>"
                            ' becomes "CITY", which is then resolved to a contact field
                            ' descriptor. An unknown name gives Nothing and leaves the cleared
                            ' value in place.
                            cFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sEntityField.Replace("<TBL_CONTACT.", "").Replace(">", ""), HostFramework)
                            If cFieldDescriptor Is Nothing = False Then

                                Dim sortOrder(0) As SortCriteria
                                ' Sorting by last name ascending means the value is taken from the
                                ' contact whose last name sorts first.
                                sortOrder(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)

                                If Not SubEntityItem.GetContacts(sortOrder) Is Nothing Then
                                    ' GetContacts is called again for each read, and only element
                                    ' 0 is used. If the list exists but is empty, the indexing
                                    ' throws, the per-field Catch logs it, and the field stays
                                    ' cleared.
                                    If Not cFieldDescriptor.GetValue(SubEntityItem.GetContacts(sortOrder)(0)) Is Nothing Then
                                        fd.SetValue(SubEntityItem, cFieldDescriptor.GetValue(SubEntityItem.GetContacts(sortOrder)(0)).ToString)
                                    End If
                                End If
                            End If
                        End If


                        'Companies
                        If sEntityField.ToString().StartsWith("<TBL_COMPANY.") = True Then
                            Select Case fd.ACTFieldType
                                Case CType(7, FieldDataType) To CType(9, FieldDataType)
                                    fd.SetValue(SubEntityItem, 0)
                                    Exit Select
                                Case Else
                                    Try
                                        fd.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        fd.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select


                            Dim cFieldDescriptor As CompanyFieldDescriptor = Nothing
                            cFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sEntityField.Replace("<TBL_COMPANY.", "").Replace(">", ""), HostFramework)
                            If cFieldDescriptor Is Nothing = False Then
                                ' Passing Nothing as the sort means the company used is whichever
                                ' one GetCompanies returns first.
                                If Not SubEntityItem.GetCompanies(Nothing) Is Nothing Then
                                    If Not cFieldDescriptor.GetValue(SubEntityItem.GetCompanies(Nothing)(0)) Is Nothing Then
                                        fd.SetValue(SubEntityItem, cFieldDescriptor.GetValue(SubEntityItem.GetCompanies(Nothing)(0)).ToString)
                                    End If
                                End If
                            End If
                        End If


                        'groups
                        If sEntityField.ToString().StartsWith("<TBL_GROUP.") = True Then
                            Select Case fd.ACTFieldType
                                Case CType(7, FieldDataType) To CType(9, FieldDataType)
                                    fd.SetValue(SubEntityItem, 0)
                                    Exit Select
                                Case Else
                                    Try
                                        fd.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        fd.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select


                            Dim cFieldDescriptor As GroupFieldDescriptor = Nothing
                            ' Same pattern as companies: the value comes from the first group
                            ' returned, in no specified order.
                            cFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sEntityField.Replace("<TBL_GROUP.", "").Replace(">", ""), HostFramework)
                            If cFieldDescriptor Is Nothing = False Then
                                If Not SubEntityItem.GetGroups(Nothing) Is Nothing Then
                                    If Not cFieldDescriptor.GetValue(SubEntityItem.GetGroups(Nothing)(0)) Is Nothing Then
                                        fd.SetValue(SubEntityItem, cFieldDescriptor.GetValue(SubEntityItem.GetGroups(Nothing)(0)).ToString)
                                    End If
                                End If
                            End If
                        End If

                        'Opportunity fields
                        If sEntityField.ToString().StartsWith("<TBL_OPPORTUNITY.") = True Then
                            Select Case fd.ACTFieldType
                                Case CType(7, FieldDataType) To CType(9, FieldDataType)
                                    fd.SetValue(SubEntityItem, 0)
                                    Exit Select
                                Case Else
                                    Try
                                        fd.SetValue(SubEntityItem, String.Empty)
                                    Catch ex As Exception
                                        fd.SetValue(SubEntityItem, "na")
                                    End Try
                            End Select


                            Dim cFieldDescriptor As MutableEntityFieldDescriptor = Nothing
                            ' The opportunity lookup takes the framework first and returns a
                            ' MutableEntityFieldDescriptor. Its GetValue is read from the first
                            ' linked opportunity.
                            cFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sEntityField.Replace("<TBL_OPPORTUNITY.", "").Replace(">", ""))
                            If cFieldDescriptor Is Nothing = False Then
                                If Not SubEntityItem.GetOpportunities(Nothing) Is Nothing Then
                                    If Not cFieldDescriptor.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)) Is Nothing Then
                                        fd.SetValue(SubEntityItem, cFieldDescriptor.GetValue(SubEntityItem.GetOpportunities(Nothing)(0)).ToString)
                                    End If
                                End If
                            End If
                        End If


                    End If
                Catch ex As Exception
                    ' The label names the default-values step so these logged per-field failures
                    ' can be told apart from parent-field failures.
                    LogError.Write(ex, "SubEntityItemAddToBindingSource:default values")
                End Try
            Next


            ' Raised only after linking, parent fields and placeholder filling are done, so
            ' handlers see the item in its final prepared state.
            Dim e As New CustomEntityItemEventArgs(SubEntityItem, parententityitem, entityname, entitymanager, entitybindingsource, cGridex, prefsEntityView)
            RaiseEvent AddNewEvent(SubEntityItem, e)

        Catch ex As PermissionDeniedException
            ' A permission denial is shown as a warning and swallowed, and AddNewEvent is not
            ' raised. Other exceptions propagate to the caller.
            MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


#End Region

End Class
