' Hosts an edit form for one custom sub-entity record inside a user control. A layout file
' describes the form's controls. They are built into this control, tied to a shared BindingSource
' and to the host framework, and torn down again when another layout is chosen. The constructor
' stores the hosts, managers, binding source and preferences, makes sure a layout file is
' available, and finally calls PopulateControls, which builds the layout, binds it and connects
' the navigation bar and layout drop-down it finds. Edits reach the record through bindings that
' write on validation, with Validated handlers rerunning math formulas. SaveChanges raises
' BeforeSave, calls Update and raises Save, in that order. Every notification leaves through
' Shared events, so subscribers hear from all instances.
Option Explicit On

Imports System.Drawing.Printing
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities

Public Class usrSubEntityItemEditGallanex
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handler shape for record-level events. The sender is the record, the editor or the edited
    ''' control, and the args carry the current item, parent item, entity name, manager and binding
    ''' source.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' The events are Shared: a handler added once receives them from every instance of this
    ''' control, so it must use the sender or the args, not a captured instance, to tell which
    ''' editor raised them.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event LayoutChangedByUser As CustomSubEntityUIEventHandler

    Dim _HostFramework As ActFramework
    Dim _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Per-entity view preferences. Layout names picked in either drop-down are resolved against
    ''' its shared folder. The constructor creates one when none is passed.
    ''' </summary>
    Private Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Network-wide preferences: shared layout folder, formula colours, the math formula table and
    ''' the quick-print setting. The constructor defaults it when none is passed.
    ''' </summary>
    Private PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' One tooltip instance is reused for every hovered control; see Tooltip_MouseHover.
    ''' </summary>
    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip()

#Region "Spell Check"
    ''' <summary>
    ''' Dictionary folder below the host's startup path, fixed when the instance is created.
    ''' </summary>
    Dim DictionaryPath As String = Application.StartupPath + "\Plugins\Gallanex Computing\Dictionaries\"
    Protected WithEvents SpellChecker1 As New DevExpress.XtraSpellChecker.SpellChecker()

    Protected WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Protected SpellOptions1 As New DevExpress.XtraSpellChecker.OptionsSpelling()
#End Region

    ''' <summary>
    ''' Both fields point at controls found inside the loaded layout, not created here. Their
    ''' Handles clauses below fire only while these fields refer to the instances currently in
    ''' Controls.
    ''' </summary>
    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    Private WithEvents usrLayoutDropdown As usrLayoutDropdownImpact

    ''' <summary>
    ''' These default to Read_Only and OneVertical until the constructor sets them. They are handed
    ''' on unchanged to the print dialog, the new-item defaults and the parent editor.
    ''' </summary>
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Read_Only
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.OneVertical
    ''' <summary>
    ''' Manager, descriptor and parent manager/item are set in the constructor and injected into
    ''' every bound control that exposes properties of the same names.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTParentEntity As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity = GallanexEnumorators.ParentEntity.None
    Private _NeedToRefreshList As Boolean = False
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Guard for SetBinding: True once the current layout's controls have been bound, reset by
    ''' ReplaceLayoutControls before a new layout is built.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    ''' <summary>
    ''' WithEvents so that the binding source's CurrentItemChanged and error events reach this
    ''' class. The same instance is shared with the bound controls and the error provider.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    ''' <summary>
    ''' Shared, so one value is seen by every instance through the Activity property.
    ''' </summary>
    Friend Shared _Activity As Activity
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Math formula table for this entity. It is loaded lazily from PreferencesNetwork on first
    ''' need and reloaded after the designer closes. Tables(0) is read row by row through its
    ''' Active, ActiveFieldChanged, Formula and ResultField columns.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Path of the layout in use. The constructor and SetCurrentLayoutFileName store a path only
    ''' once CurrentLayoutFileExists has found or produced the file. ReplaceLayoutControls stores it
    ''' unconditionally.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

    ''' <summary>
    ''' Selects which formula pass CalculateMathFunctions runs: the changed-field pass, the
    ''' form-open or form-close pass, or every row of the formula table.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

