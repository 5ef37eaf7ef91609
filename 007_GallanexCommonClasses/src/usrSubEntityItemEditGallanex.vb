' Hosts an editor for one custom sub-entity record. It loads a saved layout of controls into
' itself, binds each control that names a field to a BindingSource supplied by the host, and
' raises Shared events around dirty state, saving, record changes and field validation. The
' constructor stores the host, entity and preference objects, makes sure a layout file exists, and
' then calls PopulateControls, which loads the layout and runs SetBinding once. BindControl walks
' the control tree and wires Validated handlers that re-evaluate math formulas read from a
' per-entity XML dataset. GetMathResults evaluates each filled-in formula, and
' UpdateMathFieldResults writes the result back to the current record, row by row in OrderID
' order.
Imports System.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports System.IO
Imports Janus.Windows.Common
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Utilities
''' <summary>
''' Every method reads or writes Current of the one BindingSource shared with the host. With no
''' current item, SaveChanges returns False, and the control hides itself while the source is empty.
''' </summary>
Public Class usrSubEntityItemEditGallanex
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handler shape for every event raised below. The sender is the current record, or the
    ''' validated control for CurrentFieldValidating. The args bundle the current item, parent item,
    ''' entity name, manager and binding source.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' These events are Shared, so a handler attached once hears them from every instance of this
    ''' control. Handlers tell instances apart through the manager, binding source or parent item
    ''' carried in the args.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised by SaveChanges before Update. A handler that sets Cancel on the args stops the write
    ''' and leaves the record marked dirty.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler

    Private _HostFramework As ActFramework
    Private _HostApplication As Act.UI.ActApplication

    ''' <summary>
    ''' Per-entity view preferences and shared network preferences. The constructor creates defaults
    ''' when either is passed as Nothing. PreferencesNetwork supplies the shared folder that holds
    ''' the layout and math-formula files, and the background colours used for formula fields.
    ''' </summary>
    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact

    ''' <summary>
    ''' One super-tip instance, reused by Tooltip_MouseHover for every hovered control.
    ''' </summary>
    Private janusSuperTip1 As New JanusSuperTip

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can react to its events. This same source
    ''' is the target of every data binding that BindControl adds, and it holds the record that
    ''' every formula reads and writes.
    ''' </summary>
    Private WithEvents _EntityBindingSource As BindingSource
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.NavigationAndValidation
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.NoTabs
    ''' <summary>
    ''' Manager of the edited custom entity. When it is Nothing, the control edits a built-in entity
    ''' named by _ACTParentEntity, and both EntityName and BindControl switch to that path.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTParentEntity As GallanexEnumorators.ParentEntity = GallanexEnumorators.ParentEntity.None

    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Guards SetBinding so that controls are bound and handlers attached only once per loaded
    ''' layout. PopulateControls(String) clears it before it loads a new layout.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    ''' <summary>
    ''' Backing store of isDirty. It is copied into usrPanelNavBarV2 whenever it is set.
    ''' </summary>
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Shared across all instances, like the events.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Formula rows, loaded on first use from the shared folder as
    ''' &lt;EntityName&gt;.MathFunctions.xml. In this file it is only loaded while it is Nothing, so
    ''' one instance keeps the rows it first read.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Runs Dynamic formulas. It is built at the end of the main constructor and stays Nothing if
    ''' that fails; GetMathResults then logs the error and returns Nothing for Dynamic rows.
    ''' </summary>
    Private Compiler As CompilerDynamicVB
    ''' <summary>
    ''' Full path of the layout file that PopulateControls loads. A new path is only assigned after
    ''' CurrentLayoutFileExists returns True for it.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

    Private _SplitContainerViewMode As GallanexEnumorators.SplitterMode = GallanexEnumorators.SplitterMode.VerticalTabsHorizontal

    ''' <summary>
    ''' Parameterless constructor used by the designer. It sets no host, entity or preference
    ''' objects, so PopulateControls and SetBinding depend on the main constructor having filled
    ''' them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property SplitContainerViewMode() As GallanexEnumorators.SplitterMode
        Get
            Return _SplitContainerViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.SplitterMode)

            _SplitContainerViewMode = value
            ' Only these two modes re-read the current item into the bound controls, and only once
            ' a binding source exists. Other modes are stored without a refresh.
            If value = GallanexEnumorators.SplitterMode.HorizontalTabsVertical Or value = GallanexEnumorators.SplitterMode.VerticalTabsHorizontal Then
                If Not EntityBindingSource Is Nothing Then
                    RefreshUI()
                End If
            End If

        End Set
    End Property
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

    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
            If Not _Activity Is Nothing Then
            End If
        End Set
    End Property

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Reads EntityManager directly, so unlike the private EntityName it needs a custom manager to
    ''' be set.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Gallanex.Common.Utilities.Strings.ProperCase(EntityManager.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    Public Sub SetPreferencesNetwork(ByVal PreferencesNetwork As Preferences_Impact)
        Me.PreferencesNetwork = PreferencesNetwork
    End Sub

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Friend Property HostApplication() As Act.UI.ActApplication
        Get
            ' Falls back to the plug-in's application object the first time it is read without
            ' having been set, and keeps that object.
            If _HostApplication Is Nothing Then
                _HostApplication = CommonPlugin.ACTAPP
            End If
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    Friend Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterized property whose argument is only passed on as the sender of
    ''' CustomSubEntityIsDirty. Setting True raises that event for the current item, and setting
    ''' False raises nothing. In both cases the flag is copied to the navigation bar.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            If value Then
                Dim e As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(_EntityBindingSource.Current, _ParentEntityItem, EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, e)
            End If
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

    ''' <summary>
    ''' Name used for the preference and layout file names and for the event args. It is the managed
    ''' entity's name in proper case, or the ParentEntity enum name, such as Contact, when no custom
    ''' manager was given. The shared layout &lt;EntityName&gt;.dly and the math file both depend on
    ''' it.
    ''' </summary>
    Private ReadOnly Property EntityName() As String
        Get
            If Not _EntityManager Is Nothing Then
                Return Gallanex.Common.Utilities.Strings.ProperCase(_EntityManager.ManagedEntity.Name)
            Else
                Return _ACTParentEntity.ToString
            End If
        End Get
    End Property

    Private Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    Private Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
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

    Private Property ParentEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
        End Set
    End Property

    Private Property ACTParentEntity() As GallanexEnumorators.ParentEntity
        Get
            Return _ACTParentEntity
        End Get
        Set(ByVal value As GallanexEnumorators.ParentEntity)
            _ACTParentEntity = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the old name when the new file cannot be found or produced. The check can copy or
    ''' generate the file as a side effect.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this can create the file. If the file is absent locally, it is copied from
    ''' &lt;PreferenceFolderShared&gt;&lt;EntityName&gt;.dly. If it is still absent, a DesignerShell
    ''' is constructed for that path and disposed. The result is whatever File.Exists reports after
    ''' these attempts, and errors are logged rather than thrown.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Dim cCurrentSharedFile As String
        Try
            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If

            ' PreferencesNetwork must already be set here. The main constructor resolves it before
            ' its own call to this check.
            cCurrentSharedFile = PreferencesNetwork.PreferenceFolderShared & EntityName & ".dly"
            If Not File.Exists(CurrentLayoutFileName) And File.Exists(cCurrentSharedFile) Then
                File.Copy(cCurrentSharedFile, CurrentLayoutFileName)    'Copy the design from the shared folder to local
            End If
            If Not File.Exists(CurrentLayoutFileName) Then
                Dim oDesigner As DesignerShell
                oDesigner = New DesignerShell(CurrentLayoutFileName, FindForm(), EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
                oDesigner.Dispose()
            End If

            If File.Exists(CurrentLayoutFileName) Then
                Return True
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        ' Reached after an exception, or when none of the steps produced the file.
        Return File.Exists(CurrentLayoutFileName)
    End Function

    ''' <summary>
    ''' Attaches the tooltip hover handler to each control added to this one and, recursively, to
    ''' the children that control already has. Children added later inside a nested container are
    ''' not reached, because only this control's OnControlAdded runs.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            For Each childControl As Control In e.Control.Controls
                ' Recursion goes through this override, so MyBase.OnControlAdded also runs, and
                ' this control's ControlAdded event is raised for each nested child too.
                OnControlAdded(New ControlEventArgs(childControl))
            Next
        End If
        MyBase.OnControlAdded(e)

    End Sub

    ''' <summary>
    ''' Builds a tooltip by late binding on the hovered control. The text comes from its tooltip
    ''' property, else its parent's, else its grandparent's. The header comes from its actfield
    ''' property, or its name when that is empty, falling back the same way up two levels. Each
    ''' missing property throws and the code moves on to the next source.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ttInfo As New SuperTipSettings
            Try
                ttInfo.Text = sender.tooltip
            Catch ex As Exception
                Try
                    ttInfo.Text = sender.parent.tooltip
                Catch ex3 As Exception
                    Try
                        ttInfo.Text = sender.parent.parent.tooltip
                    Catch ex4 As Exception

                    End Try

                End Try
            End Try
            Try
                ttInfo.HeaderText = sender.actfield
                If ttInfo.HeaderText = String.Empty Then
                    Try
                        ttInfo.HeaderText = sender.name
                    Catch

                    End Try

                End If
            Catch ex2 As Exception
                Try
                    ttInfo.HeaderText = sender.parent.actfield
                Catch ex5 As Exception
                    Try
                        ttInfo.HeaderText = sender.parent.parent.actfield
                    Catch ex6 As Exception
                    End Try
                End Try
            End Try
            ' Shown only when some level supplied text, and then for 5000 ms at the cursor. Any
            ' failure is swallowed, so hovering never raises an error.
            If ttInfo.Text <> String.Empty Then
                ttInfo.WordWrap = True
                ttInfo.ToolTipStyle = ToolTipStyle.Office2007
                janusSuperTip1.Show(ttInfo, Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Main constructor, where the order of steps matters. EntityManager is set before
    ''' EntityDescriptor because EntityName reads it. PreferencesNetwork is resolved before
    ''' CurrentLayoutFileExists, which uses its shared folder. Setup errors are rethrown to the
    ''' caller, while a failure to create the formula compiler is only logged.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex, ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cParentEntityItem As CustomSubEntityGallanex, ByVal cEntityGridEx As GridEX, ByVal Preferences_Entity As Preferences_View, ByVal Preferences As Preferences_Impact, ByVal CurrentLayoutFileName As String, ByVal ACTParentEntity As GallanexEnumorators.ParentEntity)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            Me.HostFramework = HostFramework
            Me.EntityBindingSource = cBindingSource
            ' With no manager, ACTParentEntity names the built-in entity being edited, and
            ' EntityName falls back to its enum name.
            If Not cEntityManager Is Nothing Then
                Me.EntityManager = cEntityManager
                Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)
            Else
                Me.ACTParentEntity = ACTParentEntity
            End If
            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            Me._EntityViewMode = EntityViewMode
            Me._EntityTabMode = EntityTabMode

            ' The error provider reads the same data source and member as the binding source, so
            ' errors set against data members appear next to the bound controls.
            If Not EntityBindingSource Is Nothing Then
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If
            ' Local preference folder under My Documents, paired with the workgroup's
            ' supplemental-file path to build default preference objects.
            Dim cPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\"
            Dim SharedPath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(cPath, SharedPath)
            End If
            ' When the configured shared folder does not exist, fall back to a Gallanex\Toolkit
            ' folder under the workgroup path.
            If Not Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = SharedPath & "\Gallanex\Toolkit\"
            End If
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(cPath, SharedPath, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If
            ' Only an existing layout, or one just copied or generated, replaces the empty default
            ' name.
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If

        Catch ex As Exception
            Throw
        End Try

        ' Runs outside the Try, after all fields are set; PopulateControls catches and logs its
        ' own errors.
        PopulateControls()
        Try
            Compiler = New CompilerDynamicVB(HostApplication, Me.HostFramework)
        Catch ex As System.Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

    End Sub

    ''' <summary>
    ''' Swaps in a different layout. The file is checked first and may be copied or generated. On
    ''' failure, the exception thrown below is caught and logged, so the caller is not told and the
    ''' current controls stay in place.
    ''' </summary>
    Public Sub PopulateControls(ByVal CurrentLayoutFileName As String)
        Try
            If Not CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Throw New System.Exception("File is missing: " & CurrentLayoutFileName)
            Else
                Me.CurrentLayoutFileName = CurrentLayoutFileName
                ' Disposing a child removes it from Me.Controls, so the loop runs from the last
                ' index down to keep the remaining indexes valid.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next
                Me.Controls.Clear()
                ' Reset so that SetBinding binds the freshly loaded controls and attaches their
                ' handlers again.
                BindingsControlsCompleted = False
                PopulateControls()
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls " & CurrentLayoutFileName)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current layout into this control through FormLayoutSync, whose constructor does
    ''' the work, so the object is dropped at once. Binding follows only when a binding source was
    ''' supplied. A missing layout is reported to the user instead of being thrown.
    ''' </summary>
    Friend Sub PopulateControls()
        Dim o As FormLayoutSync


        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                o = New FormLayoutSync(Me, CurrentLayoutFileName, True)
                o = Nothing
                If Not Me.EntityBindingSource Is Nothing Then
                    SetBinding()
                End If
            Else

                MessageBox.Show("File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls")
        End Try

    End Sub

    ''' <summary>
    ''' Binds every control of the loaded layout once. The flag is set before the loop, so a pass
    ''' that fails part way is not repeated by later calls.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted = True Then
                Exit Sub
            Else
                BindingsControlsCompleted = True
            End If

            For Each ControlChild As Control In Me.Controls
                BindControl(ControlChild)
            Next
        Catch ex As System.Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Configures one control and then its children. Host and entity objects are pushed into any
    ''' control exposing properties with matching names. ACTField decides the Validated handlers and
    ''' formula colouring, and ACTSecurity may lift ReadOnly. ACTBindable together with
    ''' ACTPropertyName (Text by default) decides whether a binding to the field is added.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        'Description:   Bind all controls inside the panel to the main data source
        'Parameters:    cControl as a control on the panel

        Dim cACTFieldValue As String
        Dim cExclude, cProperty As String
        Dim sACTField As String


        Try
            'Trap for any error.
            'Hand the host objects to controls that expose them.
            If Not (TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing) Then
                ' Looking properties up by name through TypeDescriptor lets any control type take
                ' part without a shared interface; a control that lacks a property is skipped.
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("ParentEntityManager") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("ParentEntityItem") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("EntityBindingSource") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("EntityDescriptor") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("EntityManager") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)
            End If
            If Not (TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing) Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            'Grab ACTField property if one is available
            sACTField = String.Empty
            If Not (TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing) Then
                sACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                ' Every control with a non-empty ACTField raises CurrentFieldValidating after
                ' validation. Fields used in a formula (1) or holding a formula result (0) also
                ' recalculate on Validated and get the matching background colour. The value -1,
                ' and the -9 and -8 returned for inactive rows, match no active case and get
                ' neither.
                If sACTField <> String.Empty Then
                    AddHandler DirectCast(cControl, Windows.Forms.Control).Validated, AddressOf cControl_Validated
                    Select Case FieldCalculationType(sACTField)
                        Case 1
                            AddHandler DirectCast(cControl, Windows.Forms.Control).Validated, AddressOf CalculateMathFunctions
                            cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            AddHandler DirectCast(cControl, Windows.Forms.Control).Validated, AddressOf CalculateMathFunctions
                            cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                        Case -1
                    End Select
                End If
            End If

            'Grab ACTBindable property if one is available
            cACTFieldValue = False
            If Not (TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing) Then
                ' cACTFieldValue is a String. The default False is stored as "False", and CBool
                ' later reads back either that text or the control's ACTBindable value.
                cACTFieldValue = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If
            'Grab ACTPropertyName property if one is available
            cProperty = "Text"
            If Not (TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing) Then
                ' ACTPropertyName names the control property that the binding targets; it stays
                ' Text unless the control says otherwise.
                cProperty = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If
            'Don't bind reserved fields
            If Not sACTField Is Nothing Then
                ' These three field names are never bound, even when the control is marked
                ' bindable.
                cExclude = sACTField.ToString.ToUpper
                If cExclude = "CREATEUSERNAME" Or _
                    cExclude = "EDITUSERNAME" Or _
                    cExclude = "MANAGERUSERNAME" _
                Then
                    cACTFieldValue = False
                End If
            End If

            If Not (sACTField Is Nothing) Then
                ' With no custom manager, only the Contact case does anything here. Controls for
                ' other ParentEntity values are left unbound and unchanged.
                If _EntityManager Is Nothing Then
                    'Custom Fields and Locked Fields
                    Select Case _ACTParentEntity
                        Case GallanexEnumorators.ParentEntity.Contact
                            Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sACTField, HostFramework)
                            If Not cFieldDescriptor Is Nothing Then
                                Try
                                    ' Security unlock: a control left ReadOnly by the layout
                                    ' becomes editable when its ACTSecurity text contains the
                                    ' current user's contact record ID followed by ";". The same
                                    ' happens for the ID of one of the user's teams followed by
                                    ' ";", as in a list such as "<id>;<id>;". Controls without
                                    ' ACTSecurity throw on the late-bound read and stay read-only.
                                    If Not (TypeDescriptor.GetProperties(cControl)("ReadOnly") Is Nothing) Then
                                        If CObj(cControl).ReadOnly = True Then
                                            Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                            If sSecurityRecord.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") = True Then
                                                CObj(cControl).ReadOnly = False
                                            End If
                                        End If
                                        If CObj(cControl).ReadOnly = True Then
                                            For Each Team As Act.Framework.Teams.Team In HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                                Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                                If sSecurityRecord.Contains(Team.ID.ToString & ";") = True Then
                                                    CObj(cControl).ReadOnly = False
                                                End If
                                            Next
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                                ' Same rule for controls that expose IsReadOnly instead of
                                ' ReadOnly.
                                Try
                                    If Not (TypeDescriptor.GetProperties(cControl)("IsReadOnly") Is Nothing) Then
                                        If CObj(cControl).IsReadOnly = True Then
                                            Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                            If sSecurityRecord.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") = True Then
                                                CObj(cControl).IsReadOnly = False
                                            End If
                                        End If
                                        If CObj(cControl).IsReadOnly = True Then
                                            For Each Team As Act.Framework.Teams.Team In HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                                Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                                If sSecurityRecord.Contains(Team.ID.ToString & ";") = True Then
                                                    CObj(cControl).IsReadOnly = False
                                                End If
                                            Next
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                                ' A field that is read-only in the database disables the control,
                                ' whatever the security text said.
                                If cFieldDescriptor.IsReadOnly Then
                                    CObj(cControl).Enabled = False
                                End If
                            Else
                                ' When the field is not found, a bindable control is disabled
                                ' rather than left editable.
                                If Not sACTField = String.Empty Then
                                    If CBool(cACTFieldValue) = True Then
                                        CObj(cControl).Enabled = False
                                    End If
                                End If

                            End If

                            ' In this branch the binding is added even when no contact field
                            ' descriptor was found.
                            If CBool(cACTFieldValue) = True And Not cProperty = String.Empty Then
                                ' Count is stored in a Boolean. A count of 0 becomes False, which
                                ' equals 0, while any existing binding becomes True (-1) and is
                                ' skipped. So running BindControl twice adds no second binding.
                                Dim DataBindng As Boolean = DirectCast(cControl, Windows.Forms.Control).DataBindings.Count()
                                If DataBindng = 0 Then
                                    DirectCast(cControl, Windows.Forms.Control).DataBindings.Add(New Windows.Forms.Binding(cProperty, _EntityBindingSource, sACTField))
                                End If
                            End If

                    End Select
                Else
                    ' Custom entity path: the field is looked up by alias in the managed entity,
                    ' and then the same security, read-only and binding rules apply.
                    Dim cFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, _EntityManager)
                    If Not cFieldDescriptor Is Nothing Then
                        Try
                            If Not (TypeDescriptor.GetProperties(cControl)("ReadOnly") Is Nothing) Then
                                If CObj(cControl).ReadOnly = True Then
                                    Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                    If sSecurityRecord.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") = True Then
                                        CObj(cControl).ReadOnly = False
                                    End If
                                End If
                                If CObj(cControl).ReadOnly = True Then
                                    For Each Team As Act.Framework.Teams.Team In HostFramework.Teams.GetUsersTeams(HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID))
                                        Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                        If sSecurityRecord.Contains(Team.ID.ToString & ";") = True Then
                                            CObj(cControl).ReadOnly = False
                                        End If
                                    Next
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                        Try
                            If Not (TypeDescriptor.GetProperties(cControl)("IsReadOnly") Is Nothing) Then
                                If CObj(cControl).IsReadOnly = True Then
                                    Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                    If sSecurityRecord.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") = True Then
                                        CObj(cControl).IsReadOnly = False
                                    End If
                                End If
                                If CObj(cControl).IsReadOnly = True Then
                                    For Each Team As Act.Framework.Teams.Team In HostFramework.Teams.GetUsersTeams(CommonPlugin.ACTFM.Users.GetUser(CommonPlugin.ACTFM.Contacts.GetMyRecord.ID))
                                        Dim sSecurityRecord As String = CObj(cControl).ACTSecurity.ToString
                                        If sSecurityRecord.Contains(Team.ID.ToString & ";") = True Then
                                            CObj(cControl).IsReadOnly = False
                                        End If
                                    Next
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                        If cFieldDescriptor.IsReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        If Not sACTField = String.Empty Then
                            If CBool(cACTFieldValue) = True Then
                                CObj(cControl).Enabled = False
                            End If
                        End If

                    End If

                    ' Here a binding also needs the field descriptor, so an alias the manager does
                    ' not know is never bound.
                    If CBool(cACTFieldValue) = True And Not cProperty = String.Empty And Not cFieldDescriptor Is Nothing Then
                        ' Same Count-to-Boolean test as the Contact branch: only a control with no
                        ' bindings gets one.
                        Dim DataBindng As Boolean = DirectCast(cControl, Windows.Forms.Control).DataBindings.Count
                        If DataBindng = 0 Then
                            DirectCast(cControl, Windows.Forms.Control).DataBindings.Add(New Windows.Forms.Binding(cProperty, _EntityBindingSource, sACTField))
                        End If
                    End If
                End If
            End If
            ' Children are visited only if nothing above threw; an exception skips this control's
            ' whole subtree.
            If DirectCast(cControl, Windows.Forms.Control).HasChildren Then
                For Each ControlChild As Control In DirectCast(cControl, Windows.Forms.Control).Controls
                    BindControl(ControlChild)
                Next

            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub

    ''' <summary>
    ''' Classifies a field by substring search over the upper-cased Formula and ResultField text of
    ''' the cached rows. In an active row, "." plus the field's alias, display name or column name
    ''' inside Formula gives 1. The name inside ResultField gives 0, and since that check runs
    ''' later, a field found in both becomes 0. A later matching row overwrites an earlier one. An
    ''' unknown field, or any error, gives -1.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        'Determines if a fields value is used in a math formula, is a formula result, or no relationship is detected
        'Possible Return values:    -1  =   no math fields rule present
        '                           1   =   Fields value is used in the math formula(s).    
        '                           0   =   The fields value is the math formula(s) result.

        Dim iType As Integer

        Try

            ' Loaded once per instance and shared with both CalculateMathFunctions overloads.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            End If

            Dim eField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, _EntityManager)
            If Not eField Is Nothing Then
                iType = -1
                For Each dRow As DataRow In oDSMathFunctions.Tables(0).Rows
                    If dRow("Active") = True Then
                        'Check to see if the field has been named in the results field
                        If eField.Alias = Nothing Then
                            ' Formula matches need the leading dot, as in a placeholder such as
                            ' [A.QTY]; QTY written without a dot before it does not count.
                            If dRow("Formula").ToUpper.indexof("." & eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = 1
                            End If


                            If dRow("Formula").ToUpper.indexof("." & eField.ColumnName.ToUpper.Trim) <> -1 Then
                                iType = 1
                            End If

                            ' Result matches need no dot, so any ResultField text containing the
                            ' name counts. For example, the name QTY also matches a result field
                            ' written as [A.TOTALQTY].
                            If dRow("resultfield").toupper.indexof(eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = 0
                            End If

                            If dRow("ResultField").ToUpper.indexof(eField.ColumnName.ToUpper.Trim) <> -1 Then
                                iType = 0
                            End If
                        Else

                            If dRow("Formula").ToUpper.indexof("." & eField.Alias.ToUpper.Trim) <> -1 Then
                                iType = 1
                            End If
                            If dRow("Formula").ToUpper.indexof("." & eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = 1
                            End If
                            If dRow("Formula").ToUpper.indexof("." & eField.ColumnName.ToUpper.Trim) <> -1 Then
                                iType = 1
                            End If

                            If dRow("ResultField").ToUpper.indexof(eField.Alias.ToUpper.Trim) <> -1 Then
                                iType = 0
                            End If

                            If dRow("ResultField").ToUpper.indexof(eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = 0
                            End If

                            If dRow("ResultField").ToUpper.indexof(eField.ColumnName.ToUpper.Trim) <> -1 Then
                                iType = 0
                            End If

                        End If
                    Else
                        ' Inactive rows are only looked at while no row has matched yet, and only
                        ' by display name. They give -9 for a formula match and -8 for a result
                        ' match.
                        If iType = -1 Then
                            'Determine if its a result field only
                            If dRow("Formula").ToUpper.indexof("." & eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = -9
                            End If

                            If dRow("ResultField").ToUpper.indexof(eField.DisplayName.ToUpper.Trim) <> -1 Then
                                iType = -8
                            End If
                        End If
                    End If
                Next
                Return iType
            Else
                Return -1    'No math calculations
            End If
        Catch ex As System.Exception
        End Try

        Return -1

    End Function

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError

        Dim s As String = "D"

    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim s As String = "D"
    End Sub
    ''' <summary>
    ''' Forwards record changes as CurrentSubItemChanged, with the current item as sender.
    ''' CurrentItemChanged also fires when a property of the current item changes, so handlers see
    ''' field edits too. The whole control is hidden while the binding source is empty and shown
    ''' again once it has an item.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged

        Dim cEventArgs As CustomEntityItemEventArgs

        Try
            cEventArgs = New CustomEntityItemEventArgs(_EntityBindingSource.Current, _ParentEntityItem, EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)

            RaiseEvent CurrentSubItemChanged(_EntityBindingSource.Current, cEventArgs)

            If _EntityBindingSource.Count = 0 Then
                Me.Visible = False
            Else
                Me.Visible = True
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")
        Finally

        End Try

    End Sub

#Region "Navigation Buttons and Customer Bindings"

    ''' <summary>
    ''' Attached by BindControl to the Validated event of every control with an ACTField, and
    ''' attached before CalculateMathFunctions. Because handlers run in the order added,
    ''' CurrentFieldValidating is raised before that control's formulas are recomputed.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim cEventArgs As CustomEntityItemEventArgs
        cEventArgs = New CustomEntityItemEventArgs(_EntityBindingSource.Current, _ParentEntityItem, EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)

        RaiseEvent CurrentFieldValidating(sender, cEventArgs)

    End Sub

    ''' <summary>
    ''' Public entry to the private overload below; it returns that overload's result whatever
    ''' Boolean is passed.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return SaveChanges()
    End Function
    ''' <summary>
    ''' Saves the current record. Validate runs first, then CustomSubEntityBeforeSave may cancel.
    ''' Otherwise Update is called late-bound on the current item, CustomSubEntitySave is raised and
    ''' the dirty flag is cleared. Returns True only on a completed save. No current item, a failed
    ''' validation, a cancel or an error all give False.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Dim cEventArgs As CustomEntityItemEventArgs

        Try
            If _EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            ' Validate runs validation on the focused control. Bindings here use the default
            ' update-on-validation mode, so this also pushes a pending edit into the record before
            ' it is written.
            If Me.Validate Then
                cEventArgs = New CustomEntityItemEventArgs(_EntityBindingSource.Current, _ParentEntityItem, EntityName, _EntityManager, _EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityBeforeSave(_EntityBindingSource.Current, cEventArgs)

                If Not cEventArgs.Cancel Then
                    ' The same args object goes to both events, so a change a BeforeSave handler
                    ' makes to it is visible to CustomSubEntitySave handlers.
                    _EntityBindingSource.Current.Update()

                    RaiseEvent CustomSubEntitySave(_EntityBindingSource.Current, cEventArgs)

                    isDirty(_EntityBindingSource.Current) = False
                    Return True
                Else
                    'User canceled save
                    isDirty(_EntityBindingSource.Current) = True
                    Return False
                End If
            Else
                ' After a failed validation the message is shown and the method falls through to
                ' return False.
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As OutOfMemoryException
            ' Out-of-memory is reported to the user, pointing at large notes or memo content;
            ' other errors are only logged.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As System.Exception
            LogError.Write(ex, "SaveChanges")
        Finally

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Shared helper that sets the message on every control, within one binding manager, whose
    ''' binding member equals the given name. For example, the name "Amount" marks each control
    ''' bound to Amount. An empty message clears the error, as ErrorProvider.SetError does.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)

        'binds errors to control's not bound directly to the main datasource
        Dim cBinding As Windows.Forms.Binding
        Dim cBindingInfo As BindingMemberInfo

        Try
            For Each cBinding In pBindingBase.Bindings
                cBindingInfo = cBinding.BindingMemberInfo
                If cBindingInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(DirectCast(cBinding.Control, Control), pstrErrorMessage)
                End If
            Next
        Catch ex As System.Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try

    End Sub

    ''' <summary>
    ''' Makes the bound controls re-read every property of the current item, for example after
    ''' formula results are written.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Saves first, then opens the layout designer modally on the current layout file with this
    ''' control hidden, and disposes the designer afterwards.
    ''' </summary>
    Private Sub OpenDesigner()
        Dim sEntity As String
        Dim oDesigner As DesignerShell

        Try
            Call SaveChanges()

            sEntity = Nothing
            sEntity = GetEntityName()

            oDesigner = New DesignerShell(CurrentLayoutFileName, FindForm(), sEntity, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntity), False, False)

            Me.Hide()
            Try
                oDesigner.ShowDialog()
            Catch ex As System.IO.FileLoadException
                ' An assembly load failure is detected by comparing the first 31 characters of the
                ' message. The code looks for a DLL of the same name under the Windows .NET
                ' Framework folder for the runtime version reported by the core library. If the
                ' plug-ins folder lacks it, it offers to copy the DLL there and asks for a
                ' restart.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    Dim MsFrameworkFileName As String
                    Dim PlugInFileName As String
                    MsFrameworkFileName = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                    PlugInFileName = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
                    If System.IO.File.Exists(MsFrameworkFileName) Then
                        If Not System.IO.File.Exists(PlugInFileName) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & "Microsoft framework files access was denied." & vbCr & vbCr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                                System.IO.File.Copy(MsFrameworkFileName, PlugInFileName)
                                If System.IO.File.Exists(PlugInFileName) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Other file-load failures are only logged, with their message as context.
                    LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ToolKitDesigner")
            Finally
                ' The designer is disposed whether ShowDialog returned or threw.
                oDesigner.Dispose()
            End Try

        Catch ex As Exception
            LogError.Write(ex, "ToolKitDesigner")
        Finally

        End Try
    End Sub
#End Region

#Region "Math Formulas"

    'Recalculates the math functions in the preference file written using the following properies:
    'All fields are entered as:             [XP.Contact.Alias]
    'ResultField is entered as:             [XP.Contact.ACT_ID] = or     [XP.Contact.ACT_ID], they are all the same because the control name will not have special characters just alpha numeric

    Public Sub CalculateMathFunctions()

        ' Re-evaluates every active formula row against the current record, in OrderID order. Each
        ' result is written to the record before the next row runs, so a formula can use a result
        ' computed earlier in the same pass. Rows whose override field is True on the current
        ' record are skipped. After the pass, the current item is reset once if any result update
        ' succeeded.
        Dim CurrentFieldSourceNameRows() As DataRow
        Dim ResultsField As Object
        Dim bSendToCFMGridList As Boolean 'used to identify need to refresh a coumn
        Dim dRow As DataRow
        Dim iStart As Integer
        Dim MathField As Object

        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            End If
            'Any math records?
            If oDSMathFunctions.Tables.Count = 0 Then Exit Sub
            bSendToCFMGridList = False
            ResultsField = New DataSet
            ResultsField.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' An empty filter with sort OrderID returns all rows ascending by OrderID; inactive
            ' rows are included here and skipped below.
            CurrentFieldSourceNameRows = oDSMathFunctions.Tables(0).Select("", "OrderID")

            For iStart = 0 To CurrentFieldSourceNameRows.Length - 1
                dRow = CurrentFieldSourceNameRows(iStart)
                If dRow("Active") = True Then
                    Dim FilterMatch As Boolean = False
                    ' OverRideField holds an alias in brackets, for example [PAUSED]. A True value
                    ' in that field switches the row off for this record.
                    Dim FilterField As String = dRow("OverRideField").ToString
                    Dim FilterFieldRequired As String = String.Empty
                    If Not FilterField Is Nothing Then
                        Try
                            ' When a bracket is missing, Substring throws, the error is swallowed
                            ' and FilterFieldRequired stays empty.
                            FilterFieldRequired = FilterField.Substring(FilterField.IndexOf("[") + 1, (FilterField.IndexOf("]") - FilterField.IndexOf("[") - 1))
                        Catch ex As Exception
                        End Try
                    End If
                    'first check if the filter override is active
                    Dim FilterFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FilterFieldRequired, _EntityManager)
                    If Not FilterFieldDescriptor Is Nothing Then
                        ' The override field's value is read as a Boolean; True suppresses this
                        ' row for the current record.
                        FilterMatch = CBool(FilterFieldDescriptor.GetValue(_EntityBindingSource.Current))
                    End If

                    If Not FilterMatch Then
                        Dim mathFormula As String = dRow("Formula").ToUpper
                        ' Stays True only while every placeholder resolves to a value. Any miss
                        ' sets it to False, and UpdateMathFieldResults then resets the result
                        ' field instead of writing the computed value.
                        Dim iCalc As Boolean = True

                        ' Each pass resolves the first [..] placeholder and replaces every
                        ' occurrence of it, so the loop ends when no bracket is left. The
                        ' placeholder text is split at its dots. The field is everything after the
                        ' first dot, and the table is everything before the last dot. So [A.B]
                        ' gives field B and table A, while [P.Q.R] gives field Q.R and table P.Q.
                        Do Until mathFormula.IndexOf("[") = -1

                            Dim iValue As String = String.Empty
                            Dim sCFField As String = String.Empty

                            Try
                                sCFField = mathFormula.Substring(mathFormula.IndexOf("[") + 1, (mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1))
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & mathFormula, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                sCFField = sCFField.Substring(sCFField.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & sCFField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sCFParentTableField As String = String.Empty
                            Try
                                sCFParentTableField = mathFormula.Substring(mathFormula.IndexOf("[") + 1, mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1)
                                Try
                                    sCFParentTableField = sCFParentTableField.Substring(0, sCFParentTableField.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & sCFParentTableField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & sCFParentTableField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sCFTable As String = String.Empty
                            Try
                                ' The whole inner text rebuilds the exact placeholder, so every
                                ' occurrence of it in the formula is filled in one step.
                                sCFTable = mathFormula.Substring(mathFormula.IndexOf("[") + 1, mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & sCFTable, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' The table part chooses where the value comes from: the contact
                            ' linked to the current record, the company or group case, or
                            ' otherwise a field of this custom entity or of a parent entity.
                            Select Case sCFParentTableField.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                    'If the field is found assume val else return null which is treated as 0
                                    Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, sCFField)
                                    ' The contact field is looked up by alias first, then by
                                    ' column name.
                                    If cFieldDescriptor Is Nothing Then
                                        cFieldDescriptor = Contacts.GetContactFieldDescriptorByColumnName(HostFramework, sCFField)
                                    End If
                                    If Not cFieldDescriptor Is Nothing Then
                                        Dim cContacts As Act.Framework.Contacts.ContactList = _EntityBindingSource.Current.getcontacts(Nothing)
                                        Dim cContact As Act.Framework.Contacts.Contact = Nothing

                                        ' The current record must be linked to exactly one
                                        ' contact. Zero contacts leave the value empty, and two or
                                        ' more show a message; both then become 0 with iCalc
                                        ' False. An empty field value becomes 12:00:00 PM for time
                                        ' types and 0 for the others.
                                        Select Case cContacts.Count
                                            Case 0
                                            Case 1
                                                If Not cFieldDescriptor.GetValue(cContacts(0)) Is Nothing Then
                                                    iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(cContacts(0)))
                                                Else
                                                    Select Case cFieldDescriptor.ACTFieldType
                                                        Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                            iValue = "12:00:00 PM"
                                                        Case Else
                                                            iValue = "0"
                                                    End Select
                                                End If
                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End Select

                                        If iValue = Nothing Or iValue = String.Empty Then
                                            iValue = "0"
                                            iCalc = False
                                        End If
                                    Else
                                        iCalc = False
                                    End If

                                    mathFormula = mathFormula.Replace("[" & sCFTable & "]", iValue)
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY), ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    iCalc = False
                                    mathFormula = mathFormula.Replace("[" & sCFTable & "]", iValue)
                                Case Else
                                    Dim isParentField As Boolean = False
                                    Dim cCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sCFField, _EntityManager)

                                    ' A field not found in this entity is looked up in the entity
                                    ' named by the table part minus its first five characters,
                                    ' when the table part is at least five characters long. A hit
                                    ' marks it as a parent field, read from ParentEntityItem.
                                    If cCustomEntityFieldDescriptor Is Nothing Then
                                        If sCFParentTableField.Length >= 5 Then
                                            cCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, sCFField, sCFParentTableField.Substring(5))
                                            If Not cCustomEntityFieldDescriptor Is Nothing Then
                                                isParentField = True
                                            End If
                                        End If
                                    End If

                                    If Not cCustomEntityFieldDescriptor Is Nothing Then
                                        If isParentField Then
                                            If Not cCustomEntityFieldDescriptor.GetValue(ParentEntityItem) Is Nothing Then
                                                iValue = cCustomEntityFieldDescriptor.GetValue(ParentEntityItem)
                                            Else
                                                Select Case cCustomEntityFieldDescriptor.ACTFieldType
                                                    Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                        iValue = "12:00:00 PM"
                                                    Case Else
                                                        iValue = "0"
                                                End Select
                                            End If
                                        Else
                                            ' Fields of this entity are read from the current
                                            ' record. An empty value becomes 12:00:00 PM for time
                                            ' types and 0 for the others.
                                            If Not cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current) Is Nothing Then
                                                iValue = cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current)
                                            Else
                                                Select Case cCustomEntityFieldDescriptor.ACTFieldType
                                                    Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                        iValue = "12:00:00 PM"
                                                    Case Else
                                                        iValue = "0"
                                                End Select
                                            End If
                                        End If
                                        ' A value that is still empty at this point makes the row
                                        ' unresolved.
                                        If iValue = Nothing Or iValue = String.Empty Then
                                            iValue = "0"
                                            iCalc = False
                                        End If
                                    Else
                                        If Not ParentEntityManager Is Nothing Then
                                            If sCFParentTableField.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                cCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sCFField, ParentEntityManager)
                                            End If
                                        End If

                                        iCalc = False
                                    End If
                                    ' Custom-entity values go through FillFormulaValue, which
                                    ' quotes text values for Dynamic rows.
                                    mathFormula = FillFormulaValue(dRow, mathFormula, "[" & sCFTable & "]", iValue)
                            End Select
                        Loop

                        Try
                            'Execute functions
                            MathField = Nothing
                            ' A Nothing result, from a parser or compiler error that was already
                            ' logged, leaves the result field untouched. Otherwise the result is
                            ' written and the pass is marked for a refresh.
                            MathField = GetMathResults(dRow, mathFormula)
                            If Not MathField Is Nothing Then
                                If UpdateMathFieldResults(dRow, MathField, iCalc) Then bSendToCFMGridList = True
                            End If
                        Catch ex As Exception
                            ' Errors from writing the result are shown with both the stored
                            ' formula and the expression after substitution.
                            MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & dRow("Formula").ToString & vbCr & vbCr & "Expression:    " & mathFormula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    End If      'Math functions filter check

                End If    'Is math function formula marked as active 

            Next    '   Loop until all math fuctions are complete 
            If bSendToCFMGridList Then
                ' ResetItem at the current position makes the bound controls re-read the updated
                ' record once, rather than once per row.
                _EntityBindingSource.ResetItem(_EntityBindingSource.Position)
                bSendToCFMGridList = False
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

    End Sub

    ''' <summary>
    ''' Validated handler attached by BindControl. It reruns only the active formulas whose text
    ''' contains "." plus the validated control's field alias, or the field name when there is no
    ''' alias. Rows still run in OrderID order, and rows whose override field is True are skipped.
    ''' The validated field's own value is read from the control, while other inputs come from the
    ''' current record, its single linked contact, company or group, or its parent entity.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)

        'MANDATORY FORMULA FORMATING PATTERN:
        '[XP.Contact.Alias] ....... (other math stuff)

        Dim eActField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Dim CurrentFieldSourceName, FilterFieldName As String
        Dim CurrentFieldSourceNameRows() As DataRow
        Dim ResultsField As Object
        Dim bSendToCFMGridList As Boolean 'used to identify need to refresh a coumn
        Dim dRow As DataRow
        Dim iStart As Integer
        Dim MathField As Object

        Try
            CurrentFieldSourceName = String.Empty
            ' Senders without an ACTField property, or with that property unset, are ignored.
            If TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then Exit Sub
            CurrentFieldSourceName = TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender)
            If CurrentFieldSourceName Is Nothing Then Exit Sub

            ' When the manager cannot find the field by alias, no formula runs for this control.
            eActField = CustomSubEntity.GetFieldDescriptorByAlias(CurrentFieldSourceName, _EntityManager)
            If Not eActField Is Nothing Then
                FilterFieldName = String.Empty
                ' An empty alias also equals Nothing here, so the field name is used for the
                ' match.
                If eActField.Alias <> Nothing Then
                    FilterFieldName = eActField.Alias.ToUpper
                Else
                    FilterFieldName = eActField.Name.ToUpper
                End If

                If oDSMathFunctions Is Nothing Then
                    oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
                End If
                'Any math records?
                If oDSMathFunctions.Tables.Count = 0 Then Exit Sub
                bSendToCFMGridList = False
                'Create new temp dataset that will house new math functions calculations
                ResultsField = New DataSet
                ResultsField.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                CurrentFieldSourceNameRows = oDSMathFunctions.Tables(0).Select("", "OrderID")

                For iStart = 0 To CurrentFieldSourceNameRows.Length - 1
                    dRow = CurrentFieldSourceNameRows(iStart)
                    If dRow("Active") = True Then
                        Dim FilterMatch As Boolean = False
                        Dim FilterField As String = dRow("OverRideField").ToString
                        Dim FilterFieldRequired As String = String.Empty
                        Dim FilterFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        If Not FilterField Is Nothing Then
                            'first check if the filter override is active
                            If FilterField <> "[]" AndAlso FilterField <> String.Empty Then
                                FilterFieldRequired = FilterField.Substring(FilterField.IndexOf("[") + 1, (FilterField.IndexOf("]") - FilterField.IndexOf("[") - 1))
                                FilterFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(FilterFieldRequired, _EntityManager)
                                If Not FilterFieldDescriptor Is Nothing Then
                                    FilterMatch = CBool(FilterFieldDescriptor.GetValue(_EntityBindingSource.Current))
                                End If
                            Else
                                FilterMatch = False
                            End If
                        End If

                        If Not FilterMatch Then
                            Dim mathFormula As String = dRow("Formula").ToUpper

                            ' Example: validating QTY reruns a row whose formula is
                            ' [A.QTY]*[A.PRICE], because ".QTY" occurs in it; a row without that
                            ' text keeps its old result.
                            If mathFormula.IndexOf("." & FilterFieldName) <> -1 Then
                                Dim iCalc As Boolean = True

                                ' Same placeholder split as the other overload, except that the
                                ' table part is everything before the first dot: [P.Q.R] gives
                                ' field Q.R and table P.
                                Do Until mathFormula.IndexOf("[") = -1

                                    Dim iValue As String = String.Empty

                                    Dim sCFField As String = mathFormula.Substring(mathFormula.IndexOf("[") + 1, (mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1))
                                    sCFField = sCFField.Substring(sCFField.IndexOf(".") + 1)

                                    Dim sCFParentTableField As String = mathFormula.Substring(mathFormula.IndexOf("[") + 1, mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1)
                                    sCFParentTableField = sCFParentTableField.Substring(0, sCFParentTableField.IndexOf("."))

                                    'get whats between the square braces -- use to replace all occurances of the current field
                                    Dim sCFTable As String = mathFormula.Substring(mathFormula.IndexOf("[") + 1, mathFormula.IndexOf("]") - mathFormula.IndexOf("[") - 1)

                                    Select Case sCFParentTableField.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                            'If the field is found assume val else return null which is treated as 0
                                            Dim cFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sCFField, HostFramework)
                                            ' Contacts, companies and groups follow one rule: the
                                            ' current record must be linked to exactly one. Zero
                                            ' links, or several (which also show a message), give
                                            ' 0 with iCalc False. A blank field gives 12:00:00 PM
                                            ' for time types and 0 for the others.
                                            If Not cFieldDescriptor Is Nothing Then
                                                Dim cContacts As Act.Framework.Contacts.ContactList = _EntityBindingSource.Current.getcontacts(Nothing)
                                                Dim cContact As Act.Framework.Contacts.Contact = Nothing

                                                Select Case cContacts.Count
                                                    Case 0
                                                    Case 1

                                                        If Not cFieldDescriptor.GetValue(cContacts(0)) Is Nothing Then
                                                            iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(cContacts(0)))
                                                        Else
                                                            Select Case cFieldDescriptor.ACTFieldType
                                                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                                    iValue = "12:00:00 PM"
                                                                Case Else
                                                                    iValue = "0"
                                                            End Select
                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select

                                                If iValue = Nothing Or iValue = String.Empty Then
                                                    iValue = "0"
                                                    iCalc = False
                                                End If
                                            Else
                                                iCalc = False
                                            End If

                                            mathFormula = mathFormula.Replace("[" & sCFTable & "]", iValue)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                            'If the field is found assume val else return null which is treated as 0
                                            Dim cFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sCFField, HostFramework)
                                            If Not cFieldDescriptor Is Nothing Then

                                                ' Linked companies come from the current item's
                                                ' getCompanies, called late-bound; groups below use
                                                ' getGroups the same way.
                                                Dim cCompanies As Act.Framework.Companies.CompanyList = _EntityBindingSource.Current.getCompanies(Nothing)
                                                Dim cCompany As Act.Framework.Companies.Company = Nothing

                                                Select Case cCompanies.Count
                                                    Case 0
                                                    Case 1
                                                        If Not cFieldDescriptor.GetValue(cCompanies(0)) Is Nothing Then
                                                            iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(cCompanies(0)))
                                                        Else
                                                            Select Case cFieldDescriptor.ACTFieldType
                                                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                                    iValue = "12:00:00 PM"
                                                                Case Else
                                                                    iValue = "0"
                                                            End Select
                                                        End If
                                                    Case Else
                                                        MessageBox.Show("There are multiple companies attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select

                                                If iValue = Nothing Or iValue = String.Empty Then
                                                    iValue = "0"
                                                    iCalc = False
                                                End If
                                            Else
                                                iCalc = False
                                            End If

                                            mathFormula = mathFormula.Replace("[" & sCFTable & "]", iValue)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            'If the field is found assume val else return null which is treated as 0
                                            Dim cFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sCFField, HostFramework)
                                            If Not cFieldDescriptor Is Nothing Then

                                                Dim cGroups As Act.Framework.Groups.GroupList = _EntityBindingSource.Current.getGroups(Nothing)
                                                Dim cGroup As Act.Framework.Groups.Group = Nothing

                                                Select Case cGroups.Count
                                                    Case 0
                                                    Case 1
                                                        If Not cFieldDescriptor.GetValue(cGroups(0)) Is Nothing Then
                                                            iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(cGroups(0)))
                                                        Else
                                                            Select Case cFieldDescriptor.ACTFieldType
                                                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                                    iValue = "12:00:00 PM"
                                                                Case Else
                                                                    iValue = "0"
                                                            End Select
                                                        End If


                                                    Case Else
                                                        MessageBox.Show("There are multiple groups attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                                End Select

                                                If iValue = Nothing Or iValue = String.Empty Then
                                                    iValue = "0"
                                                    iCalc = False
                                                End If
                                            Else
                                                iCalc = False
                                            End If

                                            mathFormula = mathFormula.Replace("[" & sCFTable & "]", iValue)

                                        Case Else
                                            ' Note:  If the math formula value is from the parent record, get it through the parent entity

                                            Dim isParentField As Boolean = False
                                            Dim cCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sCFField, _EntityManager)

                                            ' When the field is not in this entity, it is treated
                                            ' as a parent field, looked up in the entity named by
                                            ' the table part minus its first five characters.
                                            If cCustomEntityFieldDescriptor Is Nothing Then
                                                cCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, sCFField, sCFParentTableField.Substring(5))
                                                isParentField = True
                                            End If

                                            If Not cCustomEntityFieldDescriptor Is Nothing Then
                                                ' When the placeholder is the field being validated,
                                                ' its value is taken from the sender through the
                                                ' property named by ACTPropertyName, which defaults
                                                ' to value. An empty DateValue or a null
                                                ' SelectionStart becomes ##. A null Value or
                                                ' ValueInteger becomes 0. Any other property name
                                                ' reads the control's text.
                                                If CurrentFieldSourceName.ToUpper = cCustomEntityFieldDescriptor.Alias.ToUpper Then
                                                    'The value comes straight from the control being validated
                                                    Dim sPropertyName As String = "value"
                                                    If Not (TypeDescriptor.GetProperties(sender)("ACTPropertyName") Is Nothing) Then
                                                        sPropertyName = TypeDescriptor.GetProperties(sender)("ACTPropertyName").GetValue(sender)
                                                    End If
                                                    Select Case sPropertyName.ToUpper
                                                        Case "DATEVALUE"
                                                            iValue = sender.datevalue.ToString
                                                            If iValue = String.Empty Then
                                                                iValue = "##"
                                                            End If
                                                        Case "VALUE"
                                                            If Not sender.value Is Nothing Then
                                                                iValue = sender.value
                                                            Else
                                                                iValue = "0"
                                                            End If
                                                        Case "SelectionStart".ToUpper
                                                            If Not sender.SelectionStart Is Nothing Then
                                                                iValue = sender.SelectionStart
                                                            Else
                                                                iValue = "##"
                                                            End If
                                                        Case "ValueInteger".ToUpper
                                                            If Not sender.ValueInteger Is Nothing Then
                                                                iValue = sender.ValueInteger
                                                            Else
                                                                iValue = "0"
                                                            End If
                                                        Case Else
                                                            If Not sender.text Is Nothing Then
                                                                iValue = sender.text
                                                            Else
                                                                iValue = ""
                                                            End If
                                                    End Select
                                                Else
                                                    ' Parent fields are read through the current
                                                    ' record's ParentEntityID using GetValueFromParent.
                                                    ' Without a parent ID, the time default or 0 is
                                                    ' used.
                                                    If isParentField Then
                                                        'get parent value 
                                                        Dim ParentIDFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", _EntityManager)
                                                        If Not ParentIDFieldDescriptor.GetValue(_EntityBindingSource.Current) Is Nothing Then
                                                            Dim rtbParentValue As New RichTextBox
                                                            iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(CustomSubEntity.GetValueFromParent(HostFramework, sCFField, sCFParentTableField.Substring(5), ParentIDFieldDescriptor.GetValue(_EntityBindingSource.Current).ToString, ParentEntityItem, rtbParentValue))
                                                        Else
                                                            Select Case cCustomEntityFieldDescriptor.ACTFieldType
                                                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                                    iValue = "12:00:00 PM"
                                                                Case Else
                                                                    iValue = "0"
                                                            End Select
                                                        End If
                                                    Else

                                                        If Not cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current) Is Nothing Then
                                                            ' Dates are converted to text directly; other values
                                                            ' pass through Strings.StripNonNumeric.
                                                            If cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current).GetType.FullName = "System.DateTime" Then
                                                                iValue = cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current)
                                                                If iValue Is Nothing Then
                                                                    iValue = "12:00:00 PM"
                                                                End If
                                                            Else
                                                                iValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(cCustomEntityFieldDescriptor.GetValue(_EntityBindingSource.Current))
                                                            End If
                                                        Else
                                                            Select Case cCustomEntityFieldDescriptor.ACTFieldType
                                                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                                                                    iValue = "12:00:00 PM"
                                                                Case Else
                                                                    iValue = "0"
                                                            End Select
                                                        End If
                                                    End If
                                                    ' In this overload an empty value becomes 0 without
                                                    ' marking the row unresolved.
                                                    If iValue = Nothing Or iValue = String.Empty Then
                                                        iValue = "0"
                                                    End If
                                                End If
                                            Else
                                                ' An unknown field leaves the placeholder filled
                                                ' with an empty value and the row unresolved.
                                                iCalc = False
                                            End If
                                            mathFormula = FillFormulaValue(dRow, mathFormula, "[" & sCFTable & "]", iValue)
                                    End Select
                                Loop

                                Try
                                    'Execute functions
                                    MathField = Nothing
                                    MathField = GetMathResults(dRow, mathFormula)
                                    If Not MathField Is Nothing Then
                                        If UpdateMathFieldResults(dRow, MathField, iCalc) Then bSendToCFMGridList = True
                                    End If
                                Catch ex As Exception
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & dRow("Formula").ToString & vbCr & vbCr & "Expression:    " & mathFormula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            End If    'Formula contains the current field
                        End If      'Math functions filter check

                    End If    'Is math function formula marked as active 

                Next    '   Loop until all math fuctions are complete 
                ' One ResetItem after all rows refreshes the controls bound to the current record.
                If bSendToCFMGridList Then
                    _EntityBindingSource.ResetItem(_EntityBindingSource.Position)
                    bSendToCFMGridList = False
                End If
            End If

        Catch ex As System.Exception
            LogError.Write(ex, "CalculateMathFunctions")
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Writes a formula result to the field named inside the brackets of ResultField, converted to
    ''' that field's type. When isTxtExpressionGood is False or the result is empty, the field is
    ''' reset instead: Nothing for text, date and time types, zero for numbers and False for yes/no.
    ''' A value is written only when it differs from the stored one. Returns False when the field is
    ''' unknown, Calculated or Image, or the write failed.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean

        Dim CFM_ACTFieldName As String
        Dim eFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try
            CFM_ACTFieldName = cRow("ResultField")
            ' The alias is the text between the first [ and ]. For example, [TOTAL] gives TOTAL,
            ' and [A.TOTAL] gives A.TOTAL as written.
            CFM_ACTFieldName = CFM_ACTFieldName.Substring(CFM_ACTFieldName.IndexOf("[") + 1, (CFM_ACTFieldName.IndexOf("]") - CFM_ACTFieldName.IndexOf("[") - 1))

            eFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(CFM_ACTFieldName, _EntityManager)
            If eFieldDescriptor Is Nothing Then
                Return False
            End If

            ' A result reading Infinity or NaN, in any letter case, is stored as 0.
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then
                objResults = "0"
            End If
            If objResults.ToString.ToUpper = "NaN".ToUpper Then
                objResults = "0"
            End If

            Select Case eFieldDescriptor.ACTFieldType
                Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.CreateDate, Act.Framework.Database.FieldDataType.EditDate, Act.Framework.Database.FieldDataType.ManagerEditDate, Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.EmbeddedList, Act.Framework.Database.FieldDataType.ShortString, Act.Framework.Database.FieldDataType.CompanyTickerInstrument
                    Try
                        ' This is a late-bound comparison, so an empty string result equals
                        ' Nothing and resets the field.
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim stringbased As String = Nothing
                            If objResults.GetType.ToString = "System.String" Then
                                stringbased = objResults.ToString
                            Else
                                stringbased = DirectCast(objResults, String)
                            End If
                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> stringbased Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, stringbased)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, Nothing)

                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:      " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.CreateTime, Act.Framework.Database.FieldDataType.EditTime, Act.Framework.Database.FieldDataType.ManagerEditTime
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim datebased As Date
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text results are parsed by Convert.ToDateTime in the current
                                ' culture; a DateTime result is used directly.
                                datebased = Convert.ToDateTime(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.DateTime" Then
                                    datebased = DirectCast(objResults, Date)
                                Else
                                    datebased = Convert.ToDateTime(objResults.ToString)
                                End If
                            End If
                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> datebased Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, datebased)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, Nothing)
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:      " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case Act.Framework.Database.FieldDataType.Currency
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim decimalBased As Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                ' Currency and Number accept text through Convert.ToDecimal in the
                                ' current culture. For example, "12.5" gives 12.5 where the
                                ' decimal separator is a dot.
                                decimalBased = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    decimalBased = DirectCast(objResults, Decimal)
                                Else
                                    decimalBased = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If
                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> decimalBased Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, decimalBased)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, Decimal.Zero)
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:      " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Act.Framework.Database.FieldDataType.Number
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim decimalBased As Decimal
                            If objResults.GetType.ToString = "System.String" Then
                                decimalBased = Convert.ToDecimal(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Decimal" Then
                                    decimalBased = DirectCast(objResults, Decimal)
                                Else
                                    decimalBased = Convert.ToDecimal(objResults.ToString)
                                End If
                            End If
                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> decimalBased Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, decimalBased)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, Decimal.Zero)
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:      " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      objResults.ToDecimal = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Act.Framework.Database.FieldDataType.Integer
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim meInteger As Integer = 0
                            If objResults.GetType.ToString = "System.String" Then
                                ' Text results are rounded with Math.Round's default
                                ' round-half-to-even rule, so "2.5" gives 2 and "3.5" gives 4.
                                Dim JustNumbers As Decimal = Math.Round(Convert.ToDecimal(objResults.ToString))
                                meInteger = Convert.ToInt32(JustNumbers.ToString)

                            Else
                                If objResults.GetType.ToString = "System.Integer" Then
                                    meInteger = DirectCast(objResults, Integer)
                                Else
                                    ' Other non-text results are cut off at the decimal point: 7.9
                                    ' gives 7.
                                    If Not objResults.ToString.IndexOf(".") = -1 Then
                                        meInteger = objResults.ToString.Substring(0, objResults.ToString.IndexOf("."))
                                    Else
                                        meInteger = Convert.ToInt32(objResults.ToString)
                                    End If

                                End If
                            End If

                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> meInteger Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, meInteger)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, 0)
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:       " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToInt32 = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Act.Framework.Database.FieldDataType.Bit
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim meBoolean As Boolean = False
                            If objResults.GetType.ToString = "System.String" Then
                                ' Yes/no fields accept "True" or "False" text through
                                ' Convert.ToBoolean; other text throws, and the failure is shown
                                ' in a message.
                                meBoolean = Convert.ToBoolean(objResults.ToString)
                            Else
                                If objResults.GetType.ToString = "System.Boolean" Then
                                    meBoolean = DirectCast(objResults, Boolean)
                                Else
                                    meBoolean = Convert.ToBoolean(objResults.ToString)
                                End If
                            End If
                            If eFieldDescriptor.GetValue(_EntityBindingSource.Current) <> meBoolean Then
                                eFieldDescriptor.SetValue(_EntityBindingSource.Current, meBoolean)
                            End If
                        Else
                            eFieldDescriptor.SetValue(_EntityBindingSource.Current, False)
                        End If
                    Catch ex As System.Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(Not eFieldDescriptor.Alias = Nothing, eFieldDescriptor.Alias, eFieldDescriptor.ColumnName) & vbCr & "ACT Field Type:       " & eFieldDescriptor.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & eFieldDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToBoolean = " & objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields cannot take a result, so the user is told and nothing is
                ' written.
                Case Act.Framework.Database.FieldDataType.Formula
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case Act.Framework.Database.FieldDataType.Image
                    Return False
            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "UpdateMathFieldResults")
            Return False
        End Try
        ' Reached for every type handled without error, and for types that no Case lists.
        Return True

    End Function

    ''' <summary>
    ''' Puts a field's value in place of a placeholder of the formula. A Dynamic formula is compiled and run as
    ''' code, so there the value goes in only as a value: inside a string literal of the formula as that
    ''' literal's text, elsewhere as it is when it is empty, a number, a date or yes/no, else as a string
    ''' literal, written by FormulaLiteralText.
    ''' </summary>
    Friend Shared Function FillFormulaValue(ByVal cRow As DataRow, ByVal mathFormula As String, ByVal placeholder As String, ByVal value As String) As String
        ' Non-Dynamic rows, including rows whose Dynamic column is DBNull, get a plain Replace of
        ' every occurrence.
        If cRow("Dynamic") Is DBNull.Value OrElse Not CBool(cRow("Dynamic")) Then Return mathFormula.Replace(placeholder, value)
        Dim text As String = FormulaLiteralText(value)
        Dim literal As String = value
        ' Example: the value 12 stays 12, while the value AB"C becomes ("AB""C") outside quotes
        ' and AB""C inside them.
        If Not (value = String.Empty OrElse IsNumeric(value) OrElse IsDate(value) OrElse Boolean.TryParse(value, Nothing)) Then literal = "(""" & text & """)"
        Dim filled As New System.Text.StringBuilder
        Dim inText As Boolean = False
        Dim i As Integer = 0
        ' Scans once from left to right, so text inserted by a replacement is never scanned again,
        ' and quotes inside a value cannot flip the in-literal state.
        Do While i < mathFormula.Length
            If String.CompareOrdinal(mathFormula, i, placeholder, 0, placeholder.Length) = 0 Then
                filled.Append(If(inText, text, literal))
                i += placeholder.Length
            Else
                ' Any of the straight, curly or fullwidth double quotes toggles the in-literal
                ' state, and a doubled quote inside a literal toggles twice, leaving it unchanged.
                ' Example: with the value AB, [A.B] & "x[A.B]" becomes ("AB") & "xAB".
                If mathFormula(i) = """"c OrElse mathFormula(i) = ChrW(&H201C) OrElse mathFormula(i) = ChrW(&H201D) OrElse mathFormula(i) = ChrW(&HFF02) Then inText = Not inText
                filled.Append(mathFormula(i))
                i += 1
            End If
        Loop
        Return filled.ToString
    End Function

    ''' <summary>
    ''' A value as the text of a formula's string literal: its quotes are doubled, and other quotation marks and
    ''' control characters are written as ChrW, so that it ends no literal and no line.
    ''' </summary>
    Friend Shared Function FormulaLiteralText(ByVal value As String) As String
        Dim text As New System.Text.StringBuilder
        ' Example: A"B gives A""B, and a tab in A<tab>B gives A" & ChrW(9) & "B, which inside an
        ' enclosing literal reads as "A" & ChrW(9) & "B".
        For Each ch As Char In value
            If ch = """"c Then
                text.Append("""""")
            ElseIf ch = ChrW(&H201C) OrElse ch = ChrW(&H201D) OrElse ch = ChrW(&HFF02) OrElse Char.IsControl(ch) OrElse ch = ChrW(&H2028) OrElse ch = ChrW(&H2029) Then
                text.Append(""" & ChrW(").Append(AscW(ch)).Append(") & """)
            Else
                text.Append(ch)
            End If
        Next
        Return text.ToString
    End Function

    ''' <summary>
    ''' Evaluates a filled-in formula. Dynamic rows go to the compiler, which runs the expression as
    ''' code with the hosting form. Other rows go to the math parser after every standalone X has
    ''' been turned into *. Errors are logged and give Nothing, which callers treat as no result.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As DataRow, ByVal txtexpression As String) As Object

        Dim bDynamic As Boolean
        Dim MathResults As Object = Nothing
        Dim formula As Bestcode.MathParser.MathParser

        Try
            bDynamic = False
            If Not cRow("Dynamic") Is DBNull.Value Then
                bDynamic = cRow("Dynamic")
            End If

            If bDynamic Then
                MathResults = Compiler.CompileAndRunCode(txtexpression, FindForm)
            Else
                formula = New Bestcode.MathParser.MathParser
                ' X counts as multiplication only when it is not next to a letter or an
                ' underscore: 3X4 becomes 3*4, while MAX(1,2) keeps its X. The callers upper-case
                ' formulas, so a lower-case x is covered too.
                txtexpression = System.Text.RegularExpressions.Regex.Replace(txtexpression, "(?<![A-Z_])X(?![A-Z_])", "*")
                formula.Expression = txtexpression
                formula.OptimizationOn = True
                ' The parser's value is returned as text, so UpdateMathFieldResults takes its text
                ' conversion paths for these rows.
                MathResults = formula.Value.ToString()

            End If
            Return MathResults


        Catch ex As System.Exception
            LogError.Write(ex, "GetMathResults")
        End Try
        Return Nothing
    End Function



#End Region

#Region "CustomField - EntityGrid"

    ''' <summary>
    ''' Moves the binding source to the record with the given ID, found through the data source's
    ''' IndexOfKey called late-bound, and re-reads that record into the bound controls. It always
    ''' returns True.
    ''' </summary>
    Public Function SetPosition(ByVal EntityID As Guid, ByVal StartPosition As Integer, ByVal RangeLength As Integer) As Boolean

        _EntityBindingSource.Position = _EntityBindingSource.DataSource.IndexOfKey(EntityID)

        _EntityBindingSource.ResetCurrentItem()
        Return True

    End Function

#End Region



End Class
