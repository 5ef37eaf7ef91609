' Keeps calendar filter lists as XML-backed Rules datasets, links contacts, groups and companies
' to ACT activities, and opens an extended editor for an activity template. Each Load function
' reads the file when it exists, builds or refreshes rows, writes the dataset back with its
' schema, clears the rows and reads the file again, so the caller gets what is now on disk. If any
' step fails it logs the error and returns a new empty Rules. The picker functions show a dialog
' and return its selection, or Nothing on cancel. The single-item Add functions merge one new item
' with the activity's current ones. oformPicker_Activated is attached by AddContactsToActivity to
' add address and contact columns to the contact picker grid.
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.HttpUtility
Imports Act.Framework

Imports Gallanex.Common.GridEx
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Partial Public Class Activities

    ''' <summary>
    ''' Get TEAMS for the AVAILABLE TEAMS filter in ACT
    ''' </summary>
    ''' <returns>TEAMS list</returns>
    Public Shared Function LoadCalendarAvailTeamsFromXML(HostFramework As ActFramework, FileName As String) As Gallanex.Common.GridEx.Rules

        ' Tables(0) and Tables("Rules") are used for the same table throughout, so the code relies
        ' on Rules being the dataset's first table.
        Dim tblRules As New Gallanex.Common.GridEx.Rules

        Try

            ' With no file the table starts empty, so every current team is inserted below as a
            ' new row.
            If File.Exists(FileName) = True Then
                tblRules.ReadXml(FileName)
            End If

            Dim bFound As Boolean = False

            Dim dr As DataRow
            Dim iRow As Integer

            'Build TABLE from Teams
            Dim iSortID As Integer = 1
            ' Finds the next free SortID as the highest stored value plus one, skipping nulls,
            ' whatever the row order. For example, stored SortIDs 5, 1 and 2 give 6: the 5 lifts
            ' iSortID from 1 to 6, and 1 and 2 are below 6. An empty table leaves it at 1.
            For Each drSort As DataRow In tblRules.Tables(0).Rows
                If Not IsDBNull(drSort("SortID")) AndAlso CInt(drSort("SortID")) >= iSortID Then iSortID = CInt(drSort("SortID")) + 1
            Next
            ' Each team either refreshes its existing row or gets a new row; teams are never
            ' duplicated by this loop because the inner search stops at the first row whose Key
            ' matches.
            For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams

                bFound = False
                For Each dr In tblRules.Tables(0).Rows
                    ' Existing rows are matched to teams by Key against the team ID as a string. A
                    ' matched row keeps its stored isEnabled and SortID and takes the current label.
                    If dr("Key") = oTeam.ID.ToString Then
                        'update data
                        dr("Key") = oTeam.ID
                        ' The label is the team name followed by its roster size. For example, a
                        ' team "Sales" with 3 members gives "Sales (3)". The removal pass below
                        ' matches on this exact text.
                        dr("Column2") = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")"
                        ' Committing the row sets its state back to Unchanged right after the
                        ' edit.
                        dr.AcceptChanges()
                        bFound = True
                        Exit For
                    End If
                Next
                ' A team seen for the first time gets the current label, the next SortID and a Key
                ' of the team ID.
                If bFound = False Then
                    'does not exist, INSERT
                    Dim drNew As DataRow = tblRules.Tables("Rules").NewRow
                    drNew("Column2") = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")"
                    ' A new team starts enabled only when its name equals the current user's
                    ' display name; all other new teams start disabled.
                    If HostFramework.CurrentUser.DisplayName = oTeam.Name Then
                        drNew("isEnabled") = True
                    Else
                        drNew("isEnabled") = False
                    End If
                    drNew("Key") = oTeam.ID
                    ' iSortID continues after the highest SortID already stored.
                    drNew("SortID") = iSortID
                    tblRules.Tables("Rules").Rows.Add(drNew)
                    iSortID = iSortID + 1
                End If
            Next

            'Create a list of deleted recs and remove later
            Dim RecsForRemoval As New ArrayList
            ' Removal matches on the Column2 label, not on Key. Rows just refreshed above carry
            ' current labels and stay, so only rows whose label matches no current team are
            ' dropped. Rows are collected first and removed afterwards, because removing inside
            ' this indexed loop would shift the row indexes and skip rows.
            For iRow = 0 To tblRules.Tables(0).Rows.Count - 1
                bFound = False
                dr = tblRules.Tables(0).Rows(iRow)
                For Each oTeam As Act.Framework.Teams.Team In HostFramework.Teams.Teams
                    If dr("Column2") = oTeam.Name & " (" & oTeam.Roster.Length.ToString & ")" Then
                        bFound = True
                        Exit For
                    End If
                Next
                If bFound = False Then
                    RecsForRemoval.Add(tblRules.Tables(0).Rows(iRow))
                End If
            Next
            ' Each collected row is removed only after the scan has finished.
            For iRow = 0 To RecsForRemoval.Count - 1
                tblRules.Tables(0).Rows.Remove(RecsForRemoval.Item(iRow))
            Next

            ' Commits the inserts and removals on the table before it is saved.
            tblRules.Tables(0).AcceptChanges()

            ' The file is written with its schema so the next ReadXml can rebuild the columns and
            ' types.
            tblRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            ' ReadXml adds rows to those already present, so the rows are cleared first to avoid
            ' each row appearing twice after the reload.
            tblRules.Tables("Rules").Rows.Clear()

            tblRules.ReadXml(FileName)

            Return tblRules
        Catch ex As Exception
            ' On any failure the error is logged with the file name, and control falls through to
            ' return a new empty Rules.
            LogError.Write(ex, "LoadCalendarAvailTeamsFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Get calendar options
    ''' </summary>
    ''' <returns>Options list</returns>
    Public Shared Function LoadCalendarOptionsFromXML(HostFramework As ActFramework, FileName As String) As Gallanex.Common.GridEx.Rules

        Dim tblRules As New Gallanex.Common.GridEx.Rules

        Try

            ' An existing file is used as it is, and the defaults are never merged into it. The
            ' five default options are built only when the file is missing.
            If File.Exists(FileName) = True Then
                tblRules.ReadXml(FileName)
            Else

                ' Each default uses its label as its Key and takes SortID 1 to 5 in display order;
                ' only "Show Private" starts enabled.
                Dim drNew As DataRow = tblRules.Tables("Rules").NewRow
                drNew("Column2") = "Show Private"
                drNew("isEnabled") = True
                drNew("Key") = "Show Private"
                drNew("SortID") = 1
                tblRules.Tables("Rules").Rows.Add(drNew)

                drNew = tblRules.Tables("Rules").NewRow
                drNew("Column2") = "Show Cleared Tasks"
                drNew("isEnabled") = False
                drNew("Key") = "Show Cleared Tasks"
                drNew("SortID") = 2
                tblRules.Tables("Rules").Rows.Add(drNew)

                drNew = tblRules.Tables("Rules").NewRow
                drNew("Column2") = "Show Outlook Tasks"
                drNew("isEnabled") = False
                drNew("Key") = "Show Outlook Tasks"
                drNew("SortID") = 3
                tblRules.Tables("Rules").Rows.Add(drNew)

                drNew = tblRules.Tables("Rules").NewRow
                drNew("Column2") = "Use ACT's Internal Color Rules"
                drNew("isEnabled") = False
                drNew("Key") = "Use ACT's Internal Color Rules"
                drNew("SortID") = 4
                tblRules.Tables("Rules").Rows.Add(drNew)

                drNew = tblRules.Tables("Rules").NewRow
                drNew("Column2") = "Hide Timeless"
                drNew("isEnabled") = False
                drNew("Key") = "Hide Timeless"
                drNew("SortID") = 5
                tblRules.Tables("Rules").Rows.Add(drNew)

            End If

            ' The file is written on every call, even when it was just read, then cleared and
            ' reloaded in the same way as the teams list.
            tblRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            tblRules.Tables("Rules").Rows.Clear()

            tblRules.ReadXml(FileName)

            Return tblRules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarOptionsFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Get calendar filters
    ''' </summary>
    ''' <returns>Filters list</returns>
    Public Shared Function LoadCalendarFiltersFromXML(HostFramework As ActFramework, FileName As String) As Gallanex.Common.GridEx.Rules

        Dim tblRules As New Gallanex.Common.GridEx.Rules

        Try

            Dim bDefault As Boolean = True


            ' A missing file is created from the empty dataset with its schema, so the ReadXml
            ' below always has a file to load. The method never adds rows itself; it returns
            ' whatever rows are already stored.
            If File.Exists(FileName) = False Then
                tblRules.WriteXml(FileName, XmlWriteMode.WriteSchema)
            End If

            tblRules.Tables("Rules").Rows.Clear()

            tblRules.ReadXml(FileName)

            Return tblRules
        Catch ex As Exception
            LogError.Write(ex, "LoadCalendarFiltersFromXML : " & FileName)
        End Try
        Return New Gallanex.Common.GridEx.Rules

    End Function

    ''' <summary>
    ''' Adds one contact to the activity's contact collection. Returns True on success; any
    ''' exception is passed on to the caller.
    ''' </summary>
    Public Shared Function AddContactToActivity(ByVal Activity As Act.Framework.Activities.Activity, ByVal cContact As Act.Framework.Contacts.Contact) As Boolean

        Try
            Activity.ActivityContacts.Add(cContact)
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Shows the contact picker with every contact, sorted by last name and then first name. When
    ''' an activity is given, its current contacts are preselected. Returns the chosen contacts on
    ''' OK, or Nothing on cancel.
    ''' </summary>
    Public Shared Function AddContactsToActivity(ByRef HostApplication As Act.UI.ActApplication, HostFramework As ActFramework, Activity As Act.Framework.Activities.Activity) As Act.Framework.Contacts.ContactList

        Try
            Dim CurrentContacts As Act.Framework.Contacts.ContactList = Nothing
            If Activity Is Nothing = False Then

                CurrentContacts = Gallanex.Common.Classes.Activities.GetCurrentContacts(HostApplication, HostFramework, Activity.ActivityContacts, False)

            End If

            Dim LastNameField As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.LASTNAME", True)
            Dim FirstNameField As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.FIRSTNAME", True)

            Dim SortCriteria(1) As Act.Shared.Collections.SortCriteria
            SortCriteria(0) = New Act.Shared.Collections.SortCriteria(LastNameField, System.ComponentModel.ListSortDirection.Ascending)
            SortCriteria(1) = New Act.Shared.Collections.SortCriteria(FirstNameField, System.ComponentModel.ListSortDirection.Ascending)

            Using oformPicker As New Act.UI.Contacts.ContactPickerDialog(HostApplication, HostFramework.Contacts.GetContacts(SortCriteria), CurrentContacts)

            ' The handler adds the extra columns the first time the dialog activates, once the
            ' picker's grid exists.
            AddHandler oformPicker.Activated, AddressOf oformPicker_Activated


            With oformPicker

                ' The dialog is set to require at least one selected contact.
                .SelectedContactRequired = True
                .Text = "Select Contacts"

                If .ShowDialog = DialogResult.OK Then
                    ' The selection is read before the Using block disposes the dialog, so the
                    ' caller still gets the list.
                    Return .SelectedContacts
                End If

            End With
            End Using

            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Replaces the activity's group set with its current groups plus cGroup. cGroup's ID goes
    ''' first, then the existing IDs. For example, existing groups A and B with new group C give the
    ''' IDs C, A, B, which are resolved back to groups and passed to SetGroups.
    ''' </summary>
    Public Shared Function AddGroupToActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cGroup As Act.Framework.Groups.Group) As Boolean

        Try
            Dim ListOfGuids As New ArrayList
            ListOfGuids.Add(cGroup.ID)

            For Each ogroup As Act.Framework.Groups.Group In Activity.GetGroups
                ListOfGuids.Add(ogroup.ID)
            Next

            ' The upper bound is Count - 1, so the array length equals the list count; it is at
            ' least 1 because cGroup was added.
            Dim ArrayOfGuids(ListOfGuids.Count - 1) As Guid
            Dim icnt As Integer = 0
            For Each sGuid In ListOfGuids
                ArrayOfGuids(icnt) = sGuid
                icnt = icnt + 1
            Next

            Activity.SetGroups(HostFramework.Groups.GetGroupsByID(Nothing, ArrayOfGuids))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Shared Function AddGroupsToActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Groups.GroupList

        Try
            Dim Groups As Act.Framework.Groups.GroupList = Nothing

            If Activity Is Nothing = False Then
                Groups = Activity.GetGroups
            End If


            ' Opens the shared group and company selector in group mode. The activity's current
            ' groups are preselected, or none when no activity is given. Returns the selection on
            ' OK, or Nothing on cancel.
            Using oform As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, CStr(4))

            With oform

                .SelectedGroups = Groups
                .SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Group
                If .ShowDialog = DialogResult.OK Then
                    Return .SelectedGroups
                End If
            End With
            End Using

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Works like AddGroupToActivity for companies. The new company's ID comes first, then the
    ''' activity's existing company IDs, and the whole set is passed to SetCompanies.
    ''' </summary>
    Public Shared Function AddCompanyToActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal cCompany As Act.Framework.Companies.Company) As Boolean

        Try
            Dim ListOfGuids As New ArrayList
            ListOfGuids.Add(cCompany.ID)

            For Each ocompany As Act.Framework.Companies.Company In Activity.GetCompanies
                ListOfGuids.Add(ocompany.ID)
            Next

            ' The array length equals the list count, which is at least 1 because cCompany was
            ' added first.
            Dim ArrayOfGuids(ListOfGuids.Count - 1) As Guid
            Dim icnt As Integer = 0
            For Each sGuid In ListOfGuids
                ArrayOfGuids(icnt) = sGuid
                icnt = icnt + 1
            Next

            Activity.SetCompanies(HostFramework.Companies.GetCompaniesByID(Nothing, ArrayOfGuids))

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Opens the same selector form in company mode and preselects the activity's current
    ''' companies. Returns the chosen companies on OK, or Nothing on cancel.
    ''' </summary>
    Public Shared Function AddCompaniesToActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity) As Act.Framework.Companies.CompanyList

        Try
            Dim Companies As Act.Framework.Companies.CompanyList = Nothing

            If Activity Is Nothing = False Then
                Companies = Activity.GetCompanies
            End If


            Using oform As New Gallanex.Common.Views.frmSelectGroupCompany(HostFramework, CStr(3))
            oform.SelectedCompanies = Companies
            oform.SelectedEntityType = Gallanex.Common.Views.frmSelectGroupCompany.EntityType.Company
            If oform.ShowDialog = DialogResult.OK Then
                Return oform.SelectedCompanies
            End If
            End Using
            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs when the contact picker is activated. It adds business address, phone, email and
    ''' category columns to the grid's contact list.
    ''' </summary>
    Public Shared Sub oformPicker_Activated(sender As Object, e As EventArgs)

        Try

            ' When ACTFM is not set, nothing is done and the handler stays attached, so it tries
            ' again on the next activation.
            If CommonPlugin.ACTFM Is Nothing = False Then
                ' The handler detaches itself before doing any work. Activated fires each time the
                ' dialog regains focus, and without this the columns would be added again each
                ' time.
                RemoveHandler DirectCast(sender, System.Windows.Forms.Form).Activated, AddressOf oformPicker_Activated
                Dim oFramework As ActFramework = CommonPlugin.ACTFM
                ' The grid is found by its control name and used late-bound. Its DataSource must
                ' be a ContactList, or the casts below throw.
                Dim grid As Object = ACTAPPFunctions.FindControlByName("listFromGrid", sender)

                'Location field
                Dim fieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_LINE1", True)
                ' Each field is added only if its descriptor resolves, so a field that cannot be
                ' found is skipped and the others are still added.
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'CITY
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_CITY", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'STATE
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_STATE", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'ZIP
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_POSTALCODE", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'COUNTRY
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_COUNTRYNAME", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'BUSINESS PHONE
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'BUSINESS EMAIL
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

                'CATEGORY
                fieldDescriptor = oFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CATEGORY", True)
                If fieldDescriptor Is Nothing = False Then
                    CType(grid.DataSource, Act.Framework.Contacts.ContactList).FieldDescriptors.Add(fieldDescriptor)
                End If

            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Opens the extended-entity editor for an activity template. Returns True at once when there
    ''' is no template, and False when there is no extended entity manager. Otherwise the result
    ''' depends on how the editor is shown.
    ''' </summary>
    Friend Shared Function EditActivityExtened(ByRef HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode, cActivityTemplate As Act.Framework.Activities.ActivityTemplate, isNew As Boolean, cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean

        Try

            If cActivityTemplate Is Nothing = True Then
                Return True
            End If

            Dim sd As CustomSubEntityGallanex = Nothing

            If cEntityManagerExtended Is Nothing = True Then
                Return False
            End If

            Dim dr As DataRow = Nothing

            If dr Is Nothing Then
                Try
                    ' The extended entity is set up against the current user's own contact record
                    ' and saved with Update. If this fails, sd stays Nothing and the steps below
                    ' still run.
                    sd = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, cEntityManagerExtended, HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord), cActivityTemplate, cEntityManagerExtended, cEntityManagerRelation)
                    If sd Is Nothing = False Then
                        sd.Update()
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "EditActivityExtened:dr Is Nothing")
                End Try
            End If

            'Get ENTITY item from CONTACT
            Dim cEntityListActivities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Try
                ' Wraps the single entity in a list so it can be bound through the BindingSource
                ' passed to the editor.
                cEntityListActivities = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(sd, cEntityManagerExtended)
            Catch ex As Exception
                LogError.Write(ex, "EditActivityExtened:cEntityListActivities")
            End Try
            Dim EntityBindingSource As Object = New BindingSource

            Try
                EntityBindingSource.DataSource = cEntityListActivities
            Catch ex As Exception
                LogError.Write(ex, "EditActivityExtened:EntityBindingSource")
            End Try


            Dim sPreferenceFolder As String = ""
            Dim sPrefFolder As String = ""
            Dim cPreferences_View As Preferences_View = Nothing
            Dim cPreferences_Impact As Preferences_Impact = Nothing
            Dim LayoutFile As String = String.Empty
            Try

                ' The personal preference folder is under My Documents, and the shared folder
                ' comes from the workgroup supplemental-files path.
                sPreferenceFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V11" & "\" & "Gallanex.UI.Toolkit" & "\"
                sPrefFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                cPreferences_View = New Preferences_View(sPreferenceFolder, sPrefFolder, HostFramework.CurrentDatabase, ACTData.GALLANEX_EXTENDED_ACTIVITY, True, String.Empty)
                cPreferences_Impact = New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\" & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                ' The layout file is named after the activity type, with spaces turned into
                ' underscores and invalid characters removed. For example, a type named "Phone
                ' Call" gives "Phone_Call.dly" in the TOOLKITEXTENDED_ACTV shared folder.
                LayoutFile = cPreferences_Impact.PreferenceFolderShared & "\TOOLKITEXTENDED_ACTV\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(cActivityTemplate.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"

            Catch ex As Exception
                LogError.Write(ex, "EditActivityExtened:sPreferenceFolder")
            End Try


            Dim oEntityDialog As frmSubEntityItemEditGallanexActivities = Nothing
            Try
                ' A failure while building the dialog is logged and leaves oEntityDialog as
                ' Nothing.
                oEntityDialog = New frmSubEntityItemEditGallanexActivities(HostApplication, HostFramework, cActivityTemplate, isNew, ACTData.GALLANEX_EXTENDED_ACTIVITY, cEntityManagerExtended, EntityBindingSource, sd, Nothing, Nothing, Nothing, cPreferences_View, cPreferences_Impact, Nothing, LayoutFile)
            Catch ex As Exception
                LogError.Write(ex, "EditActivityExtened:frmSubEntityItemEditGallanexActivities")
            End Try


            If oEntityDialog Is Nothing = False Then
                Try
                    ' The dialog is made resizable and scrollable, with a control box.
                    oEntityDialog.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    oEntityDialog.AutoScroll = True
                    oEntityDialog.ControlBox = True
                Catch ex As Exception
                    LogError.Write(ex, "EditActivityExtened:oEntityDialog.FormBorderStyle")
                End Try
            End If


            ' If the preferences failed to load, this line raises and the outer handler logs the
            ' error and returns False.
            If cPreferences_Impact.GetValue("MultipleEditFormsSwitch") = "TRUE" Then
                Try
                    ' When the switch is "TRUE", the editor opens modeless and the method returns
                    ' False at once. The form is not disposed here because it is still open.
                    oEntityDialog.Show(HostApplication)
                    Return False
                Catch ex As Exception
                    LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog=TRUE")
                End Try
            Else
                Try
                    ' Otherwise the editor is modal; True comes back only for OK, and Finally
                    ' disposes the dialog whether the call returns or fails.
                    If oEntityDialog.ShowDialog(HostApplication) = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "EditActivityExtened:oEntityDialog.ShowDialog")

                Finally
                    If oEntityDialog Is Nothing = False Then oEntityDialog.Dispose()
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "EditActivityExtened")
        End Try

        ' Reached after any logged failure, including a failed modeless Show, so the caller gets
        ' False.
        Return False

    End Function

End Class
