Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.ActivityResources
Imports Act.Framework.Activities

Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Act.Framework.Contacts
Imports Act.Framework.Users
Imports Act.Framework.Teams
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects

''' <summary>
''' Calls such as setContacts, getCompanies and Update on EntityBindingSource.Current are
''' late-bound, so whatever item the binding source holds must expose those members at run time or
''' the call throws.
''' </summary>
Public Class frmSubEntityItemEditGallanexActivities

    ''' <summary>
    ''' Both delegate types take a plain Object sender; the form passes either the current record or
    ''' the validated control, so handlers cannot assume the sender's type.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These events are Shared: a handler attached once receives them from every open instance of
    ''' this form, and only the sender and the event args tell instances apart. Each args object is
    ''' built from the current record, parent item, entity name, manager and binding source.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised only when isDirty is set to True; clearing the flag after a save raises nothing.
    ''' </summary>
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from SaveChanges before any field is copied; a handler that sets Cancel on the args
    ''' stops the save, and SaveChanges then marks the record dirty and returns False.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from cControl_Validated, which runs after the control's Validated event, so the bound
    ''' value has already been written to the record when handlers see it.
    ''' </summary>
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler

    ''' <summary>
    ''' Open is raised at the very end of the constructor and Close from both Closing handlers; with
    ''' the Cancel path, Close can be raised by FormClosing alone.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler


    ''' <summary>
    ''' Shared by all instances: assigning HostFramework or HostApplication in one form's
    ''' constructor changes the value every other open instance reads.
    ''' </summary>
    Friend Shared _HostFramework As ActFramework
    Friend Shared _HostApplication As Act.UI.ActApplication

    ''' <summary>
    ''' The activity being edited. Navigation moves only the binding source, so this stays the
    ''' activity passed to the constructor.
    ''' </summary>
    Friend _Activity As Activity
    ''' <summary>
    ''' Path of the .dly layout file: the Skin argument when given, otherwise built from the shared
    ''' preference folder, entity name and activity type name.
    ''' </summary>
    Private DLYLayoutFileName As String = String.Empty
    ''' <summary>
    ''' Filled during a save from an ACTUsersInvitationList; together with NonUsersList it decides
    ''' whether SaveChanges rebuilds the activity's contacts.
    ''' </summary>
    Private UserList As ContactList


    ''' <summary>
    ''' Filled during a save from an AttachedToTextContact control; its contacts are added to the
    ''' activity after the invited users.
    ''' </summary>
    Private NonUsersList As ContactList
    ''' <summary>
    ''' Holds the activity's contacts as read back from the activity; the constructor and
    ''' SaveChanges copy it into the current record when it is non-empty.
    ''' </summary>
    Private ContactList As ContactList
    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' Prefix of the preference keys for window position and size, such as "&lt;prefix&gt;.X" and
    ''' "&lt;prefix&gt;.Maximized".
    ''' </summary>
    Private FormNameForLocation As String = String.Empty
    ''' <summary>
    ''' WithEvents: the Handles clauses for the navigation bar's buttons attach when NavBarAdd
    ''' assigns a new instance to this field.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2


    ''' <summary>
    ''' WithEvents: the DataError, DataMemberChanged and CurrentItemChanged handlers attach when the
    ''' constructor assigns the binding source through EntityBindingSource.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Read only by the print path, which repopulates the grid's current row from the activity
    ''' before printing.
    ''' </summary>
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    ''' <summary>
    ''' Set True after a delete that leaves a current item.
    ''' </summary>
    Private _NeedToRefreshList As Boolean = False
    Private _isNew As Boolean = False
    ''' <summary>
    ''' Guard that makes the binding walk in SetBinding run once per form, even if SetBinding is
    ''' called again.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Falls back to CommonPlugin.ACTAPP the first time it is read while unset, and caches that in
    ''' the shared field for every instance.
    ''' </summary>
    Friend Property HostApplication() As Act.UI.ActApplication
        Get
            If _HostApplication Is Nothing Then
                _HostApplication = CommonPlugin.ACTAPP
            End If
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the activity passed to the constructor, whichever record the binding source now
    ''' shows.
    ''' </summary>
    Public Function GetActivity() As Activity
        Return Activity
    End Function
    ''' <summary>
    ''' Returns the binding source's current item, converted late-bound to CustomSubEntityGallanex;
    ''' Nothing when the list is empty.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Dim lSubEntityItem As CustomSubEntityGallanex
        lSubEntityItem = EntityBindingSource.Current
        Return lSubEntityItem
    End Function
    Public Function GetEntityName() As String
        Return _EntityName
    End Function
    Friend Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    Friend Property Activity() As Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Activity)
            _Activity = value
        End Set
    End Property
    ''' <summary>
    ''' The cObject argument is used only as the sender of CustomSubEntityIsDirty; the getter
    ''' ignores it and returns the single form-wide flag.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            ' Dirty notifications go out only on True, built from the current record at the time
            ' of the call.
            If value Then
                Dim EI As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, EI)
            End If
            ' Mirrors the flag onto usrPanelNavBarV2.isDirty so the bar reflects unsaved changes.
            usrPanelNavBarV2.isDirty = value
        End Set
    End Property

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

    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property

    Private Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property

    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)
            _ParentEntityItem = value
        End Set
    End Property

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
        End Set
    End Property

    Private Property ACTTable() As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property


    ''' <summary>
    ''' Two phases: the first Try stores state, sets up preferences and adds the navigation bar and
    ''' rethrows on failure, so the caller gets the exception and no open event is raised. The
    ''' second Try applies the layout and bindings, and its failures are only logged, so a form with
    ''' a broken layout still opens.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                    ByVal HostFramework As ActFramework, _
                    ByVal Activity As Activity, _
                    ByVal isNew As Boolean, _
                    ByVal sEntityName As String, _
                    ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                    ByVal cBindingSource As BindingSource, _
                    ByVal cSubEntityItem As CustomSubEntityGallanex, _
                    ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                    ByVal cParentEntityItem As CustomSubEntityGallanex, _
                    ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, _
                    ByVal Preferences_Entity As Preferences_View, _
                    ByVal Preferences As Preferences_Impact, _
                    ByVal entityIcon As System.Drawing.Icon, _
                    ByVal Skin As String)

        InitializeComponent()
        Try


            ' HostFramework must be stored before EntityDescriptor, the preference objects and the
            ' layout path are built below, since each reads it.
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityManager = cEntityManager

            Me.Activity = Activity
            Me.isNew = isNew
            Me.DLYLayoutFileName = Skin

            ' EntityName is assigned further down, so it is still empty here. The key is Name +
            ' "__" + TypeName, e.g. "frmSubEntityItemEditGallanexActivities__Call" for a TypeName
            ' of Call. Window positions are stored under this exact text. Moving the EntityName
            ' assignment above this line would change the key and lose the saved positions.
            Me.FormNameForLocation = Me.Name.ToString + "_" + EntityName + "_" + Me.Activity.TypeName

            ' Stored before SetBinding and UpdateNavBar run; both dereference it.
            Me.EntityBindingSource = cBindingSource

            Me.EntityName = sEntityName
            ' The descriptor is looked up by the entity name just stored, so this line must stay
            ' after the EntityName assignment.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)

            Me.EntityGridEx = cEntityGridEx

            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            '---------------------------------------------------------------------------------------------------------------
            If Not Me.EntityBindingSource Is Nothing Then
                ' The error provider follows the same data source and member as the binding
                ' source, so errors set on bound controls (see BindErrorToControl) show next to
                ' the right fields.
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If
            '---------------------------------------------------------------------------------------------------------------

            Dim localLayoutFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
            ' The workgroup's supplemental-file path is the base for shared preference and layout
            ' files when no folder is supplied.
            Dim networkLayoutFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            ' A Preferences_Impact passed in is used as is; only a missing one is created from the
            ' local and workgroup folders.
            If Me.PreferencesNetwork Is Nothing Then Me.PreferencesNetwork = New Preferences_Impact(localLayoutFolder, networkLayoutFolder)
            ' The shared preference folder is kept only if it exists. Otherwise it is redirected
            ' to "Gallanex\Toolkit\" under the workgroup supplemental-file path, and that folder is
            ' not checked.
            If Not IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = networkLayoutFolder + "\Gallanex\Toolkit\"
            End If

            ' A missing Preferences_Entity is built for this entity name on top of the network
            ' preferences' shared settings.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(localLayoutFolder, networkLayoutFolder, HostFramework.CurrentDatabase, EntityName, Me.PreferencesNetwork.SharedPreferences, String.Empty)

            '------------------------------------------------------------------------------------------------
            'Navbar Code
            Me.NavBarAdd()

            '------------------------------------------------------------------------------------------------

            If Not entityIcon Is Nothing Then
                ' A failure to assign the icon is ignored and the form keeps its default icon.
                Try
                    Me.Icon = entityIcon
                Catch ex As Exception
                End Try
            End If
            ' Runs before the layout is applied; it needs the bar NavBarAdd just created, and any
            ' failure, such as having no binding source, is swallowed inside UpdateNavBar.
            Me.UpdateNavBar()

        Catch ex As Exception
            ' Rethrows so construction fails as a whole instead of leaving a half-built form.
            Throw
        End Try

        Try
            ' Only when no Skin was passed: spaces in the type name become underscores, so entity
            ' "Orders" with activity type "Personal Activity" gives "<shared
            ' folder>Orders.Personal_Activity.dly".
            If Me.DLYLayoutFileName = String.Empty Then
                Me.DLYLayoutFileName = PreferencesNetwork.PreferenceFolderShared + EntityName + "." + Me.Activity.Type.Name.ToString.Replace(" ", "_") + ".dly"
            End If
            ' The type name is passed upper-cased; an empty return means no template was
            ' installed, and a designer shell is then constructed for this file.
            Dim InstallLayout As String = Activities.InstallTemplates(Me.DLYLayoutFileName, Me.Activity.Type.Name.ToString.ToUpper)
            If InstallLayout = String.Empty Then
                ' The designer shell is constructed here only for the effects of its constructor;
                ' the reference is never used again.
                Dim ldesigner As Gallanex.UI.Designer.DesignerShell = New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, Me, Me.EntityName, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
            End If

            ' Everything that fills the form, including SetBinding, depends on the layout file
            ' existing; without it the form opens with only the navigation bar and a warning.
            If System.IO.File.Exists(Me.DLYLayoutFileName) Then

                ' Constructed for its effect on this form; the reference is dropped immediately.
                Dim lFormLayoutSync As Gallanex.UI.Designer.FormLayoutSync = New Gallanex.UI.Designer.FormLayoutSync(Me, Me.DLYLayoutFileName, True)
                lFormLayoutSync = Nothing

                ' Each related list is copied into the record only when it is non-empty and there
                ' is a current record, so an activity with no contacts leaves the record's
                ' contacts as they were.
                Me.ContactList = Activities.GetContacts(Me.HostFramework, Me.Activity)
                If Not Me.ContactList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If Me.ContactList.Count <> 0 Then
                        Me.EntityBindingSource.Current.setContacts(Me.ContactList)
                    End If
                End If

                Dim lCompanyList As CompanyList = Activities.GetCompanies(Me.HostFramework, Me.Activity)
                If Not lCompanyList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If lCompanyList.Count <> 0 Then
                        Me.EntityBindingSource.Current.setCompanies(lCompanyList)
                    End If
                End If

                Dim lGroupList As GroupList = Activities.GetGroups(Me.HostFramework, Me.Activity)
                If Not lGroupList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                    If lGroupList.Count <> 0 Then
                        Me.EntityBindingSource.Current.setGroups(lGroupList)
                    End If
                End If

                Dim lOpporutnityList As OpportunityList = Activities.GetOpportunities(Me.HostFramework, Me.Activity)

                If System.Reflection.Assembly.GetEntryAssembly().GetName.Version > New Version("12.0.0.0") Then
                    If Not lOpporutnityList Is Nothing AndAlso Me.EntityBindingSource IsNot Nothing AndAlso Me.EntityBindingSource.Current IsNot Nothing Then
                        If lOpporutnityList.Count <> 0 Then
                            Me.EntityBindingSource.Current.setOpportunities(lOpporutnityList)
                        End If
                    End If
                End If

                ' Bindings and the nav bar state need a binding source; without one the controls
                ' keep only their layout.
                If Not Me.EntityBindingSource Is Nothing Then
                    Me.SetBinding()
                    Me.UpdateNavBar()
                End If
            Else
                ' Shown instead of binding; the constructor still finishes, sets the title and
                ' raises the open event.
                MessageBox.Show("File is missing: " + Me.DLYLayoutFileName + vbCr + vbCr + "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' The title is set from the activity type, e.g. "Edit Call".
            Me.Text = "Edit " + Me.Activity.Type.Name.ToString
        Catch ex As Exception
            ' Layout and binding failures are logged, not rethrown, so the form can still be
            ' shown.
            LogError.Write(ex, "frmSubEntityItemEditGallanexActivities:New")
        End Try
        ' Raised after both phases, including when the second phase failed and was logged.
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Shadows the base method. Every path returns a result, and only the normal path can return
    ''' anything other than Cancel.
    ''' </summary>
    Public Shadows Function ShowEntityDialog() As System.Windows.Forms.DialogResult
        Try
            'Activity Hack - added to allow from Act.. Remove when Act has fixed.
            If Not HostFramework Is Nothing Then
                ' With a framework present the dialog is owned by the host application window.
                Return Me.ShowDialog(CommonPlugin.ACTAPP)
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As System.FormatException
            ' A format error from the bindings while showing lets the user open the form with no
            ' data, so the layout can be corrected in the designer; either way the result is
            ' Cancel.
            If MessageBox.Show(ex.Message + vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Only the bindings of top-level controls are cleared; controls nested in panels
                ' keep theirs.
                For Each ctl1 As Control In Me.Controls
                    ctl1.DataBindings.Clear()
                Next
                Try
                    Me.ShowDialog()
                Catch ex1 As Exception
                    LogError.Write(ex1, "ShowEntityDialog:System.FormatException")
                End Try
                ' The form shown without data cannot save anything, so Cancel is returned whatever
                ' the user did in it.
                Return Windows.Forms.DialogResult.Cancel
            Else
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            ' Treated as a data problem in memo or notes fields; the dialog result is Cancel.
            MessageBox.Show(ex.Message + vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function


    ''' <summary>
    ''' Restores the saved window state. Any failure, such as a non-numeric stored value, leaves the
    ''' default position.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' An empty ".X" value means no position was ever saved for this key.
            If Preferences_Entity.GetValue(FormNameForLocation & ".X") <> String.Empty Then
                ' Maximized wins over the stored rectangle; the test is for the exact text "TRUE".
                Dim Maximized As Boolean = Preferences_Entity.GetValue(FormNameForLocation & ".Maximized") = "TRUE"
                If Maximized = True Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Both coordinates must be positive, so a window saved at X=0 is not restored.
                    ' With X=100, Y=50, Width=800, Height=600 the bounds become that rectangle.
                    If CInt(Preferences_Entity.GetValue(FormNameForLocation & ".X")) > 0 And CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Y")) > 0 Then
                        ' Location is set again after DesktopBounds with the same X and Y.
                        Me.DesktopBounds = New Rectangle(CInt(Preferences_Entity.GetValue(FormNameForLocation & ".X")), CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Y")), CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Width")), CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Height")))
                        Me.Location = New Point(CInt(Preferences_Entity.GetValue(FormNameForLocation & ".X")), CInt(Preferences_Entity.GetValue(FormNameForLocation & ".Y")))
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both this handler and FormClosing handle Me.Closing, and each can set e.Cancel. Here any
    ''' result other than Cancel, including OK from Save &amp; Close and Ignore from OpenDesigner,
    ''' goes through SaveChanges.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Cancel closes without saving; closing with the window's close box also leaves the
            ' result at Cancel.
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
            ElseIf SaveChanges() Then
                e.Cancel = False
                For Each ctl1 As Control In Me.Controls
                    ctl1.DataBindings.Clear()
                Next
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
            Else
                ' A failed or vetoed save keeps the form open so the user can correct the data.
                e.Cancel = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' The window position is stored on every close attempt, including ones the save check
        ' cancelled.
        Try
            Preferences_Entity.SetValue(FormNameForLocation & ".X", Me.Location.X)
            Preferences_Entity.SetValue(FormNameForLocation & ".Y", Me.Location.Y)
            Preferences_Entity.SetValue(FormNameForLocation & ".Width", Me.Size.Width)
            Preferences_Entity.SetValue(FormNameForLocation & ".Height", Me.Size.Height)
            ' Stored as the text "TRUE" or "FALSE", matching the exact comparison in the Load
            ' handler.
            Preferences_Entity.SetValue(FormNameForLocation & ".Maximized", IIf(Me.WindowState = Windows.Forms.FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles only the Cancel result, asking for confirmation when the shared "ConfirmCancel"
    ''' preference is "TRUE".
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim uiResult As DialogResult
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            uiResult = DialogResult.Yes
            ' A missing preference is written as "FALSE", so by default cancel asks nothing.
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                ' The prompt defaults to No, so pressing Enter keeps the form open.
                uiResult = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            If uiResult = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                ' On confirmation listeners get the close event and then CustomSubEntityCancel
                ' with the current record as sender.
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Dim EI As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, EI)
            Else
                e.Cancel = True
                ' Refusing the cancel keeps the form open and changes the result to Abort, so a
                ' later close from the other handler's point of view is no longer a cancel and
                ' goes through SaveChanges.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End If

    End Sub

    ''' <summary>
    ''' Public entry that puts the navigation bar in place and, once per form, walks all top-level
    ''' controls through BindControl.
    ''' </summary>
    Public Sub SetBinding()
        Try
            '-------------------------------------------------
            Me.usrPanelNavBar.ACTShowNavigationButton = False
            '-------------------------------------------------

            Me.usrPanelNavBar.BringToFront()
            ' After SendToBack the bar is last in the Controls collection, and WinForms docks
            ' controls from the back of the z-order first, so the top-docked bar takes the topmost
            ' strip above other docked controls.
            Me.usrPanelNavBar.SendToBack()
            ' Positioning above runs on every call; the binding walk below only on the first.
            If Me.BindingsControlsCompleted Then Exit Sub
            Me.BindingsControlsCompleted = True

            Dim lControl As Control
            ' Only top-level controls are passed here; BindControl recurses into children itself.
            For Each lControl In Me.Controls
                Me.BindControl(lControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Prepares one control and, recursively, its children: hooks Validated, injects host objects
    ''' into any matching properties, fills activity fields from the activity or binds custom fields
    ''' to the record. Errors are logged per control.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Windows.Forms.Control)

        Try

            '-------------------------------------------------
            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
            ' Handlers run in the order added, so the math recalculation for this control runs
            ' before CurrentFieldValidating is raised.
            AddHandler cControl.Validated, AddressOf cControl_Validated
            '-------------------------------------------------

            '-------------------------------------------------
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor)
            End If

            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Me.EntityManager)
            End If
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)
            End If
            '-------------------------------------------------
            Dim cColumnName As String = String.Empty
            ' The ACTField property names the column the control shows; with no such property the
            ' column stays empty and the control is only recursed into.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then
                cColumnName = System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
            End If
            '-------------------------------------------------
            Dim lIsBindable As String = False
            ' The bindable flag is held as text and converted back to Boolean where it is tested
            ' below.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing Then
                lIsBindable = System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If
            '-------------------------------------------------
            Dim lPropertyName As String = "Text"
            ' Controls without ACTPropertyName bind through their Text property.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then
                lPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If
            '-------------------------------------------------
            If Not cColumnName Is Nothing Then
                ' Creator, editor and manager user-name columns are never bound, whatever
                ' ACTBindable says.
                If cColumnName.ToString.ToUpper = "CREATEUSERNAME" Or cColumnName.ToString.ToUpper = "EDITUSERNAME" Or cColumnName.ToString.ToUpper = "MANAGERUSERNAME" Then
                    lIsBindable = False
                End If
            End If

            'If  user field then set the current user to me
            If TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.ACTUsersDropDown Then
                ' For the "Record Manager" field (case-insensitive), the user whose ID equals the
                ' activity organizer's ContactId is selected; with no match the selection is left
                ' as is.
                If CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    For Each lUser As User In CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).Items
                        If lUser.ID = Me.Activity.Organizer.ContactId Then
                            CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).SelectedItem = lUser
                            Exit For
                        End If
                    Next
                End If
            End If

            If Not cColumnName Is Nothing Then
                ' Activity fields are recognised by a case-sensitive prefix followed by a space;
                ' other columns go to the custom-field branch below.
                If cColumnName.StartsWith("TBL_ACTIVITY ") Or cColumnName.StartsWith("ACTIVITY ") Then
                    ' Both prefixes are stripped, so "TBL_ACTIVITY Regarding" and "ACTIVITY
                    ' Regarding" both give "Regarding".
                    Dim cFieldName As String = cColumnName.Replace("TBL_ACTIVITY ", "")
                    cFieldName = cFieldName.Replace("ACTIVITY ", "")
                    '-------------------------------------------------
                    Dim lHasData As Boolean = False
                    '-------------------------------------------------
                    Select Case cFieldName

                        ' The recurrence control and the date range below do not set lHasData, so
                        ' they get no Tag; SaveActivityFields finds them by control type instead.
                        Case "Recurrence Pattern"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.usrRecurrencePattern).Activity = Me.Activity

                        ' The range control gets start, end and banner flag, then AddHandles is
                        ' called after the values are in place.
                        Case "OccurTime"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).StartDateTime = Me.Activity.OccurTime
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).EndDateTime = Me.Activity.OccurEndTime
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).UseBanner = Me.Activity.UseAllDayBanner
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).AddHandles()
                        ' Fills the list with the project entity's non-private items; with no
                        ' project entity manager the control is disabled instead.
                        Case "Project"
                            Dim lEntityName As String = String.Empty
                            lEntityName = CustomSubEntity.GetProjectEntityName(Me.HostFramework)
                            '-------------------------------------------------
                            Dim lEntityFieldName As String = String.Empty
                            lEntityFieldName = CustomSubEntity.GetProjectEntityFieldName(Me.HostFramework)
                            '-------------------------------------------------
                            Dim lEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                            '-------------------------------------------------
                            lEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, lEntityName)
                            If Not lEntityManager Is Nothing Then
                                Dim lProjectsSet As DataSet = Gallanex.Common.Data.SQL.GetEntityDataSet(HostFramework, _
                                                                                             GallanexEnumorators.EntityDataMode.ITEM_LIST, _
                                                                                             lEntityManager, _
                                                                                             Gallanex.Common.Utilities.GallanexEnumorators.ACTParentEntityMode.STANDALONE, _
                                                                                             String.Empty, _
                                                                                             Nothing, " ([Private] = 0) ", _
                                                                                             False, _
                                                                                             Guid.Empty)


                                ' With no table returned, lHasData stays False and the control
                                ' keeps its layout state and no Tag.
                                If lProjectsSet.Tables.Count <> 0 Then
                                    ' The added blank row lets the list show no project;
                                    ' AcceptChanges makes it part of the table's original data
                                    ' rather than a pending insert.
                                    Dim row1 As DataRow = lProjectsSet.Tables(0).NewRow 'Add a empty row for the control
                                    lProjectsSet.Tables(0).Rows.Add(row1)

                                    lProjectsSet.Tables(0).AcceptChanges()
                                    CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).DataSource = lProjectsSet.Tables(0)
                                    ' The display column is the project entity name and field name
                                    ' joined by a space.
                                    CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).DisplayMember = lEntityName + " " + lEntityFieldName
                                    lHasData = True
                                End If
                            Else
                                CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).Enabled = False
                            End If

                        ' Lists activity types and selects the one whose Name equals the
                        ' activity's type name; the selected object is written back to
                        ' Activity.Type on save.
                        Case "Type"
                            Dim ldlIiTypeDropDown As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = cControl
                            ldlIiTypeDropDown.Items.AddRange(HostFramework.Activities.GetActivityTypes(False))
                            ldlIiTypeDropDown.DisplayMember = "Name"
                            For Each ltype In ldlIiTypeDropDown.Items
                                If ltype.name.ToString = Me.Activity.Type.Name.ToString Then
                                    ldlIiTypeDropDown.SelectedItem = ltype
                                    Exit For
                                End If
                            Next
                            lHasData = True


                        ' StartTime and EndTime show OccurTime and OccurEndTime; on save they
                        ' write StartTime and EndTime.
                        Case "StartTime"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).SetDateValue(Me.Activity.OccurTime)
                            lHasData = True
                        Case "EndTime"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).SetDateValue(Me.Activity.OccurEndTime)
                            lHasData = True
                        Case "UseAllDayBanner"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked = Me.Activity.UseAllDayBanner
                            lHasData = True
                        Case "Regarding"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.TextBoxGallanex).Text = Me.Activity.Regarding
                            lHasData = True
                        ' Lists every resource, checked when the activity has a resource with the
                        ' same Name; each item wraps the resource itself so the save can read it
                        ' back from Value.
                        Case "Resources"
                            Dim lcblResourcesDropDown As Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex = cControl
                            lcblResourcesDropDown.CheckOnClick = True
                            lcblResourcesDropDown.ThreeDCheckBoxes = True
                            lcblResourcesDropDown.DisplayMember = "Text"
                            lcblResourcesDropDown.ValueMember = "Value"
                            For Each lActivityResource As ActivityResource In HostFramework.ActivityResources.GetResources
                                Dim lbStatus As Boolean = False
                                For Each lResource As ActivityResource In Me.Activity.Resources
                                    If lResource.Name = lActivityResource.Name Then lbStatus = True
                                Next
                                lcblResourcesDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(lActivityResource, lActivityResource.Name.ToString), lbStatus)
                            Next
                            lHasData = True

                        Case "Location"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.TextBoxGallanex).Text = Me.Activity.Location
                            lHasData = True
                        ' Same pattern as Type: priorities are listed and the one with a matching
                        ' name is selected.
                        Case "Priority"
                            Dim lddlPriorityDropDown As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = cControl
                            lddlPriorityDropDown.Items.AddRange(HostFramework.Activities.GetActivityPriorities(True))
                            lddlPriorityDropDown.DisplayMember = "Name"
                            For Each lPriority In lddlPriorityDropDown.Items
                                If lPriority.name.ToString = Me.Activity.Priority.Name.ToString Then
                                    lddlPriorityDropDown.SelectedItem = lPriority
                                    Exit For
                                End If
                            Next
                            lHasData = True
                        ' The first two items both carry 0 minutes: index 0 means no alarm and
                        ' index 1 means an alarm at the start time, and the save tells them apart
                        ' only by SelectedIndex.
                        Case "Alarm"
                            Dim ddlAlarmDropDown As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = cControl
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(0, "No alarm"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(0, "0 minutes"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(5, "5 minutes"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(10, "10 minutes"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(15, "15 minutes"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(30, "30 minutes"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(60, "1 hour"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(1440, "1 day"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(7200, "5 days"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(10080, "7 days"))
                            ddlAlarmDropDown.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(43200, "30 days"))
                            ' DropDown style lets the user type a lead time that is not in the
                            ' list, which the save parses from text.
                            ddlAlarmDropDown.DropDownStyle = ComboBoxStyle.DropDown
                            ddlAlarmDropDown.DisplayMember = "DisplayName"
                            ' Unalarmed activities show "No alarm"; alarmed ones are matched below
                            ' or shown as computed text.
                            If Me.Activity.IsAlarmed = False Then
                                ddlAlarmDropDown.SelectedIndex = 0
                            Else
                                For Each ltype In ddlAlarmDropDown.Items
                                    ' Only items named "<n> minutes" (0 to 30) can match. Longer
                                    ' lead times fall through to the text below, which shows the
                                    ' largest unit that divides them evenly: 60 gives "1 hours",
                                    ' 1440 gives "1 days", and 90 gives "90 minutes".
                                    If ltype.name.ToString = Me.Activity.LeadMinutes.ToString + " minutes" Then
                                        ddlAlarmDropDown.SelectedItem = ltype
                                        Exit For
                                    End If
                                Next
                                Try
                                    If ddlAlarmDropDown.SelectedItem Is Nothing Then
                                        Dim lTimeSpan As TimeSpan = New TimeSpan(0, Me.Activity.LeadMinutes, 0)
                                        ' Days is positive only from 1440 minutes up. 4320 gives
                                        ' "3 days"; 2160 is not a whole number of days but is
                                        ' whole hours, so it gives "36 hours".
                                        If lTimeSpan.Days > 0 AndAlso Me.Activity.LeadMinutes Mod 1440 = 0 Then
                                            ddlAlarmDropDown.Text = New TimeSpan(0, Me.Activity.LeadMinutes, 0).Days.ToString + " days"
                                        ElseIf lTimeSpan.TotalHours >= 1 AndAlso Me.Activity.LeadMinutes Mod 60 = 0 Then
                                            ddlAlarmDropDown.Text = CInt(lTimeSpan.TotalHours).ToString + " hours"
                                        Else
                                            ddlAlarmDropDown.Text = Me.Activity.LeadMinutes.ToString + " minutes"
                                        End If
                                    End If
                                Catch ex As Exception
                                    LogError.Write(ex, "SET:Alarm")
                                End Try
                            End If
                            lHasData = True
                        ' The colour button shows the activity's banner colour; the save copies it
                        ' back unchanged.
                        Case "BannerColor"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor = Me.Activity.BannerColor
                            lHasData = True
                        ' ScheduledFor and RecurPattern are recognised but set nothing, so these
                        ' controls stay as laid out and get no Tag.
                        Case "ScheduledFor"
                        Case "RecurPattern"
                        Case "Details"
                            ' Text starting with "{\rtf" is loaded as RTF, anything else as plain
                            ' text; the save always writes RTF back, so plain details become RTF
                            ' after one save.
                            If Me.Activity.Details.StartsWith("{\rtf") Then
                                CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF = Me.Activity.Details
                            Else
                                CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).Text = Me.Activity.Details
                            End If
                            lHasData = True
                        ' Only the attachment's display name is shown; the save compares the text
                        ' with that name to decide whether the attachment changed.
                        Case "Attachment"
                            If Not Me.Activity.Attachment Is Nothing Then
                                Dim lDisplayName As String = Me.Activity.Attachment.DisplayName
                                CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).Text = lDisplayName
                            End If
                            lHasData = True
                        Case "Private"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked = Me.Activity.IsPrivate
                            lHasData = True
                        Case "Cleared"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked = Me.Activity.IsCleared
                            lHasData = True
                        ' OriginalTime is shown read-only, and the save skips it.
                        Case "OriginalTime"
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).Value = Me.Activity.OriginalTime
                            CType(cControl, Gallanex.Common.Classes.CustomControls.CalendarComboGallanex).IsReadOnly = True
                            lHasData = True
                    End Select
                    '-------------------------------------------------
                    If lHasData Then
                        ' Controls that received activity data are forced visible and enabled, and
                        ' the full column name in Tag is how SaveActivityFields later finds the
                        ' field.
                        cControl.Visible = True
                        cControl.Enabled = True
                        cControl.Tag = cColumnName
                    End If
                Else
                    '-------------------------------------------------
                    'Handle Non Module fields.
                    '-------------------------------------------------
                    If cColumnName <> String.Empty Then
                        ' Custom fields resolve by alias on this entity; no descriptor means the
                        ' field is not part of the record.
                        Dim lFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cColumnName, Me.EntityManager)
                        If Not lFieldDescriptor Is Nothing Then
                            Try
                                ' Read-only controls are unlocked when their ACTSecurity text
                                ' contains the current user's contact ID followed by ";". Errors
                                ' from controls without ACTSecurity are swallowed.
                                If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ReadOnly") Is Nothing Then
                                    If CObj(cControl).ReadOnly = True Then
                                        If CObj(cControl).ACTSecurity.ToString().Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                                            CObj(cControl).ReadOnly = False
                                        End If
                                    End If
                                    If CObj(cControl).ReadOnly = True Then
                                        ' Failing the user check, any of the current user's teams
                                        ' whose ID plus ";" appears in ACTSecurity also unlocks
                                        ' the control.
                                        For Each lTeam In HostFramework.Teams.GetUsersTeams(HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID))
                                            If CObj(cControl).ACTSecurity.ToString().Contains(lTeam.ID.ToString & ";") Then
                                                CObj(cControl).ReadOnly = False
                                            End If
                                        Next
                                    End If
                                End If
                            Catch ex As Exception

                            End Try

                            ' A read-only field disables the control even if security unlocked it
                            ' above.
                            If CType(lFieldDescriptor, MutableEntityFieldDescriptor).IsReadOnly Then cControl.Enabled = False
                        Else
                            'Add exceptions for the drop outs
                            If TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextContact Or _
                                TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextCompany Or _
                                TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextGroup Or _
                                TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity Then

                            Else
                                If cColumnName <> String.Empty Then
                                    ' Columns with no descriptor are disabled when marked
                                    ' bindable, except for the attached-to text controls listed
                                    ' above, which are left enabled.
                                    If lIsBindable Then cControl.Enabled = False
                                End If
                            End If
                        End If
                        'Finally bind the field
                        If lIsBindable = True And lPropertyName <> String.Empty And Not lFieldDescriptor Is Nothing Then
                            ' Bound only when the control has no bindings yet, since adding a
                            ' second binding for the same property raises an error. The data
                            ' member is the column text from ACTField.
                            If cControl.DataBindings.Count = 0 Then
                                cControl.DataBindings.Add(New Binding(lPropertyName, EntityBindingSource, cColumnName))
                            End If
                        End If
                    End If
                End If
            End If
            ' Children are walked after the parent is handled; an exception on the parent skips
            ' its children.
            If cControl.HasChildren Then
                For Each lControl As Control In cControl.Controls
                    BindControl(lControl)
                Next
            End If
        Catch ex As ACT.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' A metadata argument error from the framework turns ReadOnly off on the control
            ' through late binding and skips its children.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Receives binding data errors and takes no further action on them.
    ''' </summary>
    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim xNothing As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim xNothing As String = "D"
    End Sub

    ''' <summary>
    ''' Fires when the binding source's current item changes, whether by navigation or by a change
    ''' to the item, with the current record as sender.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Dim EI As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, EI)
    End Sub
    ''' <summary>
    ''' Attached to every control by BindControl; the sender is the control, not the record.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim EI As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, EI)
    End Sub

    ''' <summary>
    ''' Public wrapper for other forms; it runs the private SaveChanges and returns its result.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean
        Return Me.SaveChanges()
    End Function

    ''' <summary>
    ''' Returns True only after validation passes, no listener cancels, fields are copied, the
    ''' activity is updated and the save event is raised; any failure is logged or shown and returns
    ''' False.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            ' Validate pushes the focused control's value into its binding first; if validation
            ' fails nothing is saved.
            If Me.Validate() Then
                Dim EI As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                ' Listeners may veto here; the same args object is later passed to
                ' CustomSubEntitySave.
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, EI)
                If EI.Cancel = False Then
                    'Handle save here..
                    Dim lControl As Control
                    ' Copies control values into the activity and fills UserList and NonUsersList
                    ' as a side effect.
                    For Each lControl In Me.Controls
                        SaveActivityFields(lControl)
                    Next

                    ' When either list was filled, the activity's contacts are replaced
                    ' completely: all removed, then the users, then the non-users. With neither
                    ' filled, contacts are left untouched.
                    If Not Me.UserList Is Nothing Or Not Me.NonUsersList Is Nothing Then
                        'Remove all contacts
                        While Me.Activity.ActivityContacts.Count <> 0
                            Me.Activity.ActivityContacts.RemoveAt(0)
                        End While

                        'Add contacts from the users list
                        If Not Me.UserList Is Nothing Then
                            For Each lContact As Contact In Me.UserList
                                Me.Activity.ActivityContacts.Add(lContact)
                            Next
                        End If

                        If Not Me.NonUsersList Is Nothing Then
                            For Each lContact As Contact In Me.NonUsersList
                                Me.Activity.ActivityContacts.Add(lContact)
                            Next
                        End If


                    End If
                    ' Persists the activity before the record, so the record sees the activity's
                    ' saved state.
                    Me.Activity.Update()

                    '------------------------------------------------------------------------------------------------------------
                    'Refresh contacts and dataset
                    Me.ContactList = Activities.GetContacts(Me.HostFramework, Me.Activity)
                    ' The contacts are reloaded from the saved activity and copied into the record
                    ' only when there is at least one.
                    If Not Me.ContactList Is Nothing Then
                        If Me.ContactList.Count <> 0 Then
                            Me.EntityBindingSource.Current.setContacts(Me.ContactList)
                        End If
                    End If
                    '------------------------------------------------------------------------------------------------------------

                    If Not Me.DialogResult = Windows.Forms.DialogResult.Cancel Then Me.EntityBindingSource.Current.Update()
                    ' Before this event the record itself was updated only when DialogResult is
                    ' not Cancel; the event fires either way, and then the dirty flag is cleared.
                    RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, EI)
                    Me.isDirty(Me.EntityBindingSource.Current) = False
                    Return True
                Else
                    ' A vetoed save leaves the record marked dirty, raising
                    ' CustomSubEntityIsDirty.
                    Me.isDirty(Me.EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As OutOfMemoryException
            ' Reported with the same hint as in ShowEntityDialog, and the save returns False.
            MessageBox.Show(ex.Message + vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies one control, then its children, into the activity. Special controls are matched by
    ''' type first; others are handled by the activity field name in their Tag, which BindControl
    ''' set only for controls it filled. Errors are logged per control.
    ''' </summary>
    Private Sub SaveActivityFields(ByVal cControl As Windows.Forms.Control)
        Try
            ' The date range control writes start, end and banner flag together.
            If TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.DateTimePickerRange Then
                Me.Activity.OccurTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).StartDateTime
                Me.Activity.OccurEndTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).EndDateTime
                Me.Activity.UseAllDayBanner = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerRange).UseBanner

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.ACTUsersDropDown Then
                ' The selected user becomes the organizer through the calendar delegate grantor
                ' for that user's ID.
                If CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).ACTField.ToString.ToUpper = "Record Manager".ToUpper Then
                    Dim lCalendarDelegate As CalendarDelegateGrantor
                    lCalendarDelegate = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(CType(CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersDropDown).SelectedValue, Act.Framework.Users.User).ID)
                    Me.Activity.Organizer = lCalendarDelegate
                End If

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextContact Then
                'Drop out
                Me.NonUsersList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextContact).EntityBindingSource.Current.getContacts(Nothing)
            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList Then
                ' Records the invited users for the contact rebuild in SaveChanges; the
                ' AttachedToTextContact branch above does the same for other contacts through
                ' NonUsersList.
                Me.UserList = CType(cControl, Gallanex.Common.Classes.CustomControls.ACTUsersInvitationList).getSelectedUsers(Nothing)
            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToContacts Then
                'Drop out
                Dim lDropout = ""

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextCompany Then
                ' Companies replace the activity's companies only when the list is not Nothing; an
                ' empty list still replaces them.
                Dim lCompanyList As CompanyList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextCompany).EntityBindingSource.Current.getCompanies(Nothing)
                If Not lCompanyList Is Nothing Then
                    Me.Activity.SetCompanies(lCompanyList)
                End If

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToCompanies Then
                'Drop out
                Dim lDropout = ""

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextGroup Then
                Dim lGroupList As GroupList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextGroup).EntityBindingSource.Current.getGroups(Nothing)
                If Not lGroupList Is Nothing Then
                    Me.Activity.SetGroups(lGroupList)
                End If

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToGroups Then
                'Drop out
                Dim lDropout = ""

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity Then
                Dim lOpportunityList As OpportunityList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToTextOpportunity).EntityBindingSource.Current.getOpportunities(Nothing)
                If Not lOpportunityList Is Nothing Then
                    ' Opportunities are passed to SetOpportunities through a late-bound call by
                    ' name.
                    CallByName(Me.Activity, "SetOpportunities", CallType.Method, lOpportunityList)
                End If

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToOpportunities Then
                'Drop out
                Dim NoTableFound = ""

            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.AttachedToList Then
                ' The contacts go into ContactList only; the contact rebuild in SaveChanges reads
                ' UserList and NonUsersList, and ContactList is reloaded from the activity after
                ' Update.
                Me.ContactList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getContacts(Nothing)

                Dim lCompanyList As CompanyList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getCompanies(Nothing)
                If Not lCompanyList Is Nothing Then
                    Me.Activity.SetCompanies(lCompanyList)
                End If

                Dim lGroupList As GroupList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getGroups(Nothing)
                If Not lGroupList Is Nothing Then
                    Me.Activity.SetGroups(lGroupList)
                End If

                Dim lOpportunities As OpportunityList = CType(cControl, Gallanex.Common.Classes.CustomControls.AttachedToList).EntityBindingSource.Current.getOpportunities(Nothing)
                If Not lOpportunities Is Nothing Then
                    CallByName(Me.Activity, "SetOpportunities", CallType.Method, lOpportunities)
                End If


            ElseIf TypeOf (cControl) Is Gallanex.Common.Classes.CustomControls.usrRecurrencePattern Then
                ' The recurrence control writes its own recurrence data into the activity.
                CType(cControl, Gallanex.Common.Classes.CustomControls.usrRecurrencePattern).UpdateActivityRecurSpec()
            Else
                ' Contains is used here, not StartsWith, so a Tag with either prefix anywhere
                ' matches.
                If Not cControl.Tag Is Nothing Then
                    If cControl.Tag.ToString.Contains("TBL_ACTIVITY") Or cControl.Tag.ToString.Contains("ACTIVITY ") Then
                        ' The prefixes are stripped the same way as in BindControl, so the names
                        ' match the cases there.
                        Dim lFieldName As String = cControl.Tag.Replace("TBL_ACTIVITY ", "")
                        lFieldName = lFieldName.Replace("ACTIVITY ", "")
                        '-------------------------------------------------------------------------------------------------------
                        Select Case lFieldName
                            ' The selected item is written back as the activity type; for the Type
                            ' and Priority lists these are the framework's own objects.
                            Case "Type"
                                Me.Activity.Type = CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem
                            Case "StartTime"
                                Me.Activity.StartTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).GetDateValue
                            Case "EndTime"
                                Me.Activity.EndTime = CType(cControl, Gallanex.Common.Classes.CustomControls.DateTimePickerGallanex).GetDateValue
                            Case "UseAllDayBanner"
                                Me.Activity.UseAllDayBanner = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                            Case "Regarding"
                                Me.Activity.Regarding = cControl.Text
                            Case "Resources"
                                Dim lcblResourcesDropDown As Gallanex.Common.Classes.CustomControls.CheckedListBoxGallanex = cControl
                                ' Resources are cleared and rebuilt from the checked items, so
                                ' unchecking removes a resource.
                                Activity.Resources.Clear()
                                For Each lContact As Gallanex.Common.Classes.Objects.ObjectNamed In lcblResourcesDropDown.CheckedItems
                                    Activity.Resources.Add(lContact.Value)
                                Next
                            Case "Location"
                                Me.Activity.Location = cControl.Text
                            Case "Priority"
                                Me.Activity.Priority = CType(cControl, Gallanex.Common.Classes.CustomControls.DropDownListGallanex).SelectedItem
                            Case "Alarm"
                                Dim cbAlarmDropDown As Gallanex.Common.Classes.CustomControls.DropDownListGallanex = cControl
                                Try
                                    ' Index 0 is "No alarm"; every other choice or typed text
                                    ' turns the alarm on.
                                    If CType(cControl, System.Windows.Forms.ComboBox).SelectedIndex = 0 Then
                                        Me.Activity.IsAlarmed = False
                                    Else
                                        'Try to see if it's a number
                                        '---------------------------------------------------------------------------------------------------------
                                        Me.Activity.IsAlarmed = True
                                        ' Free text (no SelectedItem) is reduced to its digits.
                                        ' Text containing "DAY" multiplies by 1440, "HOUR" by 60,
                                        ' and anything else is taken as minutes: "2 days" gives
                                        ' 2880, and a 90-minute lead shown as "90 minutes" saves
                                        ' back as 90. Unparsable text is logged and turns the
                                        ' alarm off.
                                        If cbAlarmDropDown.SelectedItem Is Nothing Then
                                            Dim lTotalMinutes As Integer = CInt(Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(cControl, System.Windows.Forms.ComboBox).Text))

                                            If CType(cControl, System.Windows.Forms.ComboBox).Text.ToUpper.Contains("DAY") Then
                                                lTotalMinutes = CDbl(Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(cControl, System.Windows.Forms.ComboBox).Text)) * 1440
                                            ElseIf CType(cControl, System.Windows.Forms.ComboBox).Text.ToUpper.Contains("HOUR") Then
                                                lTotalMinutes = CDbl(Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(cControl, System.Windows.Forms.ComboBox).Text)) * 60
                                            Else
                                                lTotalMinutes = CInt(Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(cControl, System.Windows.Forms.ComboBox).Text))
                                            End If
                                            Me.Activity.LeadMinutes = lTotalMinutes
                                        Else
                                            ' A listed item supplies its minute count directly,
                                            ' e.g. "1 day" saves 1440.
                                            Me.Activity.LeadMinutes = CType(cbAlarmDropDown.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value
                                        End If
                                        '---------------------------------------------------------------------------------------------------------
                                    End If
                                Catch ex As Exception
                                    LogError.Write(ex, "SAVE:Alarm")
                                    Me.Activity.IsAlarmed = False

                                End Try

                            Case "BannerColor"
                                Me.Activity.BannerColor = CType(cControl, Gallanex.Common.Classes.CustomControls.ColorButtonGallanex).SelectedColor
                            Case "ScheduledFor"
                            Case "RecurPattern"
                            Case "Details"
                                ' Always stored as RTF, whether the details were loaded as RTF or
                                ' plain text.
                                Me.Activity.Details = CType(cControl, Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).TextRTF
                            Case "Attachment"
                                ' The text is treated as a path. An existing file becomes a new
                                ' attachment unless the picker is in linked mode, in which case
                                ' nothing changes.
                                Dim lFullPath = CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).Text
                                ' When the file does not exist and the text is neither empty of an
                                ' attachment nor equal to the current display name, the current
                                ' attachment is queued for removal; text equal to the display name
                                ' keeps the attachment.
                                If IO.File.Exists(lFullPath) Then
                                    Dim Attachment1 As Attachment = HostFramework.SupplementalFileManager.CreateAttachment(AttachmentMate.LocalFile, lFullPath, lFullPath, False)
                                    If CType(cControl, Gallanex.Common.Classes.CustomControls.FilePickerGallanex).isLinked Then
                                    Else
                                        Dim lAddAttachment As Boolean = False
                                        If Me.Activity.Attachment Is Nothing Then lAddAttachment = True
                                        If Not Me.Activity.Attachment Is Nothing Then
                                            If Me.Activity.Attachment.DisplayName <> Attachment1.DisplayName Then lAddAttachment = True
                                        End If
                                        ' A new or differently named file replaces the attachment,
                                        ' and the old one, possibly Nothing, is queued in
                                        ' AttachmentToRemove.
                                        If lAddAttachment Then
                                            Me.Activity.AttachmentToRemove = Me.Activity.Attachment
                                            Me.Activity.Attachment = Attachment1
                                        End If
                                    End If
                                ElseIf Me.Activity.Attachment Is Nothing OrElse lFullPath <> Me.Activity.Attachment.DisplayName Then
                                    '------------------------------------------------------------------------------------------------------------
                                    Me.Activity.AttachmentToRemove = Me.Activity.Attachment
                                    '------------------------------------------------------------------------------------------------------------
                                End If
                            Case "Private"
                                Me.Activity.IsPrivate = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                                ' The activity flag is mirrored into the record's "Private" field
                                ' so both agree after the save.
                                Dim lPrivateField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Private", Me.EntityManager)
                                CType(lPrivateField, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Me.Activity.IsPrivate)
                            Case "Cleared"
                                Me.Activity.IsCleared = CType(cControl, Gallanex.Common.Classes.CustomControls.CheckBoxGallanex).Checked
                                ' Cleared is mirrored into the record's "Completed" field.
                                Dim lCompletedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", Me.EntityManager)
                                CType(lCompletedField, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Me.Activity.IsCleared)
                            Case "OriginalTime" 'Cannot be updated.
                            Case Else
                                'Skip 
                        End Select
                        '-------------------------------------------------------------------------------------------------------
                    End If
                End If
            End If
            '-------------------------------------------------------------------------------------------------------
            If cControl.HasChildren Then
                ' Children are walked after the parent, so fields inside panels are saved too.
                For Each lControl As Control In cControl.Controls
                    SaveActivityFields(lControl)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "SaveActivityFields")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the error message on every control whose binding member equals the given property name;
    ''' the comparison is case-sensitive. An empty message clears the error.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, _
                                            ByVal pErrorProvider As ErrorProvider, _
                                            ByVal pstrDataSourcePropertyName As String, _
                                            ByVal pstrErrorMessage As String)
        Try
            For Each lBinding As Binding In pBindingBase.Bindings
                Dim lBindingMemberInfo As BindingMemberInfo = lBinding.BindingMemberInfo
                If lBindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    ' Several controls bound to the same member all receive the message.
                    pErrorProvider.SetError(lBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' Rereads all properties of the current item into the bound controls.
    ''' </summary>
    Public Sub RefreshUI()
        Me.EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Must run before UpdateNavBar and SetBinding, which both dereference the bar; assigning the
    ''' WithEvents field wires its button handlers.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            Me.usrPanelNavBar = New usrPanelNavBarV2
            Me.usrPanelNavBar.Dock = DockStyle.Top
            Me.usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
            Me.usrPanelNavBar.Name = "PanelNavBar"
            Me.usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
            Me.usrPanelNavBar.TabStop = False
            ' The high tab index puts the bar last in tab order, and TabStop False keeps Tab from
            ' landing on it.
            Me.usrPanelNavBar.TabIndex = 99999
            '------------------------------------------------------

            Me.Controls.Add(Me.usrPanelNavBar)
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

    ''' <summary>
    ''' Opens the layout designer for this entity's layout file while this form is hidden, then
    ''' closes the form with result Ignore.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            Dim dlyLayoutfile As String = Nothing
            'Remove the navbar
            Me.NavBarRemove()

            dlyLayoutfile = Me.GetEntityName
            ' The designer receives the form itself, the layout path and the entity descriptor
            ' looked up by entity name.
            Dim lDesigner As New Gallanex.UI.Designer.DesignerShell(Me.DLYLayoutFileName, Me, dlyLayoutfile, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, dlyLayoutfile), False, False)
            ' The form is hidden while the modal designer is open, since it closes right after.
            Me.Hide()
            Try
                lDesigner.ShowDialog(Me.HostApplication)

            Catch ex As IO.FileLoadException
                ' The first 31 characters are compared with the runtime's standard "Could not load
                ' file or assembly" message.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim lfilename, lfilename2 As String
                    ' The assembly's simple name is taken from the exception's file name, e.g.
                    ' "Foo, Version=..." gives "Foo", and looked up in the framework folder for
                    ' the runtime version and in the host's Plugins folder.
                    lfilename = "C:\Windows\Microsoft.NET\Framework\" + ex.GetType.Assembly.ImageRuntimeVersion + "\" + New System.Reflection.AssemblyName(ex.FileName).Name + ".dll"
                    lfilename2 = Application.StartupPath + "\Plugins\" + New System.Reflection.AssemblyName(ex.FileName).Name + ".dll"
                    If IO.File.Exists(lfilename) Then
                        If Not IO.File.Exists(lfilename2) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " + ex.FileName + vbCr + "Microsoft framework files access was denied." + vbCr + vbCr + "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                ' Only offered when the framework copy exists and the plugin
                                ' folder has none; a restart is requested because the load already
                                ' failed in this process.
                                IO.File.Copy(lfilename, lfilename2)
                                If IO.File.Exists(lfilename2) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." + vbCr + vbCr + "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner")
            Finally
                ' The designer is disposed whether it closed normally or threw.
                lDesigner.Dispose()
            End Try
            ' Ignore is not Cancel, so the Closing handler runs SaveChanges before the form
            ' closes.
            Me.DialogResult = Windows.Forms.DialogResult.Ignore
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the bar from the binding source, enables the open-parent menus only when the
    ''' record has a parent ID and name, and shows the designer menu only to users who can modify
    ''' the database. Any failure is swallowed.
    ''' </summary>
    Private Sub UpdateNavBar()
        Dim lParentEntityName As String
        Dim lParentEntityID As String
        Try
            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource)

            lParentEntityID = String.Empty
            lParentEntityName = String.Empty

            ' Each parent value is read through its field descriptor; Nothing leaves the local
            ' text empty.
            If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                lParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                lParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
            End If

            ' Both parent values must be non-empty for the open-parent menus to be enabled.
            If lParentEntityID = String.Empty Or lParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            ' The designer entry is hidden as well as disabled for users without database modify
            ' rights.
            If ACTData.CanUserModifyDatabase(Me.HostFramework) Then
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Closing with OK sends the form through the Closing handler, which saves and keeps the form
    ''' open if the save fails.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Saves without closing; the confirmation appears only when SaveChanges returns True.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If Me.SaveChanges() Then
                Me.UpdateNavBar()
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Each move saves first and moves only if the save succeeded; only the binding source moves,
    ''' and the activity and the values BindControl copied from it stay as they were.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If Me.SaveChanges() Then
                Me.EntityBindingSource.MoveFirst()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same save-then-move rule as btnFirst_Click, moving one item back.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If Me.SaveChanges() Then
                Me.EntityBindingSource.MovePrevious()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same save-then-move rule, moving one item forward.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If Me.SaveChanges() Then
                Me.EntityBindingSource.MoveNext()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same save-then-move rule, moving to the last item.
    ''' </summary>
    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If Me.SaveChanges() Then
                Me.EntityBindingSource.MoveLast()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' The confirmation defaults to No.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' After Remove, Current is already the next item. The Delete event carries the
                ' deleted item, and the item now current is the one updated. When
                ' the list becomes empty the form closes.
                Dim lDeletedItem As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(EntityBindingSource.Current)
                Dim EI As New CustomEntityItemEventArgs(lDeletedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(lDeletedItem, EI)
                If Not EntityBindingSource.Current Is Nothing Then
                    EntityBindingSource.Current.Update()
                    Me.UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Creating records is not available from this form; only an information message is shown.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            MessageBox.Show("Not implemented at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Runs every formula, then saves; the message appears only when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            Me.CalculateMathFunctions()
            If Me.SaveChanges() Then
                Me.UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Cancel leads to FormClosing, which may ask for confirmation and raises the cancel event,
    ''' while the other Closing handler skips saving.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Saves, then prints either through the print dialog or, when the "QuickPrintButton"
    ''' preference is "TRUE", as a preview of the form's client area.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            ' The result of the save is not checked, so printing goes ahead even if the save
            ' failed.
            SaveChanges()
            '-----------------------------------------------------
            Dim lQuickPrint As Boolean = False
            Dim lLandscape As Boolean = False
            Try
                ' Missing quick-print preferences are written as "FALSE" first; failures reading
                ' them leave both options off.
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                lQuickPrint = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                lLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception

            End Try

            If lQuickPrint = False Then
                '-----------------------------------------------------
                'Get and populate the records to be printed
                Dim lCustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim lCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim lCustomSubEntityItem As CustomSubEntityGallanex = Nothing

                Dim lContact As Contact = Nothing
                Dim lCompany As Company = Nothing
                Dim lGroup As Group = Nothing


                Dim lContactList As ContactList = Nothing
                Dim lCompanyList As CompanyList = Nothing
                Dim lGroupList As GroupList = Nothing


                ' The print dialog gets the first contact, company and group of the record, or
                ' Nothing where a list is empty.
                lContactList = Me.EntityBindingSource.Current.GetContacts(Nothing)
                lCompanyList = Me.EntityBindingSource.Current.GetCompanies(Nothing)
                lGroupList = Me.EntityBindingSource.Current.GetGroups(Nothing)

                If Not lContactList Is Nothing Then
                    If lContactList.Count > 0 Then
                        lContact = lContactList.Item(0)
                    End If
                End If

                If Not lCompanyList Is Nothing Then
                    If lCompanyList.Count > 0 Then
                        lCompany = lCompanyList.Item(0)
                    End If
                End If

                If Not lGroupList Is Nothing Then
                    If lGroupList.Count > 0 Then
                        lGroup = lGroupList.Item(0)
                    End If
                End If

                '------------------------------------------------
                Dim lCurrentRow As DataRow = Nothing
                ' With a grid, its current row is refreshed from the activity and passed to the
                ' dialog; failures leave the row as read and are ignored.
                If Not Me.EntityGridEx Is Nothing Then
                    Try
                        lCurrentRow = Me.EntityGridEx.GetRow.DataRow.Row
                        Activities.PopulateActivityRowGridEx(Me.HostFramework, lCurrentRow, Me.Activity, False, Me.EntityGridEx, String.Empty, True, Me.ParentEntityItem, Me.ParentEntityManager, Me.EntityBindingSource.Current, Me.EntityManager, Nothing, 0, False, False)
                    Catch ex As Exception

                    End Try
                End If
                '------------------------------------------------
                Dim lfrmDialogPrintGallanex As New Gallanex.Common.DocEngine.frmDialogPrintEntity(Me.HostFramework, _
                                                            Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.EDIT, _
                                                            Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.ZERO, _
                                                             "1", _
                                                            String.Empty, _
                                                            lCurrentRow, _
                                                            Me.EntityBindingSource.Current, _
                                                            Me.EntityManager, _
                                                            Me.ParentEntityItem, _
                                                            Me.ParentEntityManager, _
                                                            lCustomEntityList, _
                                                            lCustomEntityManager, _
                                                            Me.Activity, _
                                                            Nothing, _
                                                            lContact, _
                                                            lCompany, _
                                                            lGroup, _
                                                            Me.PreferencesNetwork, _
                                                            Me.Preferences_Entity, _
                                                            Nothing, _
                                                            Nothing, _
                                                            Nothing)


                lfrmDialogPrintGallanex.ShowDialog()
                lfrmDialogPrintGallanex.Dispose()

                '-----------------------------------------------------
            Else
                ' The preview uses 30-unit margins on every side and the landscape preference.
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(30, 30, 30, 30)

                Me.PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = lLandscape

                ' The navigation bar and any designer toolbar are hidden so they do not appear in
                ' the printed image.
                Me.usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False
                If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If


                ' The background is switched to white and DoEvents lets the form repaint before
                ' the capture; the Finally block restores toolbars, bar and colour even if
                ' printing fails.
                Dim lColor As System.Drawing.Color = Me.BackColor
                Me.BackColor = System.Drawing.Color.White
                Application.DoEvents()

                Try
                    Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
                Finally
                    If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                        ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    End If
                    Me.usrPanelNavBar.Visible = True
                    Me.BackColor = lColor
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the record's parent in its own editor when the record stores both a parent ID and a
    ''' parent entity name.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim lParentID As String = String.Empty
            Dim lParentEntityName As String = String.Empty

            If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                lParentID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                lParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
            End If
            If lParentID = String.Empty Or lParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                '-------------------------------------------------------------------------------
                Dim lEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, lParentEntityName)
                ' The stored parent ID must be GUID text; anything else throws here and is logged.
                Dim lItemID As New Guid(lParentID)
                Dim lSubEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(lItemID, lEntityManager)
                If Not lSubEntityItem Is Nothing Then
                    ' The parent opens only when an item with that GUID is found in the parent
                    ' entity's manager.
                    CustomSubEntity.SubEntityItemEdit(Me.HostFramework, GallanexEnumorators.EntityViewMode.UNKNOWN, GallanexEnumorators.EntityTabMode.PARENT, lSubEntityItem, Nothing, lEntityManager)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Designer access is limited by UpdateNavBar, which hides this menu for users without modify
    ''' rights.
    ''' </summary>
    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        Me.OpenDesigner()
    End Sub


    ''' <summary>
    ''' Evaluates every active formula in "&lt;shared
    ''' folder&gt;&lt;EntityName&gt;.MathFunctions.xml" in OrderID order. For each, "[TABLE.FIELD]"
    ''' tokens are replaced by values, X becomes "*", the math parser computes the result and it is
    ''' written to the result field when it differs; any change refreshes the current record's
    ''' bindings once.
    ''' </summary>
    Public Sub CalculateMathFunctions()
        Dim lrowsMathFunctionsActive() As DataRow
        Dim ldsMathFunctions As DataSet
        Dim lrowMathFunctionsActive As DataRow
        Dim lMathFormula As String
        Dim lIsDirty As Boolean = False
        Dim lCustomfieldDescriptor As CustomEntityFieldDescriptor
        Dim lOverRideContent As String
        Dim lOverRideField As String = String.Empty
        Dim lLeaveAlone As Boolean = False
        Dim l3rdPartySet As Object = Nothing
        Dim lisFirstRun As Boolean
        Try
            ' An empty dataset, e.g. from a missing file, ends the method with nothing changed.
            ldsMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.PreferencesNetwork.PreferenceFolderShared + Me.EntityName + ".MathFunctions.xml")
            If ldsMathFunctions.Tables.Count = 0 Then Exit Sub

            lIsDirty = False

            l3rdPartySet = New DataSet
            l3rdPartySet.Tables.Add(ldsMathFunctions.Tables(0).Clone)

            ' An empty filter selects every row; the sort on OrderID sets the order in which
            ' formulas run, so a formula can use a result written by an earlier one.
            lrowsMathFunctionsActive = ldsMathFunctions.Tables(0).Select("", "OrderID")

            For intcount As Integer = 0 To lrowsMathFunctionsActive.Length - 1
                lrowMathFunctionsActive = lrowsMathFunctionsActive(intcount)
                ' Inactive rows are skipped entirely and their result fields are not touched.
                If lrowMathFunctionsActive("Active") = True Then
                    lLeaveAlone = False

                    lOverRideContent = lrowMathFunctionsActive("OverRideField").ToString
                    lOverRideField = String.Empty
                    If Not lOverRideContent Is Nothing Then
                        Try
                            ' The override field name is the text between the first "[" and "]"; a
                            ' malformed value leaves it empty.
                            lOverRideField = lOverRideContent.Substring(lOverRideContent.IndexOf("[") + 1, lOverRideContent.IndexOf("]") - lOverRideContent.IndexOf("[") - 1)
                        Catch ex As Exception

                        End Try
                    End If
                    lCustomfieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lOverRideField, Me.EntityManager)
                    If Not lCustomfieldDescriptor Is Nothing Then
                        'Skip if override is active
                        Dim lOverrideIsActive As Boolean = False
                        ' When the override field exists on this entity, its value on the current
                        ' record, converted to Boolean, decides whether the formula is skipped:
                        ' "[Manual Total]" set True leaves the result field alone.
                        If Not lOverrideIsActive Then lLeaveAlone = CType(lCustomfieldDescriptor, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
                    End If
                    If lLeaveAlone = False Then 'Skip any checks if leave alone is set
                        ' Formulas are upper-cased first, so field names and the X operator below
                        ' are matched in upper case.
                        lMathFormula = lrowMathFunctionsActive("Formula").ToUpper
                        '-----------------------------------------------------------------------------------------------------
                        lisFirstRun = True
                        ' Each pass replaces one token, and all its copies, by a value; the loop
                        ' ends when no "[" is left.
                        While lMathFormula.IndexOf("[") <> -1
                            Dim lNewFieldContent As String = String.Empty
                            Dim strResult As String = String.Empty
                            Try
                                ' strParent is the whole token text, strResult the part after the
                                ' first dot and strA the part before the last dot: "[ORDERS.QTY]"
                                ' gives strA "ORDERS" and strResult "QTY".
                                strResult = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " + ex.Message + vbCr + vbCr + lMathFormula, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                strResult = strResult.Substring(strResult.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " + ex.Message + vbCr + vbCr + strResult, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Dim strA As String = String.Empty
                            Try
                                strA = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)
                                Try
                                    strA = strA.Substring(0, strA.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " + ex.Message + vbCr + vbCr + strA, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " + ex.Message + vbCr + vbCr + strA, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim strParent As String = String.Empty
                            Try
                                strParent = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " + ex.Message + vbCr + vbCr + strParent, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' The table part chooses the source: contact fields, company and group
                            ' (not supported), or any other table name as an entity field.
                            Select Case strA.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                    '----------------------------------------------------------------------------------
                                    Dim lContact As Contact
                                    Dim lContactFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(strResult, Me.HostFramework)
                                    If Not lContactFieldDescriptor Is Nothing Then
                                        Dim lContactList As ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)
                                        lContact = Nothing
                                        ' Contact values need exactly one attached contact; with
                                        ' none, or with several after a warning, the token becomes
                                        ' "0" and the result field is cleared.
                                        Select Case lContactList.Count
                                            Case 0
                                            Case 1
                                                If Not CType(lContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(lContactList(0)) Is Nothing Then
                                                    lNewFieldContent = Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(lContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(lContactList(0)))
                                                Else
                                                    lNewFieldContent = "0"
                                                End If
                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Select
                                        ' Text without digits also becomes "0" and clears the
                                        ' result, while a contact field that is Nothing gives "0"
                                        ' and still computes.
                                        If lNewFieldContent = Nothing Or lNewFieldContent = String.Empty Then
                                            lNewFieldContent = "0"
                                            lisFirstRun = False 'Do not allow any further changes?
                                        End If
                                    Else
                                        lisFirstRun = False 'Do not allow any further changes?
                                    End If
                                    lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY), ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    ' Not supported: the token is removed, so the loop ends, and the result is cleared.
                                    lisFirstRun = False
                                    lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)
                                Case Else 'Get value from the parent that calls this (registration/lead)
                                    '--------------------------------------------------------------------
                                    Dim lCheckChildOnly As Boolean = False
                                    Dim lParentFieldDescr As CustomEntityFieldDescriptor
                                    ' The field is looked up on this entity first; values then
                                    ' come from the current record.
                                    lParentFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(strResult, Me.EntityManager)
                                    If lParentFieldDescr Is Nothing Then
                                        'Get parent
                                        If strA.Length >= 5 Then
                                            ' Failing that, the entity name is the table part
                                            ' after its first five characters, e.g. "ABCD_ORDERS"
                                            ' gives "ORDERS", and a field found there is read from
                                            ' ParentEntityItem.
                                            lParentFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(Me.HostFramework, strResult, strA.Substring(5))
                                            If Not lParentFieldDescr Is Nothing Then lCheckChildOnly = True
                                        End If
                                    End If

                                    If Not lParentFieldDescr Is Nothing Then
                                        ' The value is used as read, without stripping non-digits;
                                        ' an empty value becomes "0" and clears the result.
                                        If lCheckChildOnly Then
                                            If Not CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.ParentEntityItem) Is Nothing Then
                                                lNewFieldContent = CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.ParentEntityItem)
                                            Else
                                                lNewFieldContent = "0"
                                            End If
                                        Else
                                            If Not CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                                                lNewFieldContent = CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
                                            Else
                                                lNewFieldContent = "0"
                                            End If
                                        End If

                                        If lNewFieldContent = Nothing Or lNewFieldContent = String.Empty Then
                                            lNewFieldContent = "0"
                                            lisFirstRun = False 'Do not allow any further changes?
                                        End If

                                    Else
                                        'Check for parents parent
                                        If Not Me.ParentEntityManager Is Nothing AndAlso strA.Length >= 5 Then
                                            ' When the table part after five characters matches
                                            ' the parent manager's entity display name,
                                            ' case-insensitive, the field is looked up on the
                                            ' parent entity.
                                            If strA.Substring(5).ToUpper = CType(Me.ParentEntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.DisplayName.ToUpper Then
                                                lParentFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(strResult, Me.ParentEntityManager)
                                            End If
                                        End If

                                        ' No descriptor was found in this entity or in the named
                                        ' parent. A field of the entity managed by ParentEntityManager
                                        ' is read from ParentEntityItem; otherwise the token is
                                        ' replaced by an empty string and the result field is cleared.
                                        If Not lParentFieldDescr Is Nothing AndAlso Not Me.ParentEntityItem Is Nothing Then
                                            If Not CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.ParentEntityItem) Is Nothing Then
                                                lNewFieldContent = CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.ParentEntityItem)
                                            Else
                                                lNewFieldContent = "0"
                                            End If
                                            If lNewFieldContent = String.Empty Then lisFirstRun = False 'Do not allow any further changes?
                                        Else
                                            lisFirstRun = False 'Do not allow any further changes?
                                        End If
                                    End If
                                    '------------------------------------------------------------------------------------

                                    lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)

                            End Select

                        End While

                        '-------------------------------------------------------------------------------------------------------------
                        Try
                            Dim MyParser As New Bestcode.MathParser.MathParser
                            ' Runs on the whole upper-cased expression, so every X that is not
                            ' part of a word becomes "*". An X inside a parser function name, as in
                            ' "MAX(1,2)", is kept. It lets formula authors write "2 X 3" for "2 * 3".
                            lMathFormula = System.Text.RegularExpressions.Regex.Replace(lMathFormula, "(?<![A-Z])X(?![A-Z])", "*") 'Allow for x to be used as a multiplication symbol
                            MyParser.Expression = lMathFormula
                            MyParser.OptimizationOn = True
                            Dim dblValue As Double
                            '-----------------------------------------------------------
                            If lisFirstRun Then
                                ' With a cleared result the parser is not evaluated here and
                                ' dblValue stays 0; the result field is set to Nothing below.
                                dblValue = CDbl(MyParser.Value.ToString(Nothing))
                            Else
                                dblValue = 0
                            End If
                            '-----------------------------------------------------------
                            Dim lMathFunctionField As String = lrowMathFunctionsActive("ResultField")
                            ' The result field alias is the text between the first "[" and "]" of
                            ' the ResultField column.
                            lMathFunctionField = lMathFunctionField.Substring(lMathFunctionField.IndexOf("[") + 1, lMathFunctionField.IndexOf("]") - lMathFunctionField.IndexOf("[") - 1)

                            Dim lCustomFieldDescriptor1 As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lMathFunctionField, Me.EntityManager)
                            If Not lCustomFieldDescriptor1 Is Nothing Then
                                Select Case CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType
                                    ' Numeric and text fields take the parser value as text. With
                                    ' "[ORDERS.QTY] X [ORDERS.PRICE]", QTY 3 and PRICE 4 give "3 *
                                    ' 4" and 12 is stored.
                                    Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Double, FieldDataType.Float, FieldDataType.Money, FieldDataType.Real, FieldDataType.Text, FieldDataType.String
                                        Try
                                            If lisFirstRun Then
                                                ' Writing only on a difference keeps unchanged
                                                ' records from being marked changed.
                                                If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToString(Nothing) Then
                                                    CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToString(Nothing))
                                                    lIsDirty = True
                                                End If
                                            Else
                                                ' A cleared result always writes Nothing and counts
                                                ' as a change.
                                                CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                lIsDirty = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                            "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                            "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                            "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                            "SetValue Type :      Value.ToString = " + MyParser.Value.ToString(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    Case FieldDataType.Date, FieldDataType.AnnualEvent, FieldDataType.DateTime
                                        MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                        "Field Types: 'AnnualEvent', 'Date' or 'DateTime' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Case FieldDataType.Time
                                        MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                        "Field Types: 'Time' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Case FieldDataType.Long
                                        Try
                                            If lisFirstRun Then
                                                ' Long and Short fields take the parser value as a
                                                ' Decimal.
                                                If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToDecimal(Nothing) Then
                                                    CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToDecimal(Nothing))
                                                    lIsDirty = True
                                                End If
                                            Else
                                                CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                lIsDirty = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                            "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                            "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                            "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                            "SetValue Type :      Value.ToDecimal = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    Case FieldDataType.Short
                                        Try
                                            If lisFirstRun Then
                                                If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToDecimal(Nothing) Then
                                                    CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToDecimal(Nothing))
                                                    lIsDirty = True
                                                End If
                                            Else
                                                CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                lIsDirty = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                            "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                            "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                            "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                            "SetValue Type :      Value.ToDecimal = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    Case FieldDataType.Integer
                                        Try
                                            If lisFirstRun Then
                                                ' Integer fields use Convert.ToInt32, which rounds
                                                ' halves to even: 2.5 stores 2 and 3.5 stores 4.
                                                If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> Convert.ToInt32(dblValue) Then
                                                    CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Convert.ToInt32(dblValue))
                                                    lIsDirty = True
                                                End If
                                            Else
                                                CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                lIsDirty = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                            "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                            "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                            "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                            "SetValue Type :      Value.ToInt32 = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    Case FieldDataType.Boolean
                                        Try
                                            If lisFirstRun Then
                                                ' Boolean fields take the parser's Boolean
                                                ' conversion of the value.
                                                If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToBoolean(Nothing) Then
                                                    CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToBoolean(Nothing))
                                                    lIsDirty = True
                                                End If
                                            Else
                                                CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                lIsDirty = True
                                            End If
                                        Catch ex As Exception
                                            MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                            "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                            "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                            "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                            "SetValue Type :      Value.ToBoolean = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Try
                                    Case FieldDataType.Calculated
                                        MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                        "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    ' Lookup result fields are skipped without a message.
                                    Case FieldDataType.Lookup

                                End Select
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                            "Formula   :    " + lrowMathFunctionsActive("Formula").ToString + vbCr + vbCr + _
                                            "Expression:    " + lMathFormula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next
            ' One ResetItem after all formulas refreshes the bound controls once, instead of once
            ' per result.
            If lIsDirty Then
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                lIsDirty = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' Validated handler added to every control by BindControl. It evaluates only the formulas that
    ''' mention the validated field, using the control's own value for that field, then always
    ''' finishes with a full CalculateMathFunctions pass, except when it exits early.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim cFieldDescr As CustomEntityFieldDescriptor
            Dim cCurrentFieldName As String = String.Empty
            Dim cCurrentFieldNameExported As String = String.Empty
            ' Controls without an ACTField value, or with Nothing there, leave immediately and no
            ' formula runs, not even the full pass at the end.
            If System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            cCurrentFieldName = System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If cCurrentFieldName Is Nothing Then Exit Sub
            '-------------------------------------------------------------------------------------------------
            cFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(cCurrentFieldName, Me.EntityManager)
            If Not cFieldDescr Is Nothing Then
                ' Formulas refer to fields by alias in upper case, falling back to the field's
                ' Name when it has no alias.
                If CType(cFieldDescr, MutableEntityFieldDescriptor).Alias <> Nothing Then
                    cCurrentFieldNameExported = CType(cFieldDescr, MutableEntityFieldDescriptor).Alias.ToUpper
                Else
                    cCurrentFieldNameExported = cFieldDescr.Name
                End If
                ' An empty math-functions dataset also exits before the full pass; an unknown
                ' field falls through to the full pass.
                Dim lds As DataSet = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.PreferencesNetwork.PreferenceFolderShared + Me.EntityName + ".MathFunctions.xml")
                If lds.Tables.Count = 0 Then Exit Sub

                Dim lIsDirty As Boolean = False
                Dim l3rdPartySet As Object = New DataSet
                l3rdPartySet.Tables.Add(lds.Tables(0).Clone)

                Dim lrows() As DataRow = lds.Tables(0).Select("", "OrderID")

                For Each lrow As DataRow In lrows
                    If lrow("Active") = True Then
                        Dim lLeaveAlone As Boolean = False

                        Dim lOverRideContent As String = lrow("OverRideField").ToString
                        Dim lOverRideField As String = String.Empty
                        If Not lOverRideContent Is Nothing Then
                            Try
                                lOverRideField = lOverRideContent.Substring(lOverRideContent.IndexOf("[") + 1, lOverRideContent.IndexOf("]") - lOverRideContent.IndexOf("[") - 1)
                            Catch ex As Exception

                            End Try
                        End If
                        Dim lCustomFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lOverRideField, Me.EntityManager)
                        If Not lCustomFieldDescriptor Is Nothing Then
                            'Skip if override is active
                            Dim lOverrideIsActive As Boolean = False
                            If Not lOverrideIsActive Then lLeaveAlone = CType(lCustomFieldDescriptor, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
                        End If

                        If lLeaveAlone = False Then
                            Dim lMathFormula As String
                            lMathFormula = lrow("Formula").ToUpper

                            '-----------------------------------------------------------------------------------------------------
                            If lMathFormula.IndexOf("." + cCurrentFieldNameExported) <> -1 Then
                                Dim lisFirstRun As Boolean = True
                                While lMathFormula.IndexOf("[") <> -1

                                    Dim lNewFieldContent As String = String.Empty
                                    Dim strResult As String = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)
                                    strResult = strResult.Substring(strResult.IndexOf(".") + 1)
                                    Dim strA As String = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)
                                    ' Unlike the other overload, strA ends at the first dot rather
                                    ' than the last.
                                    strA = strA.Substring(0, strA.IndexOf("."))
                                    Dim strParent As String = lMathFormula.Substring(lMathFormula.IndexOf("[") + 1, lMathFormula.IndexOf("]") - lMathFormula.IndexOf("[") - 1)

                                    Select Case strA.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                            '----------------------------------------------------------------------------------
                                            Dim lContact As Contact
                                            Dim lContactFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(strResult, Me.HostFramework)
                                            If Not lContactFieldDescriptor Is Nothing Then
                                                Dim lContactList As ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)

                                                lContact = Nothing
                                                Select Case lContactList.Count
                                                    Case 0
                                                    Case 1
                                                        If Not CType(lContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(lContactList(0)) Is Nothing Then
                                                            lNewFieldContent = Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(lContactFieldDescriptor, MutableEntityFieldDescriptor).GetValue(lContactList(0)))
                                                        Else
                                                            lNewFieldContent = "0"
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                End Select
                                                If lNewFieldContent = Nothing Or lNewFieldContent = String.Empty Then
                                                    lNewFieldContent = "0"
                                                    lisFirstRun = False 'Do not allow any further changes?
                                                End If
                                            Else
                                                lisFirstRun = False 'Do not allow any further changes?
                                            End If
                                            lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)
                                            '----------------------------------------------------------------------------------
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY), ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            ' Not supported: the token is removed, so the loop ends, and the result is cleared.
                                            lisFirstRun = False
                                            lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)
                                        Case Else
                                            '----------------------------------------------------------------------------------
                                            Dim lCheckChildOnly As Boolean = False
                                            Dim lParentFieldDescr As CustomEntityFieldDescriptor
                                            lParentFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(strResult, Me.EntityManager)
                                            If lParentFieldDescr Is Nothing Then
                                                'Get parent
                                                If strA.Length >= 5 Then
                                                    ' Here the parent flag is set whether or not the
                                                    ' parent lookup finds a field.
                                                    lParentFieldDescr = CustomSubEntity.GetFieldDescriptorByAlias(Me.HostFramework, strResult, strA.Substring(5))
                                                    lCheckChildOnly = True
                                                End If
                                            End If

                                            If Not lParentFieldDescr Is Nothing Then
                                                ' The validated control's field takes its value from
                                                ' the control itself through a late-bound value
                                                ' property; empty text becomes "0".
                                                If cCurrentFieldName.ToUpper = CType(lParentFieldDescr, MutableEntityFieldDescriptor).Alias.ToUpper Then
                                                    lNewFieldContent = sender.value.ToString
                                                    If lNewFieldContent = String.Empty Then lNewFieldContent = "0"
                                                Else
                                                    If lCheckChildOnly Then
                                                        Dim ldrParentIDFieldDescr As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                                                        If Not CType(ldrParentIDFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                                                            ' Parent values are fetched through
                                                            ' GetValueFromParent using the record's
                                                            ' ParentEntityID; a temporary RichTextBox is passed
                                                            ' in and disposed afterwards, and the result is
                                                            ' stripped to digits.
                                                            Using lrichtextbox As New RichTextBox
                                                                lNewFieldContent = Gallanex.Common.Utilities.Strings.StripNonNumeric(CustomSubEntity.GetValueFromParent(Me.HostFramework, strResult, strA.Substring(5), CType(ldrParentIDFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString, Me.ParentEntityItem, lrichtextbox))
                                                            End Using
                                                        Else
                                                            lNewFieldContent = "0"
                                                        End If
                                                    Else
                                                        If Not CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                                                            lNewFieldContent = Gallanex.Common.Utilities.Strings.StripNonNumeric(CType(lParentFieldDescr, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current))
                                                        Else
                                                            lNewFieldContent = "0"
                                                        End If
                                                    End If
                                                    If lNewFieldContent = Nothing Or lNewFieldContent = String.Empty Then
                                                        lNewFieldContent = "0"
                                                    End If
                                                End If
                                            Else
                                                ' A field found nowhere clears the result field for
                                                ' this formula.
                                                lisFirstRun = False 'Do not allow any further changes?
                                            End If
                                            lMathFormula = lMathFormula.Replace("[" + strParent + "]", lNewFieldContent)
                                            '----------------------------------------------------------------------------------
                                    End Select
                                End While

                                '-------------------------------------------------------------------------------------------------------------
                                Try
                                    Dim MyParser As New Bestcode.MathParser.MathParser
                                    lMathFormula = System.Text.RegularExpressions.Regex.Replace(lMathFormula, "(?<![A-Z])X(?![A-Z])", "*") 'Allow for x to be used as a multiplication symbol
                                    MyParser.Expression = lMathFormula
                                    MyParser.OptimizationOn = True
                                    Dim dblValue As Double
                                    '-----------------------------------------------------------
                                    If lisFirstRun Then
                                        dblValue = CDbl(MyParser.Value.ToString(Nothing))
                                    Else
                                        dblValue = 0
                                    End If
                                    '-----------------------------------------------------------
                                    Dim lMathFunctionField As String = lrow("ResultField")
                                    lMathFunctionField = lMathFunctionField.Substring(lMathFunctionField.IndexOf("[") + 1, lMathFunctionField.IndexOf("]") - lMathFunctionField.IndexOf("[") - 1)

                                    Dim lCustomFieldDescriptor1 As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lMathFunctionField, Me.EntityManager)
                                    If Not lCustomFieldDescriptor1 Is Nothing Then
                                        Select Case CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType
                                            Case FieldDataType.Currency, FieldDataType.Decimal, FieldDataType.Double, FieldDataType.Float, FieldDataType.Money, FieldDataType.Real, FieldDataType.Text, FieldDataType.String
                                                Try
                                                    If lisFirstRun Then
                                                        If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToString(Nothing) Then

                                                            CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToString(Nothing))

                                                            lIsDirty = True
                                                        End If
                                                    Else
                                                        CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                        lIsDirty = True
                                                    End If
                                                Catch ex As Exception
                                                    MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                                    "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                                    "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                                    "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                                    "SetValue Type :      Value.ToString = " + MyParser.Value.ToString(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Try

                                            Case FieldDataType.Date, FieldDataType.AnnualEvent, FieldDataType.DateTime
                                                MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                                "Field Types: 'AnnualEvent', 'Date' or 'DateTime' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Case FieldDataType.Time
                                                MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                                "Field Types: 'Time' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                            Case FieldDataType.Long
                                                Try
                                                    If lisFirstRun Then
                                                        If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToDecimal(Nothing) Then
                                                            CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToDecimal(Nothing))

                                                            lIsDirty = True
                                                        End If
                                                    Else
                                                        CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                        lIsDirty = True
                                                    End If
                                                Catch ex As Exception
                                                    MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                                    "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                                    "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                                    "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                                    "SetValue Type :      Value.ToDecimal = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Try

                                            Case FieldDataType.Short
                                                Try
                                                    If lisFirstRun Then
                                                        If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToDecimal(Nothing) Then
                                                            CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToDecimal(Nothing))

                                                            lIsDirty = True
                                                        End If
                                                    Else
                                                        CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                        lIsDirty = True
                                                    End If
                                                Catch ex As Exception
                                                    MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                                    "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                                    "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                                    "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                                    "SetValue Type :      Value.ToDecimal = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Try

                                            Case FieldDataType.Integer
                                                Try
                                                    If lisFirstRun Then
                                                        ' Same rules as the full pass: Integer results round
                                                        ' halves to even through Convert.ToInt32, and
                                                        ' unchanged values are not written.
                                                        If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> Convert.ToInt32(dblValue) Then
                                                            CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Convert.ToInt32(dblValue))

                                                            lIsDirty = True
                                                        End If
                                                    Else
                                                        CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                        lIsDirty = True
                                                    End If
                                                Catch ex As Exception
                                                    MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                                    "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                                    "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                                    "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                                    "SetValue Type :      Value.ToInt32 = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Try

                                            Case FieldDataType.Boolean
                                                Try
                                                    If lisFirstRun Then
                                                        If CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) <> MyParser.Value.ToBoolean(Nothing) Then
                                                            CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, MyParser.Value.ToBoolean(Nothing))

                                                            lIsDirty = True
                                                        End If
                                                    Else
                                                        CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Nothing)
                                                        lIsDirty = True
                                                    End If
                                                Catch ex As Exception
                                                    MessageBox.Show("Error SetValue: Could not update the results field." + vbCr + vbCr + _
                                                                    "ACT Field Name:      " + lMathFunctionField + vbCr + _
                                                                    "ACT Field Type:       " + CType(lCustomFieldDescriptor1, MutableEntityFieldDescriptor).ACTFieldType.ToString + vbCr + _
                                                                    "SQL Field Name:      " + lCustomFieldDescriptor1.Name + vbCr + vbCr + _
                                                                    "SetValue Type :      Value.ToBoolean = " + MyParser.Value.ToDecimal(Nothing).ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                                End Try
                                            Case FieldDataType.Calculated
                                                MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                                "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                            Case FieldDataType.Lookup 'Just skip
                                        End Select
                                    End If

                                Catch ex As Exception
                                    MessageBox.Show("Error in formula." + vbCr + vbCr + _
                                                    "Formula   :    " + lrow("Formula").ToString + vbCr + vbCr + _
                                                    "Expression:    " + lMathFormula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        End If
                    End If

                Next
                ' The bindings of the current record are refreshed once when any result changed.
                If lIsDirty Then
                    Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
        ' Runs after the targeted pass, and after a logged failure in it, so every formula is
        ' evaluated again; formulas that mention the field are computed twice.
        Me.CalculateMathFunctions()

    End Sub


End Class
