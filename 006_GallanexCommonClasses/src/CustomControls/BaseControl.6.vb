' Reads the value of one bound field and shows it through RefreshText, choosing the source record
' from TableTypeActive and TableType. GetValue picks among the binding source's current item, the
' host application's current contact, company, group or opportunity, an activity or activity
' template, or text built by GetValueParent from linked records. GetValueParent joins the values
' of the groups, companies, opportunities or contacts linked to the current item into one
' comma-separated string. It stores their number in the matching EntityCount field and can add
' that number to the Label1 caption. GetValue detaches the control's handlers before any refresh
' and reattaches them at the end, including after an error, and in linked-record branches it also
' wires a click handler on PanelRightControls.
Imports System.Runtime.InteropServices
Imports Act.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Alerter
Imports System.ComponentModel
Imports Act.Framework.Interfaces
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI.AddIn
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Attachments
Imports Act.Framework.Scheduler
Imports Act.Shared
Imports System.Windows
Imports Act.Framework.Contacts
Imports Act.Framework.Notes
Imports Act.Framework.Products
Imports Act.Framework.ToDoList
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.Associations
Imports Act.Framework.Groups
Imports Act.Framework.Security
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit

Namespace CustomControls

    Partial Public Class BaseControl
        Inherits UserControl
        Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#Region " Form Designer Code "

