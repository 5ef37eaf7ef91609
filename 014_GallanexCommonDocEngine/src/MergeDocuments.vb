' Holds the records a document merge works against (the current contact, company, group, activity
' and opportunity, the lists linked to a custom sub-entity, and that entity's data row) and
' attaches finished documents to Act records as history. Each constructor fills a different part
' of that state and, unless an error is caught first, ends by building a progress form that hosts
' a TextControl. Getters for the required records throw a SystemException when nothing was set, so
' merge code fails with a "Could not merge" message instead of a null reference. The
' DocumentAttach overloads each create an Act attachment from a file and log an Attachment history
' against the given contacts, groups, companies or opportunity, returning Nothing if anything
' fails. Dispose drops the record references and closes the progress form.
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports TXTextControl
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class MergeDocuments

    'used to choose and Start application
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Long, ByVal lpOperation As String, _
       ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, _
       ByVal nShowCmd As Long) As Long


    ''' <summary>
    ''' The Act framework session that lookups go through; every constructor sets it first and
    ''' Dispose clears it. The DocumentAttach overloads take their own framework argument instead.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Shared by all instances, so a change made through one merge object applies to every other
    ''' one in the process.
    ''' </summary>
    Public Shared TemplateLoadSettings As New TXTextControl.LoadSettings

    ''' <summary>
    ''' The Attached fields hold records handed in directly or lists read from the custom entity.
    ''' Their properties throw when read unset, unlike the opportunity, activity-list and entity
    ''' properties, which simply return Nothing.
    ''' </summary>
    Private _AttachedContact As Act.Framework.Contacts.Contact
    Private _AttachedCompany As Act.Framework.Companies.Company
    Private _AttachedGroup As Act.Framework.Groups.Group
    Private _AttachedContactList As Act.Framework.Contacts.ContactList
    Private _AttachedCompanyList As Act.Framework.Companies.CompanyList
    Private _AttachedGroupList As Act.Framework.Groups.GroupList
    Private _AttachedOpportunityList As Act.Framework.Opportunities.OpportunityList
    ''' <summary>
    ''' The Current fields hold the single records whose values fill merge fields. When an activity
    ''' is given, the full constructor derives company, group and opportunity from that activity
    ''' instead of keeping the arguments.
    ''' </summary>
    Private _CurrentContact As Act.Framework.Contacts.Contact
    Private _CurrentCompany As Act.Framework.Companies.Company
    Private _CurrentGroup As Act.Framework.Groups.Group
    Private _CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private _Activity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' Backing store of the CurrentOpportunity property.
    ''' </summary>
    Private _Opportunity As Act.Framework.Opportunities.Opportunity

    ''' <summary>
    ''' These two have no guard, so their properties return Nothing when unset.
    ''' </summary>
    Private _ActivityList As Act.Framework.Activities.ActivityList
    Private _OpportunityList As Act.Framework.Opportunities.OpportunityList

    ''' <summary>
    ''' The row for the custom entity being merged, supplied by the constructors that take one.
    ''' </summary>
    Private _EntityDataRow As DataRow
    ''' <summary>
    ''' Managers for the entity, its parent and its child list, stored as given so merge code can
    ''' use them with Entity, EntityParent and EntityListChild.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

    Private _EntityParent As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _Entity As Gallanex.Common.Classes.CustomSubEntityGallanex
    Private _EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Progress form created by ProgressBarCreate; it is also the parent of _TextControl1.
    ''' </summary>
    Private _Progress As Gallanex.Common.Utilities.frmProgressBar

    Private _TextControl1 As TXTextControl.TextControl
    Private _TextControlEditor As TXTextControl.TextControl

    ''' <summary>
    ''' Per-instance load settings, separate from the shared TemplateLoadSettings.
    ''' </summary>
    Private _LoadSettings As New TXTextControl.LoadSettings
    ''' <summary>
    ''' Text put in place of a merge field that has no value. The full constructor replaces it from
    ''' the "FieldValue.WhenEmpty" preference, so this default survives only when that lookup fails
    ''' or another constructor is used.
    ''' </summary>
    Private _EmptyReturnStringValue As String = "____________"

    Private _EmailSubjectLine As String = String.Empty 'used for email subject merge field
    Private _AssemblyInfo As New AssemblyInfo

    Public Property EmailSubjectLine() As String
        Get
            ' The stored text stays unmerged. Each read merges it against CurrentContact, so the
            ' subject follows whichever contact is current at that moment and throws if none is
            ' set.
            Dim sFieldValue As String = Me._EmailSubjectLine
            ' Double angle brackets are merged before single ones, and the HTML-escaped form comes
            ' last. This covers subjects written as <<Field>>, <Field> or the HTML-encoded
            ' &lt;&lt;Field&gt;&gt;.
            sFieldValue = Me.MergeStringUsingBrackets(sFieldValue, "<<", ">>", Me.CurrentContact)
            sFieldValue = Me.MergeStringUsingBrackets(sFieldValue, "<", ">", Me.CurrentContact)
            sFieldValue = Me.MergeStringUsingBrackets(sFieldValue, "&lt;&lt;", "&gt;&gt;", Me.CurrentContact)
            Return sFieldValue
        End Get
        Set(ByVal value As String)
            Me._EmailSubjectLine = value
        End Set
    End Property
    Public ReadOnly Property MyContact() As Act.Framework.Contacts.Contact
        Get
            ' Fetches the logged-in user's own contact record on every access rather than caching
            ' it.
            Return Me.HostFramework.Contacts.GetMyRecord()
        End Get
    End Property
    ''' <summary>
    ''' The setter accepts Nothing. Only the getter checks that a contact was attached, and it
    ''' throws a SystemException carrying a "Could not merge" message.
    ''' </summary>
    Public Property AttachedContact() As Act.Framework.Contacts.Contact
        Get
            If Not _AttachedContact Is Nothing Then
                Return _AttachedContact
            Else
                Throw New System.SystemException("Could not merge: No contact attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Contacts.Contact)
            _AttachedContact = value
        End Set
    End Property
    Public Property AttachedCompany() As Act.Framework.Companies.Company
        Get
            If Not _AttachedCompany Is Nothing Then
                Return _AttachedCompany
            Else
                Throw New System.SystemException("Could not merge: No company attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Companies.Company)
            _AttachedCompany = value
        End Set
    End Property
    Public Property AttachedGroup() As Act.Framework.Groups.Group
        Get
            If Not _AttachedGroup Is Nothing Then
                Return _AttachedGroup
            Else
                Throw New System.SystemException("Could not merge: No group attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Groups.Group)
            _AttachedGroup = value
        End Set
    End Property
    ''' <summary>
    ''' EmailSubjectLine reads this property, and so does the activity lookup in CurrentActivity. An
    ''' unset current contact therefore makes both of them throw as well.
    ''' </summary>
    Public Property CurrentContact() As Act.Framework.Contacts.Contact
        Get
            If Not _CurrentContact Is Nothing Then
                Return _CurrentContact
            Else
                Throw New System.SystemException("Could not merge: No contact Current.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Contacts.Contact)
            _CurrentContact = value
        End Set
    End Property
    Public Property CurrentCompany() As Act.Framework.Companies.Company
        Get
            If Not _CurrentCompany Is Nothing Then
                Return _CurrentCompany
            Else
                Throw New System.SystemException("Could not merge: No company current.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Companies.Company)
            _CurrentCompany = value
        End Set
    End Property
    Public Property CurrentGroup() As Act.Framework.Groups.Group
        Get
            If Not _CurrentGroup Is Nothing Then
                Return _CurrentGroup
            Else
                Throw New System.SystemException("Could not merge: No group current.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Groups.Group)
            _CurrentGroup = value
        End Set
    End Property
    ''' <summary>
    ''' When no activity was supplied, the getter looks up the current contact's activities with no
    ''' first-instance restriction. No match throws, exactly one is returned, and several open a
    ''' selection dialog whose choice is kept in _Activity for later reads.
    ''' </summary>
    Public Property CurrentActivity() As Act.Framework.Activities.Activity
        Get
            If _Activity Is Nothing And Not Me.CurrentContact Is Nothing Then
                Dim activities As Act.Framework.Activities.ActivityList
                ' The lookup runs through ACTAPP.ActFramework, not through HostFramework.
                activities = ACTAPP.ActFramework.Activities.GetActivitiesForContact(Me.CurrentContact, Act.Framework.Activities.FirstInstanceRestriction.NONE)

                ' With three activities, for example, the dialog lists all three. Picking the
                ' second stores it, so the next read returns it without another lookup or dialog.
                If activities.Count = 0 Then
                    Throw New System.SystemException("Could not merge: No activity attached.")
                ElseIf activities.Count = 1 Then
                    ' The lone activity is returned without being stored in _Activity.
                    Return (activities.Item(0))
                Else
                    Using frmActivity As New frmSelectObject

                        frmActivity.PopulateActivities(activities)
                        frmActivity.Label1.Text = "Please select an Activity to merge"
                        frmActivity.Text = "Select Activity"

                        ' A cancelled dialog falls through to the final Return, which yields
                        ' Nothing because _Activity is still unset.
                        If frmActivity.ShowDialog() = DialogResult.OK Then
                            _Activity = CType(frmActivity.ListBox1.SelectedItem, Act.Framework.Activities.Activity)
                            Return _Activity
                        End If
                    End Using
                End If
            End If
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property
    Public Property CurrentOpportunity() As Act.Framework.Opportunities.Opportunity
        Get
            ' Plain accessor with no guard, so CurrentOpportunity may be Nothing.
            Return _Opportunity
        End Get
        Set(ByVal value As Act.Framework.Opportunities.Opportunity)
            _Opportunity = value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the entity by the constructors that take one. Reading a list before it is set
    ''' throws instead of returning Nothing.
    ''' </summary>
    Public Property AttachedContactList() As Act.Framework.Contacts.ContactList
        Get
            If Not _AttachedContactList Is Nothing Then
                Return _AttachedContactList
            Else
                Throw New System.SystemException("Could not merge: No ContactList attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Contacts.ContactList)

            _AttachedContactList = value

        End Set
    End Property
    Public Property AttachedOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Get
            If Not _AttachedOpportunityList Is Nothing Then
                Return _AttachedOpportunityList
            Else
                Throw New System.SystemException("Could not merge: No OpportunityLis attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Opportunities.OpportunityList)

            _AttachedOpportunityList = value

        End Set
    End Property
    Public Property AttachedCompanyList() As Act.Framework.Companies.CompanyList
        Get
            If Not _AttachedCompanyList Is Nothing Then
                Return _AttachedCompanyList
            Else
                Throw New System.SystemException("Could not merge: No CompanyList attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Companies.CompanyList)

            _AttachedCompanyList = value

        End Set
    End Property
    Public Property AttachedGroupList() As Act.Framework.Groups.GroupList
        Get
            If Not _AttachedGroupList Is Nothing Then
                Return _AttachedGroupList
            Else
                Throw New System.SystemException("Could not merge: No GroupList attached.")
            End If
        End Get
        Set(ByVal value As Act.Framework.Groups.GroupList)

            _AttachedGroupList = value

        End Set
    End Property
    Public Property CurrentActivityList() As Act.Framework.Activities.ActivityList
        Get
            ' Unlike the Attached lists, these activity and opportunity lists are returned even
            ' when Nothing.
            Return _ActivityList
        End Get
        Set(ByVal value As Act.Framework.Activities.ActivityList)
            _ActivityList = value
        End Set
    End Property
    Public Property CurrentOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Get
            Return _OpportunityList
        End Get
        Set(ByVal value As Act.Framework.Opportunities.OpportunityList)
            _OpportunityList = value
        End Set
    End Property
    Public Property EntityDataRow() As System.Data.DataRow
        Get
            Return _EntityDataRow
        End Get
        Set(ByVal value As System.Data.DataRow)
            _EntityDataRow = value
        End Set
    End Property
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property
    Public Property EntityParentManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityParentManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityParentManager = value
        End Set
    End Property
    Public Property EntityListChildManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityListChildManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityListChildManager = value
        End Set
    End Property
    Public Property EntityParent() As Gallanex.Common.Classes.CustomSubEntityGallanex
        Get
            Return _EntityParent
        End Get
        Set(ByVal value As Gallanex.Common.Classes.CustomSubEntityGallanex)
            _EntityParent = value
        End Set
    End Property
    Public Property Entity() As Gallanex.Common.Classes.CustomSubEntityGallanex
        Get
            Return _Entity
        End Get
        Set(ByVal value As Gallanex.Common.Classes.CustomSubEntityGallanex)
            _Entity = value
        End Set
    End Property
    Public Property EntityListChild() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityListChild
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityListChild = value
        End Set
    End Property

    ''' <summary>
    ''' An empty value is replaced by a single space, so the property never returns an empty string.
    ''' Setting "" or Nothing (which VB compares equal to "") makes the next read return " ", while
    ''' "n/a" is stored as given.
    ''' </summary>
    Public Property EmptyReturnString() As String
        Get
            Return _EmptyReturnStringValue
        End Get
        Set(ByVal value As String)
            If value = String.Empty Then
                _EmptyReturnStringValue = " "
            Else
                _EmptyReturnStringValue = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores every record and entity supplied. When an activity is given, company, group and
    ''' opportunity are replaced by the first ones linked to it. When an entity is given, its
    ''' contact, group, company and opportunity lists become the Attached lists. Any exception is
    ''' logged and swallowed, so a caller may receive a partly set-up object with no progress form.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework, _
                   ByVal EntityDataRow As DataRow, _
                   ByVal Entity As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                   ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                   ByVal EntityParent As Gallanex.Common.Classes.CustomSubEntityGallanex, _
                   ByVal EntityParentManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                   ByVal EntityListChild As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                   ByVal EntityListChildManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                   ByVal Activity As Act.Framework.Activities.Activity, _
                   ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                   ByVal Contact As Act.Framework.Contacts.Contact, _
                   ByVal Company As Act.Framework.Companies.Company, _
                   ByVal [Group] As Act.Framework.Groups.Group)
        Try
            Me.HostFramework = ActFramework

            ' The inner Try isolates the preference lookup. If it fails, the field default stays
            ' in place and the rest of the setup still runs.
            Try
                ' An empty preference is seeded with an underscore line. The line is saved back so
                ' later merges read it, and it is also used for this merge.
                If Preferences.GetValue("FieldValue.WhenEmpty") = String.Empty Then
                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldValue.WhenEmpty", "___________________")
                    Me.EmptyReturnString = "___________________"
                Else
                    Me.EmptyReturnString = Gallanex.Common.DocEngine.Preferences.GetValue("FieldValue.WhenEmpty")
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
            ' All arguments are stored first, so the activity branch below can overwrite the
            ' company, group and opportunity passed in.
            Me.CurrentActivity = Activity
            Me.CurrentContact = Contact
            Me.CurrentCompany = Company
            Me.CurrentGroup = [Group]
            Me.CurrentOpportunity = Opportunity
            If Not Activity Is Nothing Then  'because activites are interrelated we need to set all of them to make sure we get the right data
                ' Clearing these first means a passed-in value never survives when an activity is
                ' given. For example, an activity linked to two companies and no group leaves
                ' CurrentCompany as the first company and CurrentGroup as Nothing.
                Me.CurrentCompany = Nothing
                Me.CurrentGroup = Nothing
                Me.CurrentOpportunity = Nothing
                ' Each link list is checked for Nothing before its Count is read, so a kind of
                ' link the activity lacks leaves that field cleared.
                If Not Me.CurrentActivity.GetCompanies() Is Nothing Then
                    If Activity.GetCompanies().Count > 0 Then
                        Me.CurrentCompany = Activity.GetCompanies().Item(0)
                    End If
                End If
                If Not Me.CurrentActivity.GetGroups() Is Nothing Then
                    If Activity.GetGroups().Count > 0 Then
                        Me.CurrentGroup = Activity.GetGroups().Item(0)
                    End If
                End If
                If Not Me.CurrentActivity.GetOpportunities() Is Nothing Then
                    If Activity.GetOpportunities().Count > 0 Then
                        Me.CurrentOpportunity = Activity.GetOpportunities().Item(0)
                    End If
                End If
                ' The private field is tested because the CurrentCompany property throws instead
                ' of returning Nothing. The contact's own company is used when the activity links
                ' none; with no contact, the company stays Nothing.
                If Me._CurrentCompany Is Nothing AndAlso Me._CurrentContact IsNot Nothing Then
                    Me.CurrentCompany = Gallanex.Common.Classes.Companies.GetCompanyByGuid(Me.HostFramework, Me.CurrentContact.CompanyID)
                End If
            End If

            ' The entity's lists go through setters that accept Nothing. An entity with no links
            ' of one kind leaves that Attached property throwing when read.
            If Not Entity Is Nothing Then
                Me.AttachedContactList = Entity.GetContacts()
                Me.AttachedGroupList = Entity.GetGroups()
                Me.AttachedCompanyList = Entity.GetCompanies()
                Me.AttachedOpportunityList = Entity.GetOpportunities()
            End If

            ' The progress form is built last and inside the Try, so it is skipped whenever an
            ' earlier step throws.
            Me.ProgressBarCreate()

        Catch er As Exception
            Gallanex.Common.Utilities.LogError.Write(er, "MergeDocument:New:ACTFM, Entity, CurrentContact, CurrentGroup, CurrentCompany")
        End Try

    End Sub

    ''' <summary>
    ''' Sets only the framework and the progress form. Every guarded record property throws until it
    ''' is assigned.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework)
        Me.HostFramework = ActFramework
        Me.ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Takes the entity's contact, group and company lists as the Attached lists, and the first
    ''' entry of each as the current record.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework, ByVal cEntity As Gallanex.Common.Classes.CustomSubEntityGallanex)

        Try

            Me.HostFramework = ActFramework
            Me.Entity = cEntity
            ' A Nothing entity throws here. The Catch logs it and leaves the object without
            ' records or a progress form.
            Me.AttachedContactList = Entity.GetContacts()
            If Not Entity.GetContacts() Is Nothing Then
                ' Count is an Integer used as a condition, so any non-zero count counts as True.
                ' With 3 contacts, index 0 becomes current; with 0, the current contact stays
                ' unset.
                If Entity.GetContacts.Count Then
                    Me.CurrentContact = Entity.GetContacts()(0)
                End If
            End If
            Me.AttachedGroupList = Entity.GetGroups()
            If Not Entity.GetGroups() Is Nothing Then
                If Entity.GetGroups.Count Then
                    Me.CurrentGroup = Entity.GetGroups()(0)
                End If
            End If
            Me.AttachedCompanyList = Entity.GetCompanies()
            If Not Entity.GetCompanies() Is Nothing Then
                If Entity.GetCompanies.Count Then
                    Me.CurrentCompany = Entity.GetCompanies()(0)
                End If
            End If
            Me.ProgressBarCreate()

        Catch er As Exception
            Gallanex.Common.Utilities.LogError.Write(er, "MergeDocument:New:ACTFM, Entity")
        End Try

    End Sub

    ''' <summary>
    ''' Only the contact is set, so company, group and activity must be assigned afterwards if a
    ''' template needs them.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework, _
                   ByVal cContact As Act.Framework.Contacts.Contact)
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact
        Me.ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Adds the entity row to a single-contact merge, so row-based fields can be filled alongside
    ''' contact fields.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework, _
                   ByVal cContact As Act.Framework.Contacts.Contact, _
                   ByVal cRow As System.Data.DataRow)
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact
        Me.EntityDataRow = cRow
        Me.ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' Unlike the full constructor, this one does not derive company, group or opportunity from the
    ''' activity. Assigning through the setter also never opens the selection dialog.
    ''' </summary>
    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework, _
                  ByVal cContact As Act.Framework.Contacts.Contact, _
                  ByVal cActivity As Act.Framework.Activities.Activity)
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact
        Me.CurrentActivity = cActivity
        Me.ProgressBarCreate()
    End Sub
    ''' <summary>
    ''' The contact becomes both the attached and the current contact. The first company and first
    ''' group linked to the opportunity become current; if none is linked, those properties stay
    ''' unset and throw when read.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, _
                  ByVal cOpportunity As Act.Framework.Opportunities.Opportunity)
        Me.HostFramework = HostFramework
        Me.AttachedContact = cContact
        Me.CurrentOpportunity = cOpportunity
        Me.CurrentContact = cContact
        Dim CompanyList As Act.Framework.Companies.CompanyList = Nothing
        Dim GroupList As Act.Framework.Groups.GroupList = Nothing
        GroupList = Gallanex.Common.Classes.Opportunities.GetOpportunityGroups(HostFramework, cOpportunity, False)
        CompanyList = Gallanex.Common.Classes.Opportunities.GetOpportunityCompanies(HostFramework, cOpportunity, False)
        If CompanyList.Count > 0 Then Me.CurrentCompany = CompanyList.Item(0)
        If GroupList.Count > 0 Then Me.CurrentGroup = GroupList.Item(0)
        Me.ProgressBarCreate()
    End Sub

    ''' <summary>
    ''' Does anything only when disposing is True. It then clears the framework and the
    ''' single-record references, and closes and releases an open progress form.
    ''' </summary>
    Public Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.HostFramework = Nothing
            Me._CurrentContact = Nothing
            Me._CurrentCompany = Nothing
            Me._CurrentGroup = Nothing
            Me._CurrentCompany = Nothing
            Me._CurrentOpportunity = Nothing
            Me._Opportunity = Nothing
            Me._AttachedContact = Nothing
            Me._AttachedCompany = Nothing
            Me._AttachedGroup = Nothing
            Me._Activity = Nothing
            Me._EntityDataRow = Nothing

            If Not Me._Progress Is Nothing Then
                Me._Progress.Close()
                Me._Progress = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' The reference is cleared even if Close throws, so a repeated call finds Nothing and does
    ''' nothing.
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
    ''' Builds a fresh progress form titled "Merging" and adds a new TextControl to its controls,
    ''' which gives the control a parent window. Any exception goes back to the caller.
    ''' </summary>
    Public Sub ProgressBarCreate()

        Try

            _Progress = New Gallanex.Common.Utilities.frmProgressBar
            _Progress.Text = "Merging"

            Me._TextControl1 = New TXTextControl.TextControl
            _Progress.Controls.Add(Me._TextControl1)
            Me._TextControl1.Visible = True
            ' The control sits at a fixed offset of (500, 500) inside the form.
            Me._TextControl1.Location = New Point(500, 500)
            Me._TextControl1.Visible = True

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Creates the attachment from sDocumentName under sDisplayName, then writes an Attachment
    ''' history on the contact, with start and end both set to now and the attachment's file name as
    ''' regarding text. On any failure the error is logged and no Return runs, so the function
    ''' yields Nothing and callers must check the result.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                                    ByVal cContact As Act.Framework.Contacts.Contact, _
                                    ByVal sDocumentName As String, _
                                    ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim NewAttachment As Act.Framework.SupplementalFiles.Attachment
        Try
            NewAttachment = HostFramework.SupplementalFileManager.CreateAttachment( _
                                      Act.Framework.SupplementalFiles.AttachmentMate.Contact, _
                                      sDocumentName, _
                                        sDisplayName, _
                                        False)

            HostFramework.Histories.CreateHistory(cContact, System.Guid.Empty, _
                        New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), False, DateTime.Now, _
                        DateTime.Now, NewAttachment.FileName, String.Empty, NewAttachment)

            Return NewAttachment

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:AttachDocument")
        End Try
    End Function

    ''' <summary>
    ''' The group is wrapped in a one-item GroupList for the list-based CreateHistory call, which
    ''' also receives the current user's contact ID. The attachment is still created with the
    ''' Contact attachment mate, as in every overload here.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                                   ByVal cGroup As Act.Framework.Groups.Group, _
                                   ByVal sDocumentName As String, _
                                   ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim NewAttachment As Act.Framework.SupplementalFiles.Attachment
        Dim GroupList As Act.Framework.Groups.GroupList
        Try
            NewAttachment = HostFramework.SupplementalFileManager.CreateAttachment( _
                                      Act.Framework.SupplementalFiles.AttachmentMate.Contact, _
                                        sDocumentName, _
                                        sDisplayName, _
                                        False)
            GroupList = HostFramework.Groups.GetGroupAsGroupList(cGroup)
            HostFramework.Histories.CreateHistory(GroupList, System.Guid.Empty, _
                                                  New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), _
                                                  False, DateTime.Now, DateTime.Now, NewAttachment.FileName, _
                                                  String.Empty, NewAttachment, HostFramework.Contacts.GetMyRecord.ID)


            Return NewAttachment

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:AttachDocument:Group")
        End Try
    End Function

    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                               ByVal cCompany As Act.Framework.Companies.Company, _
                               ByVal sDocumentName As String, _
                               ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim NewAttachment As Act.Framework.SupplementalFiles.Attachment
        Dim CompanyList As Act.Framework.Companies.CompanyList
        Try
            NewAttachment = HostFramework.SupplementalFileManager.CreateAttachment( _
                                      Act.Framework.SupplementalFiles.AttachmentMate.Contact, _
                                        sDocumentName, _
                                        sDisplayName, _
                                        False)
            ' The company is wrapped in a one-item CompanyList, the only list that carries data in
            ' this history.
            CompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)


            ' CType gives each Nothing a list type, so the compiler binds the overload that takes
            ' separate contact, group and company lists. "Details" is passed as the detail text.
            HostFramework.Histories.CreateHistory(CType(Nothing, Act.Framework.Contacts.ContactList), _
                        CType(Nothing, Act.Framework.Groups.GroupList), _
                        CompanyList, _
                        System.Guid.Empty, _
                        New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), _
                        False, DateTime.Now, _
                        DateTime.Now, NewAttachment.FileName, _
                         "Details", NewAttachment, HostFramework.Contacts.GetMyRecord.ID, _
                        HostFramework.Contacts.GetMyRecord.ID)

            Return NewAttachment

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
    End Function

    ''' <summary>
    ''' Any of contact, group and company may be Nothing. Only the supplied ones are wrapped in
    ''' one-item lists, so a single history covers every record given; for example, a contact and a
    ''' company with no group produce one history linked to both.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                                  ByVal cContact As Act.Framework.Contacts.Contact, _
                                  ByVal cGroup As Act.Framework.Groups.Group, _
                                  ByVal cCompany As Act.Framework.Companies.Company, _
                                              ByVal sDocumentName As String, _
                                              ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim NewAttachment As Act.Framework.SupplementalFiles.Attachment
        Dim ContactList As Act.Framework.Contacts.ContactList
        Dim GroupList As Act.Framework.Groups.GroupList
        Dim CompanyList As Act.Framework.Companies.CompanyList
        Try
            NewAttachment = HostFramework.SupplementalFileManager.CreateAttachment( _
                                      Act.Framework.SupplementalFiles.AttachmentMate.Contact, _
                                        sDocumentName, _
                                        sDisplayName, _
                                        False)

            ContactList = Nothing
            If Not cContact Is Nothing Then
                ContactList = HostFramework.Contacts.GetContactAsContactList(cContact)
            End If

            GroupList = Nothing
            If Not cGroup Is Nothing Then
                GroupList = HostFramework.Groups.GetGroupAsGroupList(cGroup)
            End If
            CompanyList = Nothing
            If Not cCompany Is Nothing Then
                CompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
            End If

            ' Lists left as Nothing are passed through unchanged, so the history is linked only to
            ' the record kinds that were supplied.
            HostFramework.Histories.CreateHistory(ContactList, _
                GroupList, _
                CompanyList, _
                System.Guid.Empty, _
                New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), _
                False, DateTime.Now, _
                DateTime.Now, NewAttachment.FileName, _
                "Details", NewAttachment, HostFramework.Contacts.GetMyRecord.ID, _
                HostFramework.Contacts.GetMyRecord.ID)

            Return NewAttachment

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
    End Function
    ''' <summary>
    ''' Takes contact, group and company lists as given and wraps the single opportunity in a list,
    ''' adding it as a fourth set of related records on the same history.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal ContactList As Act.Framework.Contacts.ContactList, _
                                      ByVal GroupList As Act.Framework.Groups.GroupList, _
                                      ByVal CompanyList As Act.Framework.Companies.CompanyList, _
                                      ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                                      ByVal DocumentName As String, _
                                      ByVal DisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim NewAttachment As Act.Framework.SupplementalFiles.Attachment

        Try
            NewAttachment = HostFramework.SupplementalFileManager.CreateAttachment( _
                                      Act.Framework.SupplementalFiles.AttachmentMate.Contact, _
                                        DocumentName, _
                                        DisplayName, _
                                        False)

            ' The opportunity list is built inside the history call, so a failure there is caught
            ' like any other: it is logged and the function returns Nothing.
            HostFramework.Histories.CreateHistory(ContactList, _
                GroupList, _
                CompanyList, _
                HostFramework.Opportunities.GetOpportunityAsOpportunityList(Opportunity), _
                System.Guid.Empty, _
                New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.Attachment), _
                False, DateTime.Now, _
                DateTime.Now, NewAttachment.FileName, _
                "Details", NewAttachment, HostFramework.Contacts.GetMyRecord.ID, _
                HostFramework.Contacts.GetMyRecord.ID)

            Return NewAttachment

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "MergeTemplate:AttachDocument:Company")
        End Try
    End Function


End Class
