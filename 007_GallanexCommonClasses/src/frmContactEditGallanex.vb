' Edits custom sub-entity records one at a time on a form whose controls come from a saved layout
' file. The records are reached through a BindingSource that the caller owns and often shares with
' a grid. The constructor stores the managers and preferences, makes sure a layout file exists,
' adds the navigation bar and applies the layout. SetBinding then walks every control once: it
' pushes context values into properties with matching names, applies field security and adds data
' bindings. Navigation, new, save and close all pass through SaveChanges first, and each step is
' announced through Shared events that other code can observe or veto. Math formulas read from a
' per-entity XML table are filled in with field values, evaluated by MathParser or a dynamic
' compiler, and written back into result fields of the current item.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.Shared
Imports Act.Framework.Activities
Imports Act.UI
Imports Act.Shared.Objects
Imports Bestcode.MathParser
Imports System.IO

Imports System.ComponentModel

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Views
Imports Gallanex.UI.Designer
Imports Gallanex.Common.DocEngine
Imports System.Data
Imports Gallanex.Common.Data

''' <summary>
''' All events of this form are Shared, so a handler attached once hears from every open instance;
''' the sender, usually the bound item or the form itself, is the only way to tell instances apart.
''' The form never creates or owns the record list. It always works on whatever
''' EntityBindingSource.Current points to, so the binding source position decides which record every
''' button, event and formula acts on.
''' </summary>
Public Class frmContactEditGallanex

#Region "   CLASS EVENTS"

    ''' <summary>
    ''' Item-level events receive a CustomEntityItemEventArgs built from the current item, the
    ''' parent item, the entity name, the manager and the binding source. The last constructor
    ''' argument carries Preferences_Entity only for the open and close events and is Nothing for
    ''' the others, so handlers of save, new, delete or validation events cannot rely on it.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Raised by btnNew_Click after the item has been added, filled with defaults and positioned,
    ''' so Current in the args is the new record and the sender is that same item.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised by SaveChanges after an optional Update of the item, with the same args object that
    ''' BeforeSave received. It fires even when Update was skipped because Preferences_Entity is
    ''' Nothing or DialogResult is Cancel, so handlers cannot assume the item was written.
    ''' </summary>
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised only when the isDirty property is set to True. In this form that happens when a
    ''' BeforeSave handler cancels a save.
    ''' </summary>
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised by btnDelete_Click after the item has already been removed from the binding source.
    ''' </summary>
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from FormClosing once a cancel is confirmed, or at once when confirmation is off,
    ''' with the current item as sender.
    ''' </summary>
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' A handler that sets ea.Cancel to True stops the save. SaveChanges then marks the record
    ''' dirty and returns False, which also blocks navigation, new records and closing through the
    ''' save path.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler

    ''' <summary>
    ''' Raised on every CurrentItemChanged of the binding source. That fires on navigation and also
    ''' when a property of the current item changes, so handlers may be called often.
    ''' </summary>
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from cControl_Validated with the validated control as sender. BindControl attaches
    ''' that handler only to controls whose ACTField is not empty.
    ''' </summary>
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler

    ''' <summary>
    ''' Carry no item data. The open event is raised just before the form is shown, the close event
    ''' from the Closing handler, with the form as sender in both cases.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler

    ''' <summary>
    ''' EventFormClose handlers can keep the form open: the Closing handler copies ea.Cancel into
    ''' e.Cancel right after raising it.
    ''' </summary>
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler


#End Region
#Region "   CONSTRUCT"

    ''' <summary>
    ''' Set by the constructor and used for descriptor lookups, user and team security checks, the
    ''' designer and the dynamic compiler.
    ''' </summary>
    Friend _HostFramework As ActFramework
    ''' <summary>
    ''' Backing field for HostApplication, which falls back to CommonPlugin.ACTAPP the first time it
    ''' is read while still Nothing.
    ''' </summary>
    Friend _HostApplication As ActApplication
    ''' <summary>
    ''' Per-entity view preferences. Load reads the window geometry keys from here and the Closing
    ''' handler writes them. The constructor creates one when the caller passes Nothing.
    ''' </summary>
    Friend Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Shared preferences. They hold the folder with the .dly layout and .MathFunctions.xml files,
    ''' the ConfirmCancel, QuickPrintButton, QuickPrintLandscape and MathFormula.StripNonNumeric
    ''' flags, and the formula field background colors.
    ''' </summary>
    Friend PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' One tooltip component reused by the MouseHover handler of every control on the form.
    ''' </summary>
    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip

    ''' <summary>
    ''' Declared WithEvents so the button handlers below attach through Handles clauses. NavBarAdd
    ''' assigns it, and that assignment is what connects those handlers to the new bar.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' Owned by the caller and often shared with a grid. WithEvents lets this form react to
    ''' CurrentItemChanged. Every item operation here reads Current, so the position of this source
    ''' defines the record being edited.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Starts as ReadOnly, but the constructor always overwrites it. The form only passes the mode
    ''' on: to new-item defaults, to the print dialog and to the parent editor.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ReadOnly
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.DataEntry
    ''' <summary>
    ''' Manager of the entity edited here. EntityName is derived from its ManagedEntity.Name, so it
    ''' must be set before anything that builds file names, preference keys or descriptors.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    ''' <summary>
    ''' Grid supplied by the caller. The full print dialog takes the grid's current DataRow from it.
    ''' </summary>
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' Parent context. ParentEntityItem feeds parent-entity fields in math formulas. Together with
    ''' the parent manager, it is pushed into any control that exposes properties with matching
    ''' names.
    ''' </summary>
    Private _ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Makes SetBinding run once per form. BindControl adds Validated handlers every time it visits
    ''' a control, so a second pass would make each validation event and math recalculation run
    ''' twice per edit.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

    ''' <summary>
    ''' Shared by every item the form shows; the isDirty property mirrors it to the navigation bar.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Copied from the item's IsNew flag in ShowEntityDialog and reported by GetIsNew. Navigation
    ''' and btnNew_Click do not change it.
    ''' </summary>
    Friend _isNew As Boolean = False
#End Region
#Region "   PROPERTIES"

    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Shared, so a value set through one form is seen by every instance.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity

    ''' <summary>
    ''' While True, Load restores the saved size and position from Preferences_Entity before the
    ''' form appears.
    ''' </summary>
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Formula table cache. It is loaded on first use by FieldCalculationType or either
    ''' CalculateMathFunctions overload from &lt;shared folder&gt;&lt;entity&gt;.MathFunctions.xml,
    ''' and never reloaded. Formula edits made while the form is open are not seen until a new form
    ''' is created.
    ''' </summary>
    Private oDSMathFunctions As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Built at the end of the constructor. If that fails it stays Nothing; any Dynamic formula
    ''' then fails inside GetMathResults, which logs it and returns Nothing, and that formula's
    ''' result field is left unchanged.
    ''' </summary>
    Private Compiler As CompilerDynamicVB

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    ''' <summary>
    ''' Shared property over _Activity, so setting it from one form changes it for all forms.
    ''' </summary>
    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
        End Set
    End Property

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = False
        End Set
    End Property

#End Region
#Region "   Entity FUNCTIONS"

    'PUBLIC INTERFACE MEMBER---------------------------------------------
    Public Function GetEntityName() As String
        ' Returns the same text as the private EntityName property: the managed entity's name in
        ' proper case. That name is part of the layout file name, the formula file name and the
        ' window preference keys.
        Return Strings.ProperCase(EntityManager.ManagedEntity.Name)
    End Function
    ' Gets the Manager that is attached to the form being used.
    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function
    ' Gets the Descriptor that is attached to the form being used.
    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function
    ' Gets the Item that is attached to the form being used.
    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' Returns Current narrowed to CustomSubEntityGallanex without a type check. It is Nothing
        ' when the binding source is empty or has no current item.
        Return EntityBindingSource.Current
    End Function
    ' Gets the BindingSource that is attached to the form being used.
    Public Function GetEntityBindingSource() As System.Windows.Forms.BindingSource
        Return EntityBindingSource
    End Function
    ' Gets the GridEx that is attached to the form being used.
    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    ''' <summary>
    ''' Nothing when the form was opened without a parent manager.
    ''' </summary>
    Public Function GetParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        'Gets the parent Manager if set.
        Return _ParentEntityManager
    End Function

    ''' <summary>
    ''' Nothing when the form was opened without a parent item. Parent-entity formula fields then
    ''' read from Nothing.
    ''' </summary>
    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        'Gets the parent Item if set.
        Return _ParentEntityItem
    End Function

    Friend Property HostApplication() As ActApplication
        Get
            ' Lazy fallback to the host application held by CommonPlugin. Once a value is cached
            ' it is kept even if CommonPlugin.ACTAPP changes later.
            If _HostApplication Is Nothing Then
                _HostApplication = CommonPlugin.ACTAPP
            End If
            Return _HostApplication
        End Get
        Set(ByVal Value As ActApplication)
            _HostApplication = Value
        End Set
    End Property

    Friend Property HostFramework() As ActFramework
        Get
            ' Unlike HostApplication, there is no fallback here; the constructor must supply the
            ' framework.
            Return _HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            _HostFramework = Value
        End Set
    End Property

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function
#End Region
#Region "   ENTITY PROPERTIES"

    ''' <summary>
    ''' The parameter is only the sender passed to CustomSubEntityIsDirty; the getter ignores it.
    ''' All items share the single _isDirty flag, so the flag describes the form rather than one
    ''' record.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            'Fire event entity is isDirty.
            If value = True Then
                ' Only a change to True is announced. Setting False, as SaveChanges does after a
                ' successful save, raises nothing.
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, ea)
            End If
            ' Written through the type name usrPanelNavBarV2 rather than through the
            ' usrPanelNavBar field, for both True and False.
            usrPanelNavBarV2.isDirty = value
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

    Private ReadOnly Property EntityName() As String
        Get
            ' Recomputed on each read from EntityManager, so reading it before EntityManager is
            ' set throws. That is why the constructor assigns the manager before it looks up the
            ' descriptor.
            Return Strings.ProperCase(EntityManager.ManagedEntity.Name)
        End Get
    End Property
    ' Property for entity descriptor.
    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    ' Property for entity manager.
    Private Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property
    ' Property for entity Binding Source.
    Private Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    ' Property for entity Parent item.
    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)
            _ParentEntityItem = value
        End Set
    End Property
    ' Property for entity Parent manager.
    Private Property ParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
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

