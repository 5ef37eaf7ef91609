' Provides an edit form for one activity sub-entity item, built either from an activity template
' or from an existing activity. Each constructor stores the host objects, managers, binding source
' and grid through the form's properties, then resolves preference folders and a .dly layout path.
' It then applies that layout and copies the activity's contacts, companies, groups and
' opportunities onto the binding source's current item before binding. Setting the dirty flag
' raises CustomSubEntityIsDirty and mirrors the flag into the nav bar. Two helpers split a contact
' list by contact type and reload each part by ID into the form's UserList and NonUsersList.
#Region " Option Statements "

Option Explicit On 
Option Strict Off

#End Region

#Region " Imports "

Imports Gallanex.Common.Utilities
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Reflection
Imports Act.Shared
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Permissioning
Imports Act.Shared.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies.Partial
Imports Act.Framework.Security
Imports Act.Framework.Invitations
Imports Act.Framework.Contacts
Imports Act.Framework.DocumentManager
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Act.Framework.Activities
Imports Gallanex.Common.Data


#End Region

Partial Public Class frmSubEntityItemEditGallanexActivities
    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region " Locals "

    '----------------------------------------------------------------------------------------------


#End Region

#Region " Events "

    'dont name the same as the callback method

#End Region

#Region "Access Contacts Users and Non-Users"

    ''' <summary>
    ''' Makes two passes because the array size must be known before filling it: the first counts
    ''' users, the second copies their IDs. For example, 5 contacts of which 2 are users give oA(1),
    ''' a two-slot array. With no users, t - 1 is -1, which VB turns into an empty array. The
    ''' reloaded list is kept in UserList as well as returned.
    ''' </summary>
    Public Function SetUserList(ByVal ContactList As ContactList) As ContactList
        Dim i As Integer = 0
        Dim t As Integer = 0
        For Each oX As Contact In ContactList
            If oX.ContactType = ContactType.User Then
                t = t + 1
            End If
        Next
        ' Sized with an upper bound of t - 1 because VB array bounds are inclusive, so the array
        ' holds exactly t IDs.
        Dim oA(t - 1) As Guid
        For Each oX As Contact In ContactList
            If oX.ContactType = ContactType.User Then
                oA(i) = oX.ID
                i = i + 1
            End If
        Next
        ' Replaces UserList on every call, so a second call overwrites the result of the first.
        UserList = Contacts.GetContactListByIDs(HostFramework, Nothing, oA)
        Return UserList
    End Function
    ''' <summary>
    ''' Same two-pass scheme as SetUserList, but keeps contacts of type Contact. Other contact types
    ''' fall into neither list. The result is stored in NonUsersList.
    ''' </summary>
    Public Function SetNonUsersList(ByVal ContactList As ContactList) As ContactList
        Dim i As Integer = 0
        Dim t As Integer = 0
        For Each oX As Contact In ContactList
            If oX.ContactType = ContactType.Contact Then
                t = t + 1
            End If
        Next
        Dim oA(t - 1) As Guid
        For Each oX As Contact In ContactList
            If oX.ContactType = ContactType.Contact Then
                oA(i) = oX.ID
                i = i + 1
            End If
        Next
        ' Each ID slot was filled by the second loop, which matches the first loop's count, so no
        ' Guid.Empty entries are passed.
        NonUsersList = Contacts.GetContactListByIDs(HostFramework, Nothing, oA)
        Return NonUsersList
    End Function


#End Region

#Region " Properties "