#Region " Properties "

    Private _SplitContainerViewMode As GallanexEnumorators.SplitterMode = GallanexEnumorators.SplitterMode.Main

    ''' <summary>
    ''' Setting Child1 or Child2 makes the bound controls re-read the current record through
    ''' RefreshUI, but only once a binding source exists. Main only stores the value.
    ''' </summary>
    Public Property SplitContainerViewMode() As GallanexEnumorators.SplitterMode
        Get
            Return _SplitContainerViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.SplitterMode)
            _SplitContainerViewMode = value
            If value = GallanexEnumorators.SplitterMode.Child1 _
            Or value = GallanexEnumorators.SplitterMode.Child2 Then
                If Not EntityBindingSource Is Nothing Then
                    Me.RefreshUI()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stores the mode. It is read later when dialogs are opened and when new items get their
    ''' default values.
    ''' </summary>
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return Me._EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            Me._EntityViewMode = Value
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return Me._EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            Me._EntityTabMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared across every instance of this control.
    ''' </summary>
    Public Shared Property Activity() As Activity
        Get
            Return _Activity
        End Get
        Set(ByVal cValue As Activity)
            _Activity = cValue
        End Set
    End Property

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal Value As Boolean)
            _RememberLastPosition = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the private EntityName, this has no fallback to ACTParentEntity, so it needs an
    ''' entity manager to have been passed in.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Gallanex.Common.Utilities.Strings.ProperCase(EntityManager.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Replaces the network preferences after construction. A formula table already loaded through
    ''' the old preferences stays in use until OpenDesigner reloads it.
    ''' </summary>
    Public Sub SetPreferencesNetwork(ByVal PreferencesNetwork As Preferences_Impact)
        Me.PreferencesNetwork = PreferencesNetwork
    End Sub

    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Friend Property HostApplication() As Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As Act.UI.ActApplication)
            _HostApplication = Value
        End Set
    End Property

    Friend Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            _HostFramework = Value
        End Set
    End Property

    ''' <summary>
    ''' The argument serves only as the sender of CustomSubEntityIsDirty, and the getter does not
    ''' use it. Setting True raises the event on every assignment; setting False raises nothing.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            If value = True Then
                ' The args describe the editor's current record, whatever object was passed as
                ' sender.
                RaiseEvent CustomSubEntityIsDirty(cObject, New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
            End If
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
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = Value
        End Set
    End Property

    ''' <summary>
    ''' With a manager, this is the proper-cased managed entity name. Without one, it is the name of
    ''' the ACTParentEntity value stored by the constructor. Layout file names, preference lookups
    ''' and every event's args depend on it.
    ''' </summary>
    Private ReadOnly Property EntityName() As String
        Get
            If Not EntityManager Is Nothing Then
                Return Gallanex.Common.Utilities.Strings.ProperCase(EntityManager.ManagedEntity.Name)
            Else
                Return ACTParentEntity.ToString
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property

    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _ParentEntityItem = Value
        End Set
    End Property
    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = Value
        End Set
    End Property

    Private Property ACTParentEntity() As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity
        Get
            Return _ACTParentEntity
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity)
            _ACTParentEntity = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Keeps the old path when the new file can neither be found nor produced. The controls are not
    ''' rebuilt here, so the name takes effect on the next PopulateControls.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' Looks for the layout at the given path first. Failing that, it copies the shared base layout
    ''' "&lt;shared folder&gt;&lt;entity name&gt;.dly" to that path, and as a last resort lets a
    ''' designer shell create it. For entity "Widget" and shared folder "S\", a missing path is
    ''' filled from "S\Widget.dly". Errors are logged. Each return reports whether the file exists
    ''' at that moment, so a copy that succeeded before a later error still counts.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Dim s2 As String
        Try
            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            Else
                s2 = PreferencesNetwork.PreferenceFolderShared & EntityName & ".dly"
                ' See if the base layout is in the preferences folder.
                If Not System.IO.File.Exists(CurrentLayoutFileName) And System.IO.File.Exists(s2) Then
                    'Base file is in the preferences folder. Copy the file into
                    ' the user's temporary prefences folder.
                    System.IO.File.Copy(s2, CurrentLayoutFileName)
                End If
            End If
            ' A designer shell is constructed for the path and disposed without being shown. Only
            ' the File.Exists check that follows tells whether the file is now there.
            If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                Dim sdf As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, ACTData.ACTTableName.TBL_CUSTOM, EntityName _
                                                                , HostApplication, HostFramework, _
                                                                CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
                sdf.Dispose()
            End If
            If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                Return False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return System.IO.File.Exists(CurrentLayoutFileName)
    End Function


    ''' <summary>
    ''' Hooks the hover tooltip onto each added control and, recursively, onto every child it
    ''' already holds. Passing each child through OnControlAdded also raises this control's
    ''' ControlAdded event for it. Children added to a nested control later are not hooked.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            For Each c As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(c))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' Tooltip text and header are read through late binding, so any control exposing "tooltip" or
    ''' "actfield" works. Text comes from the control, else its parent, else its grandparent, moving
    ''' on only when a read throws. The header works the same way with actfield. Every failure is
    ''' swallowed, and the tip stays 5000 ms at the cursor.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim tipSettings As New Janus.Windows.Common.SuperTipSettings

            Try
                tipSettings.Text = CStr(sender.tooltip)
            Catch ex As Exception
                Try
                    tipSettings.Text = CStr(sender.parent.tooltip)
                Catch ex2 As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                            tipSettings.Text = CStr(sender.parent.parent.tooltip)
                        End If
                    Catch
                    End Try
                End Try
            End Try

            Try

                tipSettings.HeaderText = CStr(sender.actfield)
                ' An actfield that reads as empty falls back to the control's own name, not to the
                ' parent's actfield; the parent is tried only when reading actfield throws.
                If tipSettings.HeaderText = String.Empty Then
                    Try
                        tipSettings.HeaderText = CStr(sender.name)
                    Catch ex4 As Exception

                    End Try
                End If
            Catch ex3 As Exception
                Try
                    tipSettings.HeaderText = CStr(sender.parent.actfield)
                Catch
                    Try
                        tipSettings.HeaderText = CStr(sender.parent.parent.actfield)
                    Catch
                    End Try
                End Try
            End Try

            ' Without tooltip text nothing is shown, even when a header was found.
            If tipSettings.Text <> String.Empty Then
                tipSettings.WordWrap = True
                tipSettings.ToolTipStyle = CType(1, Janus.Windows.Common.ToolTipStyle)
                janusSuperTip1.Show(tipSettings, Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Designer-time constructor: it builds the child controls but leaves hosts, binding source,
    ''' preferences and layout unset.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every dependency is stored before any lookup. EntityName depends on the manager or on
    ''' ACTParentEntity, and the descriptor, the preferences and the layout check all read
    ''' EntityName. A setup failure is rethrown to the caller and no layout is built; otherwise
    ''' PopulateControls runs last.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, _
                   ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cBindingSource As BindingSource, _
                   ByVal cSubEntityItem As CustomSubEntityGallanex, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, _
                   ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal CurrentLayoutFileName As String, _
                   ByVal ACTParentEntity As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.EntityBindingSource = cBindingSource
            ' ACTParentEntity is recorded only when no manager is given, because EntityName
            ' prefers the manager's name.
            If Not cEntityManager Is Nothing Then
                Me.EntityManager = cEntityManager
                ' The descriptor is looked up by EntityName, which now reads the manager just
                ' assigned.
                Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            Else
                Me.ACTParentEntity = ACTParentEntity
            End If
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences

            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode

            ' The error provider follows the same data source and member as the binding source and
            ' blinks constantly. BindControl clears each control's error as it binds it.
            If (Not Me.EntityBindingSource Is Nothing) Then
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            Dim WorkingDirectory As String = GallanexEnumorators.GetPreferencePath() + "\" + GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\"
            Dim NetworkFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            ' Default network preferences use a per-user toolkit folder under the preference path
            ' together with the workgroup folder of the current database.
            If PreferencesNetwork Is Nothing Then Me.PreferencesNetwork = New Preferences_Impact(WorkingDirectory, NetworkFolder, HostFramework.CurrentDatabase)
            ' A shared folder that does not exist is replaced by the workgroup folder plus
            ' "\Gallanex\Toolkit\".
            If Not IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) Then
                Me.PreferencesNetwork.PreferenceFolderShared = NetworkFolder + "\Gallanex\Toolkit\"
            End If
            ' The entity preferences are created from the network preferences' SharedPreferences,
            ' so the network object has to exist first.
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(WorkingDirectory, NetworkFolder, Me.HostFramework.CurrentDatabase, EntityName, Me.PreferencesNetwork.SharedPreferences, String.Empty)

            ' The layout check uses PreferencesNetwork, HostApplication and HostFramework, so it
            ' comes after they are assigned and the preferences and their shared folder defaulted.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If
        Catch ex As Exception
            Throw
        End Try

        ' An unavailable layout makes PopulateControls show a message instead of throwing, so
        ' construction still completes.
        Me.PopulateControls()

    End Sub

    ''' <summary>
    ''' A missing file is logged and the current layout stays. Unlike the parameterless overload, no
    ''' message is shown. Otherwise the old controls are unbound and disposed and the new layout is
    ''' bound.
    ''' </summary>
    Public Sub PopulateControls(ByVal CurrentLayoutFileName As String)
        Try
            If Not CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Throw New Exception("File is missing: " & CurrentLayoutFileName)
            End If
            ReplaceLayoutControls(CurrentLayoutFileName)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls " & CurrentLayoutFileName)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the layout's name, unbinds and disposes the current controls and builds the layout's.
    ''' The name is stored first, so it stays the new file even if the build fails.
    ''' </summary>
    Private Sub ReplaceLayoutControls(ByVal LayoutFileNameAndPath As String)
        Me.CurrentLayoutFileName = LayoutFileNameAndPath
        UnBindControls()
        ' The loop runs from the end backwards because disposing a child removes it from Controls,
        ' which would shift the later indexes in a forward loop.
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            Me.Controls(i).Dispose()
        Next
        Me.Controls.Clear()
        BindingsControlsCompleted = False
        ' PopulateControls re-checks the stored name and binds again, since the guard was just
        ' reset. It also reassigns the WithEvents nav bar and drop-down fields, which moves the
        ' Handles wiring onto the new instances.
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Builds the layout's controls into this control with FormLayoutSync and binds them when a
    ''' binding source exists. It then finds the drop-down and nav bar among the top-level controls
    ''' and refreshes them. A missing layout gives a message box; other errors are logged.
    ''' </summary>
    Friend Sub PopulateControls()
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Dim tFormLayoutSync As New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                tFormLayoutSync = Nothing
                ' SetBinding does nothing once its guard is set. Calling this method again without
                ' ReplaceLayoutControls therefore leaves newly built controls unbound.
                If Not EntityBindingSource Is Nothing Then
                    Me.SetBinding()
                End If
                ' Assigning the WithEvents fields rewires every Handles clause to these instances.
                ' A Nothing result leaves the toolbar handlers without a source.
                Me.usrLayoutDropdown = CType(Me.FindusrLayoutDropdown, usrLayoutDropdownImpact)
                Me.usrPanelNavBar = CType(Me.FindNavBar, usrPanelNavBarV2)
                Me.UpdateNavBar()
            Else
                MessageBox.Show("File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    Public Sub NavBarRemove()
        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try


    End Sub

    ''' <summary>
    ''' Returns the first top-level usrPanelNavBarV2. Failing that, an older usrPanelNavBar is
    ''' hidden, and a new V2 bar docked at the top is added and returned. Returning right after Add
    ''' means the loop never continues over the changed collection. Nested bars are not searched,
    ''' and with neither type present the result is Nothing.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            For Each CurrentControl As Control In Me.Controls
                If TypeOf (CurrentControl) Is usrPanelNavBarV2 Then
                    Return CurrentControl
                End If
            Next
            For Each CurrentControl As Control In Me.Controls
                If TypeOf (CurrentControl) Is usrPanelNavBar Then
                    CurrentControl.Visible = False
                    Dim x As Control = New usrPanelNavBarV2
                    x.Dock = DockStyle.Top
                    Me.Controls.Add(x)
                    Return x

                End If
            Next
        Catch ex As Exception
            Throw New Classes.ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Only top-level controls are searched. The first usrLayoutDropdownImpact found is returned,
    ''' else Nothing.
    ''' </summary>
    Private Function FindusrLayoutDropdown() As Control
        Try
            For Each CurrentControl As Control In Me.Controls
                If TypeOf (CurrentControl) Is usrLayoutDropdownImpact Then
                    Return CurrentControl
                End If
            Next
        Catch ex As Exception
            Throw New Classes.ExceptionCustom.ACTCustomException("FindusrLayoutDropdown: " & ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the top-level controls, and UnBindControl recurses into their children. Errors on one
    ''' branch are logged inside UnBindControl, so the loop goes on with the next control.
    ''' </summary>
    Public Sub UnBindControls()

        Try

            For Each CurrentControl As Control In Me.Controls
                UnBindControl(CurrentControl)
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' The guard is set before binding starts. A failure part way through therefore still counts as
    ''' bound, and a second call will not retry until ReplaceLayoutControls resets it.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted = True Then Exit Sub
            BindingsControlsCompleted = True

            For Each CurrentControl As Control In Me.Controls
                BindControl(CurrentControl)
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetBinding")
        End Try
    End Sub
    
    ''' <summary>
    ''' Injects this editor's context into any control whose properties, found through
    ''' TypeDescriptor, carry these names. It then wires controls tagged with ACTField: validation
    ''' events, math handlers and colours, enabled state and a data binding. The recursion into
    ''' children sits inside the Try, so an error on a control skips its children, while a child's
    ''' own error stays within its own call.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            Me.errorProvider1.SetError(cControl, "")
            ' Set reference to the framework. 
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Me.EntityManager)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)
            End If

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim strField As String = String.Empty
                strField = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If strField <> String.Empty Then

                    ' Text boxes are taken off the spell checker's ignore list; a failure there is
                    ' ignored.
                    If TypeOf (cControl) Is CustomControls.TextBoxGallanex Then
                        Try
                            CType(SpellChecker1, DevExpress.XtraSpellChecker.ISpellChecker).UnregisterIgnoreList(cControl)
                        Catch ex As Exception
                        End Try
                    End If

                    ' Each BindControl call adds these handlers again, which is why SetBinding
                    ' refuses a second pass over the same controls.
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    AddHandler cControl.Validating, AddressOf cControl_Validating

                    ' A type of 1 marks a formula input and 0 a formula result. Both recalculate
                    ' on Validated and get the preference colour only while their back colour is
                    ' still white, so colours set in the designer stay. -1, and the -9 and -8
                    ' codes for inactive formulas, add no handler and no colour.
                    Select Case Me.FieldCalculationType(strField)
                        Case 1
                            ' AddressOf resolves to the (sender, e) overload of
                            ' CalculateMathFunctions, the only one matching the Validated
                            ' signature.
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select

                    ' ACTBindable is read as text and converted with CBool, so a missing property
                    ' means False. A value CBool cannot convert throws, is logged by the generic
                    ' catch, and skips this control and its children.
                    Dim strBindable As String = CStr(False)
                    If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                        strBindable = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
                    End If

                    ' The bound property defaults to Text. ACTPropertyName overrides it, and an
                    ' empty override prevents binding below.
                    Dim strPropertyName As String = "Text"
                    If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then
                        strPropertyName = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
                    End If

                    ' These user-name fields are never bound, whatever ACTBindable says, though a
                    ' read-only one is still disabled.
                    If strField.ToUpper = "CREATEUSERNAME" _
                    Or strField.ToUpper = "EDITUSERNAME" _
                    Or strField.ToUpper = "MANAGERUSERNAME" Then
                        strBindable = CStr(False)
                    End If

                    Dim blnFieldExists As Boolean = False
                    Dim blnFieldIsReadOnly As Boolean = False
                    ' Fields are found by alias only. A field unknown to the entity leaves the
                    ' control unbound and, if it is marked bindable, explicitly enabled.
                    Dim cfd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strField, Me.EntityManager)
                    If Not cfd Is Nothing Then
                        blnFieldExists = True
                        blnFieldIsReadOnly = cfd.IsReadOnly
                    End If

                    If blnFieldExists = True Then
                        If blnFieldIsReadOnly = True Then
                            cControl.Enabled = False
                        End If
                    Else
                        If CBool(strBindable) Then cControl.Enabled = True
                    End If

                    ' Binding needs all three: bindable, a property name and a known field. Values
                    ' are written back on validation, with formatting off. A control that already
                    ' has any binding keeps it and gets no new one.
                    If CBool(strBindable) = True And strPropertyName <> String.Empty And blnFieldExists = True Then
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New System.Windows.Forms.Binding(strPropertyName, Me.EntityBindingSource, strField, False, DataSourceUpdateMode.OnValidation))
                        End If
                    End If
                End If
            End If
            If cControl.HasChildren Then
                For Each CurrentControl As Control In cControl.Controls
                    BindControl(CurrentControl)
                Next
            End If
        Catch exMutableEntityMetaDataArgumentException As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' The metadata exception is answered by clearing ReadOnly through late binding, which
            ' only works on controls exposing that property. Children are not visited in this
            ' case.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetBinding")
        End Try
    End Sub


    ''' <summary>
    ''' Reverses BindControl. It sets each injected property to Nothing, removes the Validated and
    ''' math handlers, hides controls whose field exists, disables read-only fields and unknown
    ''' bindable ones, and clears data bindings, recursing into children.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            'UnRegister the current intances of Impact Hosts on the controls.
            'This will prevent the use of dangling references of framework
            'objects on controls after a package reload.

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)
            End If

            Dim strField As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                strField = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
                If Not strField = String.Empty Then

                    Dim strField2 As Boolean = False
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated

                    ' The calculation type is looked up again so the matching math handler can be
                    ' removed. RemoveHandler for a delegate that was never added does nothing.
                    Select Case Me.FieldCalculationType(CStr(strField))
                        Case 1
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then
                                cControl.BackColor = Me.PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        Case -1
                    End Select

                End If
            End If

            Dim strBindable As String = CStr(False)
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                strBindable = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
            End If

            Dim strPropertyName As String = "Text"
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then
                strPropertyName = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
            End If

            If Not strField Is Nothing Then
                If strField.ToString.ToUpper = "CREATEUSERNAME" _
                Or strField.ToString.ToUpper = "EDITUSERNAME" _
                Or strField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    strBindable = CStr(False)
                End If
            End If

            If Not strField Is Nothing Then
                Dim cfd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strField, Me.EntityManager)
                If Not cfd Is Nothing Then
                    cControl.Visible = False
                    If cfd.IsReadOnly = True Then cControl.Enabled = False
                Else
                    If strField <> String.Empty Then
                        If CBool(strBindable) Then cControl.Enabled = False
                    End If
                End If

                ' Clearing the bindings drops the link between the control and EntityBindingSource
                ' before the controls are disposed.
                If cControl.DataBindings.Count > 0 Then cControl.DataBindings.Clear()
            End If

            If cControl.HasChildren Then
                For Each CurrentControl As Control In cControl.Controls
                    UnBindControl(CurrentControl)
                Next
            End If
        Catch exMutableEntityMetaDataArgumentException As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UnBindControl")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Classifies a field against the formula table. It returns 1 if an active, on-change formula
    ''' uses the field (its alias, display name or column name appears after a "." in Formula) and 0
    ''' if such a formula writes it (the name appears in ResultField). Rows are scanned in order and
    ''' each match overwrites Value, so the last matching row decides, and within a row a result
    ''' match beats an input match. Unknown fields give -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Try
            If Me.oDSMathFunctions Is Nothing Then
                Me.oDSMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            End If
            Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, Me.EntityManager)
            If Not fd Is Nothing Then
                Dim dfdf As DataRow
                Dim Value As Integer = -1
                For Each dfdf In oDSMathFunctions.Tables(0).Rows
                    ' Example: an active on-change row with Formula "x.PRICE*x.QTY" and
                    ' ResultField "TOTAL". For display name "Qty" the text ".QTY" is found, giving
                    ' 1, while a field named "Total" gives 0. Matching is by substring, so a name
                    ' contained in a longer name also matches.
                    If (dfdf.Item("Active") = True And dfdf.Item("ActiveFieldChanged") = True) Then
                        ' With no alias, only the display and column names are tried.
                        If CStr(fd.Alias) = Nothing Then
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then Value = 1
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then Value = 1
                            If dfdf.Item("resultfield").toupper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then Value = 0
                            If dfdf.Item("ResultField").ToUpper.indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then Value = 0
                        Else
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.Alias.ToUpper.Trim) <> -1 Then Value = 1
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then Value = 1
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then Value = 1
                            If dfdf.Item("ResultField").ToUpper.indexof(fd.Alias.ToUpper.Trim) <> -1 Then Value = 0
                            If dfdf.Item("ResultField").ToUpper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then Value = 0
                            If dfdf.Item("ResultField").ToUpper.indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then Value = 0
                        End If
                    Else
                        ' Rows that are not both Active and ActiveFieldChanged only mark a field
                        ' nobody has classified yet, and look at the display name alone. A later
                        ' active row can still overwrite -9 or -8.
                        If Value = -1 Then
                            If dfdf.Item("Formula").ToUpper.indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then Value = -9
                            If dfdf.Item("ResultField").ToUpper.indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then Value = -8
                        End If
                    End If
                Next
                Return Value
            Else
                Return -1
            End If
        Catch
            ' Any failure reports -1, so the control gets no math handler and no formula colour.
            FieldCalculationType = -1
        End Try
    End Function

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim rt As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim rt As String = "D"
    End Sub

    ''' <summary>
    ''' Raised on every change of the current item or of its values, with the current record as
    ''' sender. The control hides itself when the list is empty and shows again once it has items.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Try
            RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
            If _EntityBindingSource.Count = 0 Then
                Me.Visible = False
            Else
                Me.Visible = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Subscribers get new args rather than the CancelEventArgs of Validating, so they cannot
    ''' cancel the control's validation through them.
    ''' </summary>
    Public Sub cControl_Validating(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CurrentFieldValidating(sender, New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
    End Sub

    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CurrentFieldValidating(sender, New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Leaving the control pushes pending edits through validation and then saves. The save checks
    ''' and message boxes of SaveChanges can therefore appear on a simple focus change.
    ''' </summary>
    Private Sub Me_Leave() Handles MyBase.Leave
        Try
            Me.Validate()
            Me.ValidateChildren()
            SaveChanges()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ValidateChildren")
        End Try

    End Sub

    ''' <summary>
    ''' Public entry to the private save. The flag plays no part, so both overloads give the same
    ''' result.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Returns True only after Update has run and Save has been raised. It returns False when there
    ''' is no current record, when no contact, company, group or opportunity is attached, when
    ''' validation fails, or when a BeforeSave handler cancels. Errors are logged, and out-of-memory
    ''' gets its own message; both also return False.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try

            ' With no current record nothing is saved and no message is shown.
            If EntityBindingSource.Current Is Nothing Then Return False

            Dim needtopostsave As Boolean = False

            ' The attachment calls are late-bound on Current. The record passes when any one of
            ' the four lookups returns something other than Nothing.
            If EntityBindingSource.Current.GetContacts(1) Is Nothing _
                And EntityBindingSource.Current.GetCompanies(1) Is Nothing _
                And EntityBindingSource.Current.GetGroups(1) Is Nothing _
                And EntityBindingSource.Current.GetOpportunities() Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Validate checks the control losing focus, which writes its OnValidation binding into
            ' the record before the events and Update run.
            If Validate() Then
                ' The same args object goes to BeforeSave and to Save. A handler that sets Cancel
                ' in BeforeSave stops the Update, and Save handlers see whatever BeforeSave
                ' handlers left in it.
                Dim args As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, args)
                If args.Cancel = False Then
                    EntityBindingSource.Current.Update()
                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, args)
                    ' The dirty flag is cleared only after Save is raised, and clearing it raises
                    ' nothing.
                    Me.isDirty(EntityBindingSource.Current) = False
                    Return True
                Else
                    ' A cancelled save marks the editor dirty, which raises CustomSubEntityIsDirty
                    ' with the record as sender.
                    Me.isDirty(EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Puts the message on the control of every binding in the manager whose member name equals the
    ''' given property name exactly. Bindings on other members keep their errors.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, _
    ByVal pErrorProvider As ErrorProvider, _
    ByVal pstrDataSourcePropertyName As String, _
    ByVal pstrErrorMessage As String)
        Dim objBinding As Binding
        Try
            ' Given a BindingManagerBase, then loop through each binding object
            ' and attach the error information to each control associated with each binding.
            For Each objBinding In pBindingBase.Bindings
                If objBinding.BindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(objBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes the bound controls re-read the current record; a binding source must
    ''' be set.
    ''' </summary>
    Public Sub RefreshUI()
        Me.EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Only re-finds the drop-down and nav bar. Reassigning the WithEvents fields moves the toolbar
    ''' Handles onto the current instances.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            Me.usrLayoutDropdown = CType(Me.FindusrLayoutDropdown, usrLayoutDropdownImpact)

            Me.usrPanelNavBar = CType(Me.FindNavBar, usrPanelNavBarV2)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try

    End Sub

    ''' <summary>
    ''' Saves first and stops if that fails, so the designer opens only once the record is saved.
    ''' After the dialog, the formula table is reloaded and the layout is rebuilt from the same file
    ''' through LayoutChanged, which also raises LayoutChangedByUser.
    ''' </summary>
    Private Sub OpenDesigner()
        Dim sform As Gallanex.UI.Designer.DesignerShell
        Try
            If SaveChanges() = False Then Exit Sub

            NavBarRemove()
            sform = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, ACTData.ACTTableName.TBL_CUSTOM, EntityName _
                                                                , HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

            Try
                sform.ShowDialog(HostApplication)
            Catch ex As System.IO.FileLoadException
                ' Only load failures whose message starts with the 31-character text "Could not
                ' load file or assembly" are handled; others are logged. The handler offers to
                ' copy the named assembly from the framework folder for the running image version
                ' into the Plugins folder. It does so only when the source exists, the target does
                ' not, and the user answers Yes.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim absoluteSourcePath As String = "C:\Windows\Microsoft.NET\Framework\" + ex.GetType.Assembly.ImageRuntimeVersion + "\" + New System.Reflection.AssemblyName(CType(ex, System.IO.FileLoadException).FileName).Name + ".dll"
                    Dim absoluteDestinationPath As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(CType(ex, System.IO.FileLoadException).FileName).Name & ".dll"
                    If System.IO.File.Exists(absoluteSourcePath) Then
                        If Not System.IO.File.Exists(absoluteDestinationPath) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & CType(ex, System.IO.FileLoadException).FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & _
                                               "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                System.IO.File.Copy(absoluteSourcePath, absoluteDestinationPath)
                                If System.IO.File.Exists(absoluteDestinationPath) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    Gallanex.Common.Utilities.LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ToolKitDesigner.ShowDialog")
            Finally
                ' The shell is disposed whatever the dialog outcome, before the formula table and
                ' layout are reloaded.
                sform.Dispose()
            End Try

            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

            Me.LayoutChanged(Me.CurrentLayoutFileName)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the layout drop-down from the workgroup toolkit folder, then the nav bar from the
    ''' entity preferences' shared folder. The Open Parent menus are enabled only when the current
    ''' record has both a ParentEntityID and a ParentEntityName value. The designer menu appears
    ''' only for users allowed to modify the database. A missing parent field descriptor throws and
    ''' is logged, leaving the later menu settings as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Dim ParentEntityID As String
        Dim ParentEntityName As String

        Try

            ' The layout drop-down is refreshed even when no nav bar exists. Its folder is the
            ' workgroup path plus "\Gallanex\Toolkit\" and the entity name.
            If Not Me.usrLayoutDropdown Is Nothing Then
                Me.usrLayoutDropdown.UpdateLayoutsDropDown(Me.EntityBindingSource, _
                                   Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName, _
                                   Me.CurrentLayoutFileName)
            End If

            ' Without a nav bar, nothing past the drop-down is updated.
            If Me.usrPanelNavBar Is Nothing Then Exit Sub

            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, Me.Preferences_Entity.PreferenceFolderShared, Me.CurrentLayoutFileName)

            ParentEntityID = String.Empty
            ParentEntityName = String.Empty
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            If ACTData.CanUserModifyDatabase(HostFramework) Then
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If

            ' Navigation, New and Cancel buttons and the second command bar are hidden on every
            ' refresh.
            Me.usrPanelNavBar.ACTShowNavigationButton = False
            Me.usrPanelNavBar.ACTShowNewButton = False
            Me.usrPanelNavBar.ACTShowCancelButton = False
            Me.usrPanelNavBar.UiCommandBar2.Visible = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateNavBar")
        End Try
    End Sub

