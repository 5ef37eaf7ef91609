' Hosts a layout-driven edit panel for one custom sub-entity item, whose controls are rebuilt from
' a layout file and bound to a shared BindingSource. The constructor stores the host objects,
' managers, binding source and preferences, and resolves the layout file, creating it if needed.
' It then calls PopulateControls, which loads the layout, binds every field control through
' SetBinding and wires up the navigation bar. The navigation buttons always save the current item
' first and only move, add, recalculate or open the designer when that save succeeds. Field edits
' can trigger the math formula engine, and state changes are reported through the Shared events
' declared below.
Imports System.IO
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Utility
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Shared
Imports Janus.Windows.GridEX
Imports Janus.Windows.Common
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Views
Imports Act.UI

Partial Public Class usrSubEntityItemEditGallanex

#Region "Events"


    ''' <summary>
    ''' Selects which math pass CalculateMathFunctions(Mode) runs: one of the three trigger-specific
    ''' passes, or All, which evaluates each formula row one by one.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum
    ''' <summary>
    ''' Every event below is Shared, so all instances of this panel raise into one subscriber list.
    ''' Handlers must use the sender and the event arguments to tell instances apart, and a
    ''' subscriber stays referenced until it removes its handler.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised by LayoutChanged after the controls have been rebuilt from another layout file, with
    ''' this panel as sender.
    ''' </summary>
    Public Shared Event LayoutChangedByUser As CustomSubEntityUIEventHandler
#End Region

#Region "Variables and Properties"

    Private DictionaryPath As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\Dictionaries\"
    ''' <summary>
    ''' BindControl uses this checker only to unregister the ignore list of TextBoxGallanex controls
    ''' before they are bound.
    ''' </summary>
    Protected WithEvents SpellChecker1 As New DevExpress.XtraSpellChecker.SpellChecker
    Protected WithEvents SharedDictionaryStorage1 As DevExpress.XtraSpellChecker.SharedDictionaryStorage
    Protected SpellOptions1 As New DevExpress.XtraSpellChecker.OptionsSpelling

    Private _HostFramework As ActFramework
    Private _HostApplication As ActApplication
    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact

    Private janusSuperTip1 As New JanusSuperTip


    ''' <summary>
    ''' Declared WithEvents so CurrentItemChanged on whatever BindingSource is assigned drives the
    ''' handlers in the Entity Binding Source region. Item movement, AddNew, Remove and
    ''' ResetCurrentItem all go through this object.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource

    ''' <summary>
    ''' Passed unchanged to the add-default-values, print and open-parent calls. The panel itself
    ''' does not branch on these two modes.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.SubEntity
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Normal
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The item that owns the edited sub-items. It is pushed into any child control exposing a
    ''' ParentEntityItem property and sent with every event's arguments.
    ''' </summary>
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    ''' <summary>
    ''' Only consulted when no entity manager was supplied. EntityName then falls back to this
    ''' enum's name.
    ''' </summary>
    Private _ACTParentEntity As GallanexEnumorators.ParentEntity = GallanexEnumorators.ParentEntity.Undefined
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Changed only through the isDirty property, so raising CustomSubEntityIsDirty stays tied to a
    ''' True assignment.
    ''' </summary>
    Private _isDirty As Boolean = False
    Private _RememberLastPosition As Boolean = True

    ''' <summary>
    ''' Math function rows loaded lazily for EntityName and cached. The columns read here are
    ''' Active, ActiveFieldChanged, Formula and ResultField. OpenDesigner reloads it because the
    ''' designer can change the formulas.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Stays Nothing if constructing it fails in the constructor; the failure is only logged.
    ''' </summary>
    Private Compiler As CompilerDynamicVB

    ''' <summary>
    ''' Full path of the layout file the controls are built from. It stays empty until a file has
    ''' been found or created for it.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty
    Private _SplitContainerViewMode As GallanexEnumorators.SplitterMode = GallanexEnumorators.SplitterMode.onlyshowdetail

    ''' <summary>
    ''' Guard for SetBinding so controls are bound once per layout. ReplaceLayoutControls resets it
    ''' before rebuilding, so the new controls get bound.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean

#End Region


#Region "Public Methods and Functions"

    ''' <summary>
    ''' Accessor to set the bottom information panel.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SplitContainerViewMode() As GallanexEnumorators.SplitterMode
        Get
            Return _SplitContainerViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.SplitterMode)
            ' The refresh only happens for both and onlyshowdetail, and only once a binding source
            ' exists, because RefreshUI dereferences it.
            _SplitContainerViewMode = Value
            If Value = GallanexEnumorators.SplitterMode.both Or Value = GallanexEnumorators.SplitterMode.onlyshowdetail Then
                If Me.EntityBindingSource IsNot Nothing Then RefreshUI()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accessor to set the form and datagridview to master detail relationshipt.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property

    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared across all instances of the panel, unlike the other properties.
    ''' </summary>
    Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
            If _Activity IsNot Nothing Then
            End If
        End Set
    End Property
    Friend Shared _Activity As Act.Framework.Activities.Activity

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the private EntityName property, this has no fallback and fails when no entity
    ''' manager was given.
    ''' </summary>
    Public Function GetEntityName() As String
        Return ProperCase(Me.EntityManager.ManagedEntity.Name)
    End Function


    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    Public Sub SetPreferencesNetwork(PreferencesNetwork As Preferences_Impact)
        Me.PreferencesNetwork = PreferencesNetwork
    End Sub

    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As GridEX
        Return Me._EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function


#End Region


