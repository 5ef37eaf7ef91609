' Edits one scheduled activity through a sub-entity record, in a modal form whose controls come
' from a saved layout file. The constructor stores the context, loads and syncs the layout, and
' copies the activity's contacts, companies, groups and opportunities into the current sub-entity.
' It then calls SetBinding, which walks every control, pushes context properties into it, fills
' activity-field controls from the Activity and data-binds the other fields to
' EntityBindingSource. SaveChanges walks the same controls back through SaveActivityFields into
' the Activity, then updates the sub-entity and the Activity. The save, navigation, print and
' non-cancel close paths all call SaveChanges, and formula recalculation goes through
' CalculateMathFunctions, which also copies control values into the Activity first.
Imports Act.Framework.MutableEntities
Imports Act.Framework.Schedule
Imports System.Data.SqlClient
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Resources
Imports Act.Framework.Calendars
Imports Act.Framework
Imports Act.Framework.SupplementalFiles
Imports System.ComponentModel
Imports Act.Framework.PickLists
Imports System.Windows.Forms
Imports System.IO
Imports Act.Framework.ActivityResources
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities

''' <summary>
''' The parameterless constructor only builds the designer controls, while most members read the
''' context that the long constructor stores, so editing needs the long constructor.
''' </summary>
Public Class frmSubEntityItemEditGallanexActivities : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Events"

    ''' <summary>
    ''' Chooses which Math routine CalculateMathFunctions runs: a per-field change, on opening, on
    ''' closing, or every formula row in turn.
    ''' </summary>
    Enum MathMode
        FieldChanged
        FormOpen
        FormClose
        All
    End Enum

    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These events are Shared, so a handler attached once receives them from every instance of
    ''' this form; the sender and the item in the args tell which record raised them.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised only after the sub-entity and the Activity have both been updated.
    ''' </summary>
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised whenever isDirty is set True, including after a BeforeSave listener cancels a save.
    ''' </summary>
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised after the binding source has removed the item, with the removed item as sender.
    ''' </summary>
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised only when the cancel is confirmed, or needs no confirmation, and the form is allowed
    ''' to close.
    ''' </summary>
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' Listeners can set Cancel on the args to stop the save before anything is written.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised for every change of the binding source's current item.
    ''' </summary>
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from both the Validating and the Validated handler of every control with a non-empty
    ''' ACTField.
    ''' </summary>
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler

    ''' <summary>
    ''' Raised at the end of the long constructor, even when the layout could not be loaded.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    ''' <summary>
    ''' Raised on close by the successful save path and by the confirmed cancel path.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler

#End Region

#Region " Properties"

    ''' <summary>
    ''' Created in code by NavBarAdd; WithEvents lets the Handles clauses further down receive its
    ''' button events.
    ''' </summary>
    Private WithEvents usrPanelNavBar As Gallanex.Common.Classes.usrPanelNavBarV2
    ''' <summary>
    ''' WithEvents, so assigning a new source moves the DataError, DataMemberChanged and
    ''' CurrentItemChanged handlers to it.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Shared fields, so the most recently constructed instance sets the host application and
    ''' framework that every instance reads through HostApplication and HostFramework.
    ''' </summary>
    Friend Shared _HostApplication As Act.UI.ActApplication
    Friend Shared _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The activity being edited: BindControl fills controls from it, and SaveActivityFields writes
    ''' them back before Activity.Update.
    ''' </summary>
    Friend _Activity As Act.Framework.Activities.Activity

    ''' <summary>
    ''' Attendee lists. When either is set, SaveChanges clears the activity's contacts and re-adds
    ''' UserList, then NonUsersList. They are filled by SetUserList and SetNonUsersList, or during
    ''' SaveActivityFields by the invitation list and attached-contact controls.
    ''' </summary>
    Private UserList As Act.Framework.Contacts.ContactList
    Private NonUsersList As Act.Framework.Contacts.ContactList
    ''' <summary>
    ''' Contacts read from the Activity and pushed into the current sub-entity with setContacts,
    ''' once on construction and again in SaveChanges.
    ''' </summary>
    Private ContactList As Act.Framework.Contacts.ContactList

    ''' <summary>
    ''' Manager and descriptor of the sub-entity type named by _EntityName; they resolve field
    ''' descriptors by alias and BindControl hands them to the controls.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Grid that lists the records; the print path reads its current row to build the printed data
    ''' row.
    ''' </summary>
    Private _EntityGridEx As GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    ''' <summary>
    ''' Set after a delete that leaves another record current.
    ''' </summary>
    Private _NeedToRefreshList As Boolean = False

    Private _isNew As Boolean = False
    ''' <summary>
    ''' Set on the first SetBinding pass, so controls are not bound and handlers not attached a
    ''' second time.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Per-entity view preferences; the saved window bounds live here under keys that start with
    ''' FormNameForLocation.
    ''' </summary>
    Private Preferences_Entity As Gallanex.Common.Classes.Preferences_View
    ''' <summary>
    ''' Shared preferences: the confirm-cancel and quick-print flags, math definitions, formula
    ''' colours and the shared layout folder.
    ''' </summary>
    Private PreferencesNetwork As Gallanex.Common.Classes.Preferences_Impact

    Private _ParentEntityForm As Gallanex.Common.Classes.frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Prefix for the window-bound preference keys, such as the prefix followed by .X or
    ''' .Maximized.
    ''' </summary>
    Private FormNameForLocation As String = String.Empty
    ''' <summary>
    ''' Math definitions for EntityName, loaded on first use by FieldCalculationType or
    ''' CalculateMathFunctions and reused after that.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Layout file path; the constructor builds a default when it receives an empty string.
    ''' </summary>
    Private DLYLayoutFileName As String = String.Empty


#End Region

