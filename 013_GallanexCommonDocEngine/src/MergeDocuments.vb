' Holds the context for merging a document template against records from the Act framework: a
' current contact, company, group, activity and opportunity, a custom sub-entity with its data row
' and managers, and the lists of records linked to that entity. Each constructor fills this
' context from a different starting point (full argument set, custom entity, contact, contact plus
' row, contact plus activity, contact plus opportunity), and most of them derive companion records
' by taking the first linked company, group or opportunity. The properties then hand this context
' to the merge code, and EmailSubjectLine resolves its bracket tokens against CurrentContact each
' time it is read. The DocumentAttach overloads create an attachment and write a history entry
' that ties it to contacts, groups, companies or opportunities; on failure they log the error and
' return Nothing. Dispose releases the held record references.
Imports DevExpress.XtraEditors
Imports Act.Framework
Imports Gallanex.Common.Env
Imports Gallanex.Common.MSGraph
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Notes
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.Histories
Imports Act.Framework.SupplementalFiles
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Act.Framework.ValueObjects
Imports Act.Shared
Imports Act.Framework.Attachments
Imports Act.Framework.Tables
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes

Partial Public Class MergeDocuments

    Private progessbarTimer As Integer = 10

    ''' <summary>
    ''' Every constructor sets this; MyContact, CurrentActivity and the DocumentAttach overloads
    ''' call through it, so it must be set before those members are used, and Dispose clears it.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework
    Friend HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Set only by the full constructor and the opportunity constructor (to Opportunities); the
    ''' other constructors leave it at the enum's default value.
    ''' </summary>
    Private HostTableName As ACTTableName

    ''' <summary>
    ''' The Attached fields hold records linked to the custom entity or passed alongside it, while
    ''' the Current fields hold the single record a merge uses; constructors usually take the first
    ''' item of an attached list as the current record.
    ''' </summary>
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
    Private _CurrentOpportunity As Act.Framework.Opportunities.Opportunity
    Private _Activity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' Backing field for CurrentOpportunity; the property reads and writes this field, not
    ''' _CurrentOpportunity.
    ''' </summary>
    Private _Opportunity As Act.Framework.Opportunities.Opportunity
    Private _ActivityList As ActivityList
    Private _OpportunityList As OpportunityList
    Private _NoteList As NoteList
    Private _HistoryList As HistoryList
    Private _EntityDataRow As DataRow
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityParent As CustomSubEntityGallanex
    Private _Entity As CustomSubEntityGallanex
    Private _EntityListChild As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Placeholder for empty field values; the full constructor replaces it with the
    ''' "FieldValue.WhenEmpty" preference, and other constructors keep this initial value.
    ''' </summary>
    Private _EmptyReturnStringValue As String = "____________"
    ''' <summary>
    ''' Raw subject template with merge tokens; it is stored unmerged and merged again on every read
    ''' of EmailSubjectLine.
    ''' </summary>
    Private _EmailSubjectLine As String = String.Empty
    Private _AssemblyInfo As New AssemblyInfo


    ''' <summary>
    ''' Default property indexed by a preferences set, so it can be read as obj(prefs). The Get
    ''' merges against whatever CurrentContact holds at read time, so changing the contact changes
    ''' the result without setting the template again. The doubled-bracket pass runs before the
    ''' single-bracket pass so "&lt;&lt;...&gt;&gt;" tokens are replaced before single-bracket
    ''' matching sees them; the third pass handles the same doubled tokens when the angle brackets
    ''' arrive HTML-encoded as &amp;lt; and &amp;gt;.
    ''' </summary>
    Default Public Property EmailSubjectLine(ByVal PreferencesPrint As PreferencesDataSet) As String
        Get
            With Me

                Dim sMerged As String = _EmailSubjectLine
                sMerged = Me.MergeStringUsingBrackets(sMerged, "<<", ">>", Me.CurrentContact, PreferencesPrint)
                sMerged = Me.MergeStringUsingBrackets(sMerged, "<", ">", Me.CurrentContact, PreferencesPrint)
                sMerged = Me.MergeStringUsingBrackets(sMerged, "&lt;&lt;", "&gt;&gt;", Me.CurrentContact, PreferencesPrint)

                Return sMerged

            End With


        End Get

        Set(ByVal Value As String)
            ' Stores the template as given; no merging happens until the property is read.
            _EmailSubjectLine = Value

        End Set
    End Property

    ''' <summary>
    ''' Queries the framework for the user's own contact record on every read; nothing is cached.
    ''' </summary>
    Public ReadOnly Property MyContact As Contact
        Get
            With Me
                Dim _MyContact As Act.Framework.Contacts.Contact

                _MyContact = .HostFramework.Contacts.GetMyRecord()
                Return _MyContact

            End With


        End Get
    End Property

    Public Property AttachedContact As Act.Framework.Contacts.Contact
        Get
            With Me

                Return _AttachedContact

            End With

        End Get
        Set(ByVal Value As Act.Framework.Contacts.Contact)
            _AttachedContact = Value

        End Set
    End Property

    Public Property AttachedCompany As Act.Framework.Companies.Company
        Get
            With Me

                Return _AttachedCompany

            End With
        End Get
        Set(ByVal Value As Act.Framework.Companies.Company)
            _AttachedCompany = Value

        End Set
    End Property

    Public Property AttachedGroup As Act.Framework.Groups.Group
        Get
            With Me

                Return _AttachedGroup

            End With
        End Get
        Set(ByVal Value As Act.Framework.Groups.Group)
            _AttachedGroup = Value

        End Set
    End Property

    Public Property CurrentContact() As Act.Framework.Contacts.Contact
        Get
            With Me
                Return _CurrentContact

            End With
        End Get
        Set(ByVal Value As Act.Framework.Contacts.Contact)
            _CurrentContact = Value

        End Set

    End Property

    Public Property CurrentCompany() As Act.Framework.Companies.Company
        Get
            With Me
                Return _CurrentCompany
            End With

        End Get
        Set(ByVal Value As Act.Framework.Companies.Company)
            _CurrentCompany = Value

        End Set

    End Property

    Public Property CurrentGroup() As Act.Framework.Groups.Group
        Get
            With Me
                Return _CurrentGroup

            End With
        End Get
        Set(ByVal Value As Act.Framework.Groups.Group)
            _CurrentGroup = Value

        End Set
    End Property

    Public Property CurrentActivity() As Act.Framework.Activities.Activity
        Get
            With Me
                ' The lookup only runs when no activity has been stored and a contact is set; it
                ' asks for the contact's incomplete activities only.
                If _Activity Is Nothing And Not Me.CurrentContact Is Nothing Then
                    'Attempt to get activity
                    Dim AList As Act.Framework.Activities.ActivityList = .HostFramework.Activities.GetActivitiesForContact(Me.CurrentContact, Act.Framework.Activities.FirstInstanceRestriction.IncomplateActivitiesOnly)
                    ' Zero matches throws, so any read with a contact that has no open activity
                    ' fails. One match is returned without being stored, so the next read queries
                    ' again. Several matches open a picker dialog.
                    Select Case AList.Count
                        Case 0
                            Throw New SystemException("Could not merge: No activity attached.")
                        Case 1
                            Return AList(0)
                        Case Else
                            Using frm As New frmSelectObject
                                frm.PopulateActivities(AList)
                                frm.Text = "Select Activity"
                                If frm.ShowDialog() = DialogResult.OK Then
                                    ' The chosen item is stored, so later reads return it without
                                    ' showing the dialog again.
                                    _Activity = frm.ListBox1.SelectedItem
                                    Return _Activity
                                End If
                            End Using
                    End Select
                End If
                ' Reached when an activity was already stored, when no contact is set, or when the
                ' dialog was cancelled; in the last case this returns Nothing and the next read
                ' asks again.
                Return _Activity

            End With
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _Activity = Value

        End Set
    End Property


    Public Property CurrentOpportunity As Act.Framework.Opportunities.Opportunity

        Get

            Return _Opportunity

        End Get
        Set(ByVal Value As Act.Framework.Opportunities.Opportunity)
            _Opportunity = Value

        End Set


    End Property

    ''' <summary>
    ''' When the field is Nothing the getter reaches End Get and returns Nothing by default;
    ''' AttachedCompanyList, AttachedGroupList and EntityListChild behave the same way.
    ''' </summary>
    Public Property AttachedContactList() As Act.Framework.Contacts.ContactList
        Get
            With Me
                If Not _AttachedContactList Is Nothing Then
                    Return _AttachedContactList
                Else

                End If

            End With
        End Get
        Set(ByVal Value As Act.Framework.Contacts.ContactList)
            _AttachedContactList = Value

        End Set
    End Property

    Public Property AttachedOpportunityList() As Act.Framework.Opportunities.OpportunityList
        Get
            With Me
                If _AttachedOpportunityList IsNot Nothing Then Return _AttachedOpportunityList
                Return Nothing
            End With
        End Get
        Set(ByVal Value As Act.Framework.Opportunities.OpportunityList)
            _AttachedOpportunityList = Value

        End Set
    End Property


    Public Property AttachedCompanyList() As Act.Framework.Companies.CompanyList
        Get
            With Me
                If Not _AttachedCompanyList Is Nothing Then Return _AttachedCompanyList

            End With
        End Get
        Set(ByVal Value As Act.Framework.Companies.CompanyList)
            _AttachedCompanyList = Value

        End Set
    End Property

    Public Property AttachedGroupList() As Act.Framework.Groups.GroupList
        Get
            With Me
                If _AttachedGroupList IsNot Nothing Then Return _AttachedGroupList
            End With
        End Get
        Set(ByVal Value As Act.Framework.Groups.GroupList)
            _AttachedGroupList = Value

        End Set
    End Property

    Public Property CurrentActivityList() As ActivityList
        Get
            With Me
                Return _ActivityList
            End With
        End Get
        Set(ByVal Value As ActivityList)
            _ActivityList = Value
        End Set
    End Property

    Public Property CurrentNoteList() As NoteList
        Get
            With Me
                Return _NoteList
            End With
        End Get
        Set(ByVal Value As NoteList)
            _NoteList = Value
        End Set
    End Property

    Public Property CurrentHistoryList() As HistoryList
        Get
            With Me
                Return _HistoryList
            End With
        End Get
        Set(ByVal Value As HistoryList)
            _HistoryList = Value
        End Set
    End Property

    Public Property CurrentOpportunityList() As OpportunityList
        Get
            With Me
                Return _OpportunityList
            End With
        End Get
        Set(ByVal value As OpportunityList)
            _OpportunityList = value
        End Set
    End Property

    Public Property EntityDataRow() As DataRow
        Get
            With Me
                Return _EntityDataRow
            End With
        End Get
        Set(ByVal Value As DataRow)
            _EntityDataRow = Value
        End Set
    End Property

    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            With Me
                Return _EntityManager

            End With
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value

        End Set
    End Property

    Public Property EntityParentManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            With Me
                Return _EntityParentManager

            End With
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _EntityParentManager = Value

        End Set
    End Property

    Public Property EntityListChildManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            With Me
                Return _EntityListChildManager

            End With
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _EntityListChildManager = Value

        End Set
    End Property

    Public Property EntityParent() As CustomSubEntityGallanex
        Get
            With Me

                Return _EntityParent
            End With

        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _EntityParent = Value

        End Set

    End Property

    Public Property Entity() As CustomSubEntityGallanex
        Get
            With Me

                Return _Entity
            End With

        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _Entity = Value

        End Set

    End Property


    Public Property EntityListChild() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            With Me

                If _EntityListChild IsNot Nothing Then
                    Return _EntityListChild
                End If

            End With

        End Get

        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListChild = Value

        End Set

    End Property


    ''' <summary>
    ''' The setter maps an empty string to a single space, so this setter never stores an empty
    ''' placeholder; in VB, Nothing compares equal to String.Empty, so Nothing also becomes " ". For
    ''' example, setting "" stores " " and setting "n/a" stores "n/a".
    ''' </summary>
    Property EmptyReturnString() As String
        Get
            Return Me._EmptyReturnStringValue
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then
                Me._EmptyReturnStringValue = " "
            Else
                Me._EmptyReturnStringValue = Value
            End If
        End Set
    End Property



    ''' <summary>
    ''' Stores the host objects, resolves the empty-value placeholder from preferences, stores the
    ''' entity context and records, then, when an activity is given, re-derives company, group and
    ''' opportunity from the activity's links. An exception after the preference step is logged and
    ''' leaves the object partly filled.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal HostTableName As ACTTableName, ByVal EntityDataRow As DataRow, ByVal Entity As CustomSubEntityGallanex,
                   ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityParent As CustomSubEntityGallanex, ByVal EntityParentManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal EntityListChild As CustomEntityList(Of CustomSubEntityGallanex), ByVal EntityListChildManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal Activity As Act.Framework.Activities.Activity, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal Contact As Act.Framework.Contacts.Contact,
                   ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Preferences As PreferencesDataSet,
                   ByVal lMergeFields As Boolean)

        Try

            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName

            ' This inner Try keeps preference failures (for example a Nothing Preferences set
            ' throwing NullReferenceException) from aborting construction; the placeholder then
            ' keeps its field default. When the preference is empty, the default is written back
            ' into Preferences so later readers of that preference see it too.
            Try
                If Preferences.GetValue("FieldValue.WhenEmpty") = String.Empty Then
                    Preferences.SetValue("FieldValue.WhenEmpty", "___________________")
                    Me.EmptyReturnString = "___________________"

                Else
                    Me.EmptyReturnString = (Preferences.GetValue("FieldValue.WhenEmpty"))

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

            ' The activity is stored before anything reads CurrentActivity, so the reads below
            ' return it directly instead of running the contact lookup or showing the picker.
            Me.CurrentActivity = Activity
            Me.CurrentContact = Contact
            Me.CurrentCompany = Company
            Me.CurrentGroup = Group
            Me.CurrentOpportunity = Opportunity

            ' With an activity, its links override the company, group and opportunity arguments:
            ' all three are cleared, then each is set to the first linked record of its kind. An
            ' activity linked to a group but no company therefore starts with a Nothing company,
            ' which the fallback below handles.
            If Not Activity Is Nothing Then
                Me.CurrentCompany = Nothing
                Me.CurrentGroup = Nothing
                Me.CurrentOpportunity = Nothing

                ' Me.CurrentActivity equals Activity here, because the setter just stored it; the
                ' Count check guards Item(0) against an empty list.
                If Not Me.CurrentActivity.GetCompanies Is Nothing Then
                    If Activity.GetCompanies.Count > 0 Then Me.CurrentCompany = Activity.GetCompanies.Item(0)

                End If

                If Not Me.CurrentActivity.GetGroups Is Nothing Then
                    If Activity.GetGroups.Count > 0 Then Me.CurrentGroup = Activity.GetGroups.Item(0)

                End If

                If Not Me.CurrentActivity.GetOpportunities Is Nothing Then
                    If Activity.GetOpportunities.Count > 0 Then Me.CurrentOpportunity = Activity.GetOpportunities.Item(0)

                End If

                ' If the activity links no company, this falls back to the contact's own company.
                ' With no contact, the company stays Nothing.
                If _CurrentCompany Is Nothing AndAlso Me.CurrentContact IsNot Nothing Then
                    Me.CurrentCompany = Companies.GetCompanyByGuid(Me.HostFramework, Me.CurrentContact.CompanyID)

                End If

            End If

            ' The entity's linked records are copied only as lists; unlike the entity-only
            ' constructor, this one does not make their first items current.
            If Not Entity Is Nothing Then
                Me.AttachedContactList = Entity.GetContacts
                Me.AttachedGroupList = Entity.GetGroups
                Me.AttachedCompanyList = Entity.GetCompanies
                Me.AttachedOpportunityList = Entity.GetOpportunities

            End If

        Catch ex As Exception
            LogError.Write(ex, "MergeDocument:New:ACTFM, Entity, CurrentContact, CurrentGroup, CurrentCompany")

        End Try

    End Sub


    ''' <summary>
    ''' Sets only the hosts. All record context stays Nothing, HostTableName stays at its default,
    ''' and the placeholder keeps its field initializer.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework)
        MyBase.New()

        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework

    End Sub

    ''' <summary>
    ''' Copies each linked list from the entity and makes its first item current; opportunities are
    ''' not copied here. If cEntity is Nothing, the first GetContacts call throws
    ''' NullReferenceException, which is caught and logged, leaving only the hosts and Entity set.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cEntity As CustomSubEntityGallanex)
        MyBase.New()

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = ActFramework
            Me.Entity = cEntity
            Me.AttachedContactList = Me.Entity.GetContacts
            If Not Me.Entity.GetContacts Is Nothing Then
                ' Count is used as a condition: VB converts a nonzero Integer to True, so a count
                ' of 0 skips the assignment and 3 takes Item(0).
                If Me.Entity.GetContacts.Count Then
                    Me.CurrentContact = Me.Entity.GetContacts.Item(0)
                End If
            End If

            Me.AttachedGroupList = Me.Entity.GetGroups
            If Not Me.Entity.GetGroups Is Nothing Then
                If Me.Entity.GetGroups.Count Then
                    Me.CurrentGroup = Me.Entity.GetGroups.Item(0)
                End If
            End If

            Me.AttachedCompanyList = Me.Entity.GetCompanies
            If Not Me.Entity.GetCompanies Is Nothing Then
                If Me.Entity.GetCompanies.Count Then
                    Me.CurrentCompany = Me.Entity.GetCompanies.Item(0)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "MergeDocument:New:ACTFM, Entity")
        End Try

    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact)
        MyBase.New()
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact

    End Sub


    ''' <summary>
    ''' The row is exposed through EntityDataRow for the merge; no entity or activity context is
    ''' set.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cRow As DataRow)
        MyBase.New()
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact
        Me.EntityDataRow = cRow

    End Sub

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal ActFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cActivity As Act.Framework.Activities.Activity)
        MyBase.New()
        Me.HostApplication = HostApplication
        Me.HostFramework = ActFramework
        Me.CurrentContact = cContact
        ' The setter only stores the activity; no lookup or dialog runs at construction. A lookup
        ' happens only on a later read when cActivity was Nothing and a contact is set.
        Me.CurrentActivity = cActivity

    End Sub

    ''' <summary>
    ''' Has no Try, so exceptions from the opportunity helpers reach the caller. The same contact
    ''' becomes both AttachedContact and CurrentContact, and the table name is fixed to
    ''' Opportunities.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity)
        MyBase.New()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.AttachedContact = cContact
        Me.CurrentOpportunity = cOpportunity
        Me.HostTableName = ACTTableName.Opportunities
        Me.CurrentContact = cContact

        Dim agroup As Act.Framework.Groups.GroupList = Nothing
        Dim acompany As Act.Framework.Companies.CompanyList = Nothing

        agroup = Gallanex.Common.Classes.Opportunities.GetOpportunityGroups(Nothing, HostFramework, cOpportunity, False)
        acompany = Gallanex.Common.Classes.Opportunities.GetOpportunityCompanies(Nothing, HostFramework, cOpportunity, False)

        ' The first company and first group returned by the helpers become current; empty lists
        ' leave them Nothing.
        If acompany.Count > 0 Then Me.CurrentCompany = acompany(0)
        If agroup.Count > 0 Then Me.CurrentGroup = agroup(0)

    End Sub

    ''' <summary>
    ''' Clears references only when disposing is True; with False nothing happens. List fields,
    ''' entity fields, managers and HostApplication are left as they are.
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

        End If

    End Sub

    ''' <summary>
    ''' Returns a location that puts ctrToCenter's centre over controlToFind's centre, in
    ''' coordinates built by adding the Left and Top of every ancestor, including the top-level
    ''' control. Either argument Nothing gives (300,300); a control not on a form gives (0,0).
    ''' Example: a control at (10,20) in a panel at (5,5) on a form at (100,100) sums to (115,125);
    ''' with an 80x40 control and a 200x100 ctrToCenter, X = 115+40-100 = 55 and Y = 125+20-50 = 95.
    ''' </summary>
    Public Shared Function CenterOverControl(ByVal controlToFind As Control, ByVal ctrToCenter As Control) As Drawing.Point

        If controlToFind Is Nothing OrElse ctrToCenter Is Nothing Then
            Return New Drawing.Point(300, 300)
        End If
        Dim control As Control = controlToFind.Parent
        Dim retval As Point = controlToFind.Location

        Dim ParentForm As Form = controlToFind.FindForm
        If ParentForm Is Nothing Then Return New Drawing.Point(0, 0)

        While control IsNot Nothing
            retval.X += control.Left
            retval.Y += control.Top
            control = control.Parent
        End While

        ' "/" yields a Double, so each step is computed in Double and converted back to Integer
        ' with round-half-to-even; for example, 115 + 81/2 = 155.5 becomes 156.
        retval.X += controlToFind.Width / 2
        retval.Y += controlToFind.Height / 2
        retval.X -= ctrToCenter.Width / 2
        retval.Y -= ctrToCenter.Height / 2

        Return retval

    End Function

    Public Sub ProgressBarClose()

        Try
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Creates the attachment, then a history entry on the contact whose start and end are both the
    ''' current time, whose regarding text is the attachment's file name, and which carries the
    ''' attachment. If anything throws, the error is logged and the function falls through to return
    ''' Nothing, so callers must check the result. All overloads create the attachment with
    ''' AttachmentMate.Contact.
    ''' </summary>
    Public Function DocumentAttach(ByVal cContact As Act.Framework.Contacts.Contact, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment

        Dim attDocument As Act.Framework.SupplementalFiles.Attachment

        Try

            attDocument = Me.HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Contact, sDocumentName, sDisplayName, False)
            Me.HostFramework.Histories.CreateHistory(cContact, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All),
                                                Nothing, DateTime.Now, DateTime.Now, attDocument.FileName, String.Empty, attDocument)

            Return attDocument

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument")

        End Try

    End Function
    ''' <summary>
    ''' The group is wrapped in a one-item GroupList for the history call, and the user's own
    ''' contact ID from GetMyRecord is passed as the final argument; that call throws if no own
    ''' record exists, and the error goes to the log.
    ''' </summary>
    Public Function DocumentAttach(ByVal cGroup As Act.Framework.Groups.Group, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment

        Dim attDocument As Act.Framework.SupplementalFiles.Attachment

        Try

            attDocument = Me.HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Contact, sDocumentName, sDisplayName, False)

            Dim agroup As Act.Framework.Groups.GroupList = Me.HostFramework.Groups.GetGroupAsGroupList(cGroup)
            Me.HostFramework.Histories.CreateHistory(agroup, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All),
                                                Nothing, DateTime.Now, DateTime.Now, attDocument.FileName, String.Empty, attDocument, Me.HostFramework.Contacts.GetMyRecord.ID)

            Return attDocument

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Group")

        End Try

    End Function

    ''' <summary>
    ''' The attachment and the company list come from the HostFramework parameter, while the history
    ''' is written through this instance's HostFramework, so both must be set. The history gets
    ''' "Details" as its text and the own-record ID in both trailing positions.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cCompany As Act.Framework.Companies.Company, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment

        Dim attDocument As Act.Framework.SupplementalFiles.Attachment

        Try

            attDocument = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Contact, sDocumentName, sDisplayName, False)

            Dim aCompany As Act.Framework.Companies.CompanyList = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
            Me.HostFramework.Histories.CreateHistory(Nothing, Nothing, aCompany, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All),
                                                Nothing, DateTime.Now, DateTime.Now, attDocument.FileName, "Details", attDocument, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)

            Return attDocument

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")

        End Try

    End Function
    ''' <summary>
    ''' Each of the four records is optional; only the non-Nothing ones are wrapped in one-item
    ''' lists, and Nothing is passed for the rest. Failures are logged under the same tag as the
    ''' company overload.
    ''' </summary>
    Public Function DocumentAttach(ByVal HostFramework As Act.Framework.ActFramework, ByVal cContact As Act.Framework.Contacts.Contact, ByVal cGroup As Act.Framework.Groups.Group, ByVal cCompany As Act.Framework.Companies.Company, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentName As String, ByVal sDisplayName As String) As Act.Framework.SupplementalFiles.Attachment

        Dim attDocument As Act.Framework.SupplementalFiles.Attachment

        Try

            attDocument = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Contact, sDocumentName, sDisplayName, False)

            Dim aContact As Act.Framework.Contacts.ContactList = Nothing
            If Not cContact Is Nothing Then
                aContact = HostFramework.Contacts.GetContactAsContactList(cContact)
            End If

            Dim agroup As Act.Framework.Groups.GroupList = Nothing
            If Not cGroup Is Nothing Then
                agroup = HostFramework.Groups.GetGroupAsGroupList(cGroup)
            End If
            Dim acompany As Act.Framework.Companies.CompanyList = Nothing
            If Not cCompany Is Nothing Then
                acompany = HostFramework.Companies.GetCompanyAsCompanyList(cCompany)
            End If

            Dim aOpportunities As Act.Framework.Opportunities.OpportunityList = Nothing
            If Not cOpportunity Is Nothing Then
                aOpportunities = HostFramework.Opportunities.GetOpportunityAsOpportunityList(cOpportunity)
            End If

            Me.HostFramework.Histories.CreateHistory(aContact, agroup, acompany, aOpportunities, Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All),
                                                Nothing, DateTime.Now, DateTime.Now, attDocument.FileName, "Details", attDocument, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)

            Return attDocument

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")

        End Try

    End Function
    ''' <summary>
    ''' The lists are passed through unchanged, while the single opportunity is always converted to
    ''' a list, even when it is Nothing.
    ''' </summary>
    Public Function DocumentAttach(ByVal ContactList As Act.Framework.Contacts.ContactList, ByVal GroupList As Act.Framework.Groups.GroupList, ByVal CompanyList As Act.Framework.Companies.CompanyList, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal DocumentName As String, ByVal DisplayName As String) As Act.Framework.SupplementalFiles.Attachment
        Dim attDocument As Act.Framework.SupplementalFiles.Attachment

        Try

            attDocument = Me.HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Contact, DocumentName, DisplayName, False)
            Me.HostFramework.Histories.CreateHistory(ContactList, GroupList, CompanyList, Me.HostFramework.Opportunities.GetOpportunityAsOpportunityList(Opportunity),
                                                     Guid.Empty, New Act.Framework.Histories.HistoryType(Act.Framework.Histories.SystemHistoryType.All),
                                                Nothing, DateTime.Now, DateTime.Now, attDocument.FileName, "Details", attDocument, Me.HostFramework.Contacts.GetMyRecord.ID, Me.HostFramework.Contacts.GetMyRecord.ID)

            Return attDocument

        Catch ex As Exception
            LogError.Write(ex, "MergeTemplate:AttachDocument:Company")

        End Try
    End Function



End Class