#Region " Toolbar events"

    ''' <summary>
    ''' Only saves the record; a refused save may already have shown its own message.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() = False Then Exit Sub
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation appears only when SaveChanges returns True.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() = False Then Exit Sub
            MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each navigation button saves first and stays on the record if the save is refused. After
    ''' moving, UpdateNavBar re-reads the new record's parent fields for the Open Parent menus.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() = False Then Exit Sub
            Me.EntityBindingSource.MoveFirst()
            UpdateNavBar()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' SaveChanges(True) takes the same path as the parameterless save.
            If SaveChanges(True) = False Then Exit Sub
            Me.EntityBindingSource.MovePrevious()
            UpdateNavBar()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() = False Then Exit Sub
            Me.EntityBindingSource.MoveNext()
            UpdateNavBar()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() = False Then Exit Sub
            Me.EntityBindingSource.MoveLast()
            UpdateNavBar()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                              MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' The removed record is kept for the Delete event. Remove shifts Current to a
                ' neighbouring item, so the Update below acts on the record now shown; on an empty
                ' list it does not happen.
                Dim removedItem As Object = Me.EntityBindingSource.Current
                Me.EntityBindingSource.Remove(removedItem)
                ' Subscribers get the removed record as sender and as the args' item, while the
                ' args' binding source already points past it.
                RaiseEvent CustomSubEntityDelete(removedItem, New CustomEntityItemEventArgs(removedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
                If Not Me.EntityBindingSource.Current Is Nothing Then
                    Me.EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True

                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            ' Permission errors from Remove or Update are shown to the user; other errors are only
            ' logged.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            ' If the save fails, no item is added and CustomSubEntityNew is not raised.
            If SaveChanges() Then

                ' The current record's attachments are read before AddNew, which can change
                ' Current. They are handed to SubEntityItemAddDefaultValues together with the new
                ' item.
                Dim cContactList As ContactList = CType(EntityBindingSource.Current.getContacts(Nothing), ContactList)
                Dim cCompanyList As CompanyList = CType(EntityBindingSource.Current.getCompanies(Nothing), CompanyList)
                Dim cGroupList As GroupList = CType(EntityBindingSource.Current.getGroups(Nothing), GroupList)
                Dim cOpportunitiesList As OpportunityList = CType(EntityBindingSource.Current.getOpportunities(Nothing), OpportunityList)

                Dim newitem As CustomSubEntityGallanex = CType(EntityBindingSource.AddNew, CustomSubEntityGallanex)

                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, HostFramework, EntityViewMode, EntityTabMode, _
                                                              EntityName, EntityManager, EntityBindingSource, ParentEntityManager, ParentEntityItem, Nothing, _
                                                              cContactList, _
                                                              cCompanyList, _
                                                              cGroupList, _
                                                              cOpportunitiesList, _
                                                              Preferences_Entity, PreferencesNetwork, CurrentLayoutFileName, String.Empty, String.Empty, newitem)

                ' The new item is located again by ID in the underlying list and made current, and
                ' ResetCurrentItem refreshes the bound controls. If the new item sits at index 3
                ' of a four-item list, Position becomes 3. If no ID matches, the position stays
                ' where AddNew left it.
                For index As Integer = 0 To CInt(EntityBindingSource.DataSource.Count - 1)
                    If newitem.ID = EntityBindingSource.DataSource(index).ID Then
                        Try
                            EntityBindingSource.Position = index
                            EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next
                UpdateNavBar()
                ' CustomSubEntityNew is raised last, after the new item is current and the nav bar
                ' has been refreshed.
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing))
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            ' Validate writes pending edits into the record first; all formulas then run and the
            ' result is saved. No confirmation appears if the save is refused.
            If Me.Validate = False Then Exit Sub
            CalculateMathFunctions(MathMode.All)
            If SaveChanges() = False Then Exit Sub
            UpdateNavBar()
            MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick

        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnCancel_Click")
        End Try

    End Sub

    ''' <summary>
    ''' QuickPrintLandscape is written as "TRUE" when empty, so landscape is the default. Any other
    ''' stored value prints portrait, and a preference error also leaves portrait. The preview uses
    ''' margins of 30 hundredths of an inch on each side.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim blnBoolean As Boolean = False
            Try
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                End If
                blnBoolean = CBool(IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False))
            Catch ex As Exception
            End Try

            Dim cMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = cMargins
            PrintForm1.PrintAction = PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = blnBoolean
            ' Toolbars are hidden and the background turned white, and DoEvents lets the form
            ' repaint before the window is captured. The Finally restores them even if printing
            ' fails.
            Me.usrPanelNavBar.Visible = False


            Me.usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If

            Dim cBackColor As Color = Me.BackColor
            Me.BackColor = Color.White
            Windows.Forms.Application.DoEvents()

            Try
                PrintForm1.Print(Me.FindForm, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If

                Me.usrPanelNavBar.Visible = True
                Me.BackColor = cBackColor
            End Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first contact, company and group of each attachment list are passed on; an empty or
    ''' missing list passes Nothing. The dialog is shown modally and then disposed.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            Dim args As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim parentManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim c As Contact = Nothing
            Dim co As Company = Nothing
            Dim g As Group = Nothing
            Dim cc As ContactList
            Dim cCo As CompanyList
            Dim cg As GroupList

            cc = CType(Me.EntityBindingSource.Current.GetContacts(1), ContactList)
            cCo = CType(Me.EntityBindingSource.Current.GetCompanies(1), CompanyList)
            cg = CType(Me.EntityBindingSource.Current.GetGroups(1), GroupList)

            If Not cc Is Nothing Then
                If cc.Count > 0 Then c = cc.Item(0)
            End If
            If Not cCo Is Nothing Then
                If cCo.Count > 0 Then co = cCo.Item(0)
            End If
            If Not cg Is Nothing Then
                If cg.Count > 0 Then g = cg.Item(0)
            End If

            Dim frmPrint As New Gallanex.Common.DocEngine.frmDialogPrintEntity(Me.HostApplication, _
                                                                             Me.HostFramework, _
                                                                             Me.EntityViewMode, _
                                                                             Me.EntityTabMode, _
                                                                             ACTData.ACTTableName.TBL_CUSTOM, _
                                                                             String.Empty, _
                                                                             Nothing, _
                                                                             Me.EntityBindingSource.Current, _
                                                                             Me.EntityManager, _
                                                                             Me.ParentEntityItem, Me.ParentEntityManager, args, parentManager, _
                                                                             Nothing, Nothing, _
                                                                             c, co, g, _
                                                                             PreferencesNetwork, Preferences_Entity, _
                                                                             0, 0, 0)
            frmPrint.ShowDialog()
            frmPrint.Dispose()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' The parent is found from the record's ParentEntityID and ParentEntityName fields. The name
    ''' selects the entity manager, and the ID, parsed as a Guid, selects the item. An ID that is
    ''' not a Guid throws and is logged, and a Guid with no matching item opens nothing.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim ParentEntityItem As CustomSubEntityGallanex
        Dim ParentEntityID As String
        Dim ParentEntityName As String

        Try

            ParentEntityID = String.Empty
            ParentEntityName = String.Empty
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ParentEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityName)
                ParentEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(New System.Guid(ParentEntityID), ParentEntityManager)
                If Not ParentEntityItem Is Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, EntityTabMode, ParentEntityItem, Nothing, ParentEntityManager)
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' A "Call" activity is created against the contacts that GetContacts(Nothing) returns for the
    ''' current record.
    ''' </summary>
    Private Sub usrBtnActivity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnActivityClick
        Try

            Dim actType As Act.Framework.Activities.ActivityType
            actType = HostFramework.Activities.GetActivityType("Call")

            Activities.CreateActivity(HostApplication, HostFramework, actType, CType(Me.EntityBindingSource.Current.GetContacts(Nothing), ContactList))

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrBtnActivity_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Contacts are passed to the note only when the data source is a list of this entity type.
    ''' Without a binding source, or with another kind of source, a plain note is inserted.
    ''' </summary>
    Private Sub usrBtnNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnNoteClick
        Try
            If EntityBindingSource Is Nothing Then
                HostApplication.UINoteManager.InsertNote()
            Else
                If TypeOf Me.EntityBindingSource.DataSource Is CustomEntityList(Of CustomSubEntityGallanex) Then
                    HostApplication.UINoteManager.InsertNote(Me.EntityBindingSource.Current.GetContacts(Nothing))
                Else
                    HostApplication.UINoteManager.InsertNote()
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrBtnNote_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the history dialog, modal to this control, with the record's contacts and
    ''' opportunities.
    ''' </summary>
    Private Sub usrBtnHistory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnHistoryClick
        Try
            Dim actType As Act.Framework.Histories.HistoryType = New Act.Framework.Histories.HistoryType(-1)
            Dim cHistory As Act.Framework.Histories.History = Nothing
            Dim f2 As New Gallanex.Common.Views.frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, PreferencesNetwork, actType _
                                                           , CType(Me.EntityBindingSource.Current.getContacts(1), ContactList) _
                                                           , CType(EntityBindingSource.Current.getOpportunities, OpportunityList) _
                                                           , cHistory, String.Empty)
            f2.ShowDialog(Me)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrBtnHistory_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Both drop-downs report a bare file name, which is resolved against the entity preferences'
    ''' shared folder before the layout is swapped.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub
    
    Private Sub usrLayoutDropdown_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrLayoutDropdown.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub
    
    ''' <summary>
    ''' Checks for or produces the file first, and leaves the current layout untouched when it
    ''' cannot. The swap disposes and rebuilds every control, then re-finds and refreshes the
    ''' toolbars. LayoutChangedByUser is raised with this control as sender, also when OpenDesigner
    ''' triggered the reload.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) = False Then Exit Sub
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ReplaceLayoutControls(LayoutFileNameAndPath)
            NavBarAdd()
            UpdateNavBar()

            Windows.Forms.Cursor.Current = Cursors.Default
            RaiseEvent LayoutChangedByUser(Me, New System.EventArgs)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try

    End Sub

    ''' <summary>
    ''' The formula table is loaded on first use. FieldChanged, FormOpen and FormClose hand the
    ''' whole table to the Math helpers. All passes each row of Tables(0) to CalculateMathRow in
    ''' table order, with no Active filter applied here. A failure to load an assembly or file opens
    ''' an error dialog, and answering OK sets this entity's MathFormula.Language preference to C#.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If
            Select Case Mode
                Case MathMode.FieldChanged
                    Gallanex.Common.Classes.Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, oDSMathFunctions, _
                                                 EntityBindingSource.Current, _
                                                 EntityManager, _
                                                 Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                 ACTData.ACTTableName.TBL_CUSTOM, _
                                                 Me.FindForm)
                Case MathMode.FormClose
                    Gallanex.Common.Classes.Math.CalcuateOnFormClose(Me.HostApplication, Me.HostFramework, oDSMathFunctions, _
                                                  EntityBindingSource.Current, _
                                                  EntityManager, _
                                                  Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                  ACTData.ACTTableName.TBL_CUSTOM, _
                                                  Me.FindForm)
                Case MathMode.FormOpen
                    Gallanex.Common.Classes.Math.CalcuateOnFormOpen(Me.HostApplication, Me.HostFramework, oDSMathFunctions, _
                                                  EntityBindingSource.Current, _
                                                  EntityManager, _
                                                  Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                  ACTData.ACTTableName.TBL_CUSTOM, _
                                                  Me.FindForm)
                Case MathMode.All
                    For Each dfdf As DataRow In oDSMathFunctions.Tables(0).Rows
                        Gallanex.Common.Classes.Math.CalculateMathRow(Me.HostApplication, Me.HostFramework, dfdf, EntityBindingSource.Current, _
                                                    EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                    ACTData.ACTTableName.TBL_CUSTOM, _
                                                    Me.FindForm)
                    Next
            End Select
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frm As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If frm.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validated handler added by BindControl. It reads the sender's ACTField and passes that
    ''' field's descriptor to CalculateValueChanged. It does not load the formula table itself:
    ''' BindControl calls FieldCalculationType, which loads it, before adding this handler.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim fname As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            fname = CStr(System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender))
            If fname Is Nothing Then Exit Sub
            Dim cObject As Object = CustomSubEntity.GetFieldDescriptorByAlias(fname, Me.EntityManager)

            Gallanex.Common.Classes.Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, oDSMathFunctions, _
                                                             EntityBindingSource.Current, _
                                                             EntityManager, _
                                                             Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                             cObject, _
                                                             ACTData.ACTTableName.TBL_CUSTOM, _
                                                             Me.FindForm)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim frm As New Gallanex.Common.Utilities.frmErrorVB(ex, "CalculateMathFunctions")
                If frm.ShowDialog(Me.HostApplication) = Windows.Forms.DialogResult.OK Then
                    Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try

    End Sub

#End Region

End Class