#End Region

    Private CurrentLayoutFileName As String = String.Empty

#Region "   NEW - EntityItem"

    ''' <summary>
    ''' Accepts the new path only after CurrentLayoutFileExists has confirmed, copied or generated
    ''' the file; otherwise the old path stays. The controls are not rebuilt here, so a caller must
    ''' follow with PopulateControls to show the new layout.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a layout file is, or becomes, available at the path. An existing file
    ''' wins. Otherwise the shared template &lt;PreferenceFolderShared&gt;&lt;EntityName&gt;.dly is
    ''' copied there, and if that still leaves nothing, a DesignerShell is constructed for the path
    ''' and the file is checked again. Exceptions are logged and give False, and an empty path
    ''' always ends in False because File.Exists of empty text is False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            Dim fullpath As String
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            Else
                ' For an entity named Projects this is <shared folder>Projects.dly. The folder
                ' text must therefore end with a separator, as the constructor's fallback value
                ' does.
                fullpath = PreferencesNetwork.PreferenceFolderShared & EntityName & ".dly"
                ' Copies only when the target is missing and the template exists, so an existing
                ' local layout is never overwritten by the shared one.
                If Not File.Exists(CurrentLayoutFileName) And File.Exists(fullpath) Then
                    File.Copy(fullpath, CurrentLayoutFileName)
                End If
                If Not File.Exists(CurrentLayoutFileName) Then
                    ' Constructed only for its effect on the file system; the object is not kept,
                    ' and success is judged solely by the existence test that follows.
                    Dim objDesigner As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
                End If
                If File.Exists(CurrentLayoutFileName) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Hooks MouseHover for the added control and, recursively, for every child it already
    ''' contains. Calling Me.OnControlAdded for the children also raises this form's ControlAdded
    ''' event for each nested control. Controls added later inside a child container do not pass
    ''' through here, because only that container's own ControlAdded fires for them.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        ' Add the Tooltip (Event) handler, to every control added to the form.
        AddHandler e.Control.MouseHover, AddressOf MyClass.Tooltip_MouseHover
        If e.Control.HasChildren Then
            For Each c As Control In e.Control.Controls
                Me.OnControlAdded(New ControlEventArgs(c))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' Builds tooltip text through late binding. It reads a tooltip property from the control, then
    ''' from its parent, then from its grandparent; each missing member throws and moves on to the
    ''' next level. The header comes from actfield in the same order, falling back to the control's
    ''' Name when actfield is empty. Any other failure is swallowed, so hovering never raises an
    ''' error.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim ss As New Janus.Windows.Common.SuperTipSettings

            Try
                ss.Text = Sender.tooltip ' Try to display the Tooltip from GALLANEX.
            Catch ex1 As Exception
                Try
                    ss.Text = Sender.parent.tooltip ' Try to display the Tooltip from GALLANEX parent.
                Catch ex2 As Exception
                    Try
                        ss.Text = Sender.parent.parent.tooltip ' Try to display the Tooltip from GALLANEX grandparent.
                    Catch ex3 As Exception
                    End Try
                End Try
            End Try

            Try
                ss.HeaderText = Sender.actfield ' Try to display the Header from GALLANEX.
                If ss.HeaderText = String.Empty Then
                    Try
                        ss.HeaderText = Sender.name ' Try to display the Name from GALLANEX.
                    Catch ex3 As Exception
                    End Try
                End If
            Catch ex1 As Exception
                Try
                    ss.HeaderText = Sender.parent.actfield ' Try to display the Header from GALLANEX parent.
                Catch ex2 As Exception
                    Try
                        ss.HeaderText = Sender.parent.parent.actfield ' Try to display the Header from GALLANEX grandparent.
                    Catch ex3 As Exception
                    End Try
                End Try
            End Try

            ' An empty text means no level had a tooltip value; an empty header alone does not
            ' stop the tip from showing.
            If Not ss.Text = String.Empty Then
                ss.WordWrap = True
                ss.ToolTipStyle = CType(1, Janus.Windows.Common.ToolTipStyle)
                ' Shown at the cursor position for 5000 milliseconds with word wrap on.
                janusSuperTip1.Show(ss, Cursor.Position, 5000)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ' Public New.
    '   Entry point for all instances of EA.
    Public Sub New(ByVal HostFramework As ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode,
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal cBindingSource As System.Windows.Forms.BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex,
                   ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                   ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String)
        ' Order matters in this constructor. Context fields come first because the layout check,
        ' nav bar and binding steps all read them. The nav bar is created before PopulateControls
        ' because SetBinding configures it. The compiler comes last and is optional.
        MyBase.New()
        InitializeComponent()

        Try
            Me.HostFramework = HostFramework
            EntityBindingSource = cBindingSource
            ' EntityManager must be set before the next line, because EntityName, which the
            ' descriptor lookup uses, is derived from it.
            EntityManager = cEntityManager
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            EntityGridEx = cEntityGridEx
            ParentEntityManager = cParentEntityManager
            ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            ' PreferencesNetwork must be assigned before CurrentLayoutFileExists runs below, since
            ' that method reads PreferenceFolderShared to find the shared template.
            PreferencesNetwork = Preferences

            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            ' The layout name is kept only when a file exists or could be copied or generated.
            ' Otherwise CurrentLayoutFileName stays empty, and PopulateControls later shows its
            ' warning about no file name being passed.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
            ' The error provider follows the same data source and member as the binding source.
            ' Errors it reports therefore appear beside controls bound to the current item, and it
            ' blinks continuously while an error is set.
            If Not EntityBindingSource Is Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            'Create preferences File paths.
            Dim PreferencesFilePathLocal As String = String.Empty
            Dim PreferencesFolderPathNetwork As String = String.Empty

            ' Local preference folder under the user's Documents folder. It is used only when new
            ' preference objects have to be created below.
            PreferencesFilePathLocal = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) &
                                       "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"

            ' The network preference root is the workgroup path of the host framework's
            ' supplemental file manager.
            PreferencesFolderPathNetwork = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            ' When the configured shared folder does not exist, it is redirected to the Toolkit
            ' folder under the workgroup path. The new value ends with a backslash, which the
            ' file-name concatenations elsewhere expect.
            If Not Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = PreferencesFolderPathNetwork & "\Gallanex\Toolkit\"
            End If

            'Create preferences Object.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(PreferencesFilePathLocal, PreferencesFolderPathNetwork)
            End If

            ' A missing view preferences object is created for this database and entity and linked
            ' to the shared preferences. It is keyed by EntityName, so forms for different
            ' entities keep separate window positions.
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(PreferencesFilePathLocal, PreferencesFolderPathNetwork, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If

        Catch ex As Exception
            ' Any failure while storing the context is passed on to the caller, so no half-built
            ' form is returned.
            Throw ex
        End Try

        NavBarAdd()
        ' Runs now and again after binding, so menu states reflect the current item even when no
        ' layout loads.
        UpdateNavBar()
        PopulateControls()
        Try
            ' A failed compiler setup is logged and not rethrown, so the form still opens; only
            ' Dynamic formulas are affected.
            Compiler = New CompilerDynamicVB(HostApplication, Me.HostFramework)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try
    End Sub

    ''' <summary>
    ''' Public entry that reapplies the layout; the string argument is not used.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Applies the layout file to the form, then binds the controls once. When no layout is
    ''' available, a warning tells whether the name was empty or the file missing, and the form
    ''' keeps only its built-in controls. The window title becomes the file name after the last
    ''' backslash: C:\Layouts\Projects.dly gives Projects.dly, and an empty name gives an empty
    ''' title.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then

                ' The layout is applied by the FormLayoutSync constructor itself; the object is
                ' discarded at once.
                Dim fl As New FormLayoutSync(Me, CurrentLayoutFileName, True)
                fl = Nothing
                ' Without a binding source, SetBinding and the nav bar refresh are skipped and the
                ' controls stay unbound.
                If Not EntityBindingSource Is Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If

            Else
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr.ToString & vbCr.ToString & _
                                    "Could not load the custom layout.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & CurrentLayoutFileName & vbCr.ToString & vbCr.ToString & _
                                    "Could not load the custom layout.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            Me.Text = CurrentLayoutFileName.Substring(CurrentLayoutFileName.LastIndexOf("\") + 1)

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try

    End Sub

    ''' <summary>
    ''' Modeless entry point. The open events fire before Show, using the item that is current at
    ''' that moment. Every path returns DialogResult.Cancel, so the return value says nothing about
    ''' what the user did; saves are reported through the Save events.
    ''' </summary>
    Public Function ShowEntity() As Object
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
        ' Current is read outside the Try, so a Nothing binding source throws to the caller before
        ' anything is shown.
        Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
        RaiseEvent EventFormOpen(Me, ea)
        Try
            ' Passing the host application window as owner keeps this form above it. Without a
            ' host window the form opens with no owner.
            If Not CommonPlugin.ACTAPP Is Nothing Then
                Me.Show(CommonPlugin.ACTAPP)
            Else
                Me.Show()
            End If

        Catch ex As System.FormatException
            If vbYes = MessageBox.Show(ex.Message & vbCr.ToString & vbCr.ToString &
                                       "You can make changes in the designer to correct this issue." & vbCr.ToString & vbCr.ToString &
                                       "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                       MessageBoxDefaultButton.Button1) Then
                ' Only the form's direct child controls are cleared; controls nested inside
                ' containers keep their bindings.
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    Me.Show()

                Catch ex1 As Exception
                    LogError.Write(ex1, "ShowEntity:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr.ToString & vbCr.ToString &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try
        Return DialogResult.Cancel
    End Function

    '   Entry point for all instances of EA.
    Public Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult

        Try
            If Not SubEntityItem Is Nothing Then ' Make sure we are opening an item.
                If Not SubEntityList Is Nothing Then  ' Make sure our parent based list is populated,
                    ' so we can navigate and set foucs to the correct contact record.
                    If EntityBindingSource.DataSource Is Nothing Then
                        EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    ' Logged, and Abort is returned without showing the form, so the caller can
                    ' tell that the dialog never opened.
                    LogError.Write(New System.Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If

                _isNew = SubEntityItem.IsNew
                ' The position is the item's index in SubEntityList, found by ID. It matches the
                ' binding source only when the binding source shows that same list in the same
                ' order.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                ' Makes bound controls re-read the current item even when the position did not
                ' change.
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message,
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
            RaiseEvent EventFormOpen(Me, ea)
            If Not CommonPlugin.ACTAPP Is Nothing Then
                ' The returned value is whatever the close path set: OK after Save and Close,
                ' Cancel after Cancel or the title-bar button, and Ignore after the designer.
                Return ShowDialog(CommonPlugin.ACTAPP)
            Else
                Return ShowDialog()
            End If

        Catch ex As System.FormatException
            If MessageBox.Show(ex.Message & vbCr.ToString & vbCr.ToString &
                               "You can make changes in the designer to correct this issue." & vbCr.ToString & vbCr.ToString &
                               "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    ' Reopened modally without bindings. That dialog's result is discarded, and
                    ' Cancel is returned.
                    Me.ShowDialog()
                Catch ex1 As Exception
                    LogError.Write(ex1, "ShowEntityDialog:System.FormatException")
                End Try
                Return DialogResult.Cancel
            End If

        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr.ToString & vbCr.ToString &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try
        ' Reached after the out-of-memory message or when the user declines to load the form
        ' without data.
        Return DialogResult.Cancel
    End Function

#End Region
#Region "   Form OnLoad"

    ''' <summary>
    ''' Restores the last window state from keys named &lt;form Name&gt;_&lt;EntityName&gt;; for
    ''' example, a form named MyForm editing Projects reads MyForm_Projects.X. Maximized TRUE wins
    ''' over the bounds. Otherwise the bounds are applied only when both X and Y are greater than
    ''' zero, so a window saved at the left or top screen edge opens at its default place. Missing
    ''' or non-numeric width or height values throw and are swallowed, leaving the default bounds.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            If Me.RememberLastPosition Then
                Dim FormName As String = Me.Name & "_" & EntityName
                If Not Preferences_Entity.GetValue(FormName & ".X") = String.Empty Then
                    If Preferences_Entity.GetValue(FormName & ".Maximized") = "TRUE" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        If CInt(Preferences_Entity.GetValue(FormName & ".X")) > 0 And CInt(Preferences_Entity.GetValue(FormName & ".Y")) > 0 Then
                            Me.DesktopBounds = New System.Drawing.Rectangle(CInt(Preferences_Entity.GetValue(FormName & ".X")), CInt(Preferences_Entity.GetValue(FormName & ".Y")), CInt(Preferences_Entity.GetValue(FormName & ".Width")), CInt(Preferences_Entity.GetValue(FormName & ".Height")))
                            Me.Location = New Point(CInt(Preferences_Entity.GetValue(FormName & ".X")), CInt(Preferences_Entity.GetValue(FormName & ".Y")))
                        End If
                    End If

                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region
#Region "   Form OnClosed"

    ''' <summary>
    ''' Decides from DialogResult whether the form may close. Abort keeps it open. Cancel closes
    ''' without saving after the close events, which may veto through ea.Cancel. Any other result
    ''' saves first and stays open if SaveChanges fails; that includes None from the title-bar
    ''' button of a modeless form, and OK or Ignore from the nav bar and designer. FormClosing
    ''' handles the same event and also writes e.Cancel, so the two handlers must agree.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            If DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If
            ' A modal dialog closed with the title-bar button also arrives here, because Windows
            ' Forms sets DialogResult to Cancel in that case.
            If DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                ' The close events are raised after e.Cancel was cleared, and whatever
                ' EventFormClose leaves in ea.Cancel becomes this handler's final answer.
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                RaiseEvent EventFormClose(Me, ea)
                e.Cancel = ea.Cancel
                Exit Sub
            Else
                ' A failed or vetoed save cancels the close, so the user stays on the record that
                ' could not be saved.
                If SaveChanges() Then
                    e.Cancel = False
                    RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                    Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                    RaiseEvent EventFormClose(Me, ea)
                    e.Cancel = ea.Cancel
                    Exit Sub
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        Try
            ' These keys match the ones Load reads. Maximized is written as the text TRUE or
            ' FALSE, and the stored height is 24 less when a control named usrDesignerToolbar is
            ' on the form.
            Dim FormName As String = Me.Name & "_" & EntityName
            Preferences_Entity.SetValue(FormName & ".X", Me.Location.X)
            Preferences_Entity.SetValue(FormName & ".Y", Me.Location.Y)
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(FormName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(FormName & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(FormName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(FormName & ".Height", Me.Size.Height - 24)
            End If
            Preferences_Entity.SetValue(FormName & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))

        Catch ex As Exception

        End Try

    End Sub
    '   Form OnClosing.
    Private Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' Handles the confirmation side of a cancel. ConfirmCancel defaults to FALSE and is
        ' written back the first time it is missing. With confirmation on and a No answer, the
        ' form stays open and DialogResult is reset to None, so the next close attempt is not
        ' taken for a cancel. Yes, or confirmation off, raises CustomSubEntityCancel with the
        ' current item as sender.
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Dim dr As DialogResult = Windows.Forms.DialogResult.Yes
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then
                PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            End If
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                dr = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo,
                                     MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If

            If dr = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = DialogResult.Cancel
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, ea)
                Exit Sub
            Else
                e.Cancel = True
                Me.DialogResult = DialogResult.None
                Exit Sub
            End If
        End If
    End Sub

#End Region
#Region "   FORM SET UP -  Binding"

    Sub SetBinding()
        Try
            ' The guard flag makes later calls, such as PopulateControls after a layout change,
            ' skip rebinding entirely.
            If BindingsControlsCompleted Then Exit Sub
            Me.usrPanelNavBar.Enabled = True
            Me.usrPanelNavBar.Visible = True
            Me.usrPanelNavBar.Height = 34
            Me.usrPanelNavBar.BringToFront()
            ' Docked controls are laid out from the back of the z-order. Sending the top-docked
            ' nav bar to the back makes it take the top edge before any other top-docked control
            ' from the layout.
            Me.usrPanelNavBar.SendToBack()
            ' Set before the loop, so a failure partway through is not retried on a later call.
            BindingsControlsCompleted = True
            For Each cControl As Control In Me.Controls
                BindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Configures one control and then its children. Context is injected by property name through
    ''' TypeDescriptor: any control that declares HostFramework, HostApplication,
    ''' ParentEntityManager, ParentEntityItem, EntityBindingSource, EntityDescriptor, EntityManager
    ''' or EntityName receives this form's value, whatever its type. ACTField names the entity
    ''' field; ACTBindable and ACTPropertyName decide whether, and to which property, a binding is
    ''' made; ACTSecurity can lift read-only state for the current user or one of their teams.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            If Not TypeDescriptor.GetProperties(cControl).Item("HostFramework") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, HostFramework)
            End If
            If Not TypeDescriptor.GetProperties(cControl).Item("HostApplication") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, HostApplication)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("EntityManager") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, EntityManager)
            End If

            If Not TypeDescriptor.GetProperties(cControl).Item("EntityName") Is Nothing Then
                TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, EntityName)
            End If

            Dim ACTField As String = String.Empty
            If Not TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing Then
                ACTField = CStr(TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl))
                ' Every control tied to a field raises CurrentFieldValidating once validated.
                ' Fields that take part in a formula, as an input or as a result, also trigger a
                ' recalculation of the formulas that mention them.
                If Not ACTField = String.Empty Then
                    ' Add EventHandlers which any math calculations could affect.
                    AddHandler cControl.Validated, AddressOf MyClass.cControl_Validated
                    Select Case FieldCalculationType(ACTField)
                        Case Is = GallanexEnumorators.FieldCalculationType.MathFormula
                            AddHandler cControl.Validated, AddressOf MyClass.CalculateMathFunctions
                            ' Formula inputs and formula results get different background colors
                            ' from the shared preferences, so users can see which fields are
                            ' computed.
                            cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case Is = GallanexEnumorators.FieldCalculationType.MathResults
                            AddHandler cControl.Validated, AddressOf MyClass.CalculateMathFunctions
                            cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case Is = GallanexEnumorators.FieldCalculationType.NonMathField
                    End Select
                End If
            End If

            ' Held as a String: False becomes the text False, and later comparisons with True
            ' convert it back. A control without an ACTBindable property is therefore never
            ' data-bound.
            Dim ACTBindable As String = False
            If Not TypeDescriptor.GetProperties(cControl).Item("ACTBindable") Is Nothing Then
                ACTBindable = TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
            End If

            ' The bound property defaults to Text when the control does not name one.
            Dim ACTPropertyName As String = "Text"
            If Not TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing Then
                ACTPropertyName = TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
            End If

            'Control Security
            If Not ACTField Is Nothing Then
                ' Creator, editor and manager user-name fields are never data-bound, whatever
                ' ACTBindable says.
                If ACTField.ToString.ToUpper = "CREATEUSERNAME" Or ACTField.ToString.ToUpper = "EDITUSERNAME" Or ACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    ACTBindable = False
                End If
            End If

            If Not ACTField Is Nothing Then
                ' Looked up by alias. Nothing means the entity has no such field, which leads to
                ' the disabling branch below instead of a binding.
                Dim adf As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If Not adf Is Nothing Then
                    Try
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ReadOnly") Is Nothing Then
                            ' A read-only control is unlocked when its ACTSecurity text contains
                            ' the current user's contact ID followed by a semicolon; for example,
                            ' ACTSecurity "<id1>;<id2>;" unlocks for either ID. A control lacking
                            ' ACTSecurity throws here, and the empty catch leaves it as it was.
                            If CObj(cControl).ReadOnly = True Then
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then CObj(cControl).ReadOnly = False
                            End If
                            If CObj(cControl).ReadOnly = True Then
                                ' If the control is still locked, each team of the current user is
                                ' checked the same way, and one matching team ID is enough.
                                Dim userTeams As Act.Framework.Teams.Team() = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For i As Integer = 0 To userTeams.Length - 1
                                    Dim tem As Act.Framework.Teams.Team = userTeams(i)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(tem.ID.ToString & ";") Then CObj(cControl).ReadOnly = False
                                Next
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        ' The same rule applies to controls that expose IsReadOnly instead of
                        ' ReadOnly.
                        If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("IsReadOnly") Is Nothing Then
                            If CObj(cControl).IsReadOnly = True Then
                                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then CObj(cControl).IsReadOnly = False
                            End If
                            If CObj(cControl).IsReadOnly = True Then
                                Dim userTeams As Act.Framework.Teams.Team() = HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                For i As Integer = 0 To userTeams.Length - 1
                                    Dim tem As Act.Framework.Teams.Team = userTeams(i)
                                    If CObj(cControl).ACTSecurity.ToString.Contains(tem.ID.ToString & ";") Then CObj(cControl).IsReadOnly = False
                                Next
                            End If
                        End If

                    Catch ex As Exception
                    End Try
                    ' A field that is read-only in the entity definition disables the control,
                    ' even after ACTSecurity has unlocked it.
                    If adf.IsReadOnly Then
                        CObj(cControl).Enabled = False
                    End If
                Else
                    ' A bindable control whose field name is not found is disabled instead of
                    ' bound.
                    If Not ACTField = String.Empty Then
                        If ACTBindable = True Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                End If
                ' Set Data Binding to Control
                If ACTBindable And Not ACTPropertyName = String.Empty And Not adf Is Nothing Then
                    ' Only controls with no binding at all get one. A control the layout already
                    ' bound, to any property, is left alone, so no second binding is attempted.
                    ' The data member is the ACTField text, which the binding source resolves
                    ' against the current item's properties.
                    If cControl.DataBindings.Count = 0 Then
                        cControl.DataBindings.Add(New Binding(ACTPropertyName, EntityBindingSource, ACTField))
                    End If
                End If
            End If

            ' Recursion gives nested controls the same context, security and binding treatment as
            ' top-level ones.
            If cControl.HasChildren Then
                For Each cChildControl As Control In cControl.Controls
                    BindControl(cChildControl)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' ignore this one. it is when a control is on a form but not in the gallanex template. Generally on the designer only.
            CObj(cControl).ReadOnly = False ' Opens hidden fields for All column in designer.

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Classifies a field against the formula table by text search; the last row that matches
    ''' decides the result. For active rows, a Formula containing a dot plus the field's alias,
    ''' display name or column name gives 1. A ResultField containing the name gives 0; that test
    ''' comes afterwards, so a field that is both input and result of one row counts as a result.
    ''' Inactive rows matter only while the result is still -1, and only by display name, giving -9
    ''' or -8. Any failure, including a dataset without tables or an unknown field, gives
    ''' NonMathField.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            End If

            Dim cFieldDescriptor As CustomEntityFieldDescriptor
            cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)
            If Not cFieldDescriptor Is Nothing Then
                Dim iCalculation As Integer = -1 'Non-Math
                Dim drFormula As DataRow
                ' Example: an active row with Formula [ORDERS.QTY] X [ORDERS.PRICE] and
                ' ResultField [TOTAL] marks QTY and PRICE as 1 and TOTAL as 0. Matching is by
                ' substring, so a field named QTY also matches a token for QTYSHIPPED.
                For Each drFormula In oDSMathFunctions.Tables(0).Rows
                    If drFormula("Active") = True Then
                        ' Comparing with Nothing is also true for an empty alias, so fields
                        ' without an alias are matched by display name and column name only.
                        If cFieldDescriptor.Alias = Nothing Then
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = 1 ' 1 = Math Formula (Math Field.)
                            End If
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalculation = 1 ' 1 = Math Formula (Math Field.)
                            End If
                            If drFormula("resultfield").toupper.indexof(cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = 0 ' 0 = Results
                            End If
                            If drFormula("ResultField").ToUpper.IndexOf(cFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalculation = 0 ' 0 = Results
                            End If
                        Else
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                iCalculation = 1 ' 1 = Math Formula (Math Field.)
                            End If
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = 1 ' 1 = Math Formula (Math Field.)
                            End If
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalculation = 1 ' 1 = Math Formula (Math Field.)
                            End If

                            If drFormula("ResultField").ToUpper.IndexOf(cFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                iCalculation = 0 ' 0 = Results
                            End If
                            If drFormula("ResultField").ToUpper.IndexOf(cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = 0 ' 0 = Results
                            End If
                            If drFormula("ResultField").ToUpper.IndexOf(cFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalculation = 0 ' 0 = Results
                            End If
                        End If
                    Else
                        ' Inactive formulas never override a classification already made by an
                        ' active row.
                        If iCalculation = -1 Then
                            If drFormula("Formula").ToUpper.IndexOf("." & cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = -9 'Non-Math field but part of a Math Formula.
                            End If

                            If drFormula("ResultField").ToUpper.IndexOf(cFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalculation = -8 'Non-Math field but a Math Result.
                            End If
                        End If
                    End If
                Next
                Return iCalculation
            Else
                Return GallanexEnumorators.FieldCalculationType.NonMathField
            End If
        Catch ex As Exception
        End Try
        Return GallanexEnumorators.FieldCalculationType.NonMathField
    End Function

#End Region
#Region "   FORM HANDLES - Binding"

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim Msg As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim Msg As String = "D"
    End Sub

    ''' <summary>
    ''' Handler errors are logged here instead of reaching the binding source.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, ea)

        Catch ex As Exception
            Utilities.LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try

    End Sub

#End Region
#Region "   CONTROL HANDELS"

    ''' <summary>
    ''' Public so other code can attach it too; it only reports the validated control with a
    ''' snapshot of the current item.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, ea)
    End Sub

#End Region

#Region "   Entity Save"

    ''' <summary>
    ''' Public wrapper; the Save argument has no effect.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Commits the current item and reports whether the caller may go on. Validate runs validation
    ''' for the focused control first, so a value typed there is pushed into the item by its
    ''' binding. CustomSubEntityBeforeSave can then veto. On success, Update runs when
    ''' Preferences_Entity is set and DialogResult is not Cancel, CustomSubEntitySave is raised, and
    ''' the dirty flag is cleared. No current item, failed validation, a veto or an exception all
    ''' return False.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try


            ' With an empty list there is nothing to save, and the False result also refuses any
            ' close that goes through the save path.
            If EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            'Validate the changes into the data before saving.
            If Me.Validate() = True Then


                ' The same args instance goes to BeforeSave and Save, so data a BeforeSave handler
                ' places on it is visible to Save handlers.
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, ea)
                If ea.Cancel = False Then

                    ' Complex Entity : Save data onto child table
                    If (Not Preferences_Entity Is Nothing) Then
                        If Not DialogResult = Windows.Forms.DialogResult.Cancel Then
                            ' Update is called late-bound on the current item.
                            EntityBindingSource.Current.Update()
                        End If
                    End If

                    ' Simple Entity : Save data onto master table.
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, ea)

                    isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    ' A vetoed save flags the form dirty and raises CustomSubEntityIsDirty with
                    ' the current item as sender.
                    isDirty(EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                MessageBox.Show("Could not save changes at this time.",
                                "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As System.OutOfMemoryException
            ' The message is shown and the method falls through to return False.
            MessageBox.Show(ex.Message & vbCr.ToString & vbCr.ToString &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

#End Region
#Region "   FORM EVENTS"

    ''' <summary>
    ''' Shared helper that marks, with pErrorProvider, every control bound through the given binding
    ''' manager to the named data member. The name must equal the binding's BindingMember; controls
    ''' bound through another manager are not found. For example, passing the manager of
    ''' EntityBindingSource and TOTAL flags each control bound to TOTAL there. Errors are logged,
    ''' never thrown.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase,
                                         ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String,
                                         ByVal pstrErrorMessage As String)
        Try
            For Each cBinding As Binding In pBindingBase.Bindings
                Dim pControlBindingMember As BindingMemberInfo
                pControlBindingMember = cBinding.BindingMemberInfo
                If pControlBindingMember.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(cBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

#End Region
#Region "                                                       NAV BAR"

    Public Sub RefreshUI()
        ' Makes bound controls re-read the current item, for example after other code changed its
        ' values.
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Creates the navigation bar docked at the top. Assigning the WithEvents field moves every
    ''' Handles usrPanelNavBar subscription to this new instance.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            usrPanelNavBar = New usrPanelNavBarV2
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

    ''' <summary>
    ''' Saves, hides this form and opens the layout designer on it modally. The save result is not
    ''' checked, so the designer opens even when the save failed. Afterwards the form closes with
    ''' DialogResult Ignore, which the Closing handler treats like OK, so SaveChanges runs again.
    ''' </summary>
    Private Sub OpenDesigner()
        Try

            SaveChanges()

            NavBarRemove()

            Dim objDesigner = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me, EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)
            Me.Hide()

            ' Open Dlg.

            Try
                objDesigner.ShowDialog()
            Catch ex As System.IO.FileLoadException
                ' For a missing assembly, the user can copy the framework's copy into the
                ' application's Plugins folder. The simple name is the part of ex.FileName before
                ' the first comma, so Foo, Culture=neutral gives Foo.dll. The source folder is
                ' named after the runtime version string of the assembly that defines the
                ' exception type.
                If ex.Message.StartsWith("Could not load file or assembly") Then
                    Dim FileName2 As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & ex.FileName.Split(","c)(0).Trim & ".dll"
                    Dim FileName As String = Application.StartupPath & "\Plugins\" & ex.FileName.Split(","c)(0).Trim & ".dll"
                    If File.Exists(FileName2) Then
                        If Not File.Exists(FileName) Then
                            'Msg is too big to fit on the screen.  so call it fails.
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr.ToString() &
                                                                     "Microsoft framework files access was denied." & vbCr.ToString & vbCr.ToString &
                                                                     "Do you want to correct this other plug-ins behavior?",
                                                                     "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                                                     MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                ' Copies only after the user agrees, and only when the plugin copy
                                ' does not exist yet. The failed designer load is not retried,
                                ' which is why a restart is requested.
                                File.Copy(FileName2, FileName)
                                If File.Exists(FileName) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr.ToString & vbCr.ToString &
                                                                               "Please restart ACT!.",
                                                                          "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If

            Catch ex As Exception
            End Try
            ' The designer is disposed whether or not ShowDialog failed, since the inner catches
            ' swallow its errors.
            objDesigner.Dispose()

            Me.DialogResult = Windows.Forms.DialogResult.Ignore
            Me.Close()

        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the nav bar for the current item. The open-parent menus are enabled only when both
    ''' the ParentEntityID and ParentEntityName fields hold text. The designer menu is shown only to
    ''' users who may modify the database. If the entity lacks either parent field, reading it
    ''' throws, and the empty catch leaves all menu states as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource)

            Dim ParentEntityName As String = String.Empty
            Dim ParentEntityID As String = String.Empty

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName",
                                                                              EntityManager).GetValue(EntityBindingSource.Current))
            End If

            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            ' Checked on every refresh, so the designer entry follows the user's database rights
            ' each time the record changes.
            If ACTData.CanUserModifyDatabase(HostFramework) Then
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
    ''' Closes with OK only after a successful save. The Closing handler then runs SaveChanges a
    ''' second time, because OK goes through its save branch.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try

    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            ' The confirmation appears only when the save went through; a veto or validation
            ' failure stays silent here.
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Navigation always saves first, and a failed or vetoed save keeps the current position. The
    ''' other move buttons follow the same rule.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try

    End Sub
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' SaveChanges(True) behaves exactly like SaveChanges().
            If SaveChanges(True) Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub
    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the current item after a confirmation that defaults to No. After Remove, Current
    ''' already refers to the item the binding source moved to, or Nothing, and that is what the
    ''' delete event and Update receive. When no item remains, Close is called.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If vbYes = MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then

                EntityBindingSource.Remove(EntityBindingSource.Current)
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(EntityBindingSource.Current, ea)
                If Not EntityBindingSource.Current Is Nothing Then
                    ' The item that is now current is written with Update, and the nav bar is
                    ' refreshed for it.
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors from the framework are shown to the user instead of being logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Saves the current record, adds a new one, lets SubEntityItemAddDefaultValues fill it, then
    ''' moves onto it and raises CustomSubEntityNew. The contacts, companies, groups and
    ''' opportunities passed for the defaults are read from Current after AddNew.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() Then

                ' AddNew returns the new item as Object, which is narrowed here. Its ID is used
                ' below to find it again.
                Dim sub1 As CustomSubEntityGallanex = EntityBindingSource.AddNew()
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, EntityName, EntityManager,
                                                                   EntityBindingSource, ParentEntityManager, ParentEntityItem, Nothing,
                                                                   EntityBindingSource.Current.getContacts(Nothing), EntityBindingSource.Current.getCompanies(Nothing),
                                                                   EntityBindingSource.Current.getGroups(Nothing), EntityBindingSource.Current.getOpportunities(Nothing),
                                                                   Preferences_Entity, PreferencesNetwork, CurrentLayoutFileName, String.Empty, String.Empty, sub1)

                ' The new item is located in the underlying list by ID, late-bound, and the
                ' position is set to its index. If no ID matches, the position is left as it is.
                For i = 0 To EntityBindingSource.DataSource.Count - 1
                    If sub1.ID = EntityBindingSource.DataSource(i).ID Then
                        Try
                            EntityBindingSource.Position = i
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                UpdateNavBar()
                Dim et As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, et)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates every active formula for the current record, then saves. The message appears
    ''' only when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            CalculateMathFunctions()
            If SaveChanges() Then
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try

    End Sub

#End Region
#Region "   uiBtnCancel_Click"

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' Setting Cancel first routes the close through the confirmation in FormClosing and
            ' through the no-save branch of the other Closing handler.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try

    End Sub

#End Region

#Region "                                                       PRINT"

    ''' <summary>
    ''' Either opens the print dialog or, when QuickPrintButton is TRUE, previews an image of the
    ''' form itself. Both flags default to FALSE and are written back the first time they are
    ''' missing. Only the exact text TRUE enables either option.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Dim QuickPrint As Boolean = False
        Dim QuickPrintLandscape As Boolean = False
        Try
            If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
            QuickPrint = CBool(IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False))
            If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
            QuickPrintLandscape = CBool(IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False))
        Catch ex As Exception
        End Try

        Try
            If QuickPrint = False Then

                Dim SubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim SubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim Contact As Act.Framework.Contacts.Contact = Nothing
                Dim Company As Act.Framework.Companies.Company = Nothing
                Dim Group As Act.Framework.Groups.Group = Nothing
                Dim ContactList As Act.Framework.Contacts.ContactList = Nothing
                Dim CompanyList As Act.Framework.Companies.CompanyList = Nothing
                Dim GroupList As Act.Framework.Groups.GroupList = Nothing

                ' Only the first contact, company and group linked to the item reach the print
                ' dialog. SubEntityList and SubEntityManager are passed as Nothing.
                ContactList = EntityBindingSource.Current.GetContacts(Nothing)
                CompanyList = EntityBindingSource.Current.GetCompanies(Nothing)
                GroupList = EntityBindingSource.Current.GetGroups(Nothing)

                If Not ContactList Is Nothing Then
                    If ContactList.Count > 0 Then Contact = ContactList.Item(0)
                End If

                If Not CompanyList Is Nothing Then
                    If CompanyList.Count > 0 Then Company = CompanyList.Item(0)
                End If

                If Not GroupList Is Nothing Then
                    If GroupList.Count > 0 Then Group = GroupList.Item(0)
                End If

                ' EntityGridEx must have a current row, because its DataRow is passed; otherwise
                ' the exception is logged and nothing prints.
                Dim fPrintForm As New frmDialogPrintEntity(HostFramework, EntityViewMode, EntityTabMode, Gallanex.Common.Utilities.PrintType.CustomEntity, String.Empty, EntityGridEx.GetRow.DataRow.Row,
                                                           EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, SubEntityList, SubEntityManager, Nothing,
                                                           Nothing, Contact, Company, Group, PreferencesNetwork, Preferences_Entity, 0, 0, 0)
                fPrintForm.ShowDialog()
            Else
                ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side of the
                ' page.
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(30, 30, 30, 30)
                Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = QuickPrintLandscape
                ' The nav bar and any designer toolbar are hidden and the background set to white,
                ' so they do not appear in the captured image. Finally restores them even when
                ' printing throws.
                Me.usrPanelNavBar.Visible = False

                Me.usrPanelNavBar.Visible = False
                If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                Dim Backmeup As Color = Me.BackColor
                Me.BackColor = System.Drawing.Color.White
                ' DoEvents lets the form repaint with these changes before PrintForm captures it.
                Application.DoEvents()
                Try
                    Me.PrintForm1.Print(Me, 0 Or 4)
                Finally
                    If Not ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    Me.usrPanelNavBar.Visible = True
                    Me.BackColor = Backmeup
                End Try
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try

    End Sub
