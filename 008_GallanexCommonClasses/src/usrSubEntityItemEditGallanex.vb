' Hosts the editor for one custom sub-entity record, the Current item of a BindingSource, inside a
' user control whose child controls are built from a layout file. The constructor stores the host,
' the managers, the binding source and the preferences, and resolves the layout file.
' PopulateControls then loads that layout, binds every control by reading design-time properties
' through TypeDescriptor, and wires up the navigation bar. Saving, deleting, adding and navigating
' go through the nav bar handlers, which call SaveChanges first and raise the Shared events so
' outside code can react. Math formulas are stored as rows in oDSMathFunctions; their bracketed
' field tokens are replaced with values from the record or its attached contacts, companies,
' groups or opportunities, and the resulting VB text is compiled and written back into a result
' field.
Imports Act.Common


Imports System.ComponentModel
Imports System.IO
Imports Act.Framework
Imports act.Shared
Imports Framework = Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies

Imports Janus.Windows.GridEX
Imports Gallanex.Common.Data

Imports Gallanex.Common.Utilities

Partial Public Class usrSubEntityItemEditGallanex

    ''' <summary>
    ''' Handlers for the record events receive a CustomEntityItemEventArgs, which every raise site
    ''' in this class builds from the same five values: the current or affected record, the parent
    ''' item, EntityName, the entity manager and the binding source.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    ''' <summary>
    ''' Used only by LayoutChangedByUser, whose handlers get the control itself as sender and empty
    ''' EventArgs.
    ''' </summary>
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Every event is Shared, so a handler attached once hears every instance of this control.
    ''' Handlers tell instances apart through the sender or through the binding source and manager
    ''' carried in the arguments.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from the isDirty setter only when the flag becomes True, that is when a BeforeSave
    ''' handler cancels a save.
    ''' </summary>
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' SaveChanges raises this before Update; a handler that sets Cancel on the arguments stops the
    ''' save, and the record is then marked dirty.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised from the binding source's CurrentItemChanged handler, with the new current record as
    ''' sender.
    ''' </summary>
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised after any control bound to a field passes validation, with that control, not the
    ''' record, as sender.
    ''' </summary>
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event LayoutChangedByUser As CustomSubEntityUIEventHandler

#Region "Properties"
    ''' <summary>
    ''' WithEvents lets the Handles clauses further down listen to this binding source. Its Current
    ''' item is the record that bound controls show, that SaveChanges updates and that the formula
    ''' code reads and writes.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource
    Private _HostApplication As Act.UI.ActApplication
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Per-entity view preferences; their PreferenceFolderShared is the folder that layout names
    ''' from the nav bar dropdown are joined to.
    ''' </summary>
    Private Preferences_Entity As Preferences_View
    ''' <summary>
    ''' Network preferences supply the shared layout folder, the formula background colours, the
    ''' math function rows and the quick-print and formula settings read through GetValue.
    ''' </summary>
    Private PreferencesNetwork As Preferences_Impact

#Region "Shared Properties"
    ''' <summary>
    ''' Held in a Shared field, so assigning Activity on any instance changes it for all of them.
    ''' </summary>
    Friend Shared _Activity As Activities.Activity
#End Region


#Region "Instance Properties"
    ''' <summary>
    ''' Passed on unchanged to the add-defaults helper, the parent editor and the print dialog.
    ''' </summary>
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.SplitAbleView
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.AllTabs
    ''' <summary>
    ''' When this stays Nothing the control works in parent-entity mode: EntityName falls back to
    ''' ACTParentEntity and BindControl looks fields up as contact fields.
    ''' </summary>
    Private _EntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityGridEx As GridEX
    Private _ParentEntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    ''' <summary>
    ''' Read only when no entity manager was given; it picks the lookup branch in BindControl and
    ''' supplies the fallback EntityName.
    ''' </summary>
    Private _ACTParentEntity As GallanexEnumorators.ParentEntity = Nothing
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' One-shot guard for SetBinding, so each set of layout controls is bound once;
    ''' ReplaceLayoutControls clears it before building new controls.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
Private _RememberLastPosition As Boolean = True

    ''' <summary>
    ''' Math formula rows with the columns Active, Formula, ResultField, OverRideField, OrderID and
    ''' Name. FieldCalculationType loads them lazily during binding and OpenDesigner reloads them
    ''' after the designer closes.
    ''' </summary>
    Private oDSMathFunctions As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Created at the end of the full constructor. GetMathResults compiles each substituted formula
    ''' through it, so while it is Nothing every formula run fails inside GetMathResults and shows
    ''' its error box.
    ''' </summary>
    Private Compiler As CompilerDynamicVB

    ''' <summary>
    ''' Full path of the active layout file. CurrentLayoutFileExists gates most assignments, so when
    ''' none could be found or created it stays empty and PopulateControls reports the file as
    ''' missing.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty
    Private _SplitContainerViewMode As GallanexEnumorators.SplitterMode = Utilities.GallanexEnumorators.SplitterMode.Upper
#End Region

#End Region

#Region "PROPERTY SETS"
    Public Property SplitContainerViewMode() As GallanexEnumorators.SplitterMode
        Get
            Return Me._SplitContainerViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.SplitterMode)
            Me._SplitContainerViewMode = Value
            ' Only Lower and Upper refresh the display. RefreshUI needs a binding source, so
            ' before one is set the mode is just stored.
            If Value = GallanexEnumorators.SplitterMode.Lower Or Value = GallanexEnumorators.SplitterMode.Upper Then
                If Not EntityBindingSource Is Nothing Then
                    RefreshUI()
                End If
            End If
        End Set
    End Property

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return Me._EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            Me._EntityViewMode = Value
        End Set
    End Property
    Friend Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return Me._EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            Me._EntityTabMode = Value
        End Set
    End Property

    Public Shared Property Activity() As Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal Value As Activities.Activity)
            _Activity = Value
        End Set
    End Property
Public Property RememberLastPosition() As Boolean
    Get
        Return Me._RememberLastPosition
    End Get
    Set(ByVal Value As Boolean)
        Me._RememberLastPosition = Value
    End Set
End Property
#End Region


#Region "PUBLIC FUNCTIONS"
    ''' <summary>
    ''' Needs an entity manager. The private EntityName property does the same but falls back to the
    ''' parent entity name when there is none.
    ''' </summary>
    Public Function GetEntityName() As String
        Return ProperCase(EntityManager.ManagedEntity.Name)


    End Function
    Public Function GetEntityManager() As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager

    End Function
    Public Function GetEntityDescriptor() As Framework.CustomEntities.CustomEntityDescriptor
        Return _EntityDescriptor

    End Function
    ''' <summary>
    ''' Replaces the preferences object only. Math rows already cached in oDSMathFunctions stay
    ''' until OpenDesigner reloads them.
    ''' </summary>
    Public Sub SetPreferencesNetwork(ByVal PreferencesNetwork As Preferences_Impact)
        Me.PreferencesNetwork = PreferencesNetwork
    End Sub
    Public Function GetEntityBindingSource() As System.Windows.Forms.BindingSource
        Return Me.EntityBindingSource

    End Function
    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx

    End Function
    Public Function GetParentEntityManager() As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        Return _ParentEntityManager

    End Function
    Public Function GetParentEntityItem() As CustomSubEntityGallanex

        Return _ParentEntityItem

    End Function
#End Region