#Region "Access to Internal Objects"

    ' Access to the CustomEntitySub
    Public Function GetEntityName() As String
        Return Me._EntityName
    End Function

    ' Access to the CustomEntityManager Object
    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return Me._EntityManager
    End Function

    ' Access To the CustomEntityDescriptor Object
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return Me._EntityDescriptor
    End Function

    ' Access to the CustomEntityItem Object
    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' CType throws InvalidCastException when Current is not a CustomSubEntityGallanex. A
        ' missing current item gives Nothing.
        Return CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    ''' <summary>
    ''' Returns the form's current reference, which is Nothing after ClearEntityBindingSource.
    ''' </summary>
    Public Function GetEntityBindingSource() As BindingSource
        GetEntityBindingSource = Me.EntityBindingSource
    End Function

    Public Sub ClearEntityBindingSource()
        ' Only the form's reference is dropped; the BindingSource object itself is not disposed or
        ' changed here.
        Me.EntityBindingSource = Nothing
    End Sub

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return Me._EntityGridEx
    End Function

    ' Access to the ParentCustomEntityManager Object
    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return Me._ParentEntityManager
    End Function

    ' Access to the ParentCustomEntityItem Object
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return Me._ParentEntityItem
    End Function

    Public Function GetHostFramework() As ActFramework
        GetHostFramework = Me.HostFramework
    End Function

    Public Function GetHostApplication() As ActApplication
        ' The setter already converted the value to ActApplication, so this cast reads back the
        ' same type.
        GetHostApplication = CType(Me.HostApplication, ActApplication)
    End Function


    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function
#End Region

#Region "FormBase Shared Properties"

    ' standard Shared for newer Forms (easier to read)
    Friend Property HostApplication() As Object
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal value As Object)
            ' A value that is not an ActApplication throws InvalidCastException at assignment, so
            ' the backing field only ever holds that type or Nothing.
            Me._HostApplication = CType(value, ActApplication)
        End Set
    End Property

    Friend Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property

#End Region

#Region "Inherited Properties"

    ''' <summary>
    ''' The getter ignores the argument; the setter passes it only as the sender of
    ''' CustomSubEntityIsDirty.
    ''' </summary>
    Private Property isDirty(ByVal cObject) As Boolean
        Get
            Return Me._isDirty
        End Get
        Set(ByVal value As Boolean)
            Me._isDirty = value
            ' Only a change to True raises the event; clearing the flag is silent but is still
            ' mirrored to the nav bar below.
            If value = True Then
                ' The event args describe the binding source's current item together with its
                ' parent, entity name, manager and binding source, so handlers need no reference
                ' back to this form.
                Dim oEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current _
                , ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, oEventArgs)
            End If
            ' Runs for both True and False so the nav bar's dirty state always matches the form's.
            usrPanelNavBarV2.isDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Set once by the constructors and read back through GetIsNew.
    ''' </summary>
    Private Property isNew As Boolean
        Get
            Return Me._isNew
        End Get
        Set(ByVal value As Boolean)
            Me._isNew = value
        End Set
    End Property

    Private Property NeedToRefreshList As Boolean
        Get
            Return Me._NeedToRefreshList
        End Get
        Set(ByVal value As Boolean)
            Me._NeedToRefreshList = value
        End Set
    End Property

#End Region

#Region "Entity Control Shared  Properties"

    Private Property EntityGridEx As Janus.Windows.GridEX.GridEX
        Get
            Return Me._EntityGridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            Me._EntityGridEx = value
        End Set
    End Property

    Private Property EntityName As String
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)
            Me._EntityName = value
        End Set
    End Property

    Private Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            Me._EntityDescriptor = value
        End Set
    End Property

    Private Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other entity properties this one is Public, and its setter has no side effects;
    ''' ClearEntityBindingSource uses it to drop the reference.
    ''' </summary>
    Public Property EntityBindingSource As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            Me._EntityBindingSource = value
        End Set
    End Property


#End Region

#Region "Parent  Entity Control Shared  Properties"

    Private Property ParentEntityItem As CustomSubEntityGallanex
        Get
            Return Me._ParentEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)
            Me._ParentEntityItem = value
        End Set
    End Property

    Private Property ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._ParentEntityManager = value
        End Set
    End Property

    Private Property ACTTable As String
        Get
            Return Me._ACTTable
        End Get
        Set(ByVal value As String)
            Me._ACTTable = value
        End Set
    End Property

#End Region

#End Region

#Region " Methods "


#Region " BindingSourceMove "

#End Region

#End Region