#End Region

        ''' <summary>
        ''' Refreshes the displayed text from the record that TableTypeActive and TableType select.
        ''' A disposed control or one not yet placed on a form is left untouched, because both
        ''' checks run before any handler is removed or any value is read.
        ''' </summary>
        Private Sub GetValue()
            Dim FieldMarker As String
            Try
                If Me.IsDisposed Then Exit Sub
                If Me.ParentForm Is Nothing Then Exit Sub


                If ACTField = "First Name" Then
                    FieldMarker = "DD"
                End If

                ' Handlers are detached before any RefreshText call and reattached at the end of
                ' the Select. An exception is logged and the handlers are reattached in the Catch.
                RemoveHandlers()
                If DBFieldDescriptor Is Nothing Then Exit Sub


                ' TableTypeActive picks the branch. Inside most branches TableType is then
                ' compared with the same table: on a match the value is read straight from the
                ' current record, otherwise it comes from linked records through GetValueParent.
                Select Case TableTypeActive

                    ' Contact and company list fields are read from the binding source's current
                    ' item. With no binding source the text is cleared by passing Nothing.
                    Case ACTData.ACTTableName.LST_CONTACT

                        If EntityBindingSource IsNot Nothing Then
                            RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                        Else
                            RefreshText(Nothing)
                        End If
                    Case ACTData.ACTTableName.LST_COMPANY
                        If EntityBindingSource IsNot Nothing Then
                            RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                        Else
                            RefreshText(Nothing)
                        End If
                    Case ACTData.ACTTableName.LST_GROUP
                        ' When there is no current group, RefreshText is not called, so the
                        ' control keeps whatever text it showed before.
                        If TableType = ACTData.ACTTableName.TBL_GROUP Then
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                            ' Removing before adding keeps a single subscription. GetValue runs on
                            ' every refresh, and without the RemoveHandler each run would add
                            ' AttachEntitiesEventHandler again, so one click would invoke it
                            ' several times.
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            ' The hand cursor marks the linked-record text as clickable, matching
                            ' the click handler wired just above.
                            Cursor = Cursors.Hand
                        End If
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            Cursor = Cursors.Hand
                        End If
                    ' A contact field can be shown on an activity, on an opportunity, on a
                    ' contact, or as contacts linked to another kind of record. Each of these
                    ' cases is handled by one of the branches below.
                    Case ACTData.ACTTableName.TBL_CONTACT

                        If TableType = ACTData.ACTTableName.TBL_ACTIVITY Then
                            If EntityBindingSource IsNot Nothing Then
                                ' An activity template takes precedence over an activity. Both
                                ' paths list every recipient returned by Activities.GetContacts.
                                If ActivityTemplate IsNot Nothing Then

                                    Dim Recipients = Activities.GetContacts(HostFramework, ActivityTemplate)
                                    Dim EntityValue As String = String.Empty
                                    Dim Recipient As Contact
                                    For Each Recipient In Recipients
                                        ' IIf adds the separator only once text already exists.
                                        ' For recipients X and Y the first pass gives "X" and the
                                        ' second gives "X, Y", and no recipients give an empty
                                        ' string.
                                        EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Recipient).ToString
                                    Next
                                    RefreshText(EntityValue)
                                ElseIf Activity IsNot Nothing Then
                                    Dim Recipients = Activities.GetContacts(HostFramework, Activity)
                                    Dim EntityValue As String = String.Empty
                                    Dim Recipient As Contact
                                    For Each Recipient In Recipients
                                        EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Recipient).ToString
                                    Next
                                    RefreshText(EntityValue)
                                Else
                                    ' With neither a template nor an activity, the field is read
                                    ' from the host's current contact.
                                    RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                                End If
                            Else
                                RefreshText(Nothing)
                            End If
                        ElseIf TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            Try
                                If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                End If
                                ' Shows the first contact of the current opportunity. Indexing (0)
                                ' on an empty contact list, or reading from a missing opportunity,
                                ' throws, and the inner Catch then clears the text instead of
                                ' reaching the outer handler.
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing, Nothing)(0)))
                            Catch ex As Exception
                                RefreshText(Nothing)
                            End Try

                        ElseIf TableType = ACTData.ACTTableName.TBL_CONTACT Then
                            If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact))
                            Else
                                RefreshText(Nothing)
                            End If
                        Else
                            ' For any other host table, the contacts linked to the current item
                            ' are joined by GetValueParent. The click handler then lets the user
                            ' act on them.
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_CONTACT))
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            Cursor = Cursors.Hand
                        End If


                    ' Company fields on a company host come from the current company; on other
                    ' hosts they list the linked companies.
                    Case ACTData.ACTTableName.TBL_COMPANY

                        If TableType = ACTData.ACTTableName.TBL_COMPANY Then
                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_COMPANY))
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            Cursor = Cursors.Hand
                        End If
                    Case ACTData.ACTTableName.TBL_GROUP
                        If TableType = ACTData.ACTTableName.TBL_GROUP Then
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_GROUP))
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            Cursor = Cursors.Hand
                        End If
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        If TableType = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity))
                            End If
                        Else
                            RefreshText(GetValueParent(ACTData.ACTTableName.TBL_OPPORTUNITY))
                            RemoveHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            AddHandler PanelRightControls.MouseClick, AttachEntitiesEventHandler
                            Cursor = Cursors.Hand
                        End If

                    ' Custom-table fields read directly from the binding source's current item.
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))
                            Else
                                RefreshText(Nothing)
                            End If

                        End If

                    ' The value comes from CustomParentSubEntityItem, but only while a binding
                    ' source is set; otherwise the text is cleared.
                    Case ACTData.ACTTableName.TBL_CUSTOMPARENT
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                RefreshText(DBFieldDescriptor.GetValue(CustomParentSubEntityItem))
                            Else
                                RefreshText(Nothing)
                            End If

                        End If

                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        If DBFieldDescriptor IsNot Nothing Then
                            If EntityBindingSource IsNot Nothing Then
                                ' ToUpper makes the "ACTIVITY " prefix test case-insensitive.
                                ' Columns with that prefix belong to the activity itself, and any
                                ' other column is read from the binding source's current item.
                                If ColumnName.ToUpper.StartsWith("ACTIVITY ") Then
                                    If ActivityTemplate IsNot Nothing Then
                                        RefreshText(DBFieldDescriptor.GetValue(ActivityTemplate))
                                    ElseIf Activity IsNot Nothing Then
                                        If ACTField = "Scheduled For" Then
                                            ' "Scheduled For" is not read through the descriptor.
                                            ' It shows the user found from the organizer's
                                            ' ContactId.
                                            RefreshText(Contacts.GetContactUserbyID(HostFramework, Activity.Organizer.ContactId))
                                        Else
                                            RefreshText(DBFieldDescriptor.GetValue(Activity))
                                        End If
                                    Else
                                        ' This branch only works when the control sits on
                                        ' frmSubEntityItemEditGallanexActivities. On any other form
                                        ' the CType throws, and the outer Catch logs it.
                                        Dim Form = CType(Me.FindForm, frmSubEntityItemEditGallanexActivities)
                                        RefreshText(DBFieldDescriptor.GetValue(Form.GetActivity))
                                    End If

                                Else

                                    RefreshText(DBFieldDescriptor.GetValue(EntityBindingSource.Current))

                                End If
                            Else
                                RefreshText(Nothing)
                            End If

                        End If

                    ' Note, history, attachment, product and association fields have empty cases,
                    ' so their text keeps its earlier value.
                    Case ACTData.ACTTableName.TBL_NOTE

                    Case ACTData.ACTTableName.TBL_HISTORY

                    Case ACTData.ACTTableName.TBL_ATTACHMENT

                    Case ACTData.ACTTableName.TBL_PRODUCTS

                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS



                End Select
                Addhandlers()
            Catch ex As Exception
                ' The error is logged under this method's tag, and the handlers are reattached so
                ' the control keeps responding after a failed refresh.
                LogError.Write(ex, "BaseControl:GetValue")
                Addhandlers()
            End Try
        End Sub

        ''' <summary>
        ''' Returns the text shown for records linked to the current item, and updates the
        ''' EntityCount fields and the Label1 caption as a side effect. Paths that reach no Return
        ''' statement, including the outer Catch, return Nothing, the default for a String function.
        ''' </summary>
        Private Function GetValueParent(ByVal tableName As ACTData.ACTTableName) As String
            Try


                ' Without an EntityManager the value is taken from the host's current contact
                ' rather than from the binding source. A missing current contact throws here and
                ' is handled by the outer Catch.
                If EntityManager Is Nothing Then
                    If TableType = ACTData.ACTTableName.TBL_CONTACT Then
                        If TableTypeActive = ACTData.ACTTableName.TBL_COMPANY Then
                            If HostApplication.ApplicationState.CurrentContact.CompanyID.ToString <> "00000000-0000-0000-0000-000000000000" Then
                                Dim currentcompany = Companies.GetCompanyByGuid(HostFramework, HostApplication.ApplicationState.CurrentContact.CompanyID)
                                ' If the company lookup finds nothing, execution falls through and
                                ' the contact's own Company text is returned.
                                If currentcompany IsNot Nothing Then
                                    Return DBFieldDescriptor.GetValue(currentcompany)
                                End If
                            End If
                        End If
                    End If


                    Return HostApplication.ApplicationState.CurrentContact.Company
                End If
                ' Reached only when an EntityManager exists, so the control is re-enabled only for
                ' bound entity forms.
                Enabled = True
                If EntityBindingSource Is Nothing Then
                    Return ""
                End If
                ' With no current item, only a company lookup for an activity with a template
                ' yields a value, namely its companies. Every other table type returns an empty string.
                If EntityBindingSource.Current Is Nothing Then

                    ' With no current item, only an activity with a template and a request for
                    ' companies produces a value. An activity without a template, or with a
                    ' request for another table, reaches no Return and yields Nothing.
                    If TableType = ACTData.ACTTableName.TBL_ACTIVITY Then
                        If ActivityTemplate IsNot Nothing AndAlso tableName = ACTData.ACTTableName.TBL_COMPANY Then
                            Dim Ccompanies As CompanyList
                            Ccompanies = ActivityTemplate.GetCompanies
                            If Ccompanies IsNot Nothing Then
                                ' The count is kept in EntityCountCompany so the caption below,
                                ' and any other reader of the field, can show how many companies
                                ' are attached.
                                EntityCountCompany = Ccompanies.Count
                                Dim EntityValue As String = String.Empty
                                For Each Ccompany As Company In Ccompanies
                                    EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Ccompany).ToString
                                Next
                                ' The caption changes only for the "Company" field when the parent
                                ' table is company. For example, 3 companies give "Company [3]",
                                ' while 0 or 1 gives plain "Company".
                                If TableTypeParent = ACTData.ACTTableName.TBL_COMPANY Then
                                    If ACTField = "Company" Then
                                        If EntityCountCompany > 1 Then
                                            Label1.Text = "Company" & " [" & EntityCountCompany.ToString & "]"
                                        Else
                                            Label1.Text = "Company"
                                        End If
                                    End If
                                End If

                                Return EntityValue
                            Else
                                If TableTypeParent = ACTData.ACTTableName.TBL_COMPANY Then
                                    If ACTField = "Company" Then

                                        Label1.Text = "Company"

                                    End If
                                End If
                                ' Resetting the count means a count from an earlier record does
                                ' not survive when the template has no company list.
                                EntityCountCompany = 0
                                Return String.Empty
                            End If
                        End If


                    Else
                        Return String.Empty
                    End If
                Else
                    ' Linked lists are read only from CustomSubEntityGallanex items. Any other
                    ' current item yields an empty string.
                    If TypeOf EntityBindingSource.Current Is CustomSubEntityGallanex Then
                        Try
                            Select Case tableName
                                Case ACTData.ACTTableName.TBL_GROUP

                                    ' The group name descriptor is looked up by data member first
                                    ' and by display name as a fallback. It is used only to sort
                                    ' the group list.
                                    Dim GroupFd = Groups.GetGroupFieldDescriptorByDataMember(HostFramework, "TBL_GROUP.NAME")


                                    If GroupFd Is Nothing Then
                                        GroupFd = Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, "Group Name")
                                    End If


                                    ' A one-element SortCriteria array orders groups by name in
                                    ' descending order. The company branch below does the same,
                                    ' while opportunities and contacts are sorted ascending.
                                    Dim sortItems(0) As SortCriteria
                                    sortItems(0) = New SortCriteria(GroupFd, ListSortDirection.Descending)

                                    Dim GroupItems As GroupList
                                    GroupItems = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetGroups(sortItems)
                                    If GroupItems IsNot Nothing Then
                                        ' The group count is stored, but unlike companies and
                                        ' contacts no caption is changed for groups.
                                        EntityCountGroups = GroupItems.Count
                                        Dim EntityValue As String = String.Empty
                                        For Each Group As Act.Framework.Groups.Group In GroupItems
                                            EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Group).ToString
                                        Next

                                        Return EntityValue
                                    Else
                                        ' A missing group list resets the count to 0 and shows
                                        ' nothing.
                                        EntityCountGroups = 0
                                        Return String.Empty
                                    End If

                                Case ACTData.ACTTableName.TBL_COMPANY

                                    Dim CompanyFd = Companies.GetCompanyFieldDescriptorByDataMember(HostFramework, "TBL_COMPANY.NAME")


                                    If CompanyFd Is Nothing Then
                                        CompanyFd = Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, "Company")
                                    End If


                                    Dim sortItems(0) As SortCriteria
                                    sortItems(0) = New SortCriteria(CompanyFd, ListSortDirection.Descending)

                                    Dim CompanyItems As CompanyList
                                    CompanyItems = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetCompanies(sortItems)
                                    If CompanyItems IsNot Nothing Then
                                        ' Same joining and caption rule as the activity-template
                                        ' path above, applied to companies linked to the custom
                                        ' record.
                                        EntityCountCompany = CompanyItems.Count
                                        Dim EntityValue As String = String.Empty
                                        For Each Company As Company In CompanyItems
                                            EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Company).ToString
                                        Next
                                        If TableTypeParent = ACTData.ACTTableName.TBL_COMPANY Then
                                            If ACTField = "Company" Then
                                                If EntityCountCompany > 1 Then
                                                    Label1.Text = "Company" & " [" & EntityCountCompany.ToString & "]"
                                                Else
                                                    Label1.Text = "Company"
                                                End If
                                            End If
                                        End If
                                        Return EntityValue
                                    Else
                                        If TableTypeParent = ACTData.ACTTableName.TBL_COMPANY Then
                                            If ACTField = "Company" Then

                                                Label1.Text = "Company"

                                            End If
                                        End If
                                        EntityCountCompany = 0
                                        Return String.Empty
                                    End If

                                Case ACTData.ACTTableName.TBL_OPPORTUNITY

                                    Dim sortItems(0) As SortCriteria
                                    ' Opportunities are sorted ascending by the "OPPORTUNITY NAME"
                                    ' descriptor before their values are joined.
                                    sortItems(0) = New SortCriteria(Opportunities.GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, "OPPORTUNITY NAME"), ListSortDirection.Ascending)
                                    Dim OpportunityItems = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex).GetOpportunities(sortItems)
                                    If OpportunityItems IsNot Nothing Then
                                        ' The count is stored in EntityCountOpportunity. No
                                        ' caption is changed for opportunities.
                                        EntityCountOpportunity = OpportunityItems.Count
                                        Dim EntityValue As String = String.Empty
                                        For Each Opportunity As Opportunity In OpportunityItems
                                            EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Opportunity).ToString
                                        Next
                                        Return EntityValue
                                    Else
                                        EntityCountOpportunity = 0
                                        Return String.Empty
                                    End If
                                Case ACTData.ACTTableName.TBL_CONTACT
                                    Dim sortItems(0) As SortCriteria
                                    ' Contacts are sorted ascending by last name, using the
                                    ' mutable descriptor for "TBL_CONTACT.LASTNAME".
                                    sortItems(0) = New SortCriteria(HostFramework.Contacts.GetMutableEntityFieldDescriptor("TBL_CONTACT.LASTNAME", True), ListSortDirection.Ascending)
                                    If DBFieldDescriptor IsNot Nothing Then
                                        Dim Contacts = CType(EntityBindingSource.Current, CustomSubEntityGallanex).GetContacts(sortItems)
                                        If Contacts IsNot Nothing Then
                                            EntityCountContact = Contacts.Count
                                            Dim EntityValue As String = String.Empty

                                            For Each Contact As Contact In Contacts
                                                ' When DisplayCompanyAfterContact is set and the
                                                ' contact has company text, that text is appended in
                                                ' brackets. For contacts X at C and Y with no
                                                ' company this gives "X [C], Y".
                                                If DisplayCompanyAfterContact And Contact.Company IsNot Nothing Then
                                                    EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Contact) & " [" & Contact.Company & "]"
                                                Else
                                                    EntityValue += IIf(EntityValue = String.Empty, "", ", ") & DBFieldDescriptor.GetValue(Contact).ToString
                                                End If
                                            Next
                                            ' The caption rule mirrors the company one: for
                                            ' example, 2 contacts give "Contact [2]", while 0 or 1
                                            ' gives plain "Contact".
                                            If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT Then
                                                If ACTField = "Contact" Then
                                                    If EntityCountContact > 1 Then
                                                        Label1.Text = "Contact" & " [" & EntityCountContact.ToString & "]"
                                                    Else
                                                        Label1.Text = "Contact"
                                                    End If
                                                End If
                                            End If
                                            Return EntityValue
                                        Else
                                            If TableTypeParent = ACTData.ACTTableName.TBL_CONTACT Then
                                                If ACTField = "Contact" Then

                                                    Label1.Text = "Contact"


                                                End If
                                            End If
                                            EntityCountContact = 0
                                            Return String.Empty
                                        End If
                                    Else
                                        ' Without a field descriptor no contact value can be read,
                                        ' so the count is reset and an empty string is returned.
                                        EntityCountContact = 0
                                        Return String.Empty
                                    End If


                                ' Custom and activity link requests have no code, so they reach
                                ' the end of the function and return Nothing.
                                Case ACTData.ACTTableName.TBL_CUSTOM


                                Case ACTData.ACTTableName.TBL_ACTIVITY


                            End Select
                        Catch ex As Exception
                            ' A failure while reading linked records is logged and yields an empty
                            ' string.
                            LogError.Write(ex, "AttachedTo:GetValueParent")
                            Return String.Empty
                        End Try
                    Else
                        Return String.Empty
                    End If

                End If


            Catch ex As Exception
                ' Errors outside the linked-list reading, such as a missing current contact, are
                ' logged under the same tag, and the function returns Nothing.
                LogError.Write(ex, "AttachedTo:GetValueParent")
            End Try


        End Function

    End Class
End Namespace