#End Region

    Private Sub usrBtnDesigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick

        OpenDesigner()

    End Sub

    ''' <summary>
    ''' Opens the parent record in its own editor. The parent is found by the entity name in
    ''' ParentEntityName and the GUID text in ParentEntityID. Text that is not a valid GUID makes
    ''' the Guid constructor throw, and the error is logged. A parent that can no longer be found is
    ''' skipped without a message.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) Is Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName",
                                                                              EntityManager).GetValue(EntityBindingSource.Current))
            End If

            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim parentEntityManagerUC As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, ParentEntityName)
            Dim guid As New Guid(ParentEntityID)
            Dim parentEntityItemUC As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(guid, parentEntityManagerUC)

            If Not parentEntityItemUC Is Nothing Then
                CustomSubEntity.SubEntityItemEdit(HostFramework, EntityViewMode, EntityTabMode, parentEntityItemUC, Nothing, parentEntityManagerUC)
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

#Region "   CALCULATE MATH FUNCTIONS"

    ''' <summary>
    ''' Recalculates every active formula for the current item, in ascending OrderID order. Each
    ''' result is written to the item at once, so a later formula that reads an earlier result field
    ''' sees the new value; the order in the table therefore defines the dependency chain. Bound
    ''' controls are refreshed once at the end, and only when some formula reported an update.
    ''' </summary>
    Public Sub CalculateMathFunctions()

        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            End If
            ' A dataset without tables means no formulas are defined for this entity.
            If oDSMathFunctions.Tables.Count = 0 Then
                Exit Sub
            End If

            Dim UpdateMathFieldResultsWereCalculated As Boolean = False ' True = at least one formula was calculated.
            Dim iCurrentCardIndex As Integer
            Dim oDSMathFields As New DataSet
            oDSMathFields.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' An empty filter returns every row, sorted by OrderID.
            Dim drFormulas() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            For iCurrentCardIndex = 0 To drFormulas.Length - 1
                Dim drFormula As DataRow = drFormulas(iCurrentCardIndex)
                If drFormula("Active") = True Then
                    Dim OverRideCheckBoxValue As Boolean = False
                    ' OverRideField names a Boolean field in brackets, such as [SKIPCALC]. When
                    ' that field is True on the current item, the formula is skipped. Text that
                    ' cannot be cut out between brackets leaves the name empty.
                    Dim OverRideField As String = drFormula("OverRideField").ToString
                    Dim OverRideFieldText As String = String.Empty
                    If Not OverRideField Is Nothing Then
                        Try
                            OverRideFieldText = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                        Catch ex As Exception
                        End Try
                    End If
                    Dim cFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(OverRideFieldText, EntityManager)
                    If Not cFieldDescriptor Is Nothing Then
                        Dim testmake As Boolean = False
                        ' CBool of a Nothing value gives False, so an unset override field does
                        ' not skip the formula.
                        If Not testmake Then OverRideCheckBoxValue = CBool(cFieldDescriptor.GetValue(EntityBindingSource.Current))
                    End If
                    If OverRideCheckBoxValue = False Then
                        ' Works on an uppercase copy of the formula. Tokens, table names and field
                        ' names are compared in uppercase, and a lowercase x operator becomes X
                        ' for GetMathResults.
                        Dim txtexpression As String = CStr(drFormula("Formula").ToUpper)
                        Dim isTxtExpressionGood As Boolean = True
                        Dim vStartPoint As Integer = 0
                        ' Each pass replaces the first bracketed token with a value, until no [ is
                        ' left. A token is TABLE.FIELD: the field is the text after the first dot,
                        ' and the table is the text before the last dot. For example, [ORDERS.QTY]
                        ' gives table ORDERS and field QTY.
                        Do While txtexpression.IndexOf("[") <> -1
                            Dim ThisValue As String = String.Empty
                            Dim txtValForSQL As Object = Nothing
                            Dim DTsField As String = String.Empty
                            Try
                                DTsField = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & txtexpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                DTsField = DTsField.Substring(DTsField.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & DTsField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Dim DTsTableName As String = String.Empty
                            Try
                                DTsTableName = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                                Try
                                    DTsTableName = DTsTableName.Substring(0, DTsTableName.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & DTsTableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & DTsTableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim FieldFromFormula As String = String.Empty
                            Try
                                FieldFromFormula = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & FieldFromFormula, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            ' The table name picks the value source. The contact table reads the
                            ' single linked contact. Company and group tokens are not evaluated in
                            ' this overload and spoil the expression. Anything else is a field of
                            ' this entity or of a parent entity.
                            Select Case DTsTableName.ToUpper
                                Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                    Dim cCustomConFDTS As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(DTsField, HostFramework)
                                    If Not cCustomConFDTS Is Nothing Then
                                        Dim ContactList As Act.Framework.Contacts.ContactList = EntityBindingSource.Current.getcontacts(Nothing)
                                        Dim ConCurrent As Act.Framework.Contacts.Contact = Nothing
                                        ' Exactly one linked contact is required. None leaves the
                                        ' value empty, several show a warning, and both end as 0
                                        ' with the expression marked bad.
                                        Select Case ContactList.Count
                                            Case Is = 0
                                            Case Is = 1
                                                If Not cCustomConFDTS.GetValue(ContactList(0)) Is Nothing Then
                                                    ' Non-numeric characters are stripped unless the
                                                    ' preference is exactly FALSE, so a missing
                                                    ' preference also strips.
                                                    If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                        ThisValue = CStr(cCustomConFDTS.GetValue(ContactList(0)))
                                                    Else
                                                        ThisValue = Strings.StripNonNumeric(CStr(cCustomConFDTS.GetValue(ContactList(0))))
                                                    End If
                                                Else
                                                    ' An empty field is replaced by a neutral value:
                                                    ' 12:00:00 PM for date and time types and 0
                                                    ' otherwise. These defaults do not mark the
                                                    ' expression bad.
                                                    Select Case cCustomConFDTS.ACTFieldType
                                                        Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                            ThisValue = "12:00:00 PM"
                                                        Case Else
                                                            ThisValue = "0"
                                                    End Select
                                                End If
                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Select
                                        ' An empty value, for example after StripNonNumeric
                                        ' removed everything, becomes 0 and marks the expression
                                        ' bad. UpdateMathFieldResults then resets the result field
                                        ' instead of storing a number.
                                        If ThisValue = Nothing Or ThisValue = String.Empty Then
                                            ThisValue = "0"
                                            isTxtExpressionGood = False
                                        End If
                                    Else
                                        isTxtExpressionGood = False
                                    End If
                                    ' The token, brackets included, is replaced through
                                    ' usrSubEntityItemEditGallanex.FillFormulaValue, which also
                                    ' receives the formula row.
                                    txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & FieldFromFormula & "]", ThisValue)
                                Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                    ' Company and group tokens are replaced by empty text and the
                                    ' expression is marked bad, so here their formulas only reset
                                    ' the result field. The event-driven overload does read these
                                    ' tables.
                                    isTxtExpressionGood = False
                                    txtexpression = txtexpression.Replace("[" & FieldFromFormula & "]", ThisValue)
                                Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    isTxtExpressionGood = False
                                    txtexpression = txtexpression.Replace("[" & FieldFromFormula & "]", ThisValue)
                                Case Else
                                    Dim isParentEntityField As Boolean = False
                                    Dim cCustomCustomFDTS As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(DTsField, EntityManager)
                                    If cCustomCustomFDTS Is Nothing Then
                                        ' A field not found on this entity is looked up on the
                                        ' entity named by the table name minus its first five
                                        ' characters; for example, XXXXXORDERS gives ORDERS. Its
                                        ' value is then read from ParentEntityItem.
                                        If DTsTableName.Length >= 5 Then
                                            cCustomCustomFDTS = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, DTsField, DTsTableName.Substring(5))
                                            If Not cCustomCustomFDTS Is Nothing Then isParentEntityField = True
                                        End If
                                    End If

                                    If Not cCustomCustomFDTS Is Nothing Then
                                        If isParentEntityField Then
                                            If Not cCustomCustomFDTS.GetValue(ParentEntityItem) Is Nothing Then
                                                ThisValue = CStr(cCustomCustomFDTS.GetValue(ParentEntityItem))
                                            Else
                                                Select Case cCustomCustomFDTS.ACTFieldType
                                                    Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                        ThisValue = "12:00:00 PM"
                                                    Case Else
                                                        ThisValue = "0"
                                                End Select
                                            End If
                                        Else
                                            If Not cCustomCustomFDTS.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                ThisValue = CStr(cCustomCustomFDTS.GetValue(EntityBindingSource.Current))
                                            Else
                                                Select Case cCustomCustomFDTS.ACTFieldType
                                                    Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                        ThisValue = "12:00:00 PM"
                                                    Case Else
                                                        ThisValue = "0"
                                                End Select
                                            End If
                                        End If

                                        If ThisValue = Nothing Or ThisValue = String.Empty Then
                                            ThisValue = "0"
                                            isTxtExpressionGood = False
                                        End If

                                    Else
                                        ' When the field is found nowhere, the lookup on the
                                        ' parent manager does not change the value. The expression
                                        ' is marked bad, and the token is filled with empty text.
                                        If Not ParentEntityManager Is Nothing Then
                                            If DTsTableName.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                cCustomCustomFDTS = CustomSubEntity.GetFieldDescriptorByAlias(DTsField, ParentEntityManager)
                                            End If
                                        End If
                                        isTxtExpressionGood = False
                                    End If
                                    txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & FieldFromFormula & "]", ThisValue)

                            End Select
                        Loop

                        Try
                            Dim objResults As Object = Nothing
                            ' Formulas with bad values are still evaluated. isTxtExpressionGood
                            ' only tells UpdateMathFieldResults to reset the result instead of
                            ' storing it.
                            objResults = GetMathResults(drFormula, txtexpression)
                            If Not objResults Is Nothing Then
                                ' The function call comes first, so it always runs; Or keeps the
                                ' flag True once any formula has reported True.
                                UpdateMathFieldResultsWereCalculated = UpdateMathFieldResults(drFormula, objResults, isTxtExpressionGood) Or UpdateMathFieldResultsWereCalculated
                            End If

                        Catch ex As Exception
                            ' An evaluation error is shown with the formula and the filled-in
                            ' expression, and the loop continues with the next formula.
                            MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & drFormula("Formula").ToString & vbCr & vbCr & "Expression:    " & txtexpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next

            If UpdateMathFieldResultsWereCalculated = True Then
                ' Resetting the item at the current position makes bound controls show the new
                ' results.
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
                UpdateMathFieldResultsWereCalculated = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

    End Sub

    ''' <summary>
    ''' Validated handler attached by BindControl. It takes the edited field's uppercased alias, or
    ''' its name, from the sender. It reruns only active formulas whose uppercase text contains a
    ''' dot followed by that name. The edited field's value is read from the control itself; other
    ''' tokens come from the item, its single linked contact, company or group, or its parent.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim cCustomFD As CustomEntityFieldDescriptor
            Dim ControlName As String = String.Empty
            Dim AlterControlName As String = String.Empty
            ' A sender without an ACTField property is ignored.
            If Not TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then
                ControlName = CStr(TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender))
            Else
                Exit Sub
            End If
            If ControlName Is Nothing Then
                Exit Sub
            End If
            cCustomFD = CustomSubEntity.GetFieldDescriptorByAlias(ControlName, EntityManager)
            If Not cCustomFD Is Nothing Then
                If Not cCustomFD.ALIAS = Nothing Then
                    AlterControlName = cCustomFD.ALIAS.ToUpper
                Else
                    AlterControlName = cCustomFD.Name
                End If
                If oDSMathFunctions Is Nothing Then
                    oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
                End If
                If oDSMathFunctions.Tables.Count = 0 Then
                    Exit Sub
                End If

                Dim UpdateMathFieldResultsWereCalculated As Boolean = False ' True = at least one formula was calculated.
                Dim iCurrentCardIndex As Integer
                Dim oDSMathFields As New DataSet
                oDSMathFields.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                Dim drFormulas() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                For iCurrentCardIndex = 0 To drFormulas.Length - 1
                    Dim drFormula As DataRow = drFormulas(iCurrentCardIndex)
                    If drFormula("Active") = True Then
                        Dim OverRideCheckBoxValue As Boolean = False
                        Dim OverRideField As String = drFormula("OverRideField").ToString
                        Dim OverRideFieldText As String = String.Empty
                        Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        If Not OverRideField Is Nothing Then
                            ' Here an empty override, [], means no override. The override field's
                            ' value is assigned to the Boolean directly.
                            If Not OverRideField = "[]" Then
                                OverRideFieldText = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                                cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(OverRideFieldText, EntityManager)
                                If Not cFieldDescriptor Is Nothing Then
                                    Dim testmake As Boolean = False
                                    If Not testmake Then OverRideCheckBoxValue = cFieldDescriptor.GetValue(EntityBindingSource.Current)
                                End If
                            Else
                                OverRideCheckBoxValue = False
                            End If
                        End If
                        If OverRideCheckBoxValue = False Then
                            Dim txtexpression As String
                            txtexpression = CStr(drFormula("Formula").ToUpper)
                            ' For example, editing QTY reruns [ORDERS.QTY] X [ORDERS.PRICE] but
                            ' not formulas that mention only other fields.
                            If txtexpression.IndexOf("." & AlterControlName) <> -1 Then
                                Dim isTxtExpressionGood As Boolean = True
                                Dim vStartPoint As Integer = 0
                                Do While txtexpression.IndexOf("[") <> -1
                                    Dim ThisValue As String = String.Empty
                                    Dim DTsField As String = String.Empty
                                    DTsField = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                                    DTsField = DTsField.Substring(DTsField.IndexOf(".") + 1)
                                    Dim DTsTableName As String = String.Empty

                                    DTsTableName = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                                    ' The table name here ends at the first dot, while the
                                    ' parameterless overload ends it at the last dot. A token with
                                    ' two dots such as [A.B.C] gives table A here and A.B there.
                                    DTsTableName = DTsTableName.Substring(0, DTsTableName.IndexOf("."))

                                    ' The full token text without brackets, used to find and
                                    ' replace the token in the expression.
                                    Dim LocateDataField As String = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)

                                    Select Case DTsTableName.ToUpper
                                        Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                            Dim cCustomConFDTS As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(DTsField, HostFramework)
                                            If Not cCustomConFDTS Is Nothing Then
                                                Dim ContactList As Act.Framework.Contacts.ContactList = EntityBindingSource.Current.getcontacts(Nothing)
                                                Dim ConCurrent As Act.Framework.Contacts.Contact = Nothing
                                                ' The same single-contact rule as for recalculating
                                                ' all formulas: none or several linked contacts give
                                                ' 0 and a bad expression.
                                                Select Case ContactList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If Not cCustomConFDTS.GetValue(ContactList.Item(0)) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                ThisValue = CStr(cCustomConFDTS.GetValue(ContactList.Item(0)))
                                                            Else
                                                                ThisValue = Strings.StripNonNumeric(CStr(cCustomConFDTS.GetValue(ContactList.Item(0))))
                                                            End If
                                                        Else
                                                            Select Case cCustomConFDTS.ACTFieldType
                                                                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                                    ThisValue = "12:00:00 PM"
                                                                Case Else
                                                                    ThisValue = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                End Select
                                                If ThisValue = Nothing Or ThisValue = String.Empty Then
                                                    ThisValue = "0"
                                                    isTxtExpressionGood = False
                                                End If
                                            Else
                                                isTxtExpressionGood = False
                                            End If
                                            txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & LocateDataField & "]", ThisValue)
                                        Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                            ' Company tokens follow the contact rule: exactly one
                                            ' linked company, with the same stripping and type
                                            ' defaults.
                                            Dim cCustomComFDTS As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(DTsField, HostFramework)
                                            If Not cCustomComFDTS Is Nothing Then
                                                Dim CompanyList As Act.Framework.Companies.CompanyList = EntityBindingSource.Current.getCompanies(Nothing)
                                                Dim ComCurrent As Act.Framework.Companies.Company = Nothing
                                                Select Case CompanyList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If Not cCustomComFDTS.GetValue(CompanyList.Item(0)) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                ThisValue = CStr(cCustomComFDTS.GetValue(CompanyList.Item(0)))
                                                            Else
                                                                ThisValue = Strings.StripNonNumeric(CStr(cCustomComFDTS.GetValue(CompanyList.Item(0))))
                                                            End If
                                                        Else
                                                            Select Case cCustomComFDTS.ACTFieldType
                                                                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                                    ThisValue = "12:00:00 PM"
                                                                Case Else
                                                                    ThisValue = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple companies attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                End Select
                                                If ThisValue = Nothing Or ThisValue = String.Empty Then
                                                    ThisValue = "0"
                                                    isTxtExpressionGood = False
                                                End If
                                            Else
                                                isTxtExpressionGood = False
                                            End If
                                            txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & LocateDataField & "]", ThisValue)
                                        Case Is = ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            ' Group tokens follow the same rule: exactly one
                                            ' linked group.
                                            Dim cCustomGroupFDTS As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(DTsField, HostFramework)
                                            If Not cCustomGroupFDTS Is Nothing Then
                                                Dim GroupList As Act.Framework.Groups.GroupList = EntityBindingSource.Current.getGroups(Nothing)
                                                Dim GroupCurrent As Act.Framework.Contacts.Contact = Nothing
                                                Select Case GroupList.Count
                                                    Case Is = 0
                                                    Case Is = 1
                                                        If Not cCustomGroupFDTS.GetValue(GroupList.Item(0)) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                ThisValue = CStr(cCustomGroupFDTS.GetValue(GroupList.Item(0)))
                                                            Else
                                                                ThisValue = Strings.StripNonNumeric(CStr(cCustomGroupFDTS.GetValue(GroupList.Item(0))))
                                                            End If
                                                        Else
                                                            Select Case cCustomGroupFDTS.ACTFieldType
                                                                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                                    ThisValue = "12:00:00 PM"
                                                                Case Else
                                                                    ThisValue = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple groups attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                End Select
                                                If ThisValue = Nothing Or ThisValue = String.Empty Then
                                                    ThisValue = "0"
                                                    isTxtExpressionGood = False
                                                End If
                                            Else
                                                isTxtExpressionGood = False
                                            End If
                                            txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & LocateDataField & "]", ThisValue)
                                        Case Else
                                            Dim isParentEntityField As Boolean = False
                                            Dim cCustomCustomFDTS As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(DTsField, EntityManager)
                                            If cCustomCustomFDTS Is Nothing Then
                                                ' A field not on this entity is treated as a parent
                                                ' field, looked up on the entity named by the table
                                                ' name minus its first five characters. A table name
                                                ' shorter than five characters throws; the outer
                                                ' catch logs it and the recalculation stops.
                                                cCustomCustomFDTS = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, DTsField, DTsTableName.Substring(5))
                                                isParentEntityField = True
                                            End If
                                            If Not cCustomCustomFDTS Is Nothing Then
                                                ' The token for the field being edited takes its
                                                ' value from the sender, chosen by the sender's
                                                ' ACTPropertyName: DateValue (## when empty), Value,
                                                ' SelectionStart, ValueInteger, or Text for anything
                                                ' else. A control without ACTPropertyName is read
                                                ' through Value.
                                                If ControlName.ToUpper = cCustomCustomFDTS.ALIAS.ToUpper Then
                                                    Dim ParamLocate As String = "value"
                                                    If Not TypeDescriptor.GetProperties(sender).Item("ACTPropertyName") Is Nothing Then ParamLocate = TypeDescriptor.GetProperties(sender).Item("ACTPropertyName").GetValue(sender)
                                                    Select Case ParamLocate.ToUpper
                                                        Case Is = "DATEVALUE"
                                                            ThisValue = sender.datevalue.ToString
                                                            If ThisValue = String.Empty Then ThisValue = "##"
                                                        Case Is = "VALUE"
                                                            If Not sender.value Is Nothing Then
                                                                ThisValue = sender.value
                                                            Else
                                                                ThisValue = "0"
                                                            End If

                                                        Case Is = "SelectionStart".ToUpper
                                                            If Not sender.SelectionStart Is Nothing Then
                                                                ThisValue = CStr(sender.SelectionStart)
                                                            Else
                                                                ThisValue = "##"
                                                            End If

                                                        Case Is = "ValueInteger".ToUpper
                                                            If Not sender.ValueInteger Is Nothing Then
                                                                ThisValue = CStr(sender.ValueInteger)
                                                            Else
                                                                ThisValue = "0"
                                                            End If
                                                        Case Else
                                                            If Not sender.text Is Nothing Then
                                                                ThisValue = sender.text
                                                            Else
                                                                ThisValue = ""
                                                            End If
                                                    End Select
                                                Else
                                                    ' Parent fields are read through GetValueFromParent,
                                                    ' using this item's ParentEntityID. Without that ID,
                                                    ' the type default is used.
                                                    If isParentEntityField Then
                                                        Dim cParentKey As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                                        If Not cParentKey.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                            Dim TXTP As New RichTextBox
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                ThisValue = CStr(CustomSubEntity.GetValueFromParent(HostFramework, DTsField, DTsTableName.Substring(5), cParentKey.GetValue(EntityBindingSource.Current).ToString, ParentEntityItem, TXTP))
                                                            Else
                                                                ThisValue = Strings.StripNonNumeric(CStr(CustomSubEntity.GetValueFromParent(HostFramework, DTsField, DTsTableName.Substring(5), cParentKey.GetValue(EntityBindingSource.Current).ToString, ParentEntityItem, TXTP)))
                                                            End If
                                                        Else
                                                            Select Case cCustomCustomFDTS.ACTFieldType
                                                                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                                    ThisValue = "12:00:00 PM"
                                                                Case Else
                                                                    ThisValue = "0"
                                                            End Select
                                                        End If
                                                    Else
                                                        If Not cCustomCustomFDTS.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                            ' DateTime values skip StripNonNumeric and keep
                                                            ' their text form.
                                                            If cCustomCustomFDTS.GetValue(EntityBindingSource.Current).GetType.FullName = "System.DateTime" Then
                                                                ThisValue = CStr(cCustomCustomFDTS.GetValue(EntityBindingSource.Current))
                                                                If ThisValue Is Nothing Then
                                                                    ThisValue = "12:00:00 PM"
                                                                End If

                                                            Else
                                                                If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                    ThisValue = CStr(cCustomCustomFDTS.GetValue(EntityBindingSource.Current))
                                                                Else
                                                                    ThisValue = Strings.StripNonNumeric(CStr(cCustomCustomFDTS.GetValue(EntityBindingSource.Current)))
                                                                End If
                                                            End If
                                                        Else
                                                            Select Case cCustomCustomFDTS.ACTFieldType
                                                                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                                                                    ThisValue = "12:00:00 PM"
                                                                Case Else
                                                                    ThisValue = "0"
                                                            End Select
                                                        End If
                                                    End If
                                                    ' In this overload an empty value becomes 0 without
                                                    ' marking the expression bad.
                                                    If ThisValue = Nothing Or ThisValue = String.Empty Then
                                                        ThisValue = "0"
                                                    End If
                                                End If
                                            Else
                                                isTxtExpressionGood = False
                                            End If
                                            ' The token is replaced even when its field was not
                                            ' found, so the loop always moves on to the next
                                            ' bracket.
                                            txtexpression = usrSubEntityItemEditGallanex.FillFormulaValue(drFormula, txtexpression, "[" & LocateDataField & "]", ThisValue)
                                    End Select

                                Loop
                                Try
                                    Dim objResults As Object = Nothing
                                    objResults = GetMathResults(drFormula, txtexpression)
                                    If Not objResults Is Nothing Then
                                        UpdateMathFieldResultsWereCalculated = UpdateMathFieldResults(drFormula, objResults, isTxtExpressionGood) Or UpdateMathFieldResultsWereCalculated
                                    End If

                                Catch ex As Exception
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & drFormula("Formula").ToString & vbCr & vbCr & "Expression:    " & txtexpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            End If
                        End If
                    End If
                Next
                If UpdateMathFieldResultsWereCalculated = True Then
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
                    UpdateMathFieldResultsWereCalculated = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

    End Sub
    ''' <summary>
    ''' Writes one formula result into the field named in brackets in ResultField, converted to that
    ''' field's type. When the expression was bad or the result is empty, the field is reset
    ''' instead: Nothing for text and date types, 0 for numbers, False for Boolean. A value is
    ''' written only when it differs from the stored one. Returns False for an unknown field, a
    ''' Calculated or Unknown type, or a conversion error shown to the user, and True otherwise,
    ''' even when nothing changed.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As System.Data.DataRow _
        , ByVal objResults As Object _
        , ByVal isTxtExpressionGood As Boolean _
        ) As Boolean
        Try
            Dim cCustomFD As CustomEntityFieldDescriptor
            Dim ControlName As String = cRow("ResultField")
            ' [TOTAL] gives TOTAL, which is looked up by alias on this entity only.
            ControlName = ControlName.Substring(ControlName.IndexOf("[") + 1, ControlName.IndexOf("]") - ControlName.IndexOf("[") - 1)
            cCustomFD = CustomSubEntity.GetFieldDescriptorByAlias(ControlName, EntityManager)
            If cCustomFD Is Nothing Then Return False

            ' Infinity and NaN results, compared case-insensitively, are stored as 0.
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then
                objResults = "0"
            End If
            If objResults.ToString.ToUpper = "NaN".ToUpper Then
                objResults = "0"
            End If

            Select Case cCustomFD.ACTFieldType
                Case ACTFieldType.acFldChar, ACTFieldType.acFldMemo, ACTFieldType.acFldHyperlink, ACTFieldType.acFldTextBlob,
                    ACTFieldType.acFldPicture, ACTFieldType.acFldOLE, ACTFieldType.acFldPhone, ACTFieldType.acFldEmail
                    Try
                        ' Text-type fields store the result text unchanged.
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As String = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                NewResult = objResults.ToString
                            Else
                                NewResult = DirectCast(objResults, String)
                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                              "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case ACTFieldType.acFldDate, ACTFieldType.acFldTime, ACTFieldType.acFldTimeStamp, ACTFieldType.acFldForeignKey
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As New Date
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text results are parsed as dates with the current culture's
                                ' format.
                                NewResult = Convert.ToDateTime(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.DateTime" Then
                                    NewResult = DirectCast(objResults, Date)
                                Else
                                    NewResult = Convert.ToDateTime(objResults.ToString)
                                End If

                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, Nothing)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                              "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case ACTFieldType.acFldDecimal '8
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As New Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                NewResult = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    NewResult = DirectCast(objResults, Decimal)
                                Else
                                    NewResult = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                                ' Decimal fields are read back after writing, and a message
                                ' appears if the stored value still differs.
                                If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                    MessageBox.Show("Value was not updated in field: " & cCustomFD.DisplayName, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, 0D)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                               "SetValue Type :      Value.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case ACTFieldType.acFldNumber  '9
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As New Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                NewResult = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    NewResult = DirectCast(objResults, Decimal)
                                Else

                                    NewResult = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, 0D)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:      " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                              "SetValue Type :      objResults.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case ACTFieldType.acFldInteger  '7
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As Integer = 0
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text results are rounded to the nearest integer with
                                ' Math.Round's default to-even rule: 2.5 gives 2, 3.5 gives 4, and
                                ' 2.6 gives 3.
                                NewResult = Convert.ToInt32(Math.Round(Convert.ToDecimal(objResults.ToString())).ToString())
                            Else
                                If objResults.GetType.ToString = "System.Integer" Then
                                    NewResult = DirectCast(objResults, Integer)
                                Else
                                    ' Other non-text results are cut at the first dot instead of
                                    ' rounded; 7.9 gives 7.
                                    If objResults.ToString.IndexOf(".") <> -1 Then
                                        NewResult = objResults.ToString.Substring(0, objResults.ToString.IndexOf("."))
                                    Else
                                        NewResult = Convert.ToInt32(objResults.ToString())
                                    End If
                                End If
                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, 0)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:       " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                               "SetValue Type :      Value.ToInt32 = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case ACTFieldType.acFldBoolean  '0
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim NewResult As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' Boolean text must be True or False, in any case. Other text such
                                ' as 1 fails the conversion and shows the error message.
                                NewResult = Convert.ToBoolean(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Boolean" Then
                                    NewResult = DirectCast(objResults, Boolean)

                                Else
                                    NewResult = Convert.ToBoolean(objResults.ToString)
                                End If
                            End If
                            If cCustomFD.GetValue(EntityBindingSource.Current) <> NewResult Then
                                cCustomFD.SetValue(EntityBindingSource.Current, NewResult)
                            End If
                        Else
                            cCustomFD.SetValue(EntityBindingSource.Current, False)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & _
                                        "ACT Field Alias:     " & IIf(Not cCustomFD.ALIAS = Nothing, cCustomFD.ALIAS, cCustomFD.ColumnName) & vbCr & _
                                        "ACT Field Type:       " & cCustomFD.ACTFieldType.ToString & vbCr & _
                                        "SQL Field Name:      " & cCustomFD.Name & vbCr & vbCr & _
                               "SetValue Type :      Value.ToBoolean = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End Try
                ' Calculated fields cannot receive results. The user is told, and False is
                ' returned.
                Case ACTFieldType.acFldCalculated
                    MessageBox.Show("Error in formula." & vbCr & vbCr & _
                                    "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case ACTFieldType.acFldUnknown
                    Return False
            End Select

        Catch ex As Exception
            LogError.Write(ex, "UpdateMathFieldResults")
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Evaluates a filled-in expression. Rows whose Dynamic column is True are run as code by the
    ''' dynamic compiler with this form. A DBNull or False Dynamic uses MathParser instead. Errors
    ''' are logged and give Nothing, which makes the caller skip the result field.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As System.Data.DataRow, ByVal txtexpression As String) As Object
        Try
            Dim objResult As Object = Nothing
            Dim isCode As Boolean = Nothing
            ' A DBNull Dynamic leaves isCode False, so rows without that column value use
            ' MathParser.
            If Not cRow("Dynamic") Is System.DBNull.Value Then isCode = CBool(cRow("Dynamic"))
            If isCode Then
                objResult = Compiler.CompileAndRunCode(txtexpression, FindForm)
            Else
                Dim GetResultsFromFormula As New MathParser()
                ' Every X becomes the multiplication sign, so 3 X 4.5 becomes 3 * 4.5. Any X
                ' inside substituted text values changes too.
                txtexpression = txtexpression.Replace("X", "*")
                GetResultsFromFormula.Expression = txtexpression
                GetResultsFromFormula.OptimizationOn = True
                ' The parser's value is returned as text in the current culture's number format;
                ' for example, 3 * 4.5 gives 13.5.
                objResult = GetResultsFromFormula.Value.ToString()
            End If
            Return objResult
        Catch ex As Exception
            LogError.Write(ex, "GetMathResults")
        End Try
        Return Nothing
    End Function
#End Region

End Class