#Region "Framework Body"

    Friend Property HostApplication() As ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal Value As ActApplication)
            _HostApplication = Value
        End Set
    End Property

    Friend Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            _HostFramework = Value
        End Set
    End Property


    ''' <summary>
    ''' The argument is used only as the sender of CustomSubEntityIsDirty. Reading returns the
    ''' single stored flag whatever is passed.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            ' Only a True assignment raises the event. Clearing the flag after a save is silent.
            If Value = True Then
                Dim ce As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, ce)
            End If
        End Set
    End Property

    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal Value As Boolean)
            _NeedToRefreshList = Value
        End Set
    End Property

    Private Property EntityGridEx() As GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal Value As GridEX)
            _EntityGridEx = Value
        End Set
    End Property

    ''' <summary>
    ''' Proper-cased name of the managed entity. It is also the key for the shared layout file name,
    ''' the math function set and the preferences view, so changing it redirects all three.
    ''' </summary>
    Private ReadOnly Property EntityName() As String
        Get
            If Me.EntityManager IsNot Nothing Then
                Return ProperCase(Me.EntityManager.ManagedEntity.Name)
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

    Private Property ACTParentEntity() As GallanexEnumorators.ParentEntity
        Get
            Return _ACTParentEntity
        End Get
        Set(ByVal Value As GallanexEnumorators.ParentEntity)
            _ACTParentEntity = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the name only when the file exists or could be copied or created. It does not rebuild
    ''' the controls; PopulateControls or LayoutChanged must follow for the new layout to appear.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' Answers whether a layout file is available and, as a side effect, tries to make one
    ''' available. First it tries the given path, then a copy of the shared layout, then a freshly
    ''' created default layout. Any exception is logged and the final answer is a plain File.Exists
    ''' check.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If File.Exists(CurrentLayoutFileName) Then Return True
            ' The shared file is named after the entity, not after the requested file. For entity
            ' Invoice and a request for D:\x\My.dly, the source is the shared folder followed by
            ' Invoice.dly, copied to D:\x\My.dly. PreferenceFolderShared must end with a path
            ' separator for this concatenation.
            Dim SharedLayoutFileName As String = PreferencesNetwork.PreferenceFolderShared & EntityName & ".dly"
            If Not File.Exists(CurrentLayoutFileName) And File.Exists(SharedLayoutFileName) Then File.Copy(sourceFileName:=SharedLayoutFileName, destFileName:=CurrentLayoutFileName)
            If Not File.Exists(CurrentLayoutFileName) Then
                'It is still missing meaning we need to create the initial layout file
                Dim DsDesigner As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, Me.EntityName, Me.HostApplication, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
                ' Constructing the designer shell with the last two arguments True, then disposing
                ' it without showing it, is the step relied on to write the initial layout to
                ' CurrentLayoutFileName.
                DsDesigner.Dispose()
            End If
            If File.Exists(CurrentLayoutFileName) Then Return True
        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        ' Reached after a logged exception or when nothing could be created; File.Exists gives
        ' False for an empty or invalid path instead of throwing.
        Return File.Exists(CurrentLayoutFileName)
    End Function

    ''' <summary>
    ''' Attaches the tooltip hover handler to the added control and, by recursing with synthetic
    ''' arguments, to every control already nested in it. Each recursive call also reaches
    ''' MyBase.OnControlAdded, so ControlAdded fires for the nested controls as well. Controls added
    ''' later to an inner container are not covered, because this override only runs for this
    ''' panel's own collection.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(e As System.Windows.Forms.ControlEventArgs)
        ' Add the mouse hover event to controls
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            For Each Ctrl As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(Ctrl))
            Next
        End If
        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' Relies on late binding: each member lookup on sender that the control lacks throws, and the
    ''' next nested Try moves one level up the parent chain. Any remaining failure is swallowed, so
    ''' hovering never raises an error.
    ''' </summary>
    Private Sub Tooltip_MouseHover(sender As Object, e As System.EventArgs)
        Try
            Dim ssTool As New SuperTipSettings
            Try
                ssTool.Text = sender.tooltip()  'If a control has a tooltip property use this
            Catch ex As Exception
                Try
                    ssTool.Text = sender.parent.tooltip()  'then try to get the parent tooltip if used in a combo box
                Catch exee As Exception
                    Try
                        If sender.parent.parent IsNot Nothing Then
                            ssTool.Text = sender.parent.parent.tooltip()  'then try to get the parent's parent tooltip if used within two groupings inside a combo box
                        End If
                    Catch exeee As Exception
                    End Try
                End Try
            End Try
            ' The header comes from the control's ACT field name, then its Name, then the ACT
            ' field of its parent or grandparent, in the same fallback style as the text above.
            Try
                ssTool.HeaderText = sender.actfield()  'First try for a TextBox, else
                If ssTool.HeaderText = String.Empty Then
                    Try
                        ssTool.HeaderText = sender.name()  'try for a GroupBox
                    Catch
                    End Try
                End If
            Catch ex As Exception
                Try
                    ssTool.HeaderText = sender.parent.actfield()  'First try for a TextBox with a combobox inside else
                Catch eee As Exception
                    Try
                        ssTool.HeaderText = sender.parent.parent.actfield()  'there may be another grouping in a combo box with a group box before the combobox
                    Catch eeee As Exception
                    End Try
                End Try
            End Try
            ' Nothing is shown when no tooltip text was found. Otherwise the tip appears at the
            ' cursor for 5000 milliseconds.
            If ssTool.Text <> String.Empty Then
                ssTool.WordWrap = True
                ssTool.ToolTipStyle = ToolTipStyle.WindowsVista
                janusSuperTip1.Show(ssTool, Cursor.Position, 5000)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Parameterless constructor, used by the forms designer. Nothing is bound and no layout is
    ''' loaded.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Constructor for IAFPane
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal cParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String, ByVal ACTParentEntity As GallanexEnumorators.ParentEntity)
        '   This call is required by the Windows Form Designer. Never place this function
        '   call inside InitializeComponent() or it will cause problems in the designer.
        InitializeComponent()

        ' Order matters here: EntityManager must be set before EntityDescriptor and EntityName are
        ' read, and the binding source must be set before the error provider and PopulateControls
        ' use it.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework

            Me.EntityBindingSource = cBindingSource

            ' With no entity manager there is no descriptor, and EntityName falls back to the
            ' ACTParentEntity name.
            If cEntityManager IsNot Nothing Then
                Me.EntityManager = cEntityManager
                Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)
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

            ' Points the error provider at the same data source and member as the binding source,
            ' so errors set per property show next to the bound controls.
            If Me.EntityBindingSource IsNot Nothing Then
                errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = Windows.Forms.ErrorBlinkStyle.AlwaysBlink
            End If

            ' Per-user preference folder under the user's Documents folder. HostFramework must not
            ' be Nothing, because the workgroup path is read from it right after.
            Dim PreferencesDesktop As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"
            Dim PreferencesNetworkPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            ' A shared folder that does not exist is redirected to "<workgroup
            ' path>\Gallanex\Toolkit\".
            If PreferencesNetwork IsNot Nothing AndAlso Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                'try to resolve the network preferences path if it can not be found or does not exist
                PreferencesNetwork.PreferenceFolderShared = PreferencesNetworkPath & "\Gallanex\Toolkit\"
            End If
            ' Preferences supplied by the caller are kept; defaults are only built for missing
            ' ones, from the per-user and workgroup paths.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(PreferencesDesktop, PreferencesNetworkPath, HostFramework.CurrentDatabase)
            End If
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(PreferencesDesktop, PreferencesNetworkPath, Me.HostFramework.CurrentDatabase, Me.EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If
            ' Must stay after EntityManager and PreferencesNetwork are assigned and defaulted,
            ' because CurrentLayoutFileExists builds the shared layout path from
            ' PreferencesNetwork.PreferenceFolderShared and EntityName.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then Me.CurrentLayoutFileName = CurrentLayoutFileName
        Catch
            ' Any failure in this setup is rethrown, so the panel is never half-built;
            ' PopulateControls and the compiler are only reached on success.
            Throw
        End Try

        ' If the layout could not be found or created, CurrentLayoutFileName is still empty and
        ' PopulateControls shows its missing-file warning.
        PopulateControls()

        Try
            ' A failure here is logged and leaves Compiler as Nothing; the panel is still usable.
            Compiler = New CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
        Catch ex As Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

    End Sub

    ''' <summary>
    ''' Public way to switch layouts without raising LayoutChangedByUser or rebuilding the
    ''' navigation bar. A missing file is logged and the current controls stay as they are.
    ''' </summary>
    Public Sub PopulateControls(CurrentLayoutFileName As String)
        Try
            'Do this so it will fall to the next line incase of error
            If Not CurrentLayoutFileExists(CurrentLayoutFileName) Then Throw New Exception("File is missing: " & CurrentLayoutFileName)
            ' Reached only when the file exists or was created.
            ReplaceLayoutControls(CurrentLayoutFileName)
        Catch ex As Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls " & CurrentLayoutFileName)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the layout's name, unbinds and disposes the current controls and builds the layout's.
    ''' The name is stored first, so it stays the new file even if the build fails.
    ''' </summary>
    Private Sub ReplaceLayoutControls(ByVal LayoutFileNameAndPath As String)
        ' The name is stored before the rebuild, so PopulateControls below reads the new file.
        Me.CurrentLayoutFileName = LayoutFileNameAndPath
        UnBindControls()
        ' Goes backwards because disposing a child control also removes it from this Controls
        ' collection; a forward loop would skip every other control.
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            Me.Controls(i).Dispose()
        Next
        ' Catches any control that was not removed by its own disposal.
        Me.Controls.Clear()
        BindingsControlsCompleted = False
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Builds the controls from CurrentLayoutFileName, binds them if a binding source exists, then
    ''' finds and updates the navigation bar. Errors are logged, not thrown.
    ''' </summary>
    Friend Sub PopulateControls()
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                ' Constructing FormLayoutSync with this panel and the file is the step that loads
                ' the layout; the instance itself is not kept.
                Dim sync As New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                sync = Nothing

                ' SetBinding does nothing if BindingsControlsCompleted is still True from an
                ' earlier layout, which is why ReplaceLayoutControls clears it first.
                If Me.EntityBindingSource IsNot Nothing Then
                    SetBinding()
                End If
                ' Reassigning the WithEvents field moves the button handlers onto the bar that
                ' FindNavBar returns. A Nothing result leaves the panel without navigation
                ' handling, and UpdateNavBar then exits early.
                Me.usrPanelNavBar = FindNavBar()
                UpdateNavBar()
            Else
                MessageBox.Show("File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    Sub NavBarRemove()
        Try
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try
    End Sub


#Region "Binding Controls"

    ''' <summary>
    ''' Only the top-level controls are searched. A version 2 bar is used as is. An older bar is
    ''' hidden and replaced by a new version 2 bar docked at the top, and that new bar is returned.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            'NavFindByName is better for V12.3+ but this sub routine does the same thing without errors.
            For Each ctrl As Control In Me.Controls
                If TypeOf ctrl Is usrPanelNavBarV2 Then Return ctrl
            Next
            ' Reached only when no version 2 bar exists at the top level, so calling this again
            ' after a replacement returns the bar added here instead of adding another.
            For Each ctrl As Control In Me.Controls
                If TypeOf ctrl Is usrPanelNavBar Then
                    ctrl.Visible = False
                    Dim CNavBar As New usrPanelNavBarV2 With {.Dock = DockStyle.Top}
                    Me.Controls.Add(CNavBar)
                    Return CNavBar
                End If
            Next
        Catch ex As Exception
            Throw New ACTCustomException("FindNavBar: " & ex.Message)
        End Try
        ' No bar of either kind was found at the top level.
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the top-level controls; UnBindControl recurses into containers. A failure inside one
    ''' control is caught there, so the loop continues with its siblings.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            For Each ctrl As Control In Me.Controls
                UnBindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' The flag is set before the loop, so even a failed pass is not repeated until
    ''' ReplaceLayoutControls clears it.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted Then Exit Sub
            BindingsControlsCompleted = True
            For Each ctrl As Control In Me.Controls
                BindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the panel's context into any control that exposes matching properties, then binds
    ''' controls that name an ACT field, then recurses into children. An exception aborts this
    ''' control before the recursion, so its children are skipped, while siblings are handled by
    ''' their own calls.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            '---------------------------------------------------------------------
            ' Sets the Control's DataBindings in the Load event
            ' of a Form.
            '------------------------------------------------------------------------
            'Clear the error control
            Me.errorProvider1.SetError(cControl, "")

            ' Properties are found by name through TypeDescriptor, so any control type can take
            ' part by exposing a property with one of these exact names.
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager)
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem)

            'Set the binding source of all controls
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource)
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor)
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Me.EntityManager)
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)

            ' Controls without a non-empty ACTField are only given context and colours are left
            ' alone; they get no validation or math handlers and no data binding.
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim cACTBind As String = String.Empty
                cACTBind = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If cACTBind <> String.Empty Then
                    'Remove Ignore words
                    If TypeOf cControl Is TextBoxGallanex Then
                        Try
                            ' Called through the interface type to unregister this control's
                            ' ignore list. Failures are ignored, for example when no list was
                            ' registered.
                            Dim spellChecker As DevExpress.XtraSpellChecker.ISpellChecker = SpellChecker1
                            spellChecker.UnregisterIgnoreList(cControl)
                        Catch ex As Exception
                            'We tried remove ignore if it fails fine nothing.
                        End Try
                    End If

                    ' These handlers are added on every bind pass. UnBindControl removes the
                    ' Validated handlers but not the Validating one.
                    AddHandler cControl.Validated, AddressOf Me.cControl_Validated
                    AddHandler cControl.Validating, AddressOf Me.cControl_Validating
                    ' 1 means the field feeds a formula and 0 means it receives a result. Both
                    ' recalculate on Validated and get a background colour, but only when the
                    ' current colour is exactly white, so colours set in the layout are kept.
                    ' Other values, including -8 and -9 for inactive formulas, add nothing.
                    Select Case FieldCalculationType(cACTBind)
                        Case 1  'FormulaField Calculator
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            'Set formula field color
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0  'FormulaResults Calculator
                            AddHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            'Set Result field color
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1 'None
                            'Do nothing
                    End Select

                    ' ACTBindable Handler
                    '-------------------------------------------------
                    Dim cACTBindable As String = False
                    ' The string holds "True" or "False" taken from the Boolean property value. VB
                    ' converts it back to Boolean where it is tested below.
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then cACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)

                    ' Property Name handler
                    '-------------------------------------------------
                    Dim cACTPropertyName As String = "Text"
                    ' The control property that receives the value defaults to Text when the
                    ' control does not name another.
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then cACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)

                    ' Disable ACT bindable only fields
                    '-------------------------------------------------
                    If cACTBind.ToUpper = "CREATEUSERNAME" Or cACTBind.ToUpper = "EDITUSERNAME" Or cACTBind.ToUpper = "MANAGERUSERNAME" Then
                        ' Fields of the user-name kind, matched without regard to case, are never
                        ' data-bound.
                        cACTBindable = False
                    End If

                    ' Enable read only controls for full controls binding
                    '-------------------------------------------------
                    Dim bReadOnlyExist As Boolean = False
                    Dim bReadOnly As Boolean = False
                    ' A descriptor found by alias marks a real field of the entity, and its
                    ' IsReadOnly flag disables the control. With no descriptor, a bindable control
                    ' is enabled, but the binding condition below still fails.
                    Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cACTBind, Me.EntityManager)
                    If fd IsNot Nothing Then
                        bReadOnlyExist = True
                        bReadOnly = fd.IsReadOnly
                    End If
                    If bReadOnlyExist = True Then
                        If bReadOnly = True Then
                            cControl.Enabled = False
                        End If
                    Else
                        If cACTBindable Then
                            cControl.Enabled = True
                        End If
                    End If

                    ' Bind the control
                    '-------------------------------------------------
                    If cACTBindable = True And cACTPropertyName <> String.Empty And bReadOnlyExist = True Then
                        ' An existing binding is kept, so rebinding without UnBindControl never
                        ' adds a second binding that would throw.
                        If cControl.DataBindings.Count = 0 Then
                            ' OnValidation writes the value to the current item only when the
                            ' control validates, which is why Me_Leave and SaveChanges call
                            ' Validate before saving. Formatting is off.
                            cControl.DataBindings.Add(New Windows.Forms.Binding(cACTPropertyName, Me.EntityBindingSource, cACTBind, False, DataSourceUpdateMode.OnValidation))
                        End If
                    Else
                        'Control will NOT bind
                    End If
                End If
            End If


            'Recursively call the routine to format all controls on the form or its sub 
            'controls (such as a Panel or a GroupBox).
            If cControl.HasChildren Then
                For Each ctlInContainer As Control In cControl.Controls
                    BindControl(ctlInContainer)
                Next
            End If

        Catch ex As MutableEntityMetaDataArgumentException
            ' Clears ReadOnly through late binding on the control that caused the metadata error.
            ' Processing of this control and its children stops here.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Reverses BindControl: context properties are set to Nothing, handlers and bindings are
    ''' removed, and field controls are hidden. A metadata error is handled the same way as in
    ''' BindControl.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            '---------------------------------------------------------------------
            ' Release the Control's DataBindings in the Load event
            ' of a Form.
            '------------------------------------------------------------------------
            Dim cActBind As String = String.Empty

            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)

            ' Only Validated handlers are removed here; the Validating handler stays attached. The
            ' colour branches re-apply the same formula colours that BindControl set.
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                cActBind = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If cActBind <> String.Empty Then
                    Dim bFormulaColor As Boolean = False
                    RemoveHandler cControl.Validated, AddressOf Me.cControl_Validated
                    Select Case FieldCalculationType(cActBind)
                        Case 1  'FormulaField Calculator
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            'Set formula field color
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0  'FormulaResults Calculator
                            RemoveHandler cControl.Validated, AddressOf Me.CalculateMathFunctions
                            'Set Result field color
                            If cControl.BackColor.ToArgb = System.Drawing.Color.White.ToArgb Then cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1 'None
                            'Do nothing
                    End Select
                End If
            End If

            ' ACTBindable Handler
            '---------------------------------------------------------------------
            Dim cACTBindable As String = False
            ' Unlike BindControl, the bindable and descriptor checks below run for every control.
            ' cActBind is String.Empty, not Nothing, when ACTField is missing.
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then cACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)

            ' Property Name handler
            '---------------------------------------------------------------------
            Dim cACTPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then cACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)

            ' Disable ACT bindable only fields
            '---------------------------------------------------------------------
            If cActBind IsNot Nothing Then
                If cActBind.ToString.ToUpper = "CREATEUSERNAME" Or cActBind.ToString.ToUpper = "EDITUSERNAME" Or cActBind.ToString.ToUpper = "MANAGERUSERNAME" Then
                    cACTBindable = False
                End If
            End If

            ' Enable read only controls for full controls binding
            '---------------------------------------------------------------------
            If cActBind IsNot Nothing Then
                ' A control whose ACT field resolves to an entity field is hidden. A read-only
                ' field is disabled as well.
                Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cActBind, Me.EntityManager)
                If fd IsNot Nothing Then
                    cControl.Visible = False
                    If fd.IsReadOnly = True Then
                        cControl.Enabled = False
                    End If
                Else
                    If cActBind <> String.Empty Then
                        If cACTBindable Then
                            cControl.Enabled = False
                        End If
                    End If
                End If
                ' Bindings are cleared for every control, whether or not it has an ACT field.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If


            'Recursively call the routine to format all controls on the form or its sub 
            'controls (such as a Panel or a GroupBox).
            If cControl.HasChildren Then
                ' Children are unbound after their container.
                For Each ctlInContainer As Control In cControl.Controls
                    UnBindControl(ctlInContainer)
                Next
            End If
        Catch ex As MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub


    ''' <summary>
    ''' Classifies a field by scanning every math row. It returns 1 if the field appears in an
    ''' active row's formula, 0 if it appears in an active row's result field, -9 or -8 for an
    ''' inactive row, and -1 otherwise. Later rows overwrite earlier ones, and within a row the
    ''' result checks run last, so a field that appears in both ends as 0.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        Try
            'Lets check if this is a formula; Formula, FormulaField or Result Fields
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            ' A field unknown to the entity gives -1 without scanning.
            Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, Me.EntityManager)
            If fd IsNot Nothing Then  'We have a matching FieldDescriptor
                ' Matching is a plain substring search on upper-cased names. Formula names must
                ' follow a dot, while result names may appear anywhere. For display name Price, an
                ' active formula containing ".PRICE" gives 1, and so would ".PRICELIST".
                Dim iResult As Integer = -1
                For Each rMath As DataRow In oDSMathFunctions.Tables(0).Rows
                    ' Both Active and ActiveFieldChanged must be True. Otherwise the row only
                    ' counts in the -9/-8 branch.
                    If rMath("Active") = True And rMath("ActiveFieldChanged") = True Then
                        ' VB's = Nothing is also True for an empty alias, so only the display name
                        ' and column name are tried then.
                        If fd.Alias = Nothing Then
                            If (rMath("Formula").ToUpper).indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = 1  'Lets check a formula field
                            If (rMath("Formula").ToUpper).indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then iResult = 1  'Lets check a formula field
                            If (rMath("resultfield").toupper).indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = 0   'Lets check a result
                            If (rMath("ResultField").ToUpper).indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then iResult = 0   'Lets check a result
                        Else
                            If (rMath("Formula").ToUpper).indexof("." & fd.Alias.ToUpper.Trim) <> -1 Then iResult = 1      'Lets check a formula field
                            If (rMath("Formula").ToUpper).indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = 1  'Lets check a formula field
                            If (rMath("Formula").ToUpper).indexof("." & fd.ColumnName.ToUpper.Trim) <> -1 Then iResult = 1
                            If (rMath("ResultField").ToUpper).indexof(fd.Alias.ToUpper.Trim) <> -1 Then iResult = 0      'Lets check a result
                            If (rMath("ResultField").ToUpper).indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = 0   'Lets check a result
                            If (rMath("ResultField").ToUpper).indexof(fd.ColumnName.ToUpper.Trim) <> -1 Then iResult = 0
                        End If
                    Else
                        ' Inactive rows only classify a field nothing has classified yet, and only
                        ' by display name. A later active match still overwrites the -9 or -8.
                        If iResult = -1 Then
                            If (rMath("Formula").ToUpper).indexof("." & fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = -9  'Lets check a formula field
                            If (rMath("ResultField").ToUpper).indexof(fd.DisplayName.ToUpper.Trim) <> -1 Then iResult = -8   'Lets check a result
                        End If
                    End If
                Next
                ' A DBNull column or a missing table throws instead, and the Catch maps that to
                ' -1.
                Return iResult
            Else
                Return -1
            End If
        Catch
            'This is a control so only assign formula controll backcolor
            Return -1
        End Try
    End Function

#End Region


#Region "Entity Binding Source"

    'Event fires when binding encounters an error.
    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, _
        ByVal e As Windows.Forms.BindingManagerDataErrorEventArgs) _
        Handles _EntityBindingSource.DataError
        Dim I As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, e As EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim I As String = "D"
    End Sub

    ''' <summary>
    ''' Tells subscribers the current item changed and hides the whole panel while the list is
    ''' empty. The event arguments may then carry Nothing as the current item.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim ce As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
            RaiseEvent CurrentSubItemChanged(Me.EntityBindingSource.Current, ce)
            If _EntityBindingSource.Count = 0 Then
                Me.Visible = False
            Else
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        End Try
    End Sub

#End Region


#Region "cControl"

    ''' <summary>
    ''' Relays each field's Validating as the shared CurrentFieldValidating event, with the control
    ''' as sender and the current item in the arguments.
    ''' </summary>
    Sub cControl_Validating(ByVal sender As Object, ByVal e As EventArgs)
        Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, args)
    End Sub

    ''' <summary>
    ''' Raises the same CurrentFieldValidating event as the Validating handler, with the same kind
    ''' of arguments, after validation has finished.
    ''' </summary>
    Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Dim args As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
        RaiseEvent CurrentFieldValidating(sender, args)
    End Sub

#End Region


#Region "Save Changes"

    ''' <summary>
    ''' Leaving the panel commits the pending control values and saves. A failed save only shows its
    ''' message and does not keep focus here.
    ''' </summary>
    Private Sub Me_Leave() Handles Me.Leave
        Try
            Me.Validate() 'This will set the end of the fields being localy cached to level datarow as they move into the new row
            ValidateChildren()
            SaveChanges()
        Catch ex As Exception
            LogError.Write(ex, "ValidateChildren")
        End Try
    End Sub


    ''' <summary>
    ''' Public entry point. It calls the private SaveChanges whatever argument is passed.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function


    ''' <summary>
    ''' Returns True only after Update ran. False covers no current item, no attachments, failed
    ''' validation, a cancel by a CustomSubEntityBeforeSave handler, or any exception, which is
    ''' logged or reported.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            If EntityBindingSource.Current Is Nothing Then Return False 'This can happen when the subitem has nothing in it. Blank form open Then the user hits save.
            ' All four list calls run, because And does not short-circuit. The save is refused
            ' only when every one of them returns Nothing.
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' Validate pushes control values into the item through the OnValidation bindings
            ' before the event and the Update.
            If Me.Validate Then
                Dim ce As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(Me.EntityBindingSource.Current, ce)
                ' Any subscriber to the shared event can veto the save by setting Cancel on the
                ' arguments.
                If ce.Cancel = False Then
                    EntityBindingSource.Current.Update()
                    RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, ce)
                    isDirty(EntityBindingSource.Current) = False    'set after in case event marks this True
                    Return True
                Else
                    isDirty(EntityBindingSource.Current) = True     'set before the event occurs in case the event saves data the first time
                    Return False
                End If
            Else
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Catch eoom As OutOfMemoryException
            MessageBox.Show(eoom.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sets the same error message on every control bound to the named data member. Passing an
    ''' empty message clears those errors.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As _
        System.Windows.Forms.BindingManagerBase, ByVal pErrorProvider _
        As System.Windows.Forms.ErrorProvider, ByVal pstrDataSourcePropertyName _
        As String, ByVal pstrErrorMessage As String)

        Dim lBinding As System.Windows.Forms.Binding
        Try
            ' Bindings are compared by their BindingMember text, so the name must match the member
            ' as it was given to the binding.
            For Each lBinding In pBindingBase.Bindings

                If lBinding.BindingMemberInfo.BindingMember = _
                pstrDataSourcePropertyName Then

                    pErrorProvider.SetError(lBinding.Control, _
                    pstrErrorMessage)
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub


    ''' <summary>
    ''' Makes the bound controls re-read every value of the current item.
    ''' </summary>
    Public Sub RefreshUI()
        Me.EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Repeats the nav bar lookup after a layout rebuild. The WithEvents assignment moves the
    ''' button handlers to the bar found.
    ''' </summary>
    Sub NavBarAdd()
        Try
            Me.usrPanelNavBar = FindNavBar()
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try
    End Sub

#Region "NavBar"

    ''' <summary>
    ''' The save must succeed before the designer opens. After it closes, the math rows and the
    ''' layout are reloaded from CurrentLayoutFileName, so edits made in the designer take effect.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            If Not SaveChanges() Then Exit Sub
            Me.NavBarRemove()
            Dim dsDesigner As Gallanex.UI.Designer.DesignerShell
            ' Unlike CurrentLayoutFileExists, both trailing flags are False here and the shell is
            ' shown modally.
            dsDesigner = New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, Me.EntityName, HostApplication, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), False, False)
            Try
                dsDesigner.ShowDialog(Me.HostApplication)
            Catch fileloadex As System.IO.FileLoadException
                ' Only this message prefix triggers the repair offer; any other load failure is
                ' just logged.
                If fileloadex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    ' The candidate source is the .NET framework folder named by the runtime
                    ' version of the core library, plus the short name of the assembly that failed
                    ' to load. The target is the application's Plugins folder.
                    Dim MicrosoftFilePath As String = "C:\Windows\Microsoft.NET\Framework\" & fileloadex.GetType().Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(fileloadex.FileName).Name & ".dll"
                    Dim ActPluginsFilePath As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(fileloadex.FileName).Name & ".dll"
                    ' The copy is offered only when the framework file exists and no file of that
                    ' name is in Plugins yet. It needs the user's Yes, and ACT must be restarted
                    ' for it to take effect.
                    If System.IO.File.Exists(MicrosoftFilePath) Then
                        If Not System.IO.File.Exists(ActPluginsFilePath) Then
                            'Fix access to Microsoft files
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & fileloadex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                System.IO.File.Copy(MicrosoftFilePath, ActPluginsFilePath)
                                If System.IO.File.Exists(ActPluginsFilePath) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(fileloadex, fileloadex.Message)
                End If

            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner.ShowDialog")
            Finally
                dsDesigner.Dispose()
            End Try
            ' Reloaded before the rebuild, so FieldCalculationType colours and hooks the fields
            ' against the new formulas.
            oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            ' Rebuilding from the same file picks up the designer's changes and raises
            ' LayoutChangedByUser.
            LayoutChanged(CurrentLayoutFileName)
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the bar for the current item. It enables Open Parent only when the item holds both
    ''' a parent ID and a parent name, and shows Designer only to users who may modify the database.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If Me.usrPanelNavBar Is Nothing Then Exit Sub
            ' The bar gets the shared preference folder and the current layout file, for example
            ' so it can list and mark the available layouts.
            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, Me.Preferences_Entity.PreferenceFolderShared, Me.CurrentLayoutFileName)

            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            ' Reads the parent link through the entity's ParentEntityID and ParentEntityName field
            ' descriptors. A missing descriptor or current item throws, and the Catch below leaves
            ' the rest of the bar as it was.
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then ParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then ParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)

            ' Both values are needed to find the parent: its manager is looked up by name and its
            ' item by ID.
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            If ACTData.CanUserModifyDatabase(HostFramework) = True Then
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False
            End If
            ' Navigation, New and Cancel buttons are always hidden here, whatever the layout
            ' contains.
            Me.usrPanelNavBar.ACTShowNavigationButton = False
            Me.usrPanelNavBar.ACTShowNewButton = False
            Me.usrPanelNavBar.ACTShowCancelButton = False
            Me.usrPanelNavBar.UiCommandBar2.Visible = False
        Catch
            ' Caused by View Designer
        End Try
    End Sub

    Private WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' Only saves. Closing the panel is left to its host.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, confirms a successful save with a message; failures already show
    ''' their own message.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The same pattern runs for First, Back, Next and Last: the move happens only after a
    ''' successful save, so unsaved or invalid edits never get lost by moving away.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                Me.EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' The argument has no effect; this is the same save the other buttons run.
            If SaveChanges(True) Then
                Me.EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                Me.EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() Then
                Me.EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The removed item is kept for the event. After Remove, Current is whatever item now sits at
    ''' that position, or Nothing, and the Update below refers to that item.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            ' The default button is No, so pressing Enter does not delete.
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim removedItem As Object = Me.EntityBindingSource.Current
                Me.EntityBindingSource.Remove(removedItem)
                Dim ce As New CustomEntityItemEventArgs(removedItem, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityDelete(removedItem, ce)
                ' When the list becomes empty nothing is updated, and CurrentItemChanged hides the
                ' panel.
                If Me.EntityBindingSource.Current IsNot Nothing Then
                    Me.EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    ' Set only here.
                    NeedToRefreshList = True
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The new item gets the current item's contact, company, group and opportunity lists.
    ''' CustomSubEntityNew is raised only when the save succeeded and the item was added.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            ' The save must succeed, which also means the current item has at least one attachment
            ' list whose lists are copied to the new item.
            If SaveChanges() Then
                ' Read before AddNew, because AddNew moves Current to the new item.
                Dim PIC As Contacts.ContactList = Me.EntityBindingSource.Current.getContacts(Nothing)
                Dim PIB As Companies.CompanyList = Me.EntityBindingSource.Current.getCompanies(Nothing)
                Dim PIG As Groups.GroupList = Me.EntityBindingSource.Current.getGroups(Nothing)
                Dim PIO As Opportunities.OpportunityList = Me.EntityBindingSource.Current.getOpportunities(Nothing)
                Dim DRow As CustomSubEntityGallanex = CType(Me.EntityBindingSource.AddNew, CustomSubEntityGallanex)
                ' Fills the new item's defaults and attaches the lists read above. ID is read from
                ' it next.
                CustomSubEntity.SubEntityItemAddDefaultValues(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Me.ParentEntityManager, Me.ParentEntityItem, Nothing, PIC, PIB, PIG, PIO, Me.Preferences_Entity, Me.PreferencesNetwork, Me.CurrentLayoutFileName, String.Empty, String.Empty, DRow)

                'Scroll bottom with in application
                Dim iCount As Integer = Me.EntityBindingSource.DataSource.Count - 1
                ' Looks for the new item's position by ID, going through the data source with late
                ' binding. If no ID matches, the position stays where AddNew left it.
                For x As Integer = 0 To iCount
                    If DRow.ID = Me.EntityBindingSource.DataSource(x).ID Then
                        Try
                            Me.EntityBindingSource.Position = x
                            Me.EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            Throw
                        End Try
                        Exit For
                    End If
                Next

                ' Refreshes the parent-link menu for the new item before subscribers hear about
                ' it.
                UpdateNavBar()

                Dim ce As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityNew(Me.EntityBindingSource.Current, ce)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Validate commits the control values first, then every formula row is evaluated and the
    ''' record saved. The message appears only when the save succeeded.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            If Me.Validate Then
                ' Runs each formula row directly, whatever its Active flags say.
                CalculateMathFunctions(MathMode.All)
                If SaveChanges() Then
                    UpdateNavBar()
                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub


    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            'Handled By Parent
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Prints a preview of the hosting form's full window. The nav bar and any designer toolbar are
    ''' hidden so only the record's fields appear.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim bLandscape As Boolean = False
            Try
                ' An empty setting is first stored as TRUE, so landscape is the default. A failure
                ' reading the preference leaves portrait.
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                bLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch
            End Try

            ' Margins are in hundredths of an inch, so each side gets 0.3 inch.
            Dim bs As New System.Drawing.Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = bs
            ' Shows a preview instead of sending straight to the printer.
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bLandscape

            Me.usrPanelNavBar.Visible = False
            Me.usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False

            ' The nav bar and designer toolbar are hidden and the background made white. DoEvents
            ' repaints before the form image is printed; everything is restored afterwards, also
            ' when printing fails.
            Dim c As System.Drawing.Color = Me.BackColor
            Me.BackColor = Color.White
            System.Windows.Forms.Application.DoEvents()

            Try
                PrintForm1.Print(Me.FindForm, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                Me.usrPanelNavBar.Visible = True
                Me.BackColor = c
            End Try
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print dialog for the current item. The first contact, company and group of each
    ''' list serve as primaries, and each stays Nothing for an empty or missing list.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            Dim cCustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim cCustomSubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cPrimaryContact As Contact = Nothing
            Dim cPrimaryCompany As Company = Nothing
            Dim cPrimaryGroup As Group = Nothing
            'Get PIC,PIB,PIG
            Dim PIC As Contacts.ContactList = Me.EntityBindingSource.Current.GetContacts(Nothing)
            Dim PIB As Companies.CompanyList = Me.EntityBindingSource.Current.GetCompanies(Nothing)
            Dim PIG As Groups.GroupList = Me.EntityBindingSource.Current.GetGroups(Nothing)

            ' Opportunities are not read here; only contact, company and group primaries are
            ' passed.
            If PIC IsNot Nothing Then
                If PIC.Count > 0 Then cPrimaryContact = PIC(0)
            End If

            If PIB IsNot Nothing Then
                If PIB.Count > 0 Then cPrimaryCompany = PIB(0)
            End If
            If PIG IsNot Nothing Then
                If PIG.Count > 0 Then cPrimaryGroup = PIG(0)
            End If

            ' The sub-entity list and manager arguments are passed as the Nothing values declared
            ' above, and the table is always the custom table.
            Dim PrintEntity As New DocEngine.frmDialogPrintEntity(Me.HostApplication, Me.HostFramework,
                                                                  Me.EntityViewMode,
                                                                  Me.EntityTabMode, ACTData.ACTTableName.TBL_CUSTOM,
                                                                  String.Empty, Nothing, Me.EntityBindingSource.Current,
                                                                  Me.EntityManager, Me.ParentEntityItem,
                                                                  Me.ParentEntityManager, cCustomEntityList,
                                                                  cCustomSubEntityManager,
                                                                  Nothing, Nothing, cPrimaryContact, cPrimaryCompany, cPrimaryGroup, Me.PreferencesNetwork,
                                                                  Me.Preferences_Entity, 0, 0, 0)
            PrintEntity.ShowDialog()
            PrintEntity.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the parent record in its own edit window, found through the parent name and ID stored
    ''' on the current item. These are the same two values UpdateNavBar uses to enable this button.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim ParentEntityID As String = String.Empty
            Dim ParentEntityName As String = String.Empty
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then ParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString
            If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) IsNot Nothing Then ParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)

            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityName)
                ' The ID must be in GUID format, or the Guid constructor throws and the error is
                ' logged. A GUID that matches no item opens nothing and shows no message.
                Dim ParentEntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), ParentEntityManager)
                If ParentEntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ParentEntityItem, Nothing, ParentEntityManager)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        Me.OpenDesigner()
    End Sub

    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        ' The drop-down supplies only a file name, so it is joined to the shared folder, which
        ' must end with a separator.
        LayoutChanged(Me.Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    ''' <summary>
    ''' Switches to another layout file, creating it first if needed, rebuilds and rebinds the
    ''' controls, and reattaches the nav bar. It then tells the shared subscribers. If the file is
    ''' not available, it returns without a message.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            'Validate the layout and file name
            If Not CurrentLayoutFileExists(LayoutFileNameAndPath) Then Exit Sub
            Cursor.Current = Cursors.WaitCursor
            ' This also rebuilds the nav bar once through PopulateControls; the NavBarAdd and
            ' UpdateNavBar calls after it run the lookup and refresh again on the finished layout.
            ReplaceLayoutControls(LayoutFileNameAndPath)

            NavBarAdd()
            UpdateNavBar()
            Cursor.Current = Cursors.Default
            ' Raised only after a successful rebuild.
            RaiseEvent LayoutChangedByUser(Me, New System.EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub

#End Region

#End Region

#End Region

#Region "Math"

    ''' <summary>
    ''' Loads the math rows on first use, then runs the pass for the mode. Every pass gets the
    ''' current item, the entity manager and the custom table, and Nothing for the contact, company,
    ''' group and opportunity arguments.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If Me.oDSMathFunctions Is Nothing Then Me.oDSMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            Select Case Mode
                Case MathMode.FieldChanged
                    Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions,
                                           Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing,
                                           Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM,
                                           Me.FindForm, Me.PreferencesNetwork)
                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions,
                                           Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing,
                                           Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM,
                                           Me.FindForm, Me.PreferencesNetwork)
                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions,
                                           Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing,
                                           Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM,
                                           Me.FindForm, Me.PreferencesNetwork)
                ' Each row of the first table is evaluated, in order.
                Case MathMode.All
                    For Each rRow As DataRow In Me.oDSMathFunctions.Tables(0).Rows()
                        Math.CalculateMathRow(Me.HostApplication, Me.HostFramework, rRow,
                                           Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing,
                                           Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM,
                                           Me.FindForm, Me.PreferencesNetwork)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            ' When a formula assembly or file is missing, the error dialog is shown. Confirming it
            ' switches this entity's formula language preference to C# for later calculations.
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim dMessage As New frmErrorVB(ex, "CalculateMathFunctions")
                If dMessage.ShowDialog(Me.HostApplication) = System.Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validated handler, attached by BindControl only to formula and result fields. It
    ''' recalculates for the one field that changed, identified by the control's ACTField.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Controlname As String = String.Empty
            ' A sender without an ACTField property, or with an empty value, causes no
            ' calculation.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            Controlname = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If Controlname Is Nothing Then Exit Sub
            ' The descriptor found by alias may be Nothing; it is passed as the changed field as
            ' is.
            Dim absField As Object = CustomSubEntity.GetFieldDescriptorByAlias(Controlname, Me.EntityManager)
            ' Uses the cached math rows without loading them. BindControl only attaches this
            ' handler after FieldCalculationType has loaded them, unless that load failed.
            Math.CalculateValueChanged(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions,
                                           Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing,
                                           Nothing, Nothing, Nothing, absField, ACTData.ACTTableName.TBL_CUSTOM,
                                           Me.FindForm, Me.PreferencesNetwork)
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions: " & ex.Message)
            If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                Dim dMessage As New frmErrorVB(ex, "CalculateMathFunctions")
                If dMessage.ShowDialog(Me.HostApplication) = System.Windows.Forms.DialogResult.OK Then
                    Me.Preferences_Entity.SetValue("MathFormula.Language", "C#")
                End If
            End If
        End Try
    End Sub


#End Region

End Class