#Region " Public Methods"

    Friend Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property

    Public Function GetActivity() As Act.Framework.Activities.Activity
        Return Activity
    End Function

    ''' <summary>
    ''' Builds UserList from the contacts whose ContactType is User, in two passes: the first counts
    ''' them to size the GUID array, the second fills it in list order. For example, a list with
    ''' three users and two plain contacts gives an array of three IDs. With no users, guidArray(i -
    ''' 1) is declared with upper bound -1, which is a zero-length array. The result is also kept in
    ''' UserList, which SaveChanges uses to rebuild the attendees.
    ''' </summary>
    Public Function SetUserList(ByVal ContactList As Act.Framework.Contacts.ContactList) As ContactList
        Dim mcUserList As Act.Framework.Contacts.ContactList
        Dim x As Integer = 0
        Dim i As Integer = 0

        For Each oContact As Contact In ContactList
            If oContact.ContactType = ContactType.User Then
                i = i + 1
            End If
        Next
        Dim guidArray(i - 1) As Guid
        For Each oContact As Contact In ContactList
            If oContact.ContactType = ContactType.User Then
                guidArray(x) = oContact.ID
                x = x + 1
            End If
        Next
        UserList = Contacts.GetContactListByIDs(HostFramework, Nothing, guidArray)
        Return UserList
    End Function

    ''' <summary>
    ''' Same two-pass approach as SetUserList, keeping only ContactType.Contact entries; the result
    ''' is kept in NonUsersList, which SaveChanges adds after UserList.
    ''' </summary>
    Public Function SetNonUsersList(ByVal ContactList As Act.Framework.Contacts.ContactList) As ContactList
        Dim mcNonUsersList As Act.Framework.Contacts.ContactList
        Dim x As Integer = 0
        Dim i As Integer = 0

        For Each oContact As Contact In ContactList
            If oContact.ContactType = ContactType.Contact Then
                i = i + 1
            End If
        Next
        Dim guidArray(i - 1) As Guid
        For Each oContact As Contact In ContactList
            If oContact.ContactType = ContactType.Contact Then
                guidArray(x) = oContact.ID
                x = x + 1
            End If
        Next
        NonUsersList = Contacts.GetContactListByIDs(HostFramework, Nothing, guidArray)
        Return NonUsersList
    End Function

    ''' <summary>
    ''' Read-only accessors that give callers and hosted controls this form's context.
    ''' </summary>
    Public Function GetEntityName() As String
        Return _EntityName
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Casts the binding source's current item: an item of another type throws
    ''' InvalidCastException, and no current item gives Nothing.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Dim sReturn As CustomSubEntityGallanex
        sReturn = CType(EntityBindingSource.Current, CustomSubEntityGallanex)
        Return sReturn
    End Function

    Public Function GetEntityBindingSource() As System.Windows.Forms.BindingSource
        Return EntityBindingSource
    End Function

    ''' <summary>
    ''' The backing field is WithEvents, so setting it to Nothing also detaches the binding-source
    ''' event handlers.
    ''' </summary>
    Public Sub ClearEntityBindingSource()
        EntityBindingSource = Nothing
    End Sub

    Public Function GetEntityGridEx() As GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Public Function GetHostFramework() As Act.Framework.ActFramework
        Return HostFramework
    End Function

    Public Function GetHostApplication() As Act.UI.ActApplication
        Return HostApplication
    End Function

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function

    ''' <summary>
    ''' Typed Object so callers can pass the host without a cast. The setter's DirectCast throws
    ''' InvalidCastException for any non-Nothing value that is not an ActApplication, and it writes
    ''' the Shared field, so every instance is affected.
    ''' </summary>
    Friend Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal lVal As Object)
            _HostApplication = DirectCast(lVal, Act.UI.ActApplication)
        End Set
    End Property

    ''' <summary>
    ''' Writes a Shared field, so every instance is affected.
    ''' </summary>
    Friend Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal lVal As ActFramework)
            _HostFramework = lVal
        End Set
    End Property

    ''' <summary>
    ''' The argument only becomes the sender of CustomSubEntityIsDirty, and the getter ignores it.
    ''' Setting True raises that event with the current item; every set also mirrors the flag onto
    ''' the nav bar.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            If value Then
                Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, mEI)
            End If
            usrPanelNavBarV2.isDirty = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the editing context, then loads the layout in a second Try. A failure in the first
    ''' block is rethrown to the caller. A failure while loading the layout is only logged, so the
    ''' form can still open with whatever controls exist.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Activity As Act.Framework.Activities.Activity, ByVal isNew As Boolean, ByVal sEntityName As String, ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
            ByVal cBindingSource As System.Windows.Forms.BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As GridEX, ByVal Preferences_Entity As Gallanex.Common.Classes.Preferences_View, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal entityIcon As Drawing.Icon, ByVal DLYLayoutFileName As String)
        InitializeComponent()
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityManager = cEntityManager
            Me.Activity = Activity
            Me.isNew = isNew
            Me.DLYLayoutFileName = DLYLayoutFileName
            ' The key prefix uses Me.Name, which InitializeComponent has already set, and the
            ' activity's type name, so each activity type keeps its own window bounds; Activity
            ' must therefore be assigned first.
            Me.FormNameForLocation = Me.Name & "_" & EntityName & "_" & Me.Activity.TypeName
            Me.EntityBindingSource = cBindingSource
            Me.EntityName = sEntityName
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            ' The error provider follows the same data source and member as the binding source, so
            ' its errors are tied to the data the controls are bound to.
            If EntityBindingSource IsNot Nothing Then
                Me.errorProvider1.DataSource = EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If
            Dim sMyDocumentPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            Dim AppPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            ' Fallbacks for preferences the caller did not supply. Network preferences are
            ' resolved first, because the entity preferences are built from their
            ' SharedPreferences.
            If Me.PreferencesNetwork Is Nothing Then
                Me.PreferencesNetwork = New Gallanex.Common.Classes.Preferences_Impact(sMyDocumentPath, AppPath, HostFramework.CurrentDatabase)
            End If
            ' When the configured shared folder does not exist, it is pointed at a folder under
            ' the workgroup path, which the default layout path below then uses.
            If Not System.IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then
                Me.PreferencesNetwork.PreferenceFolderShared = AppPath & "\Gallanex\Toolkit\"
            End If
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Gallanex.Common.Classes.Preferences_View(sMyDocumentPath, AppPath, Me.HostFramework.CurrentDatabase, EntityName, Me.PreferencesNetwork.SharedPreferences, String.Empty)
            End If
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            Me.AutoScroll = True
            Me.ControlBox = True
            ' NavBarAdd must run before UpdateNavBar, which reads usrPanelNavBar; UpdateNavBar
            ' runs again after SetBinding.
            Me.NavBarAdd()
            If entityIcon IsNot Nothing Then
                ' A failure while setting the icon is ignored, so a bad icon does not stop the
                ' form from opening.
                Try
                    Me.Icon = entityIcon
                Catch ex As Exception
                End Try
            End If
            Me.UpdateNavBar()
        Catch ex As Exception
            Throw
        End Try

        Try
            ' Default layout path. For entity Tasks and activity type Call Back it is the shared
            ' folder followed by Tasks\Call_Back.dly, provided StripInvalidCharacters leaves
            ' Call_Back as it is: spaces become underscores before that call.
            If Me.DLYLayoutFileName = String.Empty Then
                Me.DLYLayoutFileName = Me.PreferencesNetwork.PreferenceFolderShared & EntityName & "\" & Gallanex.Common.Utilities.Strings.StripInvalidCharacters(Activity.Type.Name.ToString.Replace(" ", "_"), "") & ".dly"
            End If
            ' When InstallTemplates returns an empty string, a DesignerShell is built over this
            ' form for the layout file; the instance is not kept.
            If Gallanex.Common.Classes.Activities.InstallTemplates(Me.DLYLayoutFileName, Me.Activity.Type.Name.ToString.ToUpper) = String.Empty Then
                Dim DesignerShell As New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, CType(Me, System.Windows.Forms.Form), EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
            End If
            ' Without the layout file nothing is synced or bound, and the user gets a warning
            ' instead.
            If System.IO.File.Exists(Me.DLYLayoutFileName) Then
                ' FormLayoutSync applies the layout to this form from its constructor, so the
                ' reference is dropped straight away.
                Dim LayoutSync As New Gallanex.UI.Designer.FormLayoutSync(CType(Me, System.Windows.Forms.Form), Me.DLYLayoutFileName, True)
                LayoutSync = Nothing
                ' Copies the activity's linked contacts, companies, groups and opportunities into
                ' the current sub-entity through late-bound setters. Each list is copied only when
                ' it is non-empty and a current item exists, and If ContactList.Count treats any
                ' non-zero count as True.
                ContactList = Gallanex.Common.Classes.Activities.GetContacts(HostFramework, Activity)
                If ContactList IsNot Nothing AndAlso EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                    If ContactList.Count Then
                        EntityBindingSource.Current.setContacts(ContactList)
                    End If
                End If
                Dim ACTCompanies As Act.Framework.Companies.CompanyList = Gallanex.Common.Classes.Activities.GetCompanies(HostFramework, Activity)
                If ACTCompanies IsNot Nothing AndAlso EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                    If ACTCompanies.Count Then
                        EntityBindingSource.Current.setCompanies(ACTCompanies)
                    End If
                End If
                Dim ACTGroups As Act.Framework.Groups.GroupList = Gallanex.Common.Classes.Activities.GetGroups(HostFramework, Activity)
                If ACTGroups IsNot Nothing AndAlso EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                    If ACTGroups.Count Then
                        EntityBindingSource.Current.setGroups(ACTGroups)
                    End If
                End If
                Dim ACTOpportunities As Act.Framework.Opportunities.OpportunityList = Gallanex.Common.Classes.Activities.GetOpportunities(HostFramework, Activity)
                If Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    If ACTOpportunities IsNot Nothing AndAlso EntityBindingSource IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then
                        If ACTOpportunities.Count Then
                            EntityBindingSource.Current.setOpportunities(ACTOpportunities)
                        End If
                    End If
                End If
                ' Binding runs only after the layout has created the controls it walks.
                If EntityBindingSource IsNot Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                MessageBox.Show("File is missing: " & Me.DLYLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The title is set only when every step above succeeded, because any exception jumps
            ' straight to the log.
            Me.Text = "Edit " & Me.Activity.Type.Name.ToString
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanexActivities:New")
        End Try
        ' Raised even when the layout failed to load or binding was skipped.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Shows the form modally, owned by the host application window when the framework is set. If
    ''' display throws FormatException, the user can reopen the form without data: the form's direct
    ''' child controls lose their bindings, FormOpen math runs, and the form is shown again with no
    ''' owner. That branch, the OutOfMemoryException branch and every other failure all return
    ''' Cancel.
    ''' </summary>
    Public Function ShowEntityDialog() As DialogResult
        Try
            If HostFramework IsNot Nothing Then
                Return Me.ShowDialog(CType(HostApplication, System.Windows.Forms.Form))
            Else
                Return Me.ShowDialog
            End If
        Catch ex As System.FormatException
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each ctrl As Control In Me.Controls
                    ctrl.DataBindings.Clear()
                Next
                CalculateMathFunctions(MathMode.FormOpen)
                Try
                    Me.ShowDialog()
                Catch ex1 As Exception
                    LogError.Write(ex1, "ShowEntityDialog:System.FormatException")
                End Try
                Return System.Windows.Forms.DialogResult.Cancel
            Else
                Return System.Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return System.Windows.Forms.DialogResult.Cancel
        End Try

        Return System.Windows.Forms.DialogResult.Cancel

    End Function

    Private Property isNew() As Boolean
        Get
            Return _isNew
        End Get
        Set(ByVal value As Boolean)
            _isNew = value
        End Set
    End Property

    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal value As Boolean)
            _NeedToRefreshList = value
        End Set
    End Property

    Private Property EntityGridEx() As GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As GridEX)
            _EntityGridEx = value
        End Set
    End Property

    Private Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal lVal As String)
            _EntityName = lVal
        End Set
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal lValue As CustomEntityDescriptor)
            _EntityDescriptor = lValue
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal lVal As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = lVal
        End Set
    End Property

    ''' <summary>
    ''' Public, and the backing field is WithEvents, so assigning through this property moves the
    ''' binding-source handlers to the new source.
    ''' </summary>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal lVal As BindingSource)
            _EntityBindingSource = lVal
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal lVal As CustomSubEntityGallanex)
            _ParentEntityItem = lVal
        End Set
    End Property

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal lVal As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = lVal
        End Set
    End Property

    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal lVal As String)
            _ACTTable = lVal
        End Set
    End Property

