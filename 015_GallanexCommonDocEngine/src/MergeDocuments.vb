' Holds the context for one document merge: the host application and framework, the contact,
' company, group, activity and opportunity being merged, custom sub-entity data, and the text
' shown in place of empty fields. Each constructor takes a different mix of records and fills the
' current and attached ones from it. All but the full and entity constructors call
' ProgressBarCreate unconditionally; those two call it as their last step inside a Try, so it is
' skipped when an earlier step throws. The DocumentAttach overloads file a generated document as
' an Act attachment plus a File history on the given records. Dispose drops the record references
' and closes the progress form, after which framework-based members can no longer be used.
Imports TXTextControl
Imports Act.Framework
Imports System.IO
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Utilities

Partial Public Class MergeDocuments
    ''' <summary>
    ''' Shared, so every instance reads and writes the same settings object, and a change made
    ''' through one merge is seen by all others.
    ''' </summary>
    Public Shared TemplateLoadSettings As New LoadSettings()
    ''' <summary>
    ''' Per-instance load settings, kept apart from the shared TemplateLoadSettings.
    ''' </summary>
    Private _LoadSettings As New LoadSettings()
    ''' <summary>
    ''' Default placeholder for empty fields. The full constructor replaces it with the
    ''' "FieldValue.WhenEmpty" preference, and it can also be changed through EmptyReturnString.
    ''' </summary>
    Private _EmptyReturnStringValue As String = "____________"
    ''' <summary>
    ''' Raw subject text with its placeholders still unmerged; merging happens only when
    ''' EmailSubjectLine is read.
    ''' </summary>
    Private _EmailSubjectLine As String = System.String.Empty
    Private _AssemblyInfo As New AssemblyInfo
#Region " Properties  "
    ''' <summary>
    ''' The setter stores the raw text, and each read merges a fresh copy against CurrentContact.
    ''' The result therefore follows whichever contact is current at read time, while the stored
    ''' text keeps its placeholders. Three passes run in turn: "&lt;&lt;" "&gt;&gt;", then "&lt;"
    ''' "&gt;", then the HTML-escaped forms of "&lt;&lt;" and "&gt;&gt;". The escaped pass lets
    ''' subject text that arrived HTML-encoded still be merged.
    ''' </summary>
    Public Property EmailSubjectLine(ByVal PreferencesPrint As PreferencesDataSet) As String
        Get
            Dim sRet As String = _EmailSubjectLine
            sRet = MergeStringUsingBrackets(sRet, "<<", ">>", CurrentContact, PreferencesPrint)
            sRet = MergeStringUsingBrackets(sRet, "<", ">", CurrentContact, PreferencesPrint)
            sRet = MergeStringUsingBrackets(sRet, "&lt;&lt;", "&gt;&gt;", CurrentContact, PreferencesPrint)
            Return sRet
        End Get
        Set(ByVal Value As String)
            _EmailSubjectLine = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the framework's own "my record" contact, fetched on every read rather than cached.
    ''' It needs HostFramework, so it fails after Dispose.
    ''' </summary>
    Public Overloads ReadOnly Property MyContact() As Act.Framework.Contacts.Contact
        Get
            Return Me.HostFramework.Contacts.GetMyRecord
        End Get
    End Property
    Public Property AttachedContact() As Act.Framework.Contacts.Contact
        Get
            Return _AttachedContact
        End Get
        Set(ByVal Value As Act.Framework.Contacts.Contact)
            _AttachedContact = Value
        End Set
    End Property
    Public Property AttachedCompany() As Act.Framework.Companies.Company
        Get
            Return _AttachedCompany
        End Get
        Set(ByVal Value As Act.Framework.Companies.Company)
            _AttachedCompany = Value
        End Set
    End Property
    Public Property AttachedGroup() As Act.Framework.Groups.Group
        Get
            Return _AttachedGroup
        End Get
        Set(ByVal Value As Act.Framework.Groups.Group)
            _AttachedGroup = Value
        End Set
    End Property
    ''' <summary>
    ''' Contact that EmailSubjectLine merges against, and that CurrentActivity uses to look up open
    ''' activities.
    ''' </summary>
    Public Property CurrentContact() As Act.Framework.Contacts.Contact
        Get
            Return _CurrentContact
        End Get
        Set(ByVal Value As Act.Framework.Contacts.Contact)
            _CurrentContact = Value
        End Set
    End Property
    Public Property CurrentCompany() As Act.Framework.Companies.Company
        Get
            Return _CurrentCompany
        End Get
        Set(ByVal Value As Act.Framework.Companies.Company)
            _CurrentCompany = Value
        End Set
    End Property
    Public Property CurrentGroup() As Act.Framework.Groups.Group
        Get
            Return _CurrentGroup
        End Get
        Set(ByVal Value As Act.Framework.Groups.Group)
            _CurrentGroup = Value
        End Set
    End Property
    ''' <summary>
    ''' Lazy getter. With no stored activity but a current contact, it lists the contact's open
    ''' activities. With none it throws, with exactly one it stores and returns it, and with several
    ''' it asks the user to pick one. If the dialog is not confirmed, control falls through and
    ''' returns Nothing, so the next read prompts again. With no current contact, it returns
    ''' whatever is stored, possibly Nothing.
    ''' </summary>
    Public Property CurrentActivity() As Act.Framework.Activities.Activity
        Get
            If _Activity Is Nothing And Not CurrentContact Is Nothing Then
                Dim aList As Act.Framework.Activities.ActivityList = Me.HostFramework.Activities.GetActivitiesForContact(Me.CurrentContact, Act.Framework.Activities.FirstInstanceRestriction.Open)
                Select Case aList.Count
                    Case 0
                        ' This exception leaves the getter; any caller reading CurrentActivity
                        ' without an activity already set must be ready for it.
                        Throw New SystemException("Could not merge: No activity attached.")
                    Case 1
                        ' Stored in the field so later reads skip the lookup.
                        _Activity = aList(0)
                        Return aList(0)
                    Case Else
                        ' Using disposes the selection form whether or not the user confirms.
                        Using frm As New frmSelectObject
                            frm.PopulateActivities(aList)
                            frm.Label1.Text = "Please select an Activity to merge"
                            frm.Text = "Select Activity"
                            If frm.ShowDialog() = DialogResult.OK Then
                                ' If nothing is selected, SelectedItem is Nothing and the cast
                                ' yields Nothing, so an OK with no selection stores Nothing.
                                _Activity = CType(frm.ListBox1.SelectedItem, Act.Framework.Activities.Activity)
                                Return _Activity
                            End If
                        End Using
                End Select
            End If
            Return _Activity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            ' The setter stores the value directly, so setting an activity first means the getter
            ' never looks one up or shows a dialog.
            _Activity = Value
        End Set
    End Property
    Public Property CurrentOpportunity() As Act.Framework.Opportunities.Opportunity
        Get
            Return _Opportunity
        End Get
        Set(ByVal Value As Act.Framework.Opportunities.Opportunity)
            _Opportunity = Value
        End Set
    End Property
    ''' <summary>
    ''' Both paths return the field's value; Nothing when no list has been set.
    ''' </summary>
    Public Property AttachedContactList() As Act.Framework.Contacts.ContactList
        Get
            If Not _AttachedContactList Is Nothing Then
                Return _AttachedContactList

            End If
            Return Nothing
        End Get
        Set(ByVal Value As Act.Framework.Contacts.ContactList)
            _AttachedContactList = Value
        End Set
    End Property
    Public Property AttachedOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Get
            If Not _AttachedOpportunityList Is Nothing Then
                Return _AttachedOpportunityList
            End If
            Return Nothing
        End Get
        Set(ByVal Value As Act.Framework.Opportunities.OpportunityList)
            _AttachedOpportunityList = Value
        End Set
    End Property
    Public Property AttachedCompanyList() As Act.Framework.Companies.CompanyList
        Get
            If Not _AttachedCompanyList Is Nothing Then
                Return _AttachedCompanyList

            End If
            Return Nothing
        End Get
        Set(ByVal Value As Act.Framework.Companies.CompanyList)
            _AttachedCompanyList = Value
        End Set
    End Property
    Public Property AttachedGroupList() As Act.Framework.Groups.GroupList
        Get
            If Not _AttachedGroupList Is Nothing Then
                Return _AttachedGroupList

            End If
            Return Nothing
        End Get
        Set(ByVal Value As Act.Framework.Groups.GroupList)
            _AttachedGroupList = Value
        End Set
    End Property
    Public Property CurrentActivityList() As Act.Framework.Activities.ActivityList
        Get
            Return _ActivityList
        End Get
        Set(ByVal Value As Act.Framework.Activities.ActivityList)
            _ActivityList = Value

        End Set
    End Property
    Public Property CurrentOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Get
            Return _OpportunityList
        End Get
        Set(ByVal Value As Act.Framework.Opportunities.OpportunityList)
            _OpportunityList = Value

        End Set
    End Property
    ''' <summary>
    ''' Data row for the merge. It is set by the full constructor and by the contact-plus-row
    ''' constructor.
    ''' </summary>
    Public Property EntityDataRow() As DataRow
        Get
            Return _EntityDataRow
        End Get
        Set(ByVal Value As DataRow)
            _EntityDataRow = Value
        End Set
    End Property
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property
    Public Property EntityParentManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityParentManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityParentManager = Value
        End Set
    End Property
    Public Property EntityListChildManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityListChildManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityListChildManager = Value
        End Set
    End Property
    Public Property EntityParent() As Gallanex.Common.Classes.CustomSubEntityGallanex
        Get
            Return _EntityParent
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.CustomSubEntityGallanex)
            _EntityParent = Value
        End Set
    End Property
    Public Property Entity() As Gallanex.Common.Classes.CustomSubEntityGallanex
        Get
            Return _Entity
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.CustomSubEntityGallanex)
            _Entity = Value
        End Set
    End Property
    Public Property EntityListChild() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityListChild
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityListChild = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter turns an empty value into a single space. VB string equality treats Nothing as
    ''' equal to String.Empty, so Nothing also becomes " ".
    ''' </summary>
    Public Property EmptyReturnString() As String
        Get
            Return _EmptyReturnStringValue
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                _EmptyReturnStringValue = " "
            Else : _EmptyReturnStringValue = Value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Friend fields, visible throughout the assembly. HostFramework backs every framework lookup
    ''' here and in DocumentAttach, and Dispose sets it to Nothing.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Only the full constructor assigns this.
    ''' </summary>
    Private HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Private _AttachedContact As Act.Framework.Contacts.Contact
    Private _AttachedCompany As Act.Framework.Companies.Company
    Private _AttachedGroup As Act.Framework.Groups.Group

    Private _AttachedContactList As Act.Framework.Contacts.ContactList
    Private _AttachedCompanyList As Act.Framework.Companies.CompanyList
    Private _AttachedGroupList As Act.Framework.Groups.GroupList

    Private _AttachedOpportunityList As Act.Framework.Opportunities.OpportunityList

    Private _CurrentContact As Act.Framework.Contacts.Contact
    Private _CurrentCompany As Act.Framework.Companies.Company
    Private _CurrentGroup As Act.Framework.Groups.Group
    ''' <summary>
    ''' The CurrentOpportunity property reads and writes _Opportunity, not this field; this field is
    ''' only set to Nothing in Dispose.
    ''' </summary>
    Private _CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private _Activity As Act.Framework.Activities.Activity
    Private _Opportunity As Act.Framework.Opportunities.Opportunity
    Private _ActivityList As Act.Framework.Activities.ActivityList
    Private _OpportunityList As Act.Framework.Opportunities.OpportunityList
    Private _EntityDataRow As DataRow
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityParent As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _Entity As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

    ''' <summary>
    ''' Progress form created by ProgressBarCreate; _TextControl1 is placed on it as a child
    ''' control.
    ''' </summary>
    Private _Progress As Common.Utilities.frmProgressBar
    Private _TextControl1 As TextControl
    Private _TextControlEditor As TextControl
    ''' <summary>
    ''' Full constructor. The whole body sits inside a Try, so any failure is logged and leaves a
    ''' partly set object. Nothing stops at the first failed step, and ProgressBarCreate is skipped.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityDataRow As DataRow, ByVal Entity As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal EntityParent As Gallanex.Common.Classes.CustomSubEntityGallanex, ByVal EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal Activity As Act.Framework.Activities.Activity, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal Contact As Act.Framework.Contacts.Contact, ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Preferences As PreferencesDataSet)
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            ' Reads the empty-field text from preferences. When the stored value is empty, it
            ' writes a default back to preferences and uses that default. Any error here, for
            ' example a Nothing Preferences, is swallowed, and the twelve-underscore field default
            ' stays.
            Try
                If Preferences.GetValue("FieldValue.WhenEmpty") = String.Empty Then
                    Preferences.SetValue("FieldValue.WhenEmpty", "___________________")
                    EmptyReturnString = "___________________"
                Else
                    EmptyReturnString = Preferences.GetValue("FieldValue.WhenEmpty")
                End If
            Catch ex As Exception

            End Try
            Me.EntityDataRow = EntityDataRow
            Me.Entity = Entity
            Me.EntityParent = EntityParent
            Me.EntityListChild = EntityListChild
            Me.EntityManager = EntityManager
            Me.EntityParentManager = EntityParentManager
            Me.EntityListChildManager = EntityListChildManager

            ' Arguments are stored first. When an activity is given, company, group and
            ' opportunity are cleared and rebuilt from the activity's own links, so the passed-in
            ' ones are discarded.
            CurrentActivity = Activity
            CurrentContact = Contact
            CurrentCompany = Company
            CurrentGroup = Group
            CurrentOpportunity = Opportunity
            If Not Activity Is Nothing Then
                CurrentCompany = Nothing
                CurrentGroup = Nothing
                CurrentOpportunity = Nothing
                ' CurrentActivity already returns the activity set just above, so this read does
                ' no lookup and shows no dialog. Only the first linked company, group and
                ' opportunity are taken. For example, an activity linked to two companies gives
                ' the first one.
                If Not CurrentActivity.GetCompanies Is Nothing Then
                    If Activity.GetCompanies.Count > 0 Then
                        CurrentCompany = Activity.GetCompanies(0)
                    End If
                End If
                If Not CurrentActivity.GetGroups Is Nothing Then
                    If Activity.GetGroups.Count > 0 Then
                        CurrentGroup = Activity.GetGroups(0)
                    End If
                End If

                If Not CurrentActivity.GetOpportunities Is Nothing Then
                    If Activity.GetOpportunities.Count > 0 Then
                        CurrentOpportunity = Activity.GetOpportunities(0)
                    End If
                End If
                ' If no company is linked to the activity, the contact's own company is used. With
                ' no contact, the company stays Nothing.
                If _CurrentCompany Is Nothing AndAlso CurrentContact IsNot Nothing Then
                    ' The company is looked up by the contact's CompanyID. Example: an activity
                    ' with no company links and a contact whose CompanyID points at a company
                    ' makes that company current.
                    CurrentCompany = Classes.Companies.GetCompanyByGuid(HostFramework, CurrentContact.CompanyID)
                End If
            End If

            ' Sub-entity links fill the Attached lists only. The current records are left as set
            ' above.
            If Not Entity Is Nothing Then
                AttachedContactList = Entity.GetContacts(Nothing)
                AttachedGroupList = Entity.GetGroups(Nothing)
                AttachedCompanyList = Entity.GetCompanies(Nothing)
                AttachedOpportunityList = Entity.GetOpportunities(Nothing)
            End If

            ' Reached only if every step above succeeded.
            ProgressBarCreate()
        Catch ex As Exception
            LogError.Write(ex, "MergeDocument:New:ACTFM, Entity, CurrentContact, CurrentGroup, CurrentCompany")
        End Try
    End Sub
    ''' <summary>
    ''' Minimal constructor. The callers set the records through the properties afterwards.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework)
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Entity constructor. Each attached list is stored, and the first item of each non-empty list
    ''' becomes the current contact, group or company. GetContacts, GetGroups and GetCompanies are
    ''' called again for each check rather than reusing the stored list. A Nothing cEntity fails at
    ''' the first call and is logged, and then no progress form is created.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cEntity As Gallanex.Common.Classes.CustomSubEntityGallanex)
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = ActFramework
            Me.Entity = cEntity
            AttachedContactList = Entity.GetContacts(Nothing)
            If Not Entity.GetContacts(Nothing) Is Nothing Then
                If Entity.GetContacts(Nothing).Count <> 0 Then
                    CurrentContact = Entity.GetContacts(Nothing)(0)
                End If
            End If
            AttachedGroupList = Entity.GetGroups(Nothing)
            If Not Entity.GetGroups(Nothing) Is Nothing Then
                If Entity.GetGroups(Nothing).Count <> 0 Then
                    CurrentGroup = Entity.GetGroups(Nothing)(0)
                End If
            End If

            AttachedCompanyList = Entity.GetCompanies(Nothing)
            If Not Entity.GetCompanies(Nothing) Is Nothing Then
                If Entity.GetCompanies(Nothing).Count <> 0 Then
                    CurrentCompany = Entity.GetCompanies(Nothing)(0)
                End If
            End If
            ProgressBarCreate()
        Catch ex As Exception
            LogError.Write(ex, "MergeDocument:New:ACTFM, Entity")
        End Try
    End Sub
    ''' <summary>
    ''' Contact-only constructor. Company, group and activity stay Nothing unless set afterwards.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact)
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        CurrentContact = cContact
        ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Like the contact constructor, but also supplies the data row used for the merge.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cRow As DataRow)
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        CurrentContact = cContact
        EntityDataRow = cRow
        ProgressBarCreate()
    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cActivity As Act.Framework.Activities.Activity)
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        CurrentContact = cContact
        ' Uses the setter, so the lazy activity lookup and selection dialog never run for this
        ' instance unless cActivity is Nothing.
        CurrentActivity = cActivity
        ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Opportunity constructor. The same contact becomes both attached and current, and the first
    ''' company and group linked to the opportunity become current. There is no Try, so failures in
    ''' the opportunity lookups reach the caller instead of being logged.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        AttachedContact = cContact
        CurrentOpportunity = cOpportunity
        CurrentContact = cContact
        Dim cGroupList As Act.Framework.Groups.GroupList = Nothing
        Dim cCompanyList As Act.Framework.Companies.CompanyList = Nothing

        cGroupList = Classes.Opportunities.GetOpportunityGroups(Nothing, HostFramework, cOpportunity, False)
        cCompanyList = Classes.Opportunities.GetOpportunityCompanies(Nothing, HostFramework, cOpportunity, False)
        ' With an empty list, the current company or group stays Nothing.
        If cCompanyList.Count > 0 Then
            CurrentCompany = cCompanyList(0)
        End If
        If cGroupList.Count > 0 Then
            CurrentGroup = cGroupList(0)
        End If
        ProgressBarCreate()
    End Sub

    ''' <summary>
    ''' Called with True, it releases record references and closes the progress form. The Attached
    ''' lists, activity and opportunity lists and entity fields are not cleared. Because
    ''' HostFramework becomes Nothing, DocumentAttach, MyContact and the activity lookup cannot be
    ''' used afterwards.
    ''' </summary>
    Public Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.HostFramework = Nothing
            _CurrentContact = Nothing
            _CurrentCompany = Nothing
            _CurrentGroup = Nothing
            _CurrentCompany = Nothing
            _CurrentOpportunity = Nothing
            _AttachedContact = Nothing
            _AttachedCompany = Nothing
            _AttachedGroup = Nothing
            _Activity = Nothing
            _Opportunity = Nothing
            _EntityDataRow = Nothing
            If Not _Progress Is Nothing Then
                _Progress.Close()
                _Progress = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Safe to call more than once, since it does nothing when no form exists. Even when Close
    ''' throws, the reference is cleared, so later calls do not touch the failed form again.
    ''' </summary>
    Public Sub ProgressBarClose()
        Try
            If Not _Progress Is Nothing Then
                _Progress.Close()
                _Progress = Nothing

            End If

        Catch
            _Progress = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Builds a new progress form titled "Merging" and hosts a new TextControl on it at (500, 500).
    ''' It does not show the form. Any failure is rethrown; in the full and entity constructors it
    ''' is then caught and logged.
    ''' </summary>
    Public Sub ProgressBarCreate()
        Try
            _Progress = New Common.Utilities.frmProgressBar
            _Progress.Text = "Merging"
            _TextControl1 = New TextControl
            _Progress.Controls.Add(_TextControl1)
            _TextControl1.Visible = True
            _TextControl1.Location = New Point(500, 500)
            _TextControl1.Visible = True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Creates a generic attachment from the file path and display name. It then records a File
    ''' history on the contact, with start and end both set to now, the attachment's file name as
    ''' the regarding text, and empty details. Any failure is logged and Nothing is returned. If the
    ''' history step fails after the attachment was created, that attachment still exists but is not
    ''' returned.
    ''' </summary>
    Public Function DocumentAttach(ByVal cContact As Act.Framework.Contacts.Contact, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try
            Dim myDoc As Act.Framework.SupplementalFiles.Attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Generic, sDocumentName, sDisplayName, False)
            Me.HostFramework.Histories.CreateHistory(cContact, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.File), False, DateTime.Now, DateTime.Now, myDoc.FileName, String.Empty, myDoc)
            Return myDoc
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Group version: the group is wrapped in a one-item list for the history call, and the ID of
    ''' the framework's "my record" contact is passed with it.
    ''' </summary>
    Public Function DocumentAttach(ByVal cGroup As Act.Framework.Groups.Group, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try
            Dim myDoc As Act.Framework.SupplementalFiles.Attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Generic, sDocumentName, sDisplayName, False)
            Dim cGroupList As Act.Framework.Groups.GroupList = Me.HostFramework.Groups.GetGroupAsGroupList(cGroup)
            Me.HostFramework.Histories.CreateHistory(cGroupList, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.File), False, DateTime.Now, DateTime.Now, myDoc.FileName, String.Empty, myDoc, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return myDoc
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Group")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Company version. The HostFramework argument is used to create the attachment and the company
    ''' list, but the history and "my record" ID come from Me.HostFramework. Both must therefore be
    ''' valid. Contact and group lists are passed as typed Nothing so that the company-list overload
    ''' of CreateHistory is chosen.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompany As Act.Framework.Companies.Company, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try
            Dim myDoc As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Generic, sDocumentName, sDisplayName, False)
            Dim cCompanyList As Act.Framework.Companies.CompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
            Me.HostFramework.Histories.CreateHistory(CType(Nothing, Act.Framework.Contacts.ContactList), CType(Nothing, Act.Framework.Groups.GroupList), cCompanyList, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.File), False, DateTime.Now, DateTime.Now, myDoc.FileName, "Details", myDoc, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return myDoc
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Any of the four records may be Nothing. Only non-Nothing ones are wrapped in one-item lists,
    ''' and the rest go to CreateHistory as Nothing, so the history links only to the records given.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cGroup As Act.Framework.Groups.Group, ByVal cCompany As Act.Framework.Companies.Company, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try
            Dim myDoc As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Generic, sDocumentName, sDisplayName, False)
            Dim cContactList As Act.Framework.Contacts.ContactList = Nothing
            If Not cContact Is Nothing Then cContactList = HostFramework.Contacts.GetContactAsContactList(cContact)
            Dim cGroupList As Act.Framework.Groups.GroupList = Nothing
            If Not cGroup Is Nothing Then cGroupList = HostFramework.Groups.GetGroupAsGroupList(cGroup)
            Dim cCompanyList As Act.Framework.Companies.CompanyList = Nothing
            If Not cCompany Is Nothing Then cCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)

            Dim cOpportunityList As Act.Framework.Opportunities.OpportunityList = Nothing
            If Not cOpportunity Is Nothing Then cOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(cOpportunity)
            Me.HostFramework.Histories.CreateHistory(cContactList, cGroupList, cCompanyList, cOpportunityList, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.File), False, DateTime.Now, DateTime.Now, myDoc.FileName, "Details", myDoc, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return myDoc
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The lists are passed through unchanged, and only the single opportunity is wrapped into a
    ''' list. The attachment and history both use Me.HostFramework.
    ''' </summary>
    Public Function DocumentAttach(ByVal ContactList As Act.Framework.Contacts.ContactList, ByVal GroupList As Act.Framework.Groups.GroupList, ByVal CompanyList As Act.Framework.Companies.CompanyList, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal DocumentName As String, ByVal DisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Try
            Dim myDoc As Act.Framework.SupplementalFiles.Attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment(Act.Framework.SupplementalFiles.AttachmentMate.Generic, DocumentName, DisplayName, False)
            Me.HostFramework.Histories.CreateHistory(ContactList, GroupList, CompanyList, Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(Opportunity), Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.File), False, DateTime.Now, DateTime.Now, myDoc.FileName, "Details", myDoc, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)
            Return myDoc
        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
        Return Nothing
    End Function

End Class
