' Builds SQL text fragments for this view from the host application's current state. One property
' turns the active sort criteria into an ORDER BY clause. The other picks the FROM clause, with
' joins where needed, for a given table name. Both read settings held elsewhere in the class:
' HostApplicationType, HostApplication, EntityTabMode, EntitySQLMode, CurrentHistorySort and
' CurrentNoteSort. Neither property lets an exception escape; any error is logged, and the Get
' then ends without a value, so the caller receives Nothing.
Imports Act.UI
Imports Act.Shared
Imports Act.Framework.ComponentModel
Imports Act.Framework
Imports Act.UI.UILookupManager
Imports Act.UI.Core
Imports Act.Shared.Collections
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Gallanex.Common.Classes
Imports DevExpress.XtraGrid.Views.Grid
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Packager
Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Declarations "

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns either an empty string or a complete clause that begins with "ORDER BY". Each sort
    ''' criterion becomes a bracketed column followed by ASC or DESC, and the criteria are joined in
    ''' the order the host lists them, so the first one is the primary sort key.
    ''' </summary>
    Private ReadOnly Property GetOrderStringFromACT(ByVal CurrentHostTableName As ACTData.ACTTableName) As String
        Get
            ' An exception here is caught and logged, and the Get then returns Nothing. This
            ' includes an InvalidCastException when a criterion's Property is not the descriptor
            ' type cast below.
            Try
                Select Case HostApplicationType
                    ' In the Task host no sort is carried over, so the query gets no ORDER BY at
                    ' all.
                    Case GallanexEnumorators.HostApplicationType.Task
                        Return String.Empty
                    Case GallanexEnumorators.HostApplicationType.CRM
                        Select Case CurrentHostTableName

                            Case ACTData.ACTTableName.ACTIVITY
                                Return String.Empty
                            Case ACTData.ACTTableName.ASSOCIATIONS
                            Case ACTData.ACTTableName.ATTACHMENT
                            Case ACTData.ACTTableName.COMPANY
                                ' If the company list has no sort criteria, the clause is omitted
                                ' rather than emitted as an empty "ORDER BY".
                                If HostApplication.ApplicationState.CurrentCompanyList.SortCriteria Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                ' DisplayName is reset on each pass, so a value from the previous
                                ' criterion cannot carry over.
                                For Each Sort As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentCompanyList.SortCriteria
                                    DisplayName = String.Empty 'set the fieldname we acctually want
                                    ' When a field has an alias, the alias is used as the column
                                    ' name; otherwise its display name is used.
                                    If CType(Sort.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias Is Nothing Then
                                        DisplayName = CType(Sort.Property, Act.Framework.Companies.CompanyFieldDescriptor).DisplayName
                                    Else
                                        DisplayName = CType(Sort.Property, Act.Framework.Companies.CompanyFieldDescriptor).Alias
                                    End If
                                    ' The separator goes in only once the string already holds an
                                    ' entry. For example, "Company" ascending followed by alias
                                    ' "CITY" descending produces " [COMPANY Company] ASC ,
                                    ' [COMPANY CITY]  DESC ".
                                    OrderString = OrderString _
                                     + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                     + " [COMPANY " + DisplayName + "] " _
                                     + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                ' If the criteria collection exists but is empty, the loop adds
                                ' nothing, and this check returns an empty string instead of a
                                ' bare "ORDER BY".
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If
                            Case ACTData.ACTTableName.CONTACT
                                ' The contact branch works exactly like the company branch, but
                                ' reads the current contact list's criteria.
                                If HostApplication.ApplicationState.CurrentContactList.SortCriteria Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                For Each Sort As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentContactList.SortCriteria
                                    DisplayName = String.Empty 'set the fieldname we acctually want
                                    If CType(Sort.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias Is Nothing Then
                                        DisplayName = CType(Sort.Property, Act.Framework.Contacts.ContactFieldDescriptor).DisplayName
                                    Else
                                        DisplayName = CType(Sort.Property, Act.Framework.Contacts.ContactFieldDescriptor).Alias
                                    End If
                                    ' Column names get a "CONTACT " prefix inside the brackets.
                                    ' For example, an ascending "Last Name" becomes " [CONTACT
                                    ' Last Name] ASC ".
                                    OrderString = OrderString _
                                    + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                    + " [CONTACT " + DisplayName + "] " _
                                    + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.CUSTOM_TABLES
                            Case ACTData.ACTTableName.CONTACT_CONTACT
                            Case ACTData.ACTTableName.TBL_CUSTOM
                            Case ACTData.ACTTableName.GROUP
                                ' The group branch follows the same alias-or-display-name rule and
                                ' reads the current group list's sort.
                                If HostApplication.ApplicationState.CurrentGroupList.SortCriteria Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                For Each Sort As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentGroupList.SortCriteria
                                    DisplayName = String.Empty 'set the fieldname we acctually want
                                    If CType(Sort.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias Is Nothing Then
                                        DisplayName = CType(Sort.Property, Act.Framework.Groups.GroupFieldDescriptor).DisplayName
                                    Else
                                        DisplayName = CType(Sort.Property, Act.Framework.Groups.GroupFieldDescriptor).Alias
                                    End If
                                    ' Entries are wrapped as [GROUP name], with the same ASC/DESC
                                    ' suffix as the other branches.
                                    OrderString = OrderString _
                                    + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                    + " [GROUP " + DisplayName + "] " _
                                    + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.HISTORY
                                ' History sorting comes from the control's own CurrentHistorySort,
                                ' not from a host list.
                                If CurrentHistorySort Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                ' Only the display name is read here. History descriptors are not
                                ' checked for an alias.
                                For Each Sort As Act.Shared.Collections.SortCriteria In CurrentHistorySort
                                    DisplayName = String.Empty
                                    DisplayName = CType(Sort.Property, Act.Framework.Histories.HistoryFieldDescriptor).DisplayName
                                    ' Both sides are upper-cased, so the match ignores case.
                                    ' Display names that are not listed pass through unchanged as
                                    ' the column name.
                                    Select Case DisplayName.ToUpper
                                        Case "Creation Date".ToUpper : DisplayName = "CREATE_DATE"
                                        Case "Edit Date".ToUpper : DisplayName = "EDIT_DATE"
                                        Case "Result".ToUpper : DisplayName = "HISTORY_TYPE"
                                        Case "Date".ToUpper : DisplayName = "START_DATE_TIME"
                                    End Select
                                    ' History columns get no table prefix. For example, a
                                    ' descending "Date" becomes " [START_DATE_TIME]  DESC ".
                                    OrderString = OrderString _
                                    + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                    + " [" + DisplayName + "] " _
                                    + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If


                            Case ACTData.ACTTableName.NOTE
                                ' Note sorting comes from the control's own CurrentNoteSort. With
                                ' no criteria, the note query is left unordered.
                                If CurrentNoteSort Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                For Each Sort As Act.Shared.Collections.SortCriteria In CurrentNoteSort
                                    DisplayName = String.Empty
                                    DisplayName = CType(Sort.Property, Act.Framework.Notes.NoteFieldDescriptor).DisplayName
                                    ' These are case-insensitive mappings from display names to
                                    ' note columns. For example, "Regarding" sorts on [NOTE] and
                                    ' "Created By" sorts on [RECORD_CREATOR].
                                    Select Case DisplayName.ToUpper
                                        Case "Create Date".ToUpper : DisplayName = "CREATE_DATE"
                                        Case "Edit Date".ToUpper : DisplayName = "EDIT_DATE"
                                        Case "Created By".ToUpper : DisplayName = "RECORD_CREATOR"
                                        Case "Record Manager".ToUpper : DisplayName = "RECORD_MANAGER"
                                        Case "Date".ToUpper : DisplayName = "NOTE_DATE"
                                        Case "Regarding".ToUpper : DisplayName = "NOTE"
                                    End Select
                                    ' As with history, note columns are bracketed without a table
                                    ' prefix.
                                    OrderString = OrderString _
                                    + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                    + " [" + DisplayName + "] " _
                                    + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If

                            Case ACTData.ACTTableName.OPPORTUNITY
                                ' The opportunity collection itself is checked first, because the
                                ' next line reads SortCriteria from it.
                                If HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then Return String.Empty

                                If HostApplication.ApplicationState.CurrentOpportunities.SortCriteria Is Nothing Then Return String.Empty
                                Dim OrderString As String = String.Empty
                                Dim DisplayName As String = String.Empty
                                For Each Sort As Act.Shared.Collections.SortCriteria In HostApplication.ApplicationState.CurrentOpportunities.SortCriteria
                                    DisplayName = String.Empty 'set the fieldname we acctually want
                                    ' Opportunity sort properties are cast to the general
                                    ' mutable-entity field descriptor and use the same rule: the
                                    ' alias if present, otherwise the display name.
                                    If CType(Sort.Property, MutableEntities.MutableEntityFieldDescriptor).Alias Is Nothing Then
                                        DisplayName = CType(Sort.Property, MutableEntities.MutableEntityFieldDescriptor).DisplayName
                                    Else
                                        DisplayName = CType(Sort.Property, MutableEntities.MutableEntityFieldDescriptor).Alias
                                    End If
                                    ' For example, an ascending "Stage" becomes " [OPPORTUNITY
                                    ' Stage] ASC ".
                                    OrderString = OrderString _
                                    + IIf(OrderString = String.Empty, String.Empty, ", ") _
                                    + " [OPPORTUNITY " + DisplayName + "] " _
                                    + IIf(Sort.Order = System.ComponentModel.ListSortDirection.Ascending, "ASC ", " DESC ")
                                Next
                                If Not OrderString = String.Empty Then
                                    Return "ORDER BY " + OrderString
                                Else
                                    Return String.Empty
                                End If



                            Case ACTData.ACTTableName.PRODUCTS


                        End Select

                End Select

            Catch ex As Exception
                ' The label passed to the log is the name under which errors from this property
                ' appear.
                LogError.Write(ex, "GetOrderStringFromUI")
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the table list for a FROM clause. Where the view is tied to another entity, it joins
    ''' the link table. In SQL_92 mode the join is written as an explicit INNER JOIN with its ON
    ''' condition. Otherwise the tables are comma-separated with no join condition, so a matching
    ''' condition must appear in the WHERE part, or every pairing of rows is returned.
    ''' </summary>
    Private ReadOnly Property GetFromStringFromACT(ByVal CurrentHostTableName As ACTData.ACTTableName) As String
        Get
            Try
                ' Unlike the ORDER BY property, this Select is keyed on the table name first. Host
                ' type and tab mode are checked only inside the ACTIVITY and CONTACT branches.
                Select Case CurrentHostTableName

                    Case ACTData.ACTTableName.ACTIVITY
                        ' The Task host always reads activities from the bare table, whatever the
                        ' tab mode.
                        If HostApplicationType = GallanexEnumorators.HostApplicationType.Task Then
                            Return "ACTIVITY"
                        Else
                            ' The tab mode chooses which link table ties activities to the owning
                            ' record. Standalone mode uses no link table.
                            Select Case EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.standalone : Return "ACTIVITY"
                                Case GallanexEnumorators.EntityTabMode.For_Contact
                                    ' For example, in For_Contact with SQL_92 the result is
                                    ' "ACTIVITY INNER JOIN CONTACT_ACTIVITY ON
                                    ' CONTACT_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID ".
                                    If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                        Return "ACTIVITY INNER JOIN CONTACT_ACTIVITY ON CONTACT_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        ' In the comma form, the ACTIVITYID match between ACTIVITY
                                        ' and CONTACT_ACTIVITY has to be stated in the WHERE part.
                                        Return "ACTIVITY, CONTACT_ACTIVITY"
                                    End If
                                Case GallanexEnumorators.EntityTabMode.For_Company
                                    If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                        Return "ACTIVITY INNER JOIN COMPANY_ACTIVITY ON COMPANY_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, COMPANY_ACTIVITY"
                                    End If
                                Case GallanexEnumorators.EntityTabMode.For_Group
                                    If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                        Return "ACTIVITY INNER JOIN GROUP_ACTIVITY ON GROUP_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, GROUP_ACTIVITY"
                                    End If
                                Case GallanexEnumorators.EntityTabMode.For_Opportunity
                                    If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                        Return "ACTIVITY INNER JOIN OPPORTUNITY_ACTIVITY ON OPPORTUNITY_ACTIVITY.ACTIVITYID =ACTIVITY.ACTIVITYID "
                                    Else
                                        Return "ACTIVITY, OPPORTUNITY_ACTIVITY"
                                    End If

                            End Select

                        End If


                    Case ACTData.ACTTableName.ASSOCIATIONS
                        Return "ASSOCIATIONS"

                    Case ACTData.ACTTableName.ATTACHMENT
                        Return "ATTACHMENT"

                    Case ACTData.ACTTableName.COMPANY
                        Return "COMPANY"

                    Case ACTData.ACTTableName.CONTACT

                        If HostApplicationType = GallanexEnumorators.HostApplicationType.Task Then
                            Return "CONTACT"
                        Else
                            ' The runtime type of the current contact query decides the join. The
                            ' types are tested in this order, and a simple query needs no link
                            ' table.
                            If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SimpleContactQuery Then
                                Return "CONTACT"
                            ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Groups.Group Then
                                If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                    Return "CONTACT INNER JOIN [GROUP_CONTACT] ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID "
                                Else
                                    Return "CONTACT, GROUP_CONTACT"
                                End If

                            ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Companies.Company Then
                                ' If the contact list comes from a company, the query joins
                                ' COMPANY_CONTACT in the same way.
                                If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                    Return "CONTACT INNER JOIN [COMPANY_CONTACT] ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID "
                                Else
                                    Return "CONTACT, COMPANY_CONTACT"
                                End If

                            ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.Framework.Opportunities.Opportunity Then
                                ' If the contact list comes from an opportunity, the query joins
                                ' CONTACT_OPPORTUNITY. Note that here the link table name begins
                                ' with CONTACT.
                                If EntitySQLMode = Gallanex.Common.Utilities.GallanexEnumorators.EntitySQLStandard.SQL_92 Then
                                    Return "CONTACT INNER JOIN [CONTACT_OPPORTUNITY] ON CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID "
                                Else
                                    Return "CONTACT, CONTACT_OPPORTUNITY"
                                End If


                            End If
                        End If
                        ' This is reached when the current query is none of the types tested
                        ' above, and the contact table is then used alone.
                        Return "CONTACT" 'Contact Fields with these
                    Case ACTData.ACTTableName.CONTACT_CONTACT
                        ' CONTACT is listed twice under the aliases CONTACT_1 and CONTACT_2, so
                        ' both contacts of a contact-to-contact row can be referenced separately.
                        Return "CONTACT_CONTACT, CONTACT CONTACT_1, CONTACT CONTACT_2"
                    Case ACTData.ACTTableName.FIELD_TRACKING
                    Case ACTData.ACTTableName.FOLLOWUP
                    Case ACTData.ACTTableName.HISTORY
                        Return "HISTORY"
                    Case ACTData.ACTTableName.NOTE
                        Return "NOTE"
                    Case ACTData.ACTTableName.OPPORTUNITY
                        Return "OPPORTUNITY"
                    Case ACTData.ACTTableName.PRODUCTS
                        Return "PRODUCTS"


                    Case ACTData.ACTTableName.TBL_CUSTOM
                        ' This is thrown inside the Try, so the handler below catches it. The
                        ' caller does not see the exception; it is only logged, and the property
                        ' returns Nothing.
                        Throw New Exception("TBL_CUSTOM not supported in GetFromStringFromACT")
                    Case ACTData.ACTTableName.CUSTOM_TABLES

                    Case ACTData.ACTTableName.GROUP
                        ' GROUP is an SQL reserved word, so the table name must be bracketed to be
                        ' used as an identifier.
                        Return "[GROUP]"

                    Case ACTData.ACTTableName.NON_BUGGED_ASSOCIATIONS

                End Select

            Catch ex As Exception
                ' The error is logged under this property's name, and the Get then returns
                ' Nothing.
                LogError.Write(ex, "GetFromStringFromACT")
            End Try
        End Get
    End Property

#End Region

End Class