#Region " Contructors "

    Public Sub New(ByVal HostApplication As ActApplication _
             , ByVal HostFramework As ActFramework _
             , ByVal cActivityTemplate As ActivityTemplate _
             , ByVal isNew As Boolean _
             , ByVal sEntityName As String _
             , ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
             , ByVal cBindingSource As BindingSource _
             , ByVal cSubEntityItem As CustomSubEntityGallanex _
             , ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
             , ByVal cParentEntityItem As CustomSubEntityGallanex _
             , ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX _
             , ByVal Preferences_Entity As Preferences_View _
             , ByVal Preferences As Preferences_Impact _
             , ByVal entityIcon As System.Drawing.Icon _
             , ByVal DLYLayoutFileName As String)
        ' The base form is set up first, and InitializeComponent must run before errorProvider1 or
        ' the nav bar are touched further down.
        MyBase.new()

        Me.InitializeComponent()

        ' Exceptions in this first block are rethrown, so the caller gets no form when the basic
        ' setup fails, unlike the layout block below, which only logs.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityManager = cEntityManager
            Me.ActivityTemplate = cActivityTemplate
            Me.isNew = isNew
            Me.DLYLayoutFileName = DLYLayoutFileName
            ' Reads the template's TypeName, so a Nothing template throws here and reaches the
            ' rethrow.
            Me.FormNameForLocation = Me.Name & "_" & Me.EntityName & "_" & Me.ActivityTemplate.TypeName

            Me.EntityBindingSource = cBindingSource

            Me.EntityName = sEntityName

            ' The descriptor is looked up by name, so EntityName has to be assigned before this
            ' line.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName)

            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences

            ' The error provider is bound to the same data source and member as the binding
            ' source, so validation errors appear next to the bound controls; without a binding
            ' source this setup is skipped.
            If Not IsNothing(Me.EntityBindingSource) Then
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' VB strings have no escape sequences, so the doubled backslash stays in the path as
            ' two literal backslashes after the Personal (Documents) folder.
            Dim LocalRegistrySharedApplicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
            Dim WorkgroupRegistrySharedApplicationPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()


            ' A preferences object from the caller is reused as it is; a new one is built only
            ' when none was passed.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(LocalRegistrySharedApplicationPath, WorkgroupRegistrySharedApplicationPath, Me.HostFramework.CurrentDatabase)
            End If

            ' When the shared preference folder does not exist, it falls back to the
            ' Gallanex\Toolkit folder under the workgroup path.
            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = WorkgroupRegistrySharedApplicationPath & "\Gallanex\Toolkit\"
            End If

            ' Must follow the network preferences setup, because the view preferences take their
            ' shared preferences from PreferencesNetwork.
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(LocalRegistrySharedApplicationPath, WorkgroupRegistrySharedApplicationPath, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, "")
            End If


            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

            Me.AutoScroll = True
            Me.ControlBox = True
            ' Adds the nav bar before the UpdateNavBar call below refreshes it.
            Call NavBarAdd()

            If entityIcon IsNot Nothing Then
                ' Failures while setting the icon are swallowed, so a bad icon never stops
                ' construction.
                Try
                    Me.Icon = entityIcon
                Catch ex As Exception
                End Try
            End If

            Me.UpdateNavBar()

        Catch bsdsException As Exception
            Throw
        End Try

        ' Unlike the first block, failures here are logged and swallowed. The form still opens
        ' with whatever was built, and the open event below still fires.
        Try
            If Me.DLYLayoutFileName = String.Empty Then

                ' Default path is shared folder + entity name + "\" + type name with spaces as
                ' underscores and invalid characters stripped + ".dly". For example, type "Phone
                ' Call" under entity Tasks gives ...\Tasks\Phone_Call.dly.
                Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared & Me.EntityName & "\" & Strings.StripInvalidCharacters(Me.ActivityTemplate.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
            End If


            ' When InstallTemplates returns an empty string for this path and the upper-case type
            ' name, a DesignerShell is built for the layout against the activity table. The
            ' instance is not referenced again after construction.
            If Activities.InstallTemplates(Me.DLYLayoutFileName, Me.ActivityTemplate.Type.Name.ToString.ToUpper()) = String.Empty Then
                Dim DesignerLPS As New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_ACTIVITY, Me.EntityName, Me.HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
            End If

            ' With no layout file, the relationship copying and binding are skipped and only a
            ' warning is shown.
            If System.IO.File.Exists(Me.DLYLayoutFileName) Then

                ' The sync object is created with the form and layout file, and the reference is
                ' dropped at once.
                Dim FormLayoutSync As New Gallanex.UI.Designer.FormLayoutSync(Me, Me.DLYLayoutFileName, True)
                FormLayoutSync = Nothing

                ' Stored in the form-level ContactList rather than a local, so the list stays on
                ' the form after construction.
                ContactList = Activities.GetContacts(Me.HostFramework, Me.ActivityTemplate)
                ' Each relationship list below is applied only when it is non-null and non-empty
                ' and a current item exists, so an empty result never clears what the item already
                ' holds.
                If Not ContactList Is Nothing AndAlso Not Me.EntityBindingSource Is Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If Not ContactList.Count = 0 Then
                        ' Current is typed Object and Option Strict is Off, so setContacts is
                        ' resolved late on the item's actual type. An item without it throws
                        ' MissingMemberException, which the Catch below logs.
                        Me.EntityBindingSource.Current.setContacts(ContactList)
                    End If
                End If

                Dim oCompanyList As CompanyList = Activities.GetCompanies(Me.HostFramework, Me.ActivityTemplate)
                If Not oCompanyList Is Nothing AndAlso Not Me.EntityBindingSource Is Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If Not oCompanyList.Count = 0 Then
                        Me.EntityBindingSource.Current.setCompanies(oCompanyList)
                    End If
                End If

                Dim oGroupList As GroupList = Activities.GetGroups(Me.HostFramework, Me.ActivityTemplate)
                If Not oGroupList Is Nothing AndAlso Not Me.EntityBindingSource Is Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If Not oGroupList.Count = 0 Then
                        Me.EntityBindingSource.Current.setGroups(oGroupList)
                    End If
                End If

                Dim oOpportunityList As OpportunityList = Activities.GetOpportunities(Me.HostFramework, Me.ActivityTemplate)
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    If Not oOpportunityList Is Nothing AndAlso Not Me.EntityBindingSource Is Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                        If Not oOpportunityList.Count = 0 Then
                            Me.EntityBindingSource.Current.setOpportunities(oOpportunityList)
                        End If
                    End If
                End If

                ' Binding runs after the relationship lists are set, so bound controls show them;
                ' the nav bar is refreshed again afterwards.
                If Not Me.EntityBindingSource Is Nothing Then
                    Me.SetBinding()
                    Me.UpdateNavBar()
                End If
            Else
                MessageBox.Show("File is missing: " & Me.DLYLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Set even when the layout file was missing, since it follows the If/Else.
            Me.Text = "Edit " & Me.ActivityTemplate.Type.Name.ToString

        Catch bsdsException As Exception
            Call LogError.Write(bsdsException, "frmSubEntityItemEditGallanexActivities:New")
        End Try

        ' Raised after both Try blocks, so it fires when layout loading fails and is logged, but
        ' not when the first block rethrows.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs())

    End Sub


''' <summary>
''' Follows the template constructor step for step, but reads the type name and the contacts,
''' companies, groups and opportunities from an existing Activity. A change to one constructor's
''' flow needs the same change in the other.
''' </summary>
Public Sub New(ByVal HostApplication As ActApplication _
            , ByVal HostFramework As ActFramework _
            , ByVal Activity As Activity _
            , ByVal isNew As Boolean _
            , ByVal sEntityName As String _
            , ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
            , ByVal cBindingSource As BindingSource _
            , ByVal cSubEntityItem As CustomSubEntityGallanex _
            , ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) _
            , ByVal cParentEntityItem As CustomSubEntityGallanex _
            , ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX _
            , ByVal Preferences_Entity As Preferences_View _
            , ByVal Preferences As Preferences_Impact _
            , ByVal entityIcon As System.Drawing.Icon _
            , ByVal DLYLayoutFileName As String)
    MyBase.new()

    Me.InitializeComponent()

    Try
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = cEntityManager
        ' Activity takes the role ActivityTemplate has in the other constructor, and
        ' FormNameForLocation and the default layout path are read from it.
        Me.Activity = Activity
        Me.isNew = isNew
        Me.DLYLayoutFileName = DLYLayoutFileName
        Me.FormNameForLocation = Me.Name & "_" & Me.EntityName & "_" & Me.Activity.TypeName

        Me.EntityBindingSource = cBindingSource

        Me.EntityName = sEntityName

        Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName)

        Me.EntityGridEx = cEntityGridEx
        Me.ParentEntityManager = cParentEntityManager
        Me.ParentEntityItem = cParentEntityItem

        Me.Preferences_Entity = Preferences_Entity
        Me.PreferencesNetwork = Preferences

        If Not IsNothing(Me.EntityBindingSource) Then
            Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
            Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
            Me.errorProvider1.ContainerControl = Me
            Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End If

        Dim LocalRegistrySharedApplicationPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
        Dim WorkgroupRegistrySharedApplicationPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()


        If PreferencesNetwork Is Nothing Then
            PreferencesNetwork = New Preferences_Impact(LocalRegistrySharedApplicationPath, WorkgroupRegistrySharedApplicationPath, Me.HostFramework.CurrentDatabase)
        End If

        ' Same fallback as the template constructor: a missing shared folder is replaced by a
        ' folder under the workgroup path.
        If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
            PreferencesNetwork.PreferenceFolderShared = WorkgroupRegistrySharedApplicationPath & "\Gallanex\Toolkit\"
        End If

        If Me.Preferences_Entity Is Nothing Then
            Me.Preferences_Entity = New Preferences_View(LocalRegistrySharedApplicationPath, WorkgroupRegistrySharedApplicationPath, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, "")
        End If


        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable

        Me.AutoScroll = True
        Me.ControlBox = True
        Call NavBarAdd()

        If entityIcon IsNot Nothing Then
            Try
                Me.Icon = entityIcon
            Catch ex As Exception
            End Try
        End If

        Me.UpdateNavBar()

    Catch bsdsException As Exception
        Throw
    End Try

    Try
        If Me.DLYLayoutFileName = String.Empty Then

            ' Same naming rule as the template constructor, so an activity and a template of the
            ' same type resolve to the same .dly file.
            Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared & Me.EntityName & "\" & Strings.StripInvalidCharacters(Me.Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
        End If


        If Activities.InstallTemplates(Me.DLYLayoutFileName, Me.Activity.Type.Name.ToString.ToUpper()) = String.Empty Then
            Dim DesignerLPS As New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, Me, ACTData.ACTTableName.TBL_ACTIVITY, Me.EntityName, Me.HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
        End If

        If System.IO.File.Exists(Me.DLYLayoutFileName) Then

            Dim FormLayoutSync As New Gallanex.UI.Designer.FormLayoutSync(Me, Me.DLYLayoutFileName, True)
            FormLayoutSync = Nothing

            ' The relationships are read from the activity itself, then copied onto the current
            ' item under the same null, empty and current-item checks.
            ContactList = Activities.GetContacts(Me.HostFramework, Me.Activity)
            If Not ContactList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                If Not ContactList.Count = 0 Then
                    Me.EntityBindingSource.Current.setContacts(ContactList)
                End If
            End If

            Dim oCompanyList As CompanyList = Activities.GetCompanies(Me.HostFramework, Me.Activity)
            If Not oCompanyList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                If Not oCompanyList.Count = 0 Then
                    Me.EntityBindingSource.Current.setCompanies(oCompanyList)
                End If
            End If

            Dim oGroupList As GroupList = Activities.GetGroups(Me.HostFramework, Me.Activity)
            If Not oGroupList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                If Not oGroupList.Count = 0 Then
                    Me.EntityBindingSource.Current.setGroups(oGroupList)
                End If
            End If

            Dim oOpportunityList As OpportunityList = Activities.GetOpportunities(Me.HostFramework, Me.Activity)
            ' Same strict version check as the template constructor; the fetched opportunity list
            ' is discarded at or below 12.0.0.0.
            If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                If Not oOpportunityList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If Not oOpportunityList.Count = 0 Then
                        Me.EntityBindingSource.Current.setOpportunities(oOpportunityList)
                    End If
                End If
            End If

            If Not Me.EntityBindingSource Is Nothing Then
                Me.SetBinding()
                Me.UpdateNavBar()
            End If
        Else
            ' The warning names the full resolved path, including a default built above when none
            ' was passed in.
            MessageBox.Show("File is missing: " & Me.DLYLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Me.Text = "Edit " & Me.Activity.Type.Name.ToString

    Catch bsdsException As Exception
        Call LogError.Write(bsdsException, "frmSubEntityItemEditGallanexActivities:New")
    End Try

    ' Listeners are notified once per constructed form, after layout loading has finished or been
    ' logged as failed.
    RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs())

End Sub


#End Region


End Class