#Region "PROPERTIES"
    Friend Property HostApplication() As Act.UI.ActApplication
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal Value As Act.UI.ActApplication)
            Me._HostApplication = Value
        End Set
    End Property
    Friend Property HostFramework() As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            Me._HostFramework = Value
        End Set
    End Property

    ''' <summary>
    ''' The argument serves only as the sender of the dirty event; the getter ignores it and returns
    ''' the single flag.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value
            ' Only True raises CustomSubEntityIsDirty, so clearing the flag after a save is
            ' silent. The event arguments read EntityBindingSource.Current, so a binding source
            ' must be set.
            If value = True Then
                Dim e As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityIsDirty(cObject, e)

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

    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return Me._EntityGridEx
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Me._EntityGridEx = Value
        End Set
    End Property
    ''' <summary>
    ''' This name feeds the layout file name, the entity descriptor lookup, the view preferences and
    ''' the math rows. In parent-entity mode it is the enum text, for example "Contacts" when
    ''' ACTParentEntity is Contacts.
    ''' </summary>
    Private ReadOnly Property EntityName() As String

        Get
            If Me.EntityManager IsNot Nothing Then
                Return ProperCase(EntityManager.ManagedEntity.Name)
            Else
                Return Me.ACTParentEntity.ToString
            End If
        End Get

    End Property

    Private Property EntityDescriptor() As Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal Value As Framework.CustomEntities.CustomEntityDescriptor)
            Me._EntityDescriptor = Value
        End Set
    End Property

    Private Property EntityManager() As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            Return Me._EntityManager
        End Get
        Set(ByVal Value As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
        End Set
    End Property
    Private Overloads Property EntityBindingSource() As System.Windows.Forms.BindingSource

        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal Value As System.Windows.Forms.BindingSource)
            Me._EntityBindingSource = Value
        End Set
    End Property
    Private Property ParentEntityItem() As CustomSubEntityGallanex
        Get
            Return Me._ParentEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            Me._ParentEntityItem = Value
        End Set
    End Property

    Private Property ParentEntityManager() As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            Return Me._ParentEntityManager
        End Get
        Set(ByVal Value As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._ParentEntityManager = Value
        End Set
    End Property
    Private Property ACTParentEntity() As GallanexEnumorators.ParentEntity
        Get
            Return Me._ACTParentEntity
        End Get
        Set(ByVal Value As GallanexEnumorators.ParentEntity)
            Me._ACTParentEntity = Value
        End Set
    End Property
#End Region

#Region "DESIGNER HANDLING"
    ''' <summary>
    ''' Adopts the path only when CurrentLayoutFileExists succeeds, which may copy or create the
    ''' file first. The controls are not rebuilt here; PopulateControls(String) does that.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) = True Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub
#End Region

#Region "NEW CODE NOT FINISHED"
    ''' <summary>
    ''' Tries three ways in turn: the file already exists; a copy named after the entity is taken
    ''' from the shared preference folder; or a designer shell is built so a blank layout gets
    ''' written. The result is whatever File.Exists reports at the end, so any exception is logged
    ''' and still ends in that final check.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If File.Exists(CurrentLayoutFileName) = True Then Return True

            ' The shared folder is joined without adding a separator, so it must end in a
            ' backslash. For example, a folder ending in "Toolkit\" and the entity "Orders" give
            ' "...Toolkit\Orders.dly".
            Dim PreferenceFileName As String = PreferencesNetwork.PreferenceFolderShared & EntityName & ".dly"
            'Copy preferences files to local computer.
            If (File.Exists(CurrentLayoutFileName) = False And System.IO.File.Exists(PreferenceFileName) = True) Then
                File.Copy(PreferenceFileName, CurrentLayoutFileName)
            End If

            'Copy blank entity design file if it is missing. The designer will handle the rest
            If File.Exists(CurrentLayoutFileName) = False Then
                ' The shell is constructed and disposed without being shown; the two True flags
                ' are what differ from the interactive designer in OpenDesigner. If nothing gets
                ' written, the next check returns False.
                Dim designer As New Gallanex.UI.Designer.DesignerShell( _
                                CurrentLayoutFileName, _
                                Me.FindForm, _
                                EntityName, _
                                HostFramework, _
                                CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), _
                                True, _
                                True)
                designer.Dispose()
            End If

            If File.Exists(CurrentLayoutFileName) = False Then Return False

        Catch ex As Exception
            ' A failed copy or designer shell, or a missing PreferencesNetwork, ends up here; the
            ' method still returns the file's real existence below.
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return System.IO.File.Exists(CurrentLayoutFileName)
    End Function

    ''' <summary>
    ''' Attaches the tooltip hover handler to the added control and, through recursion, to every
    ''' control nested inside it at that moment. The recursive calls also run MyBase.OnControlAdded,
    ''' so ControlAdded listeners on this control see the nested controls as well.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        'Helper property to have the mouse hover code trigger for all controls.
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren = True Then
            For Each itm As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(itm))

            Next
        End If
        MyBase.OnControlAdded(e)

    End Sub
    ''' <summary>
    ''' One tooltip component per instance, reused for every hover.
    ''' </summary>
    Dim janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip
    ''' <summary>
    ''' Relies on late binding: each sender.x access throws when the control has no such member, and
    ''' the catch moves up to the parent and then the grandparent. The header comes from actfield,
    ''' with name as the fallback. The tooltip is shown for 5000 ms at the cursor.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim superTipSettings3 As New Janus.Windows.Common.SuperTipSettings
            Try
                superTipSettings3.Text = sender.tooltip
            Catch ex As Exception
                Try
                    superTipSettings3.Text = sender.parent.tooltip
                Catch ex2 As Exception
                    Try
                    superTipSettings3.Text = sender.parent.parent.tooltip
                    Catch ex3 As Exception

                    End Try

                End Try
            End Try
            Try
                superTipSettings3.HeaderText = sender.actfield
                ' A control that has actfield but leaves it empty uses its own name as the header.
                If superTipSettings3.HeaderText = String.Empty Then
                    Try
                        superTipSettings3.HeaderText = sender.name
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception
                Try
                    superTipSettings3.HeaderText = sender.parent.actfield
                Catch ex2 As Exception
                    Try
                        superTipSettings3.HeaderText = sender.parent.parent.actfield
                    Catch ex3 As Exception

                    End Try

                End Try
            End Try

            ' VB compares Nothing as equal to an empty string, so when every lookup failed and
            ' Text was never set, no tooltip appears.
            If superTipSettings3.Text <> String.Empty Then
                superTipSettings3.WordWrap = True
                superTipSettings3.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Rounded
                janusSuperTip1.Show(superTipSettings3, Cursor.Position, 5000)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "INITIALIZATION"
    ''' <summary>
    ''' Only builds the designer components. Host, managers, binding source and layout stay unset,
    ''' so the layout and binding code have nothing to work with until the full constructor is used.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters: context is stored, then the error provider and preferences are set up, then
    ''' the layout path is resolved, and only then does PopulateControls build and bind controls. A
    ''' failure in the first block is rethrown, so no instance is created; failures in
    ''' PopulateControls or the compiler are logged and leave a control without a layout or without
    ''' formulas.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                   ByVal cEntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cBindingSource As System.Windows.Forms.BindingSource, _
                   ByVal cSubEntityItem As CustomSubEntityGallanex, _
                   ByVal cParentEntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, _
                   ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal CurrentLayoutFileName As String, _
                   ByVal ACTParentEntity As GallanexEnumorators.ParentEntity)

        Me.InitializeComponent()

        Try

            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework

            Me.EntityBindingSource = cBindingSource

            If cEntityManager IsNot Nothing Then
                Me.EntityManager = cEntityManager
                ' EntityName reads EntityManager, so the manager has to be assigned on the line
                ' above before the descriptor is fetched.
                Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName)
            Else
                ' Parent-entity mode: no custom manager, so EntityName and BindControl depend on
                ' this enum value instead.
                Me.ACTParentEntity = ACTParentEntity
            End If


            Me.EntityGridEx = cEntityGridEx
            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem
            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode

            ' The error provider uses the same data source and member as the binding source, so
            ' errors on the record's properties show next to the controls bound to them.
            If Not Me.EntityBindingSource Is Nothing Then
                Me.errorProvider1.DataSource = Me.EntityBindingSource.DataSource
                Me.errorProvider1.DataMember = Me.EntityBindingSource.DataMember
                Me.errorProvider1.ContainerControl = Me
                Me.errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

            End If

            '========================================================
            'Reset variables to use the custom tools
            Dim sLocalPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            ' The local path is a fixed folder under My Documents; the import folder is the
            ' workgroup's supplemental file path, used as the fallback for shared preferences.
            Dim strImportFolder As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString

            ' A shared folder that does not exist is redirected to a subfolder of the workgroup
            ' path. This check runs before the Nothing check below, so it applies only to
            ' preferences the caller passed in.
            If Me.PreferencesNetwork IsNot Nothing AndAlso System.IO.Directory.Exists(Me.PreferencesNetwork.PreferenceFolderShared) = False Then
                Me.PreferencesNetwork.PreferenceFolderShared = strImportFolder & "\Gallanex\Toolkit\"
            End If

            ' With no network preferences given, one is built from the local path, the workgroup
            ' path and the open database.
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(sLocalPath, strImportFolder, Me.HostFramework.CurrentDatabase)
            End If

            If Me.Preferences_Entity Is Nothing Then
                ' Needs PreferencesNetwork.SharedPreferences, which is why the network preferences
                ' are settled first.
                Me.Preferences_Entity = New Preferences_View(sLocalPath, strImportFolder, Me.HostFramework.CurrentDatabase, Me.EntityName, Me.PreferencesNetwork.SharedPreferences, "")


            End If

            ' The path is kept only if the file exists or could be copied or created; otherwise
            ' CurrentLayoutFileName stays empty and PopulateControls shows its missing-file
            ' message.
            If Me.CurrentLayoutFileExists(CurrentLayoutFileName) = True Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName
            End If

            '=========================================================


        Catch ex As Exception

            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try


        PopulateControls()


        Try
            ' Runs after the layout is built. FindForm returns Nothing while the control is not
            ' yet on a form, and that is what the compiler receives in that case.
            Compiler = New CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
        Catch ex As Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Public entry for switching layouts. A missing file is turned into an exception so the log
    ''' entry names the path; nothing else changes in that case.
    ''' </summary>
    Public Sub PopulateControls(ByVal CurrentLayoutFileName As String)
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) = False Then Throw New Exception("File is missing: " & CurrentLayoutFileName)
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
        Me.CurrentLayoutFileName = LayoutFileNameAndPath
        UnBindControls()
        ' Disposing a child removes it from Me.Controls, so the loop runs from the end to keep the
        ' remaining indexes valid.
        For i As Integer = Me.Controls.Count - 1 To 0 Step -1
            Me.Controls(i).Dispose()
        Next
        ' Clears any entries still left after disposal before the new layout is loaded.
        Me.Controls.Clear()
        ' Reset so SetBinding binds the new controls instead of exiting early.
        BindingsControlsCompleted = False
        PopulateControls()
    End Sub
    ''' <summary>
    ''' Constructing FormLayoutSync with this control and the file is what loads the layout
    ''' controls; the reference is dropped at once. Binding and nav bar setup follow, and the
    ''' binding needs the new controls to exist first.
    ''' </summary>
    Friend Sub PopulateControls()
        Dim oFormLayoutSync As Gallanex.UI.Designer.FormLayoutSync
        Try
            If CurrentLayoutFileExists(CurrentLayoutFileName) = True Then
                oFormLayoutSync = New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                oFormLayoutSync = Nothing
                If Not Me.EntityBindingSource Is Nothing Then
                    ' Skipped for a control created without a binding source, so its layout
                    ' controls stay unbound.
                    SetBinding()

                End If
                ' The Handles clauses listen on usrPanelNavBar, so assigning it here connects the
                ' nav bar's button events to this control's handlers. FindNavBar may return
                ' Nothing, and UpdateNavBar then returns at once.
                Me.usrPanelNavBar = CType(Me.FindNavBar, usrPanelNavBarV2)
                UpdateNavBar()
            Else
                MessageBox.Show("File is missing: " & CurrentLayoutFileName & vbCr & vbCr & "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            LogError.Write(ex, "usrSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub
    Public Sub NavBarRemove()
        Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
        End Try
    End Sub
    ''' <summary>
    ''' Searches only direct children. A version-2 nav bar is returned as is. An older nav bar is
    ''' hidden and a new version-2 bar is docked at the top instead. Because the new bar is a direct
    ''' child, a second call, as LayoutChanged makes through NavBarAdd, finds it and does not add
    ''' another.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            For Each itm As Control In Me.Controls
                If TypeOf (itm) Is Gallanex.Common.Classes.usrPanelNavBarV2 Then
                    Return itm
                End If
            Next
            For Each itm As Control In Me.Controls
                If TypeOf (itm) Is Gallanex.Common.Classes.usrPanelNavBar Then
                    itm.Visible = False

                    Dim newItm As New Gallanex.Common.Classes.usrPanelNavBarV2
                    newItm.Dock = DockStyle.Top
                    Me.Controls.Add(newItm)
                    Return newItm
                End If
            Next
            Return Nothing

        Catch ex As Exception
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTCustomException("FindNavBar: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Walks the direct children; UnBindControl recurses into nested ones.
    ''' </summary>
    Public Sub UnBindControls()
        Try
            For Each itm As Control In Me.Controls
                UnBindControl(itm)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub
    ''' <summary>
    ''' The flag is set before the loop, so a failure part way through is logged and binding is not
    ''' retried until ReplaceLayoutControls clears it.
    ''' </summary>
    Public Sub SetBinding()

        Try

            If BindingsControlsCompleted = True Then
                Exit Sub
            Else
                BindingsControlsCompleted = True
            End If

            For Each itm As Control In Me.Controls
                BindControl(itm)
            Next
        Catch ex As Exception

            LogError.Write(ex, "SetBinding")


        End Try


    End Sub

    ''' <summary>
    ''' Any control, at any depth, that exposes properties named HostFramework, EntityBindingSource
    ''' and so on receives this control's context through TypeDescriptor, whatever its type. A
    ''' non-empty ACTField name then hooks validation and formula handling, and a data binding ties
    ''' the property named in ACTPropertyName, Text by default, to that field.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            'Set the Gallanex preference network
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, HostFramework)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, HostApplication)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, EntityManager)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, EntityName)
            End If
            Dim strField As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing = False Then
                ' GetValue returns an Object; it is converted to String by assignment.
                strField = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)

                If strField <> String.Empty Then
                    'Adding validated event for this control so the custom entities can fire.
                    AddHandler cControl.Validated, AddressOf cControl_Validated

                    ' 1 marks an input to an active formula and 0 a result field; -1 and the
                    ' inactive-row codes -8 and -9 get no formula handler. Both inputs and results
                    ' recalculate on Validated, and the handler keeps only formulas whose text
                    ' names the edited field.
                    Select Case FieldCalculationType(strField)
                        Case -1

                        Case 1
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            'If a control is used in a results filed and and is also a input field then lock this control.
                            cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                        Case 0
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                    End Select
                End If

            End If
            ' Starts as False, so a control without an ACTBindable property never receives a data
            ' binding.
            Dim bBindable As String = False
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") Is Nothing = False Then
                bBindable = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
            End If
            Dim strPropertyName As String = "Text"
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing = False Then
                strPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
            End If

            ' The create, edit and manager user-name fields are never data-bound and never
            ' disabled for a missing descriptor. The match ignores case, so "EditUserName" is
            ' caught too.
            If Not strField Is Nothing AndAlso (strField.ToString.ToUpper = "CREATEUSERNAME" Or _
                    strField.ToString.ToUpper = "EDITUSERNAME" Or strField.ToString.ToUpper = "MANAGERUSERNAME") Then
                bBindable = False
            End If

            If Not strField Is Nothing Then
                If Me.EntityManager Is Nothing Then
                    ' Only the Contacts case binds anything; for any other ACTParentEntity value
                    ' the control keeps its current binding and enabled state.
                    Select Case Me.ACTParentEntity
                        Case GallanexEnumorators.ParentEntity.Contacts


                            Dim objACTGoup_FieldDescriptor_Contacts As Act.Framework.Contacts.ContactFieldDescriptor = _
                                Contacts.GetContactFieldDescriptorByANY(strField, HostFramework)
                            If objACTGoup_FieldDescriptor_Contacts Is Nothing = False Then
                                If objACTGoup_FieldDescriptor_Contacts.IsReadOnly = True Then
                                    cControl.Enabled = False
                                End If

                            Else
                                If strField <> String.Empty AndAlso bBindable = True Then
                                    cControl.Enabled = False
                                End If

                            End If
                            ' Unlike the custom-entity branch, this one binds even when no contact
                            ' field descriptor was found.
                            If bBindable = True And Not strPropertyName = String.Empty Then
                                ' A control that already has any binding keeps it; this also
                                ' avoids adding a second binding for the same property, which
                                ' WinForms rejects.
                                If cControl.DataBindings.Count = 0 Then

                                    cControl.DataBindings.Add(New System.Windows.Forms.Binding(strPropertyName, EntityBindingSource, strField))

                                End If
                            End If


                    End Select
                Else
                    ' Sub-entity mode: the name in ACTField is resolved as an alias of the managed
                    ' entity.
                    Dim objACTGoup_FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strField, EntityManager)

                    If objACTGoup_FieldDescriptor Is Nothing = False Then
                        If objACTGoup_FieldDescriptor.IsReadOnly = True Then
                            cControl.Enabled = False
                        End If

                    Else
                        If strField <> String.Empty AndAlso bBindable = True Then
                            cControl.Enabled = False
                        End If

                    End If
                    ' Binds only when the field exists, the control is bindable and a property
                    ' name is given. The data member is the ACTField text itself, so it must be a
                    ' name the binding source's items resolve.
                    If bBindable = True And Not strPropertyName = String.Empty And objACTGoup_FieldDescriptor Is Nothing = False Then
                        If cControl.DataBindings.Count = 0 Then

                            cControl.DataBindings.Add(New System.Windows.Forms.Binding(strPropertyName, EntityBindingSource, strField))

                        End If
                    End If
                End If


            End If

            ' Children are processed after the control itself, including children of controls that
            ' have their own field.
            If cControl.HasChildren = True Then
                For Each itm As Control In cControl.Controls
                    BindControl(itm)
                Next
            End If


        Catch exMeta As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException

            ' Set through late binding, so the control's type must expose a ReadOnly property. The
            ' recursion into children was skipped for this control.
            CObj(cControl).ReadOnly = False


        Catch ex As Exception
            ' Logged under the SetBinding tag; the remaining siblings are still processed by the
            ' caller's loop.
            LogError.Write(ex, "SetBinding")


        End Try


    End Sub

    ''' <summary>
    ''' Reverses BindControl before ReplaceLayoutControls disposes the controls: context properties
    ''' are set to Nothing, the Validated handlers are removed, field controls are hidden and their
    ''' bindings cleared, and children are handled recursively.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            'Set the Gallanex preference network

            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostFramework").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("HostApplication").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityManager").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ParentEntityItem").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityBindingSource").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityDescriptor").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityManager").SetValue(cControl, Nothing)
            End If
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName") Is Nothing = False Then
                System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("EntityName").SetValue(cControl, Nothing)
            End If

            Dim strField As String = String.Empty
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField") Is Nothing = False Then
                strField = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTField").GetValue(cControl)

                If strField <> String.Empty Then
                    'Removing validated event for this control.
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated

                    ' The type is worked out again from the current math rows, so after
                    ' OpenDesigner reloads the rows it reflects the new formulas.
                    Select Case FieldCalculationType(strField)
                        Case -1

                        Case 1
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' Only a control whose BackColor is white is given the formula colour
                            ' again; any other colour is left alone.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                'If a control is used in a results filed and and is also a input field then lock this control.
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case 0
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                    End Select
                End If

            End If
            Dim bBindable As String = False
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable") Is Nothing = False Then
                bBindable = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTBindable").GetValue(cControl)
            End If
            Dim strPropertyName As String = "Text"
            If System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName") Is Nothing = False Then
                strPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(cControl).Item("ACTPropertyName").GetValue(cControl)
            End If

            ' Same user-name exclusion as in BindControl.
            If Not strField Is Nothing AndAlso (strField.ToString.ToUpper = "CREATEUSERNAME" Or _
                strField.ToString.ToUpper = "EDITUSERNAME" Or strField.ToString.ToUpper = "MANAGERUSERNAME") Then
                bBindable = False
            End If

            If Not strField Is Nothing Then

                ' Lookup always goes through EntityManager here, including in parent-entity mode.
                Dim objACTGoup_FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strField, EntityManager)

                ' Controls tied to a sub-entity field are hidden as they are unbound, so the old
                ' layout does not show stale values before disposal.
                If objACTGoup_FieldDescriptor Is Nothing = False Then
                    'Hide FieldValue control
                    cControl.Visible = False
                    If objACTGoup_FieldDescriptor.IsReadOnly = True Then
                        cControl.Enabled = False
                    End If

                Else
                    If strField <> String.Empty AndAlso bBindable = True Then
                        cControl.Enabled = False
                    End If

                End If
                ' Clearing the bindings detaches the control from the binding source before it is
                ' disposed.
                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If
            End If

            If cControl.HasChildren = True Then
                For Each itm As Control In cControl.Controls
                    UnBindControl(itm)
                Next
            End If

        Catch exMeta As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException

            CObj(cControl).ReadOnly = False

        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")


        End Try


    End Sub

    ''' <summary>
    ''' Scans every math row and keeps the last match, so a later row overrides an earlier one.
    ''' Within an active row a result match overrides an input match. For example, a field with
    ''' ColumnName QTY and no alias, and the row Formula "[T.QTY]*[T.PRICE]" with ResultField
    ''' "[TOTAL]", gives 1 for QTY and 0 for TOTAL. Matching is by substring in upper case.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer
        'return 0 = Result, 1 = Input, -1 = Not used

        Try
            ' Loaded on first use; during BindControl this is normally the first time, so the rows
            ' exist before any formula runs.
            If Me.oDSMathFunctions Is Nothing Then
                oDSMathFunctions = Me.PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If

            ' A field that cannot be resolved returns -1 without looking at the rows.
            Dim fdesc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)
            If Not (fdesc Is Nothing) Then
                Dim CalcType As Integer = -1
                For Each oRow As DataRow In oDSMathFunctions.Tables(0).Rows
                    ' Active must hold a value that compares equal to True; other rows go to the
                    ' inactive branch.
                    If oRow.Item("Active") = True Then
                        ' With no alias, only DisplayName and ColumnName are tried. Input matches
                        ' need a leading dot because formula tokens are written as [table.field].
                        If fdesc.Alias = vbNullString Then
                            'no field alias used
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                'field is a input field as DisplayName was found as input
                                CalcType = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.ColumnName.ToUpper.Trim) <> -1 Then
                                'field is a input field as ColumnName was found as input
                                CalcType = 1
                            End If

                            ' Result fields are matched without the dot, so a result written as
                            ' "[TOTAL]" is found.
                            If oRow.Item("resultfield").toupper.indexof(fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                'field is a calculated field as display name (custom field name) was found as resultfield
                                CalcType = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(fdesc.ColumnName.ToUpper.Trim) <> -1 Then
                                'field is a calculated field as columnname (database field name) was found as resultfield
                                CalcType = 0
                            End If
                        Else
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.Alias.ToUpper.Trim) <> -1 Then
                                'field is a input field as Alias was found as input
                                CalcType = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                'field is a input field as DisplayName was found as input
                                CalcType = 1
                            End If
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.ColumnName.ToUpper.Trim) <> -1 Then
                                'field is a input field as ColumnName was found as input
                                CalcType = 1
                            End If

                            If oRow.Item("ResultField").ToUpper.indexof(fdesc.Alias.ToUpper.Trim) <> -1 Then
                                'field is a calculated field as Alias (customlayout field name) was found as resultfield
                                CalcType = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                'field is a calculated field as display name (custom field name) was found as resultfield
                                CalcType = 0
                            End If
                            If oRow.Item("ResultField").ToUpper.indexof(fdesc.ColumnName.ToUpper.Trim) <> -1 Then
                                'field is a calculated field as columnname (database field name) was found as resultfield
                                CalcType = 0
                            End If
                        End If
                    Else
                        ' Inactive rows only mark a field that no earlier row matched, using
                        ' DisplayName alone: -9 for an input and -8 for a result. A later active
                        ' row can still overwrite these codes.
                        If CalcType = -1 Then
                            If oRow.Item("Formula").ToUpper.indexof("." & fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                CalcType = -9
                            End If

                            If oRow.Item("ResultField").ToUpper.indexof(fdesc.DisplayName.ToUpper.Trim) <> -1 Then
                                CalcType = -8
                            End If
                        End If


                    End If

                Next

                Return CalcType
            Else
                Return -1
            End If
        Catch ex As Exception
            ' Any error, such as missing math rows or a missing column, counts as not used, so the
            ' control simply gets no formula handler.
            Return -1
        End Try

    End Function

#Region "RefreshDAta"


    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim Ee As String = "D"

    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim Ee As String = "D"

    End Sub

#End Region

    ''' <summary>
    ''' CurrentItemChanged fires when Current moves and when its properties change or are reset, so
    ''' handlers of CurrentSubItemChanged see every edit. The control hides itself while the list is
    ''' empty, for example after the last record is deleted, and shows again once a record exists.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim objEventArgsIn As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
            RaiseEvent CurrentSubItemChanged(Me.EntityBindingSource.Current, objEventArgsIn)
            If Me._EntityBindingSource.Count = 0 Then
                Me.Visible = False

            Else
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "_EntityBindingSource_CurrentItemChanged")

        End Try
    End Sub




    ''' <summary>
    ''' Raised for each bound control with a field name after it validates; the control is the
    ''' sender, so handlers know which field changed.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objEventArgsIn As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)

        RaiseEvent CurrentFieldValidating(sender, objEventArgsIn)

    End Sub

    ''' <summary>
    ''' Leaving the control validates the focused control and then all children, and saves.
    ''' SaveChanges' result is not used here, but any message boxes it shows still appear when focus
    ''' leaves.
    ''' </summary>
    Private Sub Me_Leave() Handles Me.Leave
        Try
            Me.Validate()
            Me.ValidateChildren()
            Me.SaveChanges()
        Catch ex As Exception
            LogError.Write(ex, "ValidateChildren")
        End Try

    End Sub

    ''' <summary>
    ''' The Save argument is not read; both overloads run the same save.
    ''' </summary>
    Public Overloads Function SaveChanges(ByVal Save As Boolean) As Boolean
        Return Me.SaveChanges()
    End Function
    ''' <summary>
    ''' A save needs a current record attached to at least one contact, company, group or
    ''' opportunity, and validation must pass. Then the BeforeSave handlers get their chance to
    ''' cancel. Update persists the record, the Save event follows and the dirty flag is cleared. An
    ''' exception is logged or shown, and the function then falls through to VB's default return
    ''' value, False.
    ''' </summary>
    Private Overloads Function SaveChanges() As Boolean
        Try

            If Me.EntityBindingSource.Current Is Nothing Then Return False

            ' Late-bound calls on Current. The save is blocked only when all four calls return
            ' Nothing; a record whose call returns a list, even an empty one, passes this check.
            If Me.EntityBindingSource.Current.GetContacts() Is Nothing Then
                If Me.EntityBindingSource.Current.GetCompanies() Is Nothing Then
                    If Me.EntityBindingSource.Current.GetGroups() Is Nothing Then
                        If Me.EntityBindingSource.Current.GetOpportunities() Is Nothing Then
                            MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                End If
            End If

            ' ContainerControl.Validate returns False when a control's Validating handler cancels,
            ' which blocks the save with a message.
            If Me.Validate Then
                Dim objEventArgsIn1 As New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)

                RaiseEvent CustomSubEntityBeforeSave(Me.EntityBindingSource.Current, objEventArgsIn1)
                ' A cancelled save marks the record dirty, which raises CustomSubEntityIsDirty,
                ' and returns False, so navigation and adding stop too.
                If objEventArgsIn1.Cancel = False Then
                    ' Late-bound Update on the record; the Save event is raised only after it
                    ' succeeds.
                    Me.EntityBindingSource.Current.Update()
                    Dim objEventArgsIn As CustomEntityItemEventArgs

                    objEventArgsIn = New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)

                    RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, objEventArgsIn)
                    Me.isDirty(Me.EntityBindingSource.Current) = False
                    Return True
                Else
                    Me.isDirty(Me.EntityBindingSource.Current) = True
                    Return False

                End If
            Else
                MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If


        Catch exOut As System.OutOfMemoryException
            ' Memo and note fields holding large content are the suspected cause named to the
            ' user; the function still returns False.
            MessageBox.Show(exOut.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.Exception

            LogError.Write(ex, "SaveChanges")
        End Try

    End Function
    ''' <summary>
    ''' Marks every control whose binding's BindingMember equals the given property name with the
    ''' message. An empty message clears the mark, as ErrorProvider.SetError does.
    ''' </summary>
    Public Overloads Shared Sub BindErrorToControl(ByVal pBindingBase As System.Windows.Forms.BindingManagerBase, ByVal pErrorProvider As System.Windows.Forms.ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            Dim objBinding As System.Windows.Forms.Binding
            Dim objBindingMemberInfo As System.Windows.Forms.BindingMemberInfo

            For Each objBinding In pBindingBase.Bindings
                objBindingMemberInfo = objBinding.BindingMemberInfo
                If objBindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(objBinding.Control, pstrErrorMessage)
                End If
            Next
        Catch ex As System.Exception

            LogError.Write(ex, "BindErrorToControl")

        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes bound controls reread the current record and raises
    ''' CurrentItemChanged, so the handler above runs too.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub


    ''' <summary>
    ''' Reassigns usrPanelNavBar; FindNavBar returns the existing version-2 bar if PopulateControls
    ''' already added one.
    ''' </summary>
    Public Sub NavBarAdd()
        Try


            Me.usrPanelNavBar = CType(Me.FindNavBar, usrPanelNavBarV2)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
        End Try
    End Sub

    ''' <summary>
    ''' The designer opens only after a successful save, so edits are not lost when the layout is
    ''' rebuilt. Whatever happens inside the dialog, the math rows are reloaded and LayoutChanged
    ''' rebuilds the controls from the same file, so designer changes appear at once.
    ''' </summary>
    Private Sub OpenDesigner()
        Try

            If Me.SaveChanges Then
                Me.NavBarRemove()

                ' False, False opens the shell interactively, unlike the blank-file creation in
                ' CurrentLayoutFileExists.
                Dim designer As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, Me.FindForm, Me.EntityName, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), False, False)

                Try
                    designer.ShowDialog(Me.HostApplication)
                Catch ex2 As System.IO.FileLoadException
                    ' Only load errors whose message starts with this exact text get the repair
                    ' offer; all others are logged.
                    If ex2.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' The path combines the framework folder, the runtime version string of
                        ' the core library (where FileLoadException is defined) and the simple
                        ' name of the failed assembly. For example, a FileName starting "Foo,
                        ' Version=" gives "Foo.dll".
                        Dim strFolder As String = "C:\Windows\Microsoft.NET\Framework\" & _
                            ex2.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex2.FileName).Name & ".dll"

                        ' The copy goes into the Plugins folder under the application's startup
                        ' path.
                        Dim strLocalFile As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex2.FileName).Name & ".dll"

                        ' A copy is offered only when the framework file exists and no plugin copy
                        ' is present yet, and it is made only when the user answers Yes. The new
                        ' assembly takes effect after a restart.
                        If File.Exists(strFolder) = True Then
                            If File.Exists(strLocalFile) = False Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & ex2.FileName & vbCr & _
                                    "Microsoft framework files access was denied." & vbCr & vbCr & _
                                    "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                    File.Copy(strFolder, strLocalFile)

                                    If File.Exists(strLocalFile) = True Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        LogError.Write(ex2, ex2.Message)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "ToolKitDesigner.ShowDialog")
                Finally
                    ' Disposed on every path, whether the dialog closed normally or threw.
                    designer.Dispose()
                End Try

                ' Reloaded so that both the rebinding in LayoutChanged and later formula runs use
                ' the formulas as the designer left them.
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)

                LayoutChanged(CurrentLayoutFileName)
            End If

        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Gives the nav bar the binding source, the shared folder and the layout. It enables the
    ''' open-parent menus only when both parent fields hold values, and shows the designer menu only
    ''' to users allowed to modify the database. Any exception, for example an entity without a
    ''' ParentEntityID field, is swallowed, and the remaining steps are skipped.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try

            If Me.usrPanelNavBar Is Nothing Then Exit Sub

            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, Me.Preferences_Entity.PreferenceFolderShared, CurrentLayoutFileName)


            Dim strParentEntityID As String = String.Empty
            Dim strParentEntityName As String = String.Empty
            ' The field descriptor is fetched again for each read. Nothing leaves the string
            ' empty, which the next check treats as no parent.
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                strParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                strParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If


            ' Or: a missing ID or a missing name disables both open-parent menu items.
            If strParentEntityID = String.Empty Or strParentEntityName = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

            If ACTData.CanUserModifyDatabase(Me.HostFramework) = True Then
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.usrPanelNavBar.mnuDesigner.Visible = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuDesigner.Enabled = Janus.Windows.UI.InheritableBoolean.False

            End If

            ' Navigation, new and cancel buttons are switched off for this editor whatever the
            ' layout contains.
            Me.usrPanelNavBar.ACTShowNavigationButton = False
            Me.usrPanelNavBar.ACTShowNewButton = False
            Me.usrPanelNavBar.ACTShowCancelButton = False

            Me.usrPanelNavBar.UiCommandBar2.Visible = False
        Catch ex As Exception

        End Try

    End Sub



    ''' <summary>
    ''' Saves only; the result is not acted on here.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If Me.SaveChanges Then

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            ' Failure messages come from SaveChanges itself, so only success is confirmed here.
            If Me.SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            ' Navigation happens only after a successful save, so a record that fails validation
            ' or is cancelled keeps the position. Moving raises CurrentItemChanged, and
            ' UpdateNavBar then refreshes the parent menus for the new record.
            If Me.SaveChanges Then
                Me.EntityBindingSource.MoveFirst()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            ' Same save as the other buttons; the Boolean argument changes nothing.
            If Me.SaveChanges(True) Then
                Me.EntityBindingSource.MovePrevious()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If Me.SaveChanges Then
                Me.EntityBindingSource.MoveNext()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If Me.SaveChanges Then
                Me.EntityBindingSource.MoveLast()
                Me.UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnLast_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The default button is No. The record is captured before Remove because Current moves to a
    ''' neighbour afterwards; the Delete event gets the removed record.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try

            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim removedItem As Object = Me.EntityBindingSource.Current
                Me.EntityBindingSource.Remove(removedItem)

                Dim objEventArgsIn As New CustomEntityItemEventArgs(removedItem, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityDelete(removedItem, objEventArgsIn)

                ' When another record becomes current it is updated and the nav bar refreshed;
                ' when the list is now empty, Current is Nothing and CurrentItemChanged has
                ' already hidden the control.
                If Not Me.EntityBindingSource.Current Is Nothing Then
                    Me.EntityBindingSource.Current.Update()
                    Me.UpdateNavBar()
                    Me.NeedToRefreshList = True
                End If
            End If

        Catch ex3 As Act.Framework.PermissionDeniedException
            ' A permission failure is shown to the user rather than logged.
            MessageBox.Show(ex3.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Saves the current record, copies its associations onto a new record, fills in defaults,
    ''' moves to the new record and raises the New event. SaveChanges returns False without a
    ''' current record, so on an empty list this handler adds nothing.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            Dim objEventArgsIn As CustomEntityItemEventArgs

            If SaveChanges() Then
                ' Late-bound calls with a Nothing argument; the lists taken from the record being
                ' left are given to the new one.
                Dim oContacts As Act.Framework.Contacts.ContactList = Me.EntityBindingSource.Current.getContacts(Nothing)
                Dim oCompanies As Act.Framework.Companies.CompanyList = Me.EntityBindingSource.Current.getCompanies(Nothing)
                Dim oGroups As Act.Framework.Groups.GroupList = Me.EntityBindingSource.Current.getGroups(Nothing)
                Dim oOpportunities As Act.Framework.Opportunities.OpportunityList = Me.EntityBindingSource.Current.getOpportunities(Nothing)

                ' AddNew adds the record to the list and returns it; the cast assumes the list
                ' holds sub-entity records.
                Dim oGallanexSubEntity As CustomSubEntityGallanex = CType(Me.EntityBindingSource.AddNew, CustomSubEntityGallanex)

                Gallanex.Common.Classes.CustomSubEntity.SubEntityItemAddDefaultValues(Me.HostApplication, HostFramework, EntityViewMode, EntityTabMode, Me.EntityName, Me.EntityManager, Me.EntityBindingSource, _
                Me.ParentEntityManager, Me.ParentEntityItem, Nothing, oContacts, oCompanies, oGroups, oOpportunities, Me.Preferences_Entity, Me.PreferencesNetwork, Me.CurrentLayoutFileName, String.Empty, String.Empty, oGallanexSubEntity)

                '==============================================================
                'Reset scroll to the position of the new sub-entity added
                Dim i As Integer
                ' DataSource is indexed and counted through late binding. The position is set to
                ' the index whose ID matches the new record, for example 3 when it sits fourth in
                ' the list.
                For i = 0 To CInt(Me.EntityBindingSource.DataSource.Count - 1)
                    If oGallanexSubEntity.ID = Me.EntityBindingSource.DataSource(i).ID Then
                        Try
                            Me.EntityBindingSource.Position = i
                            Me.EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            ' Rethrown to the outer catch, where it is logged with the handler's
                            ' tag.
                            Throw
                        End Try

                        Exit For
                    End If
                Next i
                ' The nav bar and then the New event see the new record as Current.
                Me.UpdateNavBar()

                objEventArgsIn = New CustomEntityItemEventArgs(Me.EntityBindingSource.Current, Me.ParentEntityItem, Me.EntityName, Me.EntityManager, Me.EntityBindingSource)
                RaiseEvent CustomSubEntityNew(Me.EntityBindingSource.Current, objEventArgsIn)
            End If
            '==============================================================

        Catch ex As Exception

            LogError.Write(ex, "btnNew_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Runs every formula, not just those tied to one field, and saves; the message appears only
    ''' when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            If Me.Validate Then
                Me.CalculateMathFunctions()
                If Me.SaveChanges() Then
                    Me.UpdateNavBar()
                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
        Catch ex As System.Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Prints the hosting form's client area to a preview. The nav bar and designer toolbar are
    ''' hidden and the background set to white first. DoEvents lets the form repaint before capture,
    ''' and Finally restores the toolbar, the nav bar and the colour.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try


            Dim blnLandscape As Boolean = False
            Try
                ' On first use the preference is written as TRUE, so landscape is the default from
                ' then on.
                If Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    Me.PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                End If

                blnLandscape = IIf(Me.PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception

            End Try


            ' Printing margins are in hundredths of an inch, so 30 on each side is 0.3 inch.
            Dim pm As New System.Drawing.Printing.Margins(30, 30, 30, 30)

            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = pm
            PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = blnLandscape

            Me.usrPanelNavBar.Visible = False


            Me.usrPanelNavBar.Visible = False
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing = False Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If

            Dim currBackcolor As Color = Me.BackColor
            Me.BackColor = Color.White


            Application.DoEvents()

            Try
                PrintForm1.Print(Me.FindForm, PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing = False Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If
                Me.usrPanelNavBar.Visible = True
                Me.BackColor = currBackcolor
            End Try

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try


    End Sub
    ''' <summary>
    ''' Passes the first attached contact, company and group of the current record, or Nothing where
    ''' a list is missing or empty, to the entity print dialog.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try

            Dim oGallanexEntityList As Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim oGallanexEntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            Dim oContact As Act.Framework.Contacts.Contact = Nothing
            Dim oCompany As Act.Framework.Companies.Company = Nothing
            Dim oGroup As Act.Framework.Groups.Group = Nothing

            Dim oContacts As Act.Framework.Contacts.ContactList = Nothing
            Dim oCompanies As Act.Framework.Companies.CompanyList = Nothing
            Dim oGroups As Act.Framework.Groups.GroupList = Nothing

            oContacts = Me.EntityBindingSource.Current.GetContacts
            oCompanies = Me.EntityBindingSource.Current.GetCompanies
            oGroups = Me.EntityBindingSource.Current.GetGroups

            If Not oContacts Is Nothing AndAlso oContacts.Count > 0 Then
                oContact = oContacts.Item(0)
            End If
            If Not oCompanies Is Nothing AndAlso oCompanies.Count > 0 Then
                oCompany = oCompanies.Item(0)
            End If
            If Not oGroups Is Nothing AndAlso oGroups.Count > 0 Then
                oGroup = oGroups.Item(0)
            End If

            Dim frmPrint As New Gallanex.Common.DocEngine.frmDialogPrintEntity( _
                    HostApplication, HostFramework, EntityViewMode, EntityTabMode, ACTData.ACTTableName.TBL_EMPTY, String.Empty, Nothing, EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, _
                    oGallanexEntityList, oGallanexEntityManager, Nothing, Nothing, oContact, oCompany, oGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)

            frmPrint.ShowDialog()
            frmPrint.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Both the parent ID and the parent entity name must be set. The name selects the entity
    ''' manager, and the ID must parse as a Guid; otherwise the constructor throws and the error is
    ''' logged. If the parent record is found, it opens in its own editor with the same view and tab
    ''' modes.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As Object, e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
        Try
            Dim strParentEntityID As String = String.Empty
            Dim strParentEntityName As String = String.Empty

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                strParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
            End If
            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                strParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If


            If strParentEntityID = String.Empty Or strParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If
            Dim oCustomEntityManager As Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, strParentEntityName)
            Dim ParentEntityID As System.Guid = New System.Guid(strParentEntityID)
            Dim oGallanexSubEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(ParentEntityID, oCustomEntityManager)
            If oGallanexSubEntity Is Nothing = False Then
                CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, oGallanexSubEntity, Nothing, oCustomEntityManager)

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try
    End Sub

    Private Sub usrBtnDesigner_Click(sender As Object, e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' The dropdown yields a bare file name, so the entity preferences' shared folder is put in
    ''' front of it.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    ''' <summary>
    ''' A path that is neither present nor obtainable does nothing. Otherwise the controls are
    ''' rebuilt, the nav bar is found again and refreshed, and LayoutChangedByUser is raised with
    ''' this control as sender.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)

        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) = True Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ReplaceLayoutControls(LayoutFileNameAndPath)
                NavBarAdd()
                UpdateNavBar()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                RaiseEvent LayoutChangedByUser(Me, New EventArgs)

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Runs every active formula in OrderID order. Each value is read from the record when its
    ''' token is replaced, and each result is written back to the record, so a formula can use a
    ''' result written by an earlier row. Company and group tokens are not resolved here; only the
    ''' sender overload reads them.
    ''' </summary>
    Public Sub CalculateMathFunctions()
        Try

            Dim blnMathExpressionHad As Boolean = False

            Dim DRCollection As System.Data.DataRow()
            Dim objTBTest As Object = New DataSet
            ' Needs the math rows already loaded, which binding or OpenDesigner does; while
            ' oDSMathFunctions is Nothing this line throws and the run ends in the outer catch.
            objTBTest.Tables.Add(Me.oDSMathFunctions.Tables(0).Clone)


            ' An empty filter keeps all rows; the sort string orders them by OrderID ascending.
            DRCollection = Me.oDSMathFunctions.Tables(0).Select("", "OrderID")

            Dim i As Integer
            For i = 0 To DRCollection.Length - 1
                Dim oDataRow As DataRow = DRCollection(i)
                If oDataRow.Item("Active") = True Then

                    Dim blnOverRideFieldFound As Boolean = False
                    ' The override cell holds a bracketed field alias, such as "[LOCKTOTAL]". When
                    ' that field is true on the current record, the formula is skipped. On a cell
                    ' without brackets the Substring call throws, the error is ignored and the
                    ' name stays empty.
                    Dim strOverRideFieldCell As String = oDataRow("OverRideField").ToString
                    Dim strOverRideFieldName As String = String.Empty
                    Dim objOverRideField As CustomEntityFieldDescriptor = Nothing
                    If Not strOverRideFieldCell Is Nothing Then
                        Try
                            strOverRideFieldName = strOverRideFieldCell.Substring(strOverRideFieldCell.IndexOf("[") + 1, strOverRideFieldCell.IndexOf("]") - strOverRideFieldCell.IndexOf("[") - 1)

                        Catch ex3 As Exception

                        End Try
                    End If

                    objOverRideField = CustomSubEntity.GetFieldDescriptorByAlias(strOverRideFieldName, EntityManager)

                    If Not objOverRideField Is Nothing Then
                        blnOverRideFieldFound = objOverRideField.GetValue(Me.EntityBindingSource.Current())
                    End If

                    If blnOverRideFieldFound = False Then

                        ' Upper-casing the formula makes the table and field comparisons
                        ' case-insensitive; values inserted later keep their own case.
                        Dim txtexpression As String = oDataRow("Formula").ToUpper
                        Dim blnTxtExpressionGood As Boolean = True

                        ' Each pass takes the first bracketed token, replaces every occurrence of
                        ' it with a value and loops until no "[" is left. For example,
                        ' "[T.QTY]*[T.PRICE]" with QTY 3 and PRICE 2.5 becomes "3*[T.PRICE]" and
                        ' then "3*2.5".
                        While txtexpression.IndexOf("[") <> -1
                            Dim expConandID As String = String.Empty
                            Dim expContactField As String = String.Empty

                            Try
                                expContactField = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & txtexpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Try
                                ' The field part is everything after the first dot, so "[A.B.C]"
                                ' yields the field "B.C".
                                expContactField = expContactField.Substring(expContactField.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & expContactField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ExpressionTable As String = String.Empty
                            Try
                                ExpressionTable = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                                Try
                                    ' The table part is everything before the last dot, so
                                    ' "[A.B.C]" yields the table "A.B".
                                    ExpressionTable = ExpressionTable.Substring(0, ExpressionTable.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & ExpressionTable, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & ExpressionTable, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ExpressionField As String = String.Empty

                            Try
                                ExpressionField = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & ExpressionField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            'Process ACT Contact tables


                            Select Case ExpressionTable.ToUpper
                                ' Contact fields are read from the record's only attached contact.
                                ' No contact leaves the value empty, more than one shows a
                                ' warning, and in both cases the value becomes "0" and the result
                                ' field is cleared.
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                    Dim objACTGoup_FieldDescriptor_Contacts As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(expContactField, HostFramework)
                                    If Not objACTGoup_FieldDescriptor_Contacts Is Nothing Then
                                        Dim oContact As Act.Framework.Contacts.Contact = Nothing
                                        Dim oContacts As Act.Framework.Contacts.ContactList = Nothing

                                        oContacts = Me.EntityBindingSource.Current.getcontacts(Nothing)

                                        Select Case oContacts.Count
                                            Case 0


                                            Case 1
                                                oContact = oContacts(0)
                                                If Not objACTGoup_FieldDescriptor_Contacts.GetValue(oContact) Is Nothing Then

                                                    ' Date and time values are inserted as their
                                                    ' ToString text, without the numeric handling below.
                                                    If objACTGoup_FieldDescriptor_Contacts.ACTFieldType = Framework.Database.FieldDataType.DateTime Or _
                                                        objACTGoup_FieldDescriptor_Contacts.ACTFieldType = Framework.Database.FieldDataType.Date Or _
                                                        objACTGoup_FieldDescriptor_Contacts.ACTFieldType = Framework.Database.FieldDataType.Time Then
                                                        expConandID = objACTGoup_FieldDescriptor_Contacts.GetValue(oContact).ToString

                                                    Else
                                                        ' Only the exact setting "FALSE" keeps the text,
                                                        ' passed through ToFormulaValue; any other setting
                                                        ' runs it through StripNonNumeric.
                                                        If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                            expConandID = ToFormulaValue(CStr(objACTGoup_FieldDescriptor_Contacts.GetValue(oContact)))
                                                        Else
                                                            expConandID = StripNonNumeric(CStr(objACTGoup_FieldDescriptor_Contacts.GetValue(oContact)))

                                                        End If

                                                    End If


                                                Else
                                                    Select Case objACTGoup_FieldDescriptor_Contacts.ACTFieldType
                                                        ' An empty date or time field stands in as the text
                                                        ' "12:00:00 PM" and any other empty field as "0".
                                                        ' The cast value 11 is simply treated as one more
                                                        ' date-like type.
                                                        Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                            expConandID = "12:00:00 PM"

                                                        Case Else
                                                            expConandID = "0"

                                                    End Select

                                                End If

                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                        End Select

                                        ' In VB, comparing a string to Nothing equals comparing it
                                        ' to an empty string. Marking the expression not good
                                        ' means UpdateMathFieldResults writes a cleared value
                                        ' instead of the result.
                                        If expConandID = Nothing Or expConandID = String.Empty Then
                                            expConandID = "0"
                                            blnTxtExpressionGood = False
                                        End If
                                    Else
                                        blnTxtExpressionGood = False

                                    End If

                                    txtexpression = txtexpression.Replace("[" & ExpressionField & "]", expConandID)

                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                    ' In this overload, company and group tokens always become 0
                                    ' and the formula's result field is cleared.
                                    blnTxtExpressionGood = False
                                    txtexpression = txtexpression.Replace("[" & ExpressionField & "]", "0")

                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    blnTxtExpressionGood = False
                                    txtexpression = txtexpression.Replace("[" & ExpressionField & "]", "0")

                                ' A token whose table is neither contact, company nor group is
                                ' resolved as a custom-entity field: first by alias in this
                                ' entity, then in the entity named by the table text after its
                                ' first five characters, whose values come from ParentEntityItem.
                                ' For example, a table "ABCDEORDERS" is looked up as "ORDERS".
                                Case Else
                                    'Assume this a UI entity.

                                    Dim blnParentEntityManagerField As Boolean = False
                                    Dim objACTField As Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(expContactField, EntityManager)
                                    If objACTField Is Nothing Then
                                        If ExpressionTable.Length >= 5 Then
                                            objACTField = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, expContactField, ExpressionTable.Substring(5))
                                            If Not objACTField Is Nothing Then
                                                blnParentEntityManagerField = True
                                            End If
                                        End If

                                    End If

                                    If Not objACTField Is Nothing Then
                                        If blnParentEntityManagerField = True Then

                                            If Not objACTField.GetValue(ParentEntityItem) Is Nothing Then
                                                expConandID = ToFormulaValue(CStr(objACTField.GetValue(ParentEntityItem)))

                                            Else
                                                Select Case objACTField.ACTFieldType
                                                    Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                        expConandID = "12:00:00 PM"

                                                    Case Else
                                                        expConandID = "0"

                                                End Select

                                            End If

                                        Else
                                            If Not objACTField.GetValue(Me.EntityBindingSource.Current()) Is Nothing Then
                                                expConandID = ToFormulaValue(CStr(objACTField.GetValue(Me.EntityBindingSource.Current())))

                                            Else
                                                Select Case objACTField.ACTFieldType
                                                    Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                        expConandID = "12:00:00 PM"

                                                    Case Else
                                                        expConandID = "0"

                                                End Select

                                            End If

                                        End If

                                        ' Same fallback as for contacts: an empty value becomes 0
                                        ' and the result is cleared.
                                        If expConandID = Nothing Or expConandID = String.Empty Then
                                            expConandID = "0"
                                            blnTxtExpressionGood = False
                                        End If
                                    Else
                                        If Not ParentEntityManager Is Nothing Then
                                            If ExpressionTable.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                objACTField = CustomSubEntity.GetFieldDescriptorByAlias(expContactField, ParentEntityManager)
                                            End If
                                        End If

                                        ' An unresolved field marks the formula not good, whatever
                                        ' the parent lookup above finds.
                                        blnTxtExpressionGood = False
                                    End If

                                    ' When nothing resolved, expConandID is still empty, so the
                                    ' token simply drops out of the text.
                                    txtexpression = txtexpression.Replace("[" & ExpressionField & "]", expConandID)

                            End Select


                        End While
                        Try
                            Dim objResults As Object = Nothing

                            objResults = GetMathResults(oDataRow, txtexpression)
                            If Not objResults Is Nothing Then
                                ' UpdateMathFieldResults is the left operand, so it runs for every
                                ' result. The flag stays True once any field was written.
                                blnMathExpressionHad = UpdateMathFieldResults(oDataRow, objResults, blnTxtExpressionGood) Or blnMathExpressionHad
                            End If
                        Catch ex As Exception
                            ' Shows the stored formula next to the substituted text, so the user
                            ' can see which value broke it.
                            MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & oDataRow("Formula").ToString & vbCr & vbCr & "Expression:    " & txtexpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If


                End If

            Next

            If blnMathExpressionHad = True Then
                ' ResetItem at the current position makes bound controls show the values written
                ' into the record, and only when at least one result was written.
                Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                blnMathExpressionHad = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")

        End Try
    End Sub


    ''' <summary>
    ''' Handles Validated on formula input and result controls. Only formulas whose text contains a
    ''' dot followed by the edited field's alias, or its name when there is no alias, are run. The
    ''' edited field's own value is read from the sender control's property, not from the record;
    ''' every other token is read from the record or its single attached contact, company, group or
    ''' opportunity.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim objMathFieldDescriptor As CustomEntityFieldDescriptor

            Dim strMathField As String = String.Empty
            ' A sender without an ACTField property, or with a Nothing value, stops the run.
            If System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTField") Is Nothing Then
                Exit Sub
            Else
                strMathField = System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTField").GetValue(sender)

                If strMathField Is Nothing Then Exit Sub
            End If
            objMathFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strMathField, EntityManager)
            If objMathFieldDescriptor Is Nothing = False Then
                Dim strMathFieldAlias As String = String.Empty
                If Not objMathFieldDescriptor.Alias = vbNullString Then
                    strMathFieldAlias = objMathFieldDescriptor.Alias.ToUpper
                Else
                    strMathFieldAlias = objMathFieldDescriptor.Name.ToUpper
                End If

                Dim DRCollection As System.Data.DataRow()
                ' No table means no formulas, so the run stops here.
                If oDSMathFunctions.Tables.Count = 0 Then Exit Sub


                Dim blnMathExpressionHad As Boolean = False

                Dim objTBTest As Object = New DataSet

                objTBTest.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                DRCollection = oDSMathFunctions.Tables(0).Select("", "OrderID")

                Dim i As Integer
                For i = 0 To DRCollection.Length - 1
                    Dim oDataRow As DataRow = DRCollection(i)
                    If oDataRow.Item("Active") = True Then

                        Dim blnOverRideFieldFound As Boolean = False
                        Dim strOverRideFieldCell As String = oDataRow("OverRideField").ToString
                        Dim strOverRideFieldName As String = String.Empty
                        Dim objOverRideField As CustomEntityFieldDescriptor = Nothing
                        If Not strOverRideFieldCell Is Nothing Then
                            ' "[]" means the row has no override field. Any other cell must
                            ' contain brackets, because this Substring call has no local catch.
                            If strOverRideFieldCell = "[]" Then
                                blnOverRideFieldFound = False
                            Else
                                strOverRideFieldName = strOverRideFieldCell.Substring(strOverRideFieldCell.IndexOf("[") + 1, strOverRideFieldCell.IndexOf("]") - strOverRideFieldCell.IndexOf("[") - 1)

                                objOverRideField = CustomSubEntity.GetFieldDescriptorByAlias(strOverRideFieldName, EntityManager)
                                If Not objOverRideField Is Nothing Then
                                    blnOverRideFieldFound = objOverRideField.GetValue(Me.EntityBindingSource.Current())
                                End If
                            End If

                        End If
                        If blnOverRideFieldFound = False Then

                            Dim txtexpression As String = oDataRow("Formula").ToUpper

                            ' Substring test, so the alias QTY matches "[T.QTY]" and also
                            ' "[T.QTYX]".
                            If txtexpression.IndexOf("." & strMathFieldAlias) <> -1 Then

                                Dim blnTxtExpressionGood As Boolean = True
                                While txtexpression.IndexOf("[") <> -1
                                    Dim expConandID As String = String.Empty

                                    Dim ExpressionField As String = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)

                                    ExpressionField = ExpressionField.Substring(ExpressionField.IndexOf(".") + 1)

                                    Dim ExpressionTable As String = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)

                                    ' Here the table is the text before the first dot, so
                                    ' "[A.B.C]" gives table "A", while the other overload gives
                                    ' "A.B".
                                    ExpressionTable = ExpressionTable.Substring(0, ExpressionTable.IndexOf("."))

                                    ' The full bracket content is kept so Replace can remove the
                                    ' exact token.
                                    Dim tempExpressionField As String = txtexpression.Substring(txtexpression.IndexOf("[") + 1, txtexpression.IndexOf("]") - txtexpression.IndexOf("[") - 1)

                                    'Process ACT Contact tables

                                    Select Case ExpressionTable.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                            Dim objACTGoup_FieldDescriptor_Contacts As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ExpressionField, HostFramework)
                                            If Not objACTGoup_FieldDescriptor_Contacts Is Nothing Then
                                                Dim oContact As Act.Framework.Contacts.Contact = Nothing
                                                Dim oContacts As Act.Framework.Contacts.ContactList = Nothing

                                                oContacts = Me.EntityBindingSource.Current.getcontacts(Nothing)

                                                Select Case oContacts.Count
                                                    Case 0


                                                    Case 1
                                                        oContact = oContacts(0)
                                                        If Not objACTGoup_FieldDescriptor_Contacts.GetValue(oContact) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                expConandID = ToFormulaValue(CStr(objACTGoup_FieldDescriptor_Contacts.GetValue(oContact)))
                                                            Else
                                                                expConandID = StripNonNumeric(CStr(objACTGoup_FieldDescriptor_Contacts.GetValue(oContact)))

                                                            End If
                                                        Else
                                                            Select Case objACTGoup_FieldDescriptor_Contacts.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"

                                                            End Select

                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                                End Select

                                                If expConandID = Nothing Or expConandID = String.Empty Then
                                                    expConandID = "0"
                                                    blnTxtExpressionGood = False

                                                End If

                                            Else
                                                blnTxtExpressionGood = False

                                            End If
                                            txtexpression = txtexpression.Replace("[" & tempExpressionField & "]", expConandID)

                                        ' Companies, groups and opportunities follow the contact
                                        ' rule: the record's only attached item supplies the
                                        ' value; none or several leave it empty, which becomes 0
                                        ' and clears the result.
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                            Dim objACTGoup_FieldDescriptor_Company As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ExpressionField, HostFramework)
                                            If Not objACTGoup_FieldDescriptor_Company Is Nothing Then
                                                Dim oACTObject As Act.Framework.Companies.Company = Nothing
                                                Dim oACTObjectCollection As Act.Framework.Companies.CompanyList = Nothing

                                                oACTObjectCollection = Me.EntityBindingSource.Current.getCompanies(Nothing)

                                                Select Case oACTObjectCollection.Count
                                                    Case 0


                                                    Case 1
                                                        oACTObject = oACTObjectCollection(0)
                                                        If Not objACTGoup_FieldDescriptor_Company.GetValue(oACTObject) Is Nothing Then

                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                expConandID = ToFormulaValue(CStr(objACTGoup_FieldDescriptor_Company.GetValue(oACTObject)))
                                                            Else
                                                                expConandID = StripNonNumeric(CStr(objACTGoup_FieldDescriptor_Company.GetValue(oACTObject)))
                                                            End If
                                                        Else
                                                            Select Case objACTGoup_FieldDescriptor_Company.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"

                                                            End Select

                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple companies attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                                End Select

                                                If expConandID = Nothing Or expConandID = String.Empty Then
                                                    expConandID = "0"
                                                    blnTxtExpressionGood = False

                                                End If

                                            Else
                                                blnTxtExpressionGood = False

                                            End If
                                            txtexpression = txtexpression.Replace("[" & tempExpressionField & "]", expConandID)

                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            Dim objACTGoup_FieldDescriptor_Group As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ExpressionField, HostFramework)
                                            If Not objACTGoup_FieldDescriptor_Group Is Nothing Then
                                                Dim oACTObject As Act.Framework.Groups.Group = Nothing
                                                Dim oACTObjectCollection As Act.Framework.Groups.GroupList = Nothing

                                                oACTObjectCollection = Me.EntityBindingSource.Current.getGroups(Nothing)

                                                Select Case oACTObjectCollection.Count
                                                    Case 0


                                                    Case 1
                                                        oACTObject = oACTObjectCollection(0)
                                                        If Not objACTGoup_FieldDescriptor_Group.GetValue(oACTObject) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                expConandID = ToFormulaValue(CStr(objACTGoup_FieldDescriptor_Group.GetValue(oACTObject)))
                                                            Else
                                                                expConandID = StripNonNumeric(CStr(objACTGoup_FieldDescriptor_Group.GetValue(oACTObject)))

                                                            End If
                                                        Else
                                                            Select Case objACTGoup_FieldDescriptor_Group.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"

                                                            End Select

                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple groups attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                                End Select

                                                If expConandID = Nothing Or expConandID = String.Empty Then
                                                    expConandID = "0"
                                                    blnTxtExpressionGood = False

                                                End If

                                            Else
                                                blnTxtExpressionGood = False

                                            End If
                                            txtexpression = txtexpression.Replace("[" & tempExpressionField & "]", expConandID)

                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_OPPORTUNITY)


                                            ' Opportunity fields use a mutable-entity descriptor,
                                            ' found by any of its names.
                                            Dim objACTGoup_FieldDescriptor_Opportunities As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ExpressionField)
                                            If Not objACTGoup_FieldDescriptor_Opportunities Is Nothing Then
                                                Dim oACTObject As Act.Framework.Opportunities.Opportunity = Nothing
                                                Dim oACTObjectCollection As Act.Framework.Opportunities.OpportunityList = Nothing

                                                oACTObjectCollection = Me.EntityBindingSource.Current.getopportunities(Nothing)

                                                Select Case oACTObjectCollection.Count
                                                    Case 0


                                                    Case 1
                                                        oACTObject = oACTObjectCollection(0)
                                                        If Not objACTGoup_FieldDescriptor_Opportunities.GetValue(oACTObject) Is Nothing Then
                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                expConandID = ToFormulaValue(CStr(objACTGoup_FieldDescriptor_Opportunities.GetValue(oACTObject)))

                                                            Else
                                                                expConandID = StripNonNumeric(CStr(objACTGoup_FieldDescriptor_Opportunities.GetValue(oACTObject)))

                                                            End If
                                                        Else
                                                            Select Case objACTGoup_FieldDescriptor_Opportunities.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"

                                                            End Select

                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple opportunities attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                                End Select

                                                If expConandID = Nothing Or expConandID = String.Empty Then
                                                    expConandID = "0"
                                                    blnTxtExpressionGood = False

                                                End If

                                            Else
                                                blnTxtExpressionGood = False

                                            End If
                                            txtexpression = txtexpression.Replace("[" & tempExpressionField & "]", expConandID)

                                        Case Else
                                            'Assume this a UI entity.
                                            Dim objACTField As Framework.CustomEntities.CustomEntityFieldDescriptor
                                            Dim blnParentEntityManagerField As Boolean = False

                                            objACTField = CustomSubEntity.GetFieldDescriptorByAlias(ExpressionField, EntityManager)
                                            If objACTField Is Nothing Then
                                                ' The lookup in the entity named by the table text
                                                ' after five characters is made whenever this entity
                                                ' has no such alias, and the field is then treated
                                                ' as a parent field. A table name shorter than five
                                                ' characters makes Substring throw, which ends the
                                                ' run in the outer catch.
                                                objACTField = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, ExpressionField, ExpressionTable.Substring(5))
                                                blnParentEntityManagerField = True
                                            End If
                                            If Not objACTField Is Nothing Then
                                                ' The token names the field that was just edited, so
                                                ' its value comes from the control. ACTPropertyName
                                                ' picks which control property is read, with "value"
                                                ' as the default.
                                                If strMathField.ToUpper = objACTField.Alias.ToUpper Then

                                                    'Set default values to avoid events from changing.
                                                    Dim strPropertyName As String = "value"
                                                    If System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTPropertyName") Is Nothing = False Then
                                                        strPropertyName = System.ComponentModel.TypeDescriptor.GetProperties(sender).Item("ACTPropertyName").GetValue(sender)

                                                    End If
                                                    Select Case strPropertyName.ToUpper
                                                        Case "DATEVALUE"
                                                            ' Read through late binding; an empty date gives the
                                                            ' literal text "##".
                                                            expConandID = sender.datevalue.ToString
                                                            If expConandID = String.Empty Then
                                                                expConandID = "##"
                                                            End If
                                                        Case "VALUE"
                                                            If sender.value Is Nothing = False Then
                                                                ' Numbers go in as they are; other text follows the
                                                                ' same strip-or-quote setting used for record
                                                                ' fields.
                                                                If IsNumeric(sender.value) = True Then
                                                                    expConandID = sender.value
                                                                Else
                                                                    If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                        expConandID = ToVBStringLiteral(CStr(sender.text))
                                                                    Else
                                                                        expConandID = StripNonNumeric(CStr(sender.text))

                                                                    End If

                                                                End If

                                                                If expConandID = String.Empty Then
                                                                    expConandID = "0"
                                                                End If

                                                            Else
                                                                expConandID = "0"

                                                            End If
                                                        Case "SelectionStart".ToUpper
                                                            If sender.SelectionStart Is Nothing = False Then
                                                                expConandID = sender.SelectionStart
                                                            Else
                                                                expConandID = "##"
                                                            End If
                                                        Case "ValueInteger".ToUpper
                                                            If sender.ValueInteger Is Nothing = False Then
                                                                expConandID = sender.ValueInteger
                                                            Else
                                                                expConandID = "0"
                                                            End If
                                                        ' Any other property reads the control's text,
                                                        ' quoted when it is not a number, date or Boolean.
                                                        Case Else

                                                            If sender.text Is Nothing = False Then
                                                                expConandID = ToFormulaValue(CStr(sender.text))
                                                            Else
                                                                expConandID = ""

                                                            End If
                                                    End Select

                                                Else


                                                    ' Parent-entity fields need the record's
                                                    ' ParentEntityID value. GetValueFromParent receives
                                                    ' the field, the entity name from the table text,
                                                    ' that ID, the parent item and a new RichTextBox.
                                                    If blnParentEntityManagerField = True Then
                                                        Dim objParentEntity_ACTField As Framework.CustomEntities.CustomEntityFieldDescriptor
                                                        objParentEntity_ACTField = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                                        If Not objParentEntity_ACTField.GetValue(Me.EntityBindingSource.Current()) Is Nothing Then
                                                            Dim objACTDevX As New System.Windows.Forms.RichTextBox

                                                            If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                expConandID = ToFormulaValue(Gallanex.Common.Classes.CustomSubEntity.GetValueFromParent(HostFramework, ExpressionField, ExpressionTable.Substring(5), objParentEntity_ACTField.GetValue(Me.EntityBindingSource.Current()).ToString, ParentEntityItem, objACTDevX))
                                                            Else
                                                                expConandID = StripNonNumeric(Gallanex.Common.Classes.CustomSubEntity.GetValueFromParent(HostFramework, ExpressionField, ExpressionTable.Substring(5), objParentEntity_ACTField.GetValue(Me.EntityBindingSource.Current()).ToString, ParentEntityItem, objACTDevX))

                                                            End If
                                                        Else
                                                            Select Case objACTField.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"

                                                            End Select

                                                        End If

                                                    Else
                                                        If Not objACTField.GetValue(Me.EntityBindingSource.Current()) Is Nothing Then
                                                            ' A DateTime is assigned to the string, so it goes
                                                            ' in as its VB text form.
                                                            If objACTField.GetValue(Me.EntityBindingSource.Current()).GetType().FullName = "System.DateTime" Then

                                                                expConandID = objACTField.GetValue(Me.EntityBindingSource.Current())
                                                                If expConandID Is Nothing Then
                                                                    expConandID = "12:00:00 PM"
                                                                End If
                                                            Else
                                                                If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                                    expConandID = ToFormulaValue(CStr(objACTField.GetValue(Me.EntityBindingSource.Current())))
                                                                Else
                                                                    expConandID = StripNonNumeric(CStr(objACTField.GetValue(Me.EntityBindingSource.Current())))

                                                                End If

                                                            End If

                                                        Else
                                                            Select Case objACTField.ACTFieldType
                                                                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                                                                    expConandID = "12:00:00 PM"

                                                                Case Else
                                                                    expConandID = "0"


                                                            End Select

                                                        End If

                                                    End If

                                                    ' Unlike the other overload, an empty value here
                                                    ' becomes 0 while the expression stays good, so the
                                                    ' result is still written.
                                                    If expConandID = Nothing Or expConandID = String.Empty Then
                                                        expConandID = "0"
                                                    End If

                                                End If


                                            Else
                                                ' Only a field found in neither entity marks the
                                                ' formula not good here.
                                                blnTxtExpressionGood = False

                                            End If

                                            txtexpression = txtexpression.Replace("[" & tempExpressionField & "]", expConandID)

                                    End Select

                                End While


                                Try
                                    Dim objResults As Object = Nothing

                                    objResults = GetMathResults(oDataRow, txtexpression)
                                    If Not objResults Is Nothing Then
                                        blnMathExpressionHad = UpdateMathFieldResults(oDataRow, objResults, blnTxtExpressionGood) Or blnMathExpressionHad

                                    End If
                                Catch ex As Exception
                                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & oDataRow("Formula").ToString & vbCr & vbCr & "Expression:    " & txtexpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Try

                            End If


                        End If

                    End If

                Next
                If blnMathExpressionHad = True Then
                    Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                    blnMathExpressionHad = False
                End If


            End If


        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")

        End Try
    End Sub
    ''' <summary>
    ''' The result field is the bracketed name in ResultField, such as "[TOTAL]" giving TOTAL.
    ''' Infinity and NaN become "0". The result is converted to the field's type and written only
    ''' when it differs from the stored value. A not-good expression or Nothing result writes the
    ''' cleared value instead: Nothing for text and dates, 0 for numbers, False for Booleans. It
    ''' returns False for a missing field, a failed write, or a Calculated or Lookup type, and True
    ''' otherwise, including types that are not listed.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean
        Try
            'get the destination Field object
            Dim ResultField As String = CStr(cRow("ResultField"))

            ' remove braces
            ResultField = ResultField.Substring(ResultField.IndexOf("[") + 1, ResultField.IndexOf("]") - ResultField.IndexOf("[") - 1)

            Dim objACTDestField As Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager)

            If objACTDestField Is Nothing Then
                Return False
            End If

            'Check if string was infinity set equal to zero.

            If objResults.ToString.ToUpper = "Infinity".ToUpper Then
                ' A floating division by zero such as "5/0" evaluates to a value whose text is
                ' Infinity, and 0/0 to NaN; both become "0" before type conversion.
                objResults = "0"
            End If

            If objResults.ToString.ToUpper = "NaN".ToUpper Then
                objResults = "0"
            End If

            'Check ACT field name if it as a date, integer, decimal or text field and set 'resultsField' value
            Select Case objACTDestField.ACTFieldType
                Case Framework.Database.FieldDataType.Text, Framework.Database.FieldDataType.Char, Framework.Database.FieldDataType.Diagram, Framework.Database.FieldDataType.LongText, Framework.Database.FieldDataType.MemoText, Framework.Database.FieldDataType.LargeText, Framework.Database.FieldDataType.MemoLongText, Framework.Database.FieldDataType.NoteText
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim strConvValue As String = Nothing
                            If objResults.GetType().ToString() = "System.String" Then
                                strConvValue = objResults.ToString()
                            Else
                                strConvValue = objResults.ToString()

                            End If

                            ' Writing only on a change leaves the record untouched when the result
                            ' equals the stored value.
                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)
                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), Nothing)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:      " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                Case Framework.Database.FieldDataType.DateTime, CType(11, Framework.Database.FieldDataType), Framework.Database.FieldDataType.Time, Framework.Database.FieldDataType.Date
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then

                            Dim strConvValue As DateTime = Nothing

                            If objResults.GetType().ToString() = "System.String" Then
                                ' Strings are parsed with Convert.ToDateTime under the current
                                ' culture.
                                strConvValue = Convert.ToDateTime(objResults.ToString())
                            ElseIf objResults.GetType().ToString() = "System.DateTime" Then
                                strConvValue = DirectCast(objResults, DateTime)
                            Else
                                strConvValue = Convert.ToDateTime(objResults.ToString())
                            End If

                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)
                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), Nothing)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:      " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Double fields receive a Decimal. After writing, the value is read back, and the
                ' user is told when it still differs.
                Case Framework.Database.FieldDataType.Double

                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim strConvValue As Decimal = Nothing
                            If objResults.GetType().ToString() = "System.String" Then
                                strConvValue = Convert.ToDecimal(objResults.ToString())
                            ElseIf objResults.GetType().ToString() = "System.Decimal" Then
                                strConvValue = DirectCast(objResults, Decimal)
                            Else
                                strConvValue = Convert.ToDecimal(objResults.ToString())
                            End If
                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)

                                If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                    MessageBox.Show("Value was not updated in field: " & objACTDestField.DisplayName, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), 0D)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:      " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      Value.ToDecimal = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Framework.Database.FieldDataType.Decimal
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim strConvValue As Decimal = Nothing
                            If objResults.GetType().ToString() = "System.String" Then
                                strConvValue = Convert.ToDecimal(objResults.ToString())
                            ElseIf objResults.GetType().ToString() = "System.Decimal" Then
                                strConvValue = DirectCast(objResults, Decimal)
                            Else
                                strConvValue = Convert.ToDecimal(objResults.ToString())
                            End If
                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)

                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), 0D)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:      " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      objResults.ToDecimal = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Framework.Database.FieldDataType.Integer
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim strConvValue As Integer = 0
                            If objResults.GetType().ToString() = "System.String" Then
                                ' Strings go through Decimal and Math.Round, which rounds halves
                                ' to even: "2.5" gives 2 and "3.5" gives 4.
                                strConvValue = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults.ToString())).ToString())
                            ElseIf objResults.GetType().ToString() = "System.Integer" Then
                                ' A boxed Integer reports its type name as System.Int32, so it
                                ' takes the last branch, which converts it the same way.
                                strConvValue = DirectCast(objResults, Integer)
                            Else
                                'Check if number as decimal
                                If objResults.ToString.IndexOf(".") <> -1 Then
                                    ' Other numbers keep only the text before the dot, so 7.9
                                    ' becomes 7 rather than 8.
                                    strConvValue = objResults.ToString().Substring(0, objResults.ToString().IndexOf("."))
                                Else
                                    strConvValue = Convert.ToInt32(objResults.ToString())
                                End If
                            End If
                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)
                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), 0)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:       " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      Value.ToInt32 = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End Try

                Case Framework.Database.FieldDataType.Boolean
                    Try
                        If isTxtExpressionGood And objResults <> Nothing Then
                            Dim strConvValue As Boolean = False
                            If objResults.GetType().ToString() = "System.String" Then
                                ' Convert.ToBoolean accepts "True" and "False" in any letter case;
                                ' other text throws and is reported below.
                                strConvValue = Convert.ToBoolean(objResults.ToString())
                            ElseIf objResults.GetType().ToString() = "System.Boolean" Then
                                strConvValue = DirectCast(objResults, Boolean)
                            Else
                                strConvValue = Convert.ToBoolean(objResults.ToString())
                            End If
                            If objACTDestField.GetValue(Me.EntityBindingSource.Current()) <> strConvValue Then
                                objACTDestField.SetValue(Me.EntityBindingSource.Current(), strConvValue)
                            End If
                        Else
                            objACTDestField.SetValue(Me.EntityBindingSource.Current(), False)

                        End If
                    Catch ex As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." & vbCr & vbCr & "ACT Field Alias:     " & IIf(objACTDestField.Alias <> Nothing, objACTDestField.Alias, objACTDestField.ColumnName) & vbCr & "ACT Field Type:       " & objACTDestField.ACTFieldType.ToString & vbCr & "SQL Field Name:      " & objACTDestField.Name & vbCr & vbCr & "SetValue Type :      Value.ToBoolean = " & objResults.GetType().ToString(), "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try
                ' Calculated fields are refused with a message; Lookup fields are skipped
                ' silently. Both return False so the display is not refreshed for them.
                Case Framework.Database.FieldDataType.Calculated
                    MessageBox.Show("Error in formula." & vbCr & vbCr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return False
                Case Framework.Database.FieldDataType.Lookup

                    Return False
            End Select
        Catch ex3 As Exception
            LogError.Write(ex3, "UpdateMathFieldResults")

        End Try
        ' Reached after any listed conversion succeeds, after a type with no case, and after an
        ' unexpected error has been logged.
        Return True
    End Function

    ''' <summary>
    ''' A field's text as a formula takes it: empty text, numbers, dates and yes/no values stay as
    ''' they are, any other text becomes a VB string literal, so it is never compiled as code.
    ''' </summary>
    Private Shared Function ToFormulaValue(ByVal value As String) As String
        ' For example, 12.5 and True stay as they are, while ABC becomes "ABC" with quotes, so the
        ' compiler sees a string and not a name.
        If String.IsNullOrEmpty(value) OrElse IsNumeric(value) OrElse IsDate(value) OrElse Boolean.TryParse(value, Nothing) Then Return value
        Return ToVBStringLiteral(value)
    End Function

    ''' <summary>
    ''' Builds a VB string literal. VB also treats the typographic double quotes as quote marks, so
    ''' each of them is doubled like a plain one. A literal cannot span lines, so each
    ''' line-terminator character is spliced in as a ChrW call: x, a line feed and y become "x"
    ''' &amp; ChrW(10) &amp; "y".
    ''' </summary>
    Private Shared Function ToVBStringLiteral(ByVal value As String) As String
        If value Is Nothing Then value = String.Empty
        Dim sb As New System.Text.StringBuilder("""")
        For Each ch As Char In value
            If ch = """"c OrElse ch = ChrW(&H201C) OrElse ch = ChrW(&H201D) Then
                sb.Append(ch).Append(ch)
            ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf OrElse ch = ChrW(&H85) OrElse ch = ChrW(&H2028) OrElse ch = ChrW(&H2029) Then
                sb.Append(""" & ChrW(").Append(AscW(ch).ToString(System.Globalization.CultureInfo.InvariantCulture)).Append(") & """)
            Else
                sb.Append(ch)
            End If
        Next
        sb.Append("""")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Compiles and runs the substituted text as VB through the dynamic compiler, passing the form
    ''' and the current record. Any failure, including a compiler that was never created, is logged
    ''' and shown with the row's Name, and Nothing is returned, so the callers skip the result
    ''' update.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As DataRow, ByVal txtexpression As String) As Object
        Try
            Dim objResults As Object = Nothing
            objResults = Compiler.CompileAndRunCode("VB", txtexpression, Me.FindForm, EntityBindingSource.Current)


            Return objResults

        Catch ex As Exception
            LogError.Write(ex, "GetMathResults")

            Try
                MessageBox.Show("Error in formula: " & cRow("Name") & vbCr & vbCr & ex.Message & vbCr & txtexpression & vbCr & vbCr & "Please click on the 'TEST' button when designing the formula.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Catch ex2 As Exception

            End Try

        End Try
        Return Nothing

    End Function


End Class