#End Region

#Region " Form Events"

    ''' <summary>
    ''' Restores the saved window bounds only when an X value was saved, and a saved Maximized flag
    ''' takes priority over the saved rectangle.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Preferences_Entity.GetValue(FormNameForLocation & ".X") <> String.Empty Then
                If Preferences_Entity.GetValue(FormNameForLocation & ".Maximized") = "TRUE" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Defaults used if a read or conversion below fails. The catch keeps whichever
                    ' values were already read, and the rectangle is still applied afterwards.
                    Dim x As Integer = 0
                    Dim y As Integer = 0
                    Dim iWidth As Integer = 400
                    Dim iHeight As Integer = 300
                    Try
                        x = Preferences_Entity.GetValue(FormNameForLocation & ".X")
                        y = Preferences_Entity.GetValue(FormNameForLocation & ".Y")
                        iWidth = Preferences_Entity.GetValue(FormNameForLocation & ".Width")
                        iHeight = Preferences_Entity.GetValue(FormNameForLocation & ".Height")
                        ' Accepted range: x up to the sum of every screen's working width, and y
                        ' up to the smallest working height, starting from the primary screen's
                        ' height. For example, two 1920-wide screens allow x up to 3840.
                        Dim intScreenCountWidth As Integer = 0
                        Dim intScreenCountHeight As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
                        For Each oScreen As Screen In Screen.AllScreens
                            intScreenCountWidth = intScreenCountWidth + oScreen.WorkingArea.Width
                            intScreenCountHeight = IIf(oScreen.WorkingArea.Height < intScreenCountHeight, oScreen.WorkingArea.Height, intScreenCountHeight)
                        Next
                        ' A coordinate out of range is centred on the primary screen. With a
                        ' 1920-wide working area and a saved width of 800, x becomes 960 - 400 =
                        ' 560. Convert.ToInt32 rounds halves to even.
                        If x < 0 Or x > intScreenCountWidth Then
                            x = Convert.ToInt32((System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 2) - (iWidth / 2))
                        End If
                        If y < 0 Or y > intScreenCountHeight Then
                            y = Convert.ToInt32((System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height / 2) - (iHeight / 2))
                        End If

                    Catch ex As Exception
                    End Try
                    ' Location is set again after DesktopBounds, with the same point.
                    Me.DesktopBounds = New Rectangle(x, y, iWidth, iHeight)
                    Me.Location = New Point(x, y)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Save path of closing. Every DialogResult other than Cancel runs SaveChanges, including OK
    ''' from Save and Close and Ignore from OpenDesigner, and a failed save keeps the form open. On
    ''' success, the direct child controls lose their bindings before the close event is raised and
    ''' FormClose math runs.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            Else
                If SaveChanges() Then
                    e.Cancel = False
                    For Each ctrl As Control In Me.Controls
                        ctrl.DataBindings.Clear()
                    Next
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                    CalculateMathFunctions(MathMode.FormClose)
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try
        ' Window bounds are stored on every close attempt, even when the close was cancelled
        ' above.
        Try
            Preferences_Entity.SetValue(FormNameForLocation & ".X", Me.Location.X)
            Preferences_Entity.SetValue(FormNameForLocation & ".Y", Me.Location.Y)
            If True Then
                Preferences_Entity.SetValue(FormNameForLocation & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(FormNameForLocation & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(FormNameForLocation & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(FormNameForLocation & ".Height", Me.Size.Height - 24)
            End If
            ' Stored as the strings TRUE or FALSE, which is what the Load handler checks for.
            Preferences_Entity.SetValue(FormNameForLocation & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Cancel path of closing. The user is asked only when the ConfirmCancel preference is TRUE; a
    ''' missing value is first stored as FALSE, so by default Cancel closes without a prompt.
    ''' Answering No keeps the form open and changes DialogResult to Abort. The other Closing
    ''' handler also reads DialogResult, so it sees a value set here if it runs afterwards.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim Answer As DialogResult = Windows.Forms.DialogResult.Yes
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then
                PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            End If
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                Answer = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            If Answer = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New System.EventArgs)
                ' The cancel event carries the current, unsaved item, and this handler writes
                ' nothing back to the Activity.
                Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, mEI)
            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End If
    End Sub

#End Region

#Region " Private Methods"

    ''' <summary>
    ''' On every call, hides the nav bar's navigation button and sends the bar to the back of the
    ''' z-order, which makes it dock before the other top-docked controls and so stay at the top
    ''' edge. Only the first call walks the controls, guarded by BindingsControlsCompleted.
    ''' </summary>
    Public Sub SetBinding()
        Try
            usrPanelNavBar.ACTShowNavigationButton = False 'FIX: ACT DevExpress
            usrPanelNavBar.BringToFront()
            usrPanelNavBar.SendToBack()
            If BindingsControlsCompleted = True Then
                Exit Sub
            Else
                BindingsControlsCompleted = True
            End If

            For Each ctrl As Control In Me.Controls
                BindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares one control and then, recursively, its children. Context objects are pushed into
    ''' any control that exposes properties with matching names, found through TypeDescriptor, so
    ''' custom controls need no shared interface. The control is then either filled directly from
    ''' the Activity, when its ACTField names an activity field, or data-bound to
    ''' EntityBindingSource by field alias. An exception for one control skips the rest of its setup
    ''' and all of its children.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)
            End If
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If
            ' ACTField, ACTBindable and ACTPropertyName are optional. Without them the field name
            ' stays empty, the bindable flag stays the string False and the bound property is
            ' Text.
            Dim UserFieldName As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                UserFieldName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
            End If
            ' Kept as a string and converted implicitly where it is used as a condition; a value
            ' that does not convert to Boolean throws there and ends this control's setup.
            Dim bActBindable As String = CStr(False)
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                bActBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If
            Dim sActPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                sActPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If
            ' Creator, editor and manager user names are forced to not bindable, so these fields
            ' get no data binding here.
            If UserFieldName IsNot Nothing Then
                If UserFieldName.ToString.ToUpper = "CREATEUSERNAME" Or UserFieldName.ToString.ToUpper = "EDITUSERNAME" Or UserFieldName.ToString.ToUpper = "MANAGERUSERNAME" Then
                    bActBindable = CStr(False)
                End If
            End If
            ' For a Record Manager users drop-down, selects the user whose ID equals the
            ' organizer's contact ID; SaveActivityFields later turns the selection back into the
            ' organizer.
            If TypeOf cControl Is ACTUsersDropDown Then
                If CType(cControl, ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    For Each o As Act.Framework.Users.User In CType(cControl, ACTUsersDropDown).Items
                        If o.ID = Me.Activity.Organizer.ContactId Then
                            CType(cControl, ACTUsersDropDown).SelectedItem = o
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Every control with a non-empty ACTField gets both validation handlers, and
            ' BindingsControlsCompleted keeps these AddHandler calls from running twice.
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim sField As String = String.Empty
                sField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If sField <> String.Empty Then

                    AddHandler cControl.Validated, AddressOf Me.cControl_Validated
                    AddHandler cControl.Validating, AddressOf Me.cControl_Validating

                    ' FieldCalculationType returns 1 when the field feeds an active formula and 0
                    ' when it receives a result. Both recalculate on Validated, through the
                    ' CalculateMathFunctions overload that matches the event signature. The back
                    ' colour changes only for a control that is still white, so colours set in the
                    ' layout are kept. -1 and every other value add nothing.
                    Select Case FieldCalculationType(sField)
                        Case -1
                            'Nothing


                        Case 0
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If

                        Case 1
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If

                        Case Else
                            'Nothing

                    End Select
                End If
            End If

            ' Activity fields: the prefix is stripped, so TBL_ACTIVITY Regarding and ACTIVITY
            ' Regarding both select Regarding. Cases that set bChanged store the full field name
            ' in Tag, which is what SaveActivityFields matches when it writes values back.
            If UserFieldName IsNot Nothing Then
                If UserFieldName.StartsWith("TBL_ACTIVITY ") = True Or UserFieldName.StartsWith("ACTIVITY ") = True Then
                    Dim sFieldName As String = UserFieldName.Replace("TBL_ACTIVITY ", "")
                    sFieldName = sFieldName.Replace("ACTIVITY ", "")
                    Dim bChanged As Boolean = False
                    Select Case sFieldName
                        ' The recurrence and date-range controls are not tagged;
                        ' SaveActivityFields recognises them by type instead.
                        Case "Recurrence Pattern"
                            CType(cControl, usrRecurrencePattern).Activity = Activity
                        Case "OccurTime"
                            CType(cControl, CustomControls.DateTimePickerRange).StartDateTime = Activity.OccurTime
                            CType(cControl, CustomControls.DateTimePickerRange).EndDateTime = Activity.OccurEndTime
                            CType(cControl, CustomControls.DateTimePickerRange).UseBanner = Activity.UseAllDayBanner
                            CType(cControl, CustomControls.DateTimePickerRange).IsTimeless = Activity.IsTimeless
                            CType(cControl, CustomControls.DateTimePickerRange).AddHandles()
                            ' The duration handler is attached to the form's
                            ' usrDateTimePickerRange field rather than to cControl, and runs the
                            ' event-handler overload of CalculateMathFunctions.
                            AddHandler usrDateTimePickerRange.DurationChanged, AddressOf CalculateMathFunctions
                        Case "Project"
                            ' The project list comes from a custom table named in the network
                            ' preferences for the current database. A blank row is appended and
                            ' accepted, so the list offers an empty choice without leaving a
                            ' pending insert. The display column is the table and field names
                            ' joined by a space, for example Projects Name. Without an entity
                            ' manager for the table, the drop-down is disabled.
                            Dim CustomProjectTable As String = PreferencesNetwork.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
                            Dim CustomProjectName As String = PreferencesNetwork.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.ProjectName.Field")
                            Dim em As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            em = CustomSubEntity.GetEntityManager(HostFramework, CustomProjectTable)
                            If em IsNot Nothing Then
                                Dim iSqlDs As DataSet = Gallanex.Common.Data.SQL.GetEntityDataSet(HostFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.SelectDS, em, Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.Unknown, String.Empty, Nothing, " ([Private] = 0) ", False, System.Guid.Empty)
                                If iSqlDs.Tables.Count Then
                                    Dim oRow As DataRow = iSqlDs.Tables(0).NewRow
                                    iSqlDs.Tables(0).Rows.Add(oRow)
                                    iSqlDs.Tables(0).AcceptChanges()
                                    CType(cControl, DropDownListGallanex).DataSource = iSqlDs.Tables(0)
                                    CType(cControl, DropDownListGallanex).DisplayMember = CustomProjectTable & " " & CustomProjectName
                                    bChanged = True
                                End If
                            Else
                                CType(cControl, DropDownListGallanex).Enabled = False
                            End If
                        ' Items are the framework's activity types, and the current type is
                        ' selected by matching Name text read late-bound from each item.
                        Case "Type"
                            Dim cAL1 As DropDownListGallanex = CType(cControl, DropDownListGallanex)
                            cAL1.Items.AddRange(HostFramework.Activities.GetActivityTypes(False))
                            cAL1.DisplayMember = "Name"
                            For Each i As Object In cAL1.Items
                                If i.name.ToString = Me.Activity.Type.Name.ToString Then
                                    cAL1.SelectedItem = i
                                    Exit For
                                End If
                            Next
                            bChanged = True
                        Case "StartTime"
                            CType(cControl, DateTimePickerGallanex).SetDateValue(Activity.OccurTime)
                            bChanged = True
                        Case "EndTime"
                            CType(cControl, DateTimePickerGallanex).SetDateValue(Activity.OccurEndTime)
                            bChanged = True
                        Case "IsTimeless"
                            CType(cControl, CheckBoxGallanex).Checked = Activity.IsTimeless
                            bChanged = True
                        Case "UseAllDayBanner"
                            CType(cControl, CheckBoxGallanex).Checked = Activity.UseAllDayBanner
                            bChanged = True
                        ' A text box just shows the text. A combo box also gets choices from the
                        ' framework picklist named Regarding for the activity type. When that does
                        ' not exist, the SQL picklist named after the type followed by Regarding
                        ' is copied into a new custom picklist, which is then read back. For type
                        ' Meeting this looks up Regarding for Meeting first, then Meeting
                        ' Regarding.
                        Case "Regarding"
                            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.TextBoxGallanex Then
                                CType(cControl, TextBoxGallanex).Text = Activity.Regarding
                            ElseIf TypeOf cControl Is Gallanex.Common.Classes.CustomControls.ComboBoxGallanex Then
                                CType(cControl, Windows.Forms.ComboBox).Text = Activity.Regarding
                                Dim sPicklist As String = Activity.TypeName & " Regarding"
                                Dim PickListName As String = "Regarding for " & Activity.TypeName
                                Dim oPickList As Act.Framework.PickLists.PickList
                                oPickList = HostFramework.PickLists.GetPickLists.Item(PickListName)
                                If oPickList Is Nothing Then
                                    Dim oTable As DataTable = Nothing
                                    ' Single quotes in the name are doubled so the name stays a
                                    ' valid SQL literal.
                                    oTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.SelectDS, "SELECT PICKLIST.Name, PICKLIST.Picklistid FROM PICKLIST WHERE PICKLIST.Name = '" & sPicklist.Replace("'", "''") & "'", "PickList")
                                    ' When no SQL picklist exists either, oPickList stays Nothing
                                    ' and the combo keeps its existing items.
                                    If oTable.Rows.Count > 0 Then
                                        Dim sPickListId As String = oTable.Rows(0).Item("Picklistid").ToString
                                        oTable = Nothing
                                        oTable = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.SelectDS, "SELECT PICKLIST_ITEM.Picklistid, PICKLIST_ITEM.Name FROM PICKLIST_ITEM WHERE PICKLIST_ITEM.Picklistid = '" & sPickListId.Replace("'", "''") & "'", "PickListItems")
                                        oPickList = HostFramework.PickLists.CreatePickList(Act.Framework.PickLists.PickListType.Custom, PickListName, PickListName, False, False)
                                        For Each oRow As DataRow In oTable.Rows
                                            Dim sName As String = oRow.Item("Name").ToString
                                            oPickList.Items.Add(New Act.Framework.PickLists.PickListItem(sName))
                                        Next
                                        HostFramework.PickLists.UpdatePickList(oPickList)
                                    End If
                                    oPickList = HostFramework.PickLists.GetPickLists.Item(PickListName)
                                End If
                                If oPickList IsNot Nothing Then
                                    CType(cControl, Windows.Forms.ComboBox).AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
                                    CType(cControl, Windows.Forms.ComboBox).Items.Clear()
                                    ' An empty first item lets the user clear the choice.
                                    Dim ctlItem As New Gallanex.Common.Classes.Objects.ObjectNamed("", "")
                                    CType(cControl, Windows.Forms.ComboBox).Items.Add(ctlItem)
                                    For Each item As Act.Framework.PickLists.PickListItem In oPickList.Items
                                        Dim a As New Gallanex.Common.Classes.Objects.ObjectNamed(item.ToString, item.Value.ToString)
                                        CType(cControl, Windows.Forms.ComboBox).Items.Add(a)
                                    Next
                                End If
                            End If
                            bChanged = True
                        ' Lists every framework resource and checks those the activity already has
                        ' by name. Each item carries the resource object as its value, and
                        ' SaveActivityFields adds that object back.
                        Case "Resources"
                            Dim CLB As Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex = CType(cControl, CustomControls.CheckedListBoxGallanex)
                            CLB.CheckOnClick = True
                            CLB.ThreeDCheckBoxes = True
                            CLB.DisplayMember = "Text"
                            CLB.ValueMember = "Value"
                            For Each item As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                                Dim selected As Boolean = False
                                For Each iOpControl As Act.Framework.ActivityResources.ActivityResource In Activity.Resources
                                    If iOpControl.Name = item.Name Then
                                        selected = True
                                    End If
                                Next
                                CLB.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(item, item.Name.ToString), selected)

                            Next
                            bChanged = True
                        Case "Location"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.TextBoxGallanex).Text = Activity.Location
                            bChanged = True
                        ' Items come from GetActivityPriorities(True); when the activity's
                        ' priority matches no item, the first item is selected.
                        Case "Priority"
                            Dim CL1 As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex)
                            CL1.Items.AddRange(HostFramework.Activities.GetActivityPriorities(True))
                            CL1.DisplayMember = "Name"
                            For Each cItem As Object In CL1.Items
                                If cItem.name.ToString = Me.Activity.Priority.Name.ToString Then
                                    CL1.SelectedItem = cItem
                                    Exit For
                                End If
                            Next
                            If CL1.SelectedIndex < 0 Then
                                CL1.SelectedIndex = 0
                            End If
                            bChanged = True

                        ' No alarm and 0 minutes both carry 0, but SaveActivityFields treats index
                        ' 0 as alarm off, so only 0 minutes gives an alarm at the start time. The
                        ' first argument of each item is the lead in minutes that
                        ' SaveActivityFields reads back as Value.
                        Case "Alarm"
                            Dim IA As DropDownListGallanex = CType(cControl, DropDownListGallanex)
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(0, "No alarm"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(0, "0 minutes"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(5, "5 minutes"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(10, "10 minutes"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(15, "15 minutes"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(30, "30 minutes"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(60, "1 hour"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(1440, "1 day"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(7200, "5 days"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(10080, "7 days"))
                            IA.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(43200, "30 days"))
                            ' The DropDown style lets the user type a lead that is not in the
                            ' list; SaveActivityFields parses such text.
                            IA.DropDownStyle = ComboBoxStyle.DropDown
                            IA.DisplayMember = "DisplayName"
                            If Activity.IsAlarmed = False Then
                                IA.SelectedIndex = 0
                            Else
                                ' For an alarmed activity, selects the item whose name text equals
                                ' the lead followed by minutes, such as 15 minutes for a 15-minute
                                ' lead; other leads fall through to the text built below.
                                For Each Item As Object In IA.Items
                                    If Item.name.ToString = CStr(Me.Activity.LeadMinutes & " minutes") Then
                                        IA.SelectedItem = Item
                                        Exit For
                                    End If
                                Next
                                Try
                                    If IA.SelectedItem Is Nothing Then
                                        ' Picks the largest unit that divides the lead evenly. For
                                        ' example, 2880 minutes gives "2 days", 120 minutes gives
                                        ' "2 hours", 45 minutes gives "45 minutes", and 1500
                                        ' minutes gives "25 hours".
                                        Dim tsTest As New TimeSpan(0, Me.Activity.LeadMinutes, 0)
                                        If tsTest.Days > 0 AndAlso Me.Activity.LeadMinutes Mod 1440 = 0 Then
                                            IA.Text = New TimeSpan(0, Me.Activity.LeadMinutes, 0).Days.ToString & " days"
                                        ElseIf tsTest.TotalHours >= 1 AndAlso Me.Activity.LeadMinutes Mod 60 = 0 Then
                                            IA.Text = CInt(tsTest.TotalHours).ToString & " hours"
                                        Else
                                            IA.Text = Me.Activity.LeadMinutes.ToString & " minutes"
                                        End If
                                    End If
                                Catch ex As Exception
                                    LogError.Write(ex, "SET:Alarm")
                                End Try
                            End If
                            bChanged = True
                        Case "BannerColor"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor = Activity.BannerColor
                            bChanged = True
                        Case "ScheduledFor"
                        Case "RecurPattern"
                        Case "Details"
                            ' Details stored as RTF go into TextRTF, and plain text goes into
                            ' Text.
                            If Activity.Details.StartsWith("{\rtf") Then
                                CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF = Activity.Details
                            Else
                                CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).Text = Activity.Details
                            End If
                            bChanged = True
                        ' Only the attachment's display name is shown, and SaveActivityFields
                        ' compares the text against that name to decide whether the attachment
                        ' changed.
                        Case "Attachment"
                            If Activity.Attachment IsNot Nothing Then
                                Dim AttachmentPathLocal As String = Activity.Attachment.DisplayName
                                CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).Text = AttachmentPathLocal
                            End If
                            bChanged = True
                        Case "Private"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked = Activity.IsPrivate
                            bChanged = True
                        Case "Cleared"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked = Activity.IsCleared
                            bChanged = True
                        ' Shown read-only and not written back on save.
                        Case "OriginalTime"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).Value = Activity.OriginalTime
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).IsReadOnly = True
                            bChanged = True
                        ' Activity fields not listed above are neither tagged nor saved.
                        Case Else
                            Dim sActField As String = "DD"
                    End Select
                    If bChanged Then
                        cControl.Visible = True
                        cControl.Enabled = True
                        cControl.Tag = UserFieldName
                    End If
                ElseIf UserFieldName <> String.Empty Then
                    Dim oFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(UserFieldName, EntityManager)
                    If oFieldDescriptor IsNot Nothing Then
                        If oFieldDescriptor.IsReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextContact Or TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextCompany Or TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextGroup Or TypeOf cControl Is Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity Then
                            ' do nothing
                        ElseIf UserFieldName <> String.Empty AndAlso bActBindable Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                    If bActBindable And sActPropertyName <> String.Empty And Not oFieldDescriptor Is Nothing Then
                        If cControl.DataBindings.Count = 0 Then
                            ' Binds the chosen property, Text unless ACTPropertyName names
                            ' another, to the aliased field of the current item.
                            cControl.DataBindings.Add(New System.Windows.Forms.Binding(sActPropertyName, EntityBindingSource, UserFieldName))
                        End If
                    End If
                End If

            End If

            ' Nested panels and containers are prepared the same way.
            If cControl.HasChildren Then
                For Each ctrl As Control In cControl.Controls
                    BindControl(ctrl)
                Next
            End If
        Catch ex As MutableEntityMetaDataArgumentException
            'ignore issues thrown because field does not exist
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Classifies a field against the math definitions. For an active row that runs on field
    ''' change, a Formula containing a dot and the field's alias, display name or column name gives
    ''' 1, and a ResultField containing any of them gives 0; the result checks come last, so a field
    ''' that is both counts as a result. Matching is a case-insensitive substring search, so display
    ''' name Amount also matches .AMOUNTDUE. Later rows overwrite earlier ones, and other rows set
    ''' -9 or -8 only while the result is still -1. A missing descriptor or any error gives -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            ' Loaded once and reused; during binding this is normally the first load.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If
            Dim oFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)
            If oFieldDescriptor IsNot Nothing Then
                Dim sReturn As Integer = -1
                For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                    If (oRow.Item("Active") = True And oRow.Item("ActiveFieldChanged") = True) Then
                        ' A field without an alias is matched on its display name and column name
                        ' only.
                        If CType(oFieldDescriptor, MutableEntityFieldDescriptor).Alias = Nothing Then
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper.Trim) <> -1 Then
                                sReturn = 1
                            End If
                            If oRow.Item("resultfield").toupper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper.Trim) <> -1 Then
                                sReturn = 0
                            End If
                        Else
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).Alias.ToUpper.Trim) <> -1 Then
                                sReturn = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper.Trim) <> -1 Then
                                sReturn = 1
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).Alias.ToUpper.Trim) <> -1 Then
                                sReturn = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).ColumnName.ToUpper.Trim) <> -1 Then
                                sReturn = 0
                            End If
                        End If
                    Else
                        If sReturn = -1 Then
                            If oRow.Item("Formula").ToUpper.indexof("." & CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = -9
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(CType(oFieldDescriptor, MutableEntityFieldDescriptor).DisplayName.ToUpper.Trim) <> -1 Then
                                sReturn = -8
                            End If
                        End If
                    End If
                Next
                Return sReturn
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim ERROR_MESSAGE As String
        ERROR_MESSAGE = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim ERROR_MESSAGE As String
        ERROR_MESSAGE = "D"
    End Sub

    ''' <summary>
    ''' Forwards every change of the current item, including moves made by the navigation buttons,
    ''' to CurrentSubItemChanged listeners.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, mEI)
    End Sub

    ''' <summary>
    ''' Attached to Validating of each control with a non-empty ACTField; the sender is that
    ''' control.
    ''' </summary>
    Public Sub cControl_Validating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, mEI)
    End Sub

    ''' <summary>
    ''' Attached to Validated of the same controls, and also raises CurrentFieldValidating.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, mEI)
    End Sub

    ''' <summary>
    ''' Public entry point that runs the same save as the private overload.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Saves in a fixed order. Validate runs pending validation, BeforeSave listeners may cancel,
    ''' control values are copied into the Activity, attendees are rebuilt and the time range is
    ''' checked. Then the activity's contacts are pushed into the sub-entity, the sub-entity is
    ''' updated unless DialogResult is Cancel, the Activity is updated, and the save event is
    ''' raised. Returns False on a failed validation, a listener cancel, an end before the start or
    ''' any exception.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If Me.Validate Then
                Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, mEI)
                ' A cancelled save leaves the record marked dirty, which also raises
                ' CustomSubEntityIsDirty.
                If mEI.Cancel Then
                    isDirty(EntityBindingSource.Current) = True
                    Return False
                End If
                ' Copies every control, nested ones included, into the in-memory Activity before
                ' the checks below, so a rejected save still leaves the Activity changed in
                ' memory.
                For Each ctrl As Control In Me.Controls
                    SaveActivityFields(ctrl)
                Next

                ' Attendees are replaced only when an attendee list was set. All current contacts
                ' are then removed, and users are added before non-users.
                If UserList IsNot Nothing Or NonUsersList IsNot Nothing Then
                    ' Removing at index 0 until the list is empty avoids skipping items as the
                    ' indexes shift.
                    While Activity.ActivityContacts.Count <> 0
                        Activity.ActivityContacts.RemoveAt(0)
                    End While
                    If UserList IsNot Nothing Then
                        For Each ActivityContact As Contact In UserList
                            Activity.ActivityContacts.Add(ActivityContact)
                        Next
                    End If
                    If NonUsersList IsNot Nothing Then
                        For Each ActivityContact As Contact In NonUsersList
                            Activity.ActivityContacts.Add(ActivityContact)
                        Next
                    End If
                End If
                ' With a start of 10:00 and an end of 09:30 the save stops here with a message,
                ' and nothing is updated.
                If Activity.EndTime < Activity.StartTime Then
                    MessageBox.Show("End time cannot be before start time", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
                ' Contacts are read back from the Activity after the attendee rebuild, so the
                ' sub-entity gets the same set.
                ContactList = Activities.GetContacts(HostFramework, Activity)
                If ContactList IsNot Nothing Then
                    If ContactList.Count Then
                        EntityBindingSource.Current.setContacts(ContactList)
                    End If
                End If
                ' When DialogResult is Cancel the sub-entity is not updated, but the Activity
                ' still is.
                If Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    EntityBindingSource.Current.Update()
                End If
                Activity.Update()
                ' Listeners receive the same args object that BeforeSave listeners saw.
                RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, mEI)
                ' Clearing the flag also clears it on the nav bar; no event is raised for False.
                isDirty(EntityBindingSource.Current) = False
                Return True
            Else
                Return False
            End If
        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes one control, then its children, into the Activity. Special controls are recognised by
    ''' type: the date range, the Record Manager drop-down, the invitation and attached-to controls,
    ''' and the recurrence pattern. Any other control is written only when its Tag holds an activity
    ''' field name, which BindControl set. Contact lists are only kept in NonUsersList, UserList or
    ''' ContactList for SaveChanges, while companies, groups and opportunities go straight onto the
    ''' Activity. An exception logs and skips this control's children.
    ''' </summary>
    Private Sub SaveActivityFields(ByVal cControl As Control)
        Try
            If TypeOf cControl Is Gallanex.Common.Classes.CustomControls.DateTimePickerRange Then
                Activity.OccurTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).StartDateTime
                Activity.OccurEndTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).EndDateTime
                Activity.UseAllDayBanner = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).UseBanner
                Activity.IsTimeless = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).IsTimeless

            ElseIf TypeOf cControl Is ACTUsersDropDown Then
                If CType(cControl, ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    ' The organizer becomes the calendar-delegate grantor whose accessor ID is the
                    ' selected user's ID.
                    Dim loc As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(CType(cControl, ACTUsersDropDown).SelectedValue, Act.Framework.Users.User).ID)
                    Activity.Organizer = loc
                End If
            ElseIf TypeOf cControl Is AttachedToTextContact Then
                NonUsersList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextContact).EntityBindingSource.Current.getContacts(Nothing)
            ElseIf TypeOf cControl Is ACTUsersInvitationList Then
                UserList = CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList).GetContactList(Nothing)
            ElseIf TypeOf cControl Is AttachedToContacts Then
                ' do nothing
                Dim s As String = ""
            ElseIf TypeOf cControl Is AttachedToTextCompany Then
                Dim lACTCompanies As Act.Framework.Companies.CompanyList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextCompany).EntityBindingSource.Current.getCompanies(Nothing)
                If lACTCompanies IsNot Nothing Then
                    Activity.SetCompanies(lACTCompanies)
                End If
            ElseIf TypeOf cControl Is AttachedToCompanies Then
                ' do nothing
                Dim s As String = ""
            ElseIf TypeOf cControl Is AttachedToTextGroup Then
                Dim lACTGroups As Act.Framework.Groups.GroupList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextGroup).EntityBindingSource.Current.getGroups(Nothing)
                If lACTGroups IsNot Nothing Then
                    Activity.SetGroups(lACTGroups)
                End If
            ElseIf TypeOf cControl Is AttachedToGroups Then
                ' do nothing
                Dim s As String = ""
            ElseIf TypeOf cControl Is AttachedToTextOpportunity Then
                Dim lOpportunities As Act.Framework.Opportunities.OpportunityList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity).EntityBindingSource.Current.getOpportunities(Nothing)
                If lOpportunities IsNot Nothing Then
                    ' Late-bound, so SetOpportunities is looked up on the Activity's run-time type
                    ' when this runs.
                    CallByName(Activity, "SetOpportunities", CallType.Method, lOpportunities)
                End If
            ElseIf TypeOf cControl Is AttachedToOpportunities Then
                ' do nothing
                Dim s As String = ""
            ElseIf TypeOf cControl Is AttachedToList Then
                ContactList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getContacts(Nothing)
                Dim lACTCompanies As Act.Framework.Companies.CompanyList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getCompanies(Nothing)
                If lACTCompanies IsNot Nothing Then
                    Activity.SetCompanies(lACTCompanies)
                End If
                Dim lACTGroups As Act.Framework.Groups.GroupList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getGroups(Nothing)
                If lACTGroups IsNot Nothing Then
                    Activity.SetGroups(lACTGroups)
                End If
                Dim lOpportunities As Act.Framework.Opportunities.OpportunityList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getOpportunities(Nothing)
                If lOpportunities IsNot Nothing Then
                    CallByName(Activity, "SetOpportunities", CallType.Method, lOpportunities)
                End If
            ElseIf TypeOf cControl Is usrRecurrencePattern Then
                CType(cControl, usrRecurrencePattern).UpdateActivityRecurSpec()
            ElseIf cControl.Tag IsNot Nothing Then
                ' Contains rather than StartsWith, so any tag that contains either marker counts
                ' as an activity field; the Select then matches on the stripped name.
                If cControl.Tag.ToString.Contains("TBL_ACTIVITY") Or cControl.Tag.ToString.Contains("ACTIVITY ") Then
                    Dim sFieldName As String = cControl.Tag.Replace("TBL_ACTIVITY ", "")
                    sFieldName = sFieldName.Replace("ACTIVITY ", "")
                    Select Case sFieldName
                        Case "Type"
                            ' Casts the selected item back to the framework type, since
                            ' BindControl filled the list with those objects.
                            Activity.Type = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem, Act.Framework.Activities.ActivityType)
                        Case "StartTime"
                            Activity.StartTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).GetDateValue
                        Case "EndTime"
                            Activity.EndTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).GetDateValue
                        Case "IsTimeless"
                            Activity.IsTimeless = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                        Case "UseAllDayBanner"
                            Activity.UseAllDayBanner = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                        Case "Regarding"
                            Activity.Regarding = cControl.Text
                        Case "Resources"
                            Dim CBL As Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex)
                            ' The resource list is rebuilt from the checked items on every save.
                            Activity.Resources.Clear()
                            For Each item As Gallanex.Common.Classes.Objects.ObjectNamed In CBL.CheckedItems
                                Activity.Resources.Add(item.Value)
                            Next
                        Case "Location"
                            Activity.Location = cControl.Text
                        Case "Priority"
                            Activity.Priority = CType(CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem, Act.Framework.Activities.ActivityPriority)
                        Case "Alarm"
                            Dim IA As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex)
                            Dim tempLead As Integer
                            Try
                                ' Index 0 is the No alarm item.
                                If IA.SelectedIndex = 0 Then
                                    Activity.IsAlarmed = False
                                Else
                                    Activity.IsAlarmed = True
                                    If IA.SelectedItem Is Nothing Then
                                        ' Free text typed into the drop-down is turned back into
                                        ' minutes. "2 days" strips to 2 and gives 2 × 1440 = 2880.
                                        ' "3 hours" gives 3 × 60 = 180. Anything else is taken as
                                        ' minutes. The conversion runs inside the local Try, so
                                        ' text that cannot be converted is logged and turns the
                                        ' alarm off.
                                        tempLead = Gallanex.Common.Utilities.Strings.StripNonNumeric(IA.Text)
                                        If IA.Text.ToUpper.Contains("DAY") Then
                                            tempLead = CType(Gallanex.Common.Utilities.Strings.StripNonNumeric(IA.Text), Double) * 1440
                                        ElseIf IA.Text.ToUpper.Contains("HOUR") Then
                                            tempLead = CType(Gallanex.Common.Utilities.Strings.StripNonNumeric(IA.Text), Double) * 60
                                        Else
                                            tempLead = Gallanex.Common.Utilities.Strings.StripNonNumeric(IA.Text)
                                        End If
                                        Activity.LeadMinutes = tempLead
                                    Else
                                        ' For example, selecting 1 day stores 1440.
                                        Activity.LeadMinutes = CType(IA.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "SAVE:Alarm")
                                Activity.IsAlarmed = False
                            End Try
                        Case "BannerColor"
                            Activity.BannerColor = CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor
                        Case "ScheduledFor"
                        Case "RecurPattern"
                        Case "Details"
                            ' Always written as RTF, whichever form BindControl loaded.
                            Activity.Details = CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF
                        ' When the text is an existing file, an attachment is created from it;
                        ' unless the picker is linked, that attachment replaces the current one
                        ' only when there is none or its display name differs, and the old one is
                        ' queued for removal. When the text is not an existing file, the current
                        ' attachment is queued for removal if the text differs from its display
                        ' name, for example after the user clears the field; an unchanged display
                        ' name keeps it.
                        Case "Attachment"
                            Dim AttachmentPathLocal As String = CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).Text
                            If System.IO.File.Exists(AttachmentPathLocal) Then
                                Dim AttachmentNew As Attachment
                                AttachmentNew = HostFramework.SupplementalFileManager.CreateAttachment(AttachmentMate.Activity, AttachmentPathLocal, AttachmentPathLocal, False)
                                If CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).isLinked Then
                                    ' do nothing
                                Else
                                    Dim chng As Boolean = False
                                    If Activity.Attachment Is Nothing Then
                                        chng = True
                                    ElseIf Activity.Attachment.DisplayName <> AttachmentNew.DisplayName Then
                                        chng = True
                                    End If

                                    If chng Then
                                        Activity.AttachmentToRemove = Activity.Attachment
                                        Activity.Attachment = AttachmentNew
                                    End If
                                End If
                            ElseIf Activity.Attachment Is Nothing OrElse AttachmentPathLocal <> Activity.Attachment.DisplayName Then
                                Activity.AttachmentToRemove = Activity.Attachment
                            End If
                        Case "Private"
                            Activity.IsPrivate = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                            ' The sub-entity's Private field mirrors the activity flag.
                            Dim FieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Private", EntityManager)
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Activity.IsPrivate)
                        Case "Cleared"
                            Activity.IsCleared = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                            ' Cleared is mirrored into the sub-entity's Completed field.
                            Dim FieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager)
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Activity.IsCleared)
                    End Select
                End If
            End If
            If cControl.HasChildren Then
                For Each ctrl As Control In cControl.Controls
                    SaveActivityFields(ctrl)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveActivityFields")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the error text on every control that this binding manager binds to the given property
    ''' name. An empty message clears the error, as ErrorProvider.SetError does. Failures are
    ''' logged, not thrown.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            Dim Binding As Binding
            For Each Binding In pBindingBase.Bindings
                Dim info As BindingMemberInfo = Binding.BindingMemberInfo
                If info.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(Binding.Control, pstrErrorMessage)
                End If
            Next Binding
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes bound controls reread the current item; controls filled directly from
    ''' the Activity are not bound, so this does not refresh them.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Creates the nav bar and adds it to the form. Dock Top stretches it to the form's width, so
    ''' only the 35-pixel height of the size matters, and the large TabIndex puts it last in tab
    ''' order.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = New Gallanex.Common.Classes.usrPanelNavBarV2
            usrPanelNavBar.Dock = DockStyle.Top
            usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
            usrPanelNavBar.Name = "PanelNavBar"
            usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
            usrPanelNavBar.TabStop = False
            usrPanelNavBar.TabIndex = 99999
            Me.Controls.Add(usrPanelNavBar)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try
    End Sub

    Public Sub NavBarRemove()
        Try
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try
    End Sub

#End Region

#Region " Navigational Bar"

    ''' <summary>
    ''' Hides this form and opens the layout designer modally for the same layout file and entity,
    ''' then disposes the designer in Finally. The form is then closed with DialogResult Ignore,
    ''' which the Closing handler treats like a save.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Dim sEntityName As String = Nothing
            NavBarRemove()

            sEntityName = GetEntityName()
            Dim ToolKitDesigner As New Gallanex.UI.Designer.DesignerShell(DLYLayoutFileName, Me, sEntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName), False, False)
            Me.Hide()
            Try
                ToolKitDesigner.ShowDialog(HostApplication)
            Catch Ex As System.IO.FileLoadException
                ' 31 is the length of the prefix being compared. For that message the user may
                ' copy the assembly of the same name from the .NET Framework folder of the running
                ' runtime version into the Plugins folder under the startup path. This is offered
                ' only when the framework copy exists and no plugin copy does, and after a copy
                ' the user is asked to restart.
                If Ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim filename As String = "C:\Windows\Microsoft.NET\Framework\" & Ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(Ex.FileName).Name & ".dll"
                    Dim filename2 As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(Ex.FileName).Name & ".dll"
                    If File.Exists(filename) Then
                        If Not File.Exists(filename2) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & Ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                File.Copy(filename, filename2)
                                If File.Exists(filename2) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(Ex, Ex.Message)
                End If
            Catch Ex As Exception
                LogError.Write(Ex, "ToolKitDesigner")
            Finally
                ToolKitDesigner.Dispose()
            End Try
            Me.DialogResult = Windows.Forms.DialogResult.Ignore
            Me.Close()
        Catch Ex As Exception
            LogError.Write(Ex, "ToolKitDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the nav bar for the current record. Open Parent is enabled only when both
    ''' ParentEntityID and ParentEntityName have values, and the designer menu is shown only to
    ''' users allowed to modify the database. The layout drop-down is always hidden. Any failure is
    ''' swallowed and leaves the later menu states as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)
            Dim strParentEntityID As String = String.Empty
            Dim strParentEntityName As String = String.Empty
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                strParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                strParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
            End If
            If strParentEntityID = String.Empty Or strParentEntityName = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            If ACTData.CanUserModifyDatabase(HostFramework) Then
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
            usrPanelNavBar.mnuLayoutDropDown.Visible = Janus.Windows.UI.InheritableBoolean.False

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closing with OK sends the form through the save path of the Closing handler, and a failed
    ''' save keeps it open.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves without closing and confirms with a message only on success.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each move saves the current record first, and a failed save keeps the position.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            Dim Answer As DialogResult
            ' The question defaults to No.
            Answer = MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Answer = Windows.Forms.DialogResult.Yes Then
                ' After Remove, Current is whichever item moved into place, or Nothing if the list
                ' is now empty. The event gets the removed item, kept before Remove; the Update
                ' call below refers to the item now current.
                Dim mDeleted As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(EntityBindingSource.Current)
                Dim mEI As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(mDeleted, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(mDeleted, mEI)
                ' Another record became current, so it is updated, the nav bar is refreshed, and
                ' the list is flagged for refresh.
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            MessageBox.Show("Not supported at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Runs every formula row against the on-screen values, then saves; the message appears only
    ''' when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            CalculateMathFunctions(MathMode.All)
            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Goes through the cancel path of the Closing handlers, which may ask for confirmation.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Saves first and ignores the result, then prints one of two ways chosen by the
    ''' QuickPrintButton preference, stored as FALSE when missing. FALSE opens the print dialog with
    ''' the record's first contact, company and group and the grid's current row. TRUE prints an
    ''' image of the form's client area to a preview.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Dim bPrintPicker As Boolean = False
        Dim bLandscape As Boolean = False
        Try
            Me.SaveChanges()
            Try
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                bPrintPicker = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                bLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try
            If bPrintPicker = False Then
                Dim EntityQuickView As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim EntityGroup As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim chkContact As Contact = Nothing
                Dim chkCompany As Company = Nothing
                Dim chkGroup As Act.Framework.Groups.Group = Nothing
                Dim lContacts As Act.Framework.Contacts.ContactList = Nothing
                Dim lCompanies As Act.Framework.Companies.CompanyList = Nothing
                Dim lGroups As Act.Framework.Groups.GroupList = Nothing
                Dim DRMe As DataRow = Nothing

                lContacts = EntityBindingSource.Current.GetContacts(Nothing)
                lCompanies = EntityBindingSource.Current.GetCompanies(Nothing)
                lGroups = EntityBindingSource.Current.GetGroups(Nothing)

                ' Only the first linked contact, company and group are passed; empty or missing
                ' lists pass Nothing.
                If lContacts IsNot Nothing AndAlso lContacts.Count > 0 Then chkContact = lContacts(0)
                If lCompanies IsNot Nothing AndAlso lCompanies.Count > 0 Then chkCompany = lCompanies(0)
                If lGroups IsNot Nothing AndAlso lGroups.Count > 0 Then chkGroup = lGroups(0)

                DRMe = Nothing
                ' The grid's current row is refreshed from the Activity before printing; a failure
                ' leaves DRMe as read, or Nothing.
                If EntityGridEx IsNot Nothing Then
                    Try
                        DRMe = EntityGridEx.GetRow.DataRow.Row
                        Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, DRMe, Activity, False, EntityGridEx, String.Empty, True, Me.ParentEntityItem, Me.ParentEntityManager, EntityBindingSource.Current, Me.EntityManager, Nothing, 0, False, False)

                    Catch ex As Exception
                    End Try
                End If
                Dim PrintForm As New frmDialogPrintEntity(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Activity, GallanexEnumorators.EntityTabMode.None, Gallanex.Common.Classes.ACTData.ACTTableName.TBL_Activity, String.Empty, DRMe, EntityBindingSource.Current, Me.EntityManager, Me.ParentEntityItem, Me.ParentEntityManager, EntityQuickView, EntityGroup, Me.Activity, Nothing, chkContact, chkCompany, chkGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)
                PrintForm.ShowDialog()
                PrintForm.Dispose()
            Else
                ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side.
                ' Landscape comes from the QuickPrintLandscape preference, stored as FALSE when
                ' missing.
                Dim mMarginPrint As New System.Drawing.Printing.Margins(30, 30, 30, 30)
                PrintForm1.PrinterSettings.DefaultPageSettings.Margins = mMarginPrint
                PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bLandscape
                ' The nav bar and designer toolbar are hidden and the background turned white so
                ' they stay out of the captured client area. They are restored after Print,
                ' even when it fails.
                usrPanelNavBar.Visible = False
                usrPanelNavBar.Visible = False
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If
                Dim oldBackColor As Color = Me.BackColor
                Me.BackColor = Color.White
                Try
                    ' DoEvents lets the hidden controls and the new background repaint before the
                    ' form is captured.
                    Application.DoEvents()
                    PrintForm1.Print(CType(Me, Form), Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
                Finally
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                        ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    End If
                    usrPanelNavBar.Visible = True
                    Me.BackColor = oldBackColor
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the parent's ID and entity name from the current record, as UpdateNavBar does, and
    ''' opens that parent record for viewing. The ID text must parse as a GUID, otherwise the error
    ''' is logged and nothing opens. A parent that cannot be found is skipped without a message.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim strParentEntityID As String = String.Empty
            Dim strParentEntityName As String = String.Empty
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                strParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                strParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
            End If
            If strParentEntityID = String.Empty Or strParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim GoToEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, strParentEntityName)
                Dim gParentEntityID As New System.Guid(strParentEntityID)
                Dim GoToCustomSubEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(gParentEntityID, GoToEntityManager)
                If GoToCustomSubEntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.View, GallanexEnumorators.EntityTabMode.Details, GoToCustomSubEntityItem, Nothing, GoToEntityManager)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        Me.OpenDesigner()
    End Sub

#End Region

#Region " Math"

    ''' <summary>
    ''' Copies all control values into the Activity first, so formulas see what is on screen, then
    ''' loads the math definitions if needed and runs the routine for the mode. All evaluates each
    ''' row of the first table in table order. Errors in either stage are logged, not rethrown.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            For Each ctrl As Control In Me.Controls
                SaveActivityFields(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                Case MathMode.All
                    For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                        Math.CalculateMathRow(HostApplication, HostFramework, oRow, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' Event-handler form, attached to Validated of formula controls and to the date range's
    ''' DurationChanged. It also copies all controls into the Activity, then recalculates only for
    ''' the sender's field, found through its ACTField alias, so a sender without that property
    ''' triggers no calculation. FieldCalculationType loads oDSMathFunctions before any Validated
    ''' handler is attached, so it is normally filled by the time this runs.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For Each ctrl As Control In Me.Controls
                SaveActivityFields(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:SaveActivityFields")
        End Try
        Try
            Dim sFieldName As String = String.Empty
            If TypeDescriptor.GetProperties(sender)("ACTField") IsNot Nothing Then
                sFieldName = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
                If sFieldName IsNot Nothing Then
                    ' The descriptor may be Nothing for an alias the manager does not know, and it
                    ' is passed on as it is.
                    Dim oFieldDescriptor As Object = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
                    Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctions, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, oFieldDescriptor, ACTData.ACTTableName.TBL_CUSTOM, Me)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions:2")
        End Try
    End Sub

#End Region

End Class
