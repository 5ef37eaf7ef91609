' Hosts a task-list view inside a form and keeps it pointed at whichever row is current in a bound
' list, filtered by activity status. Setting HostApplication and HostFramework creates the
' embedded view and applies the stored caption and toolbar visibility settings. After that,
' EntityBindingSource and EntityManager drive RefreshUI, which also runs on every repaint.
' Addhandlers subscribes to the binding source, the edit form's shared open and close events, a
' window hook shared and counted across instances, and the framework's activity events;
' Removehandlers detaches the same set. Activity events write a billing increment into extended
' activity data, link new activities to the current row and recompute that row's totals; the
' increment is typed into a box injected into the scheduling dialog.
Imports Gallanex.UI.Designer.v5
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.UI.Toolkit
Imports System.ComponentModel
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Security

Imports Act.Framework.CustomEntities
Imports Gallanex.UI.Toolkit.HookForms
Imports Gallanex.Common.Views

Namespace CustomControls
    '''<summary>
    ''' Display attached activites. This control will list individual activities attached
    ''' to the selected item in a data list.
    '''</summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Localizable(True)> _
    <Category("Custom")> _
    <ToolboxBitmap(GetType(DataGridView))> _
    <System.ComponentModel.Description("ACT! Table ")> _
    Public Class AttachedToActivity

        ''' <summary>
        ''' The embedded task-list view. It stays Nothing until both hosts are set or, in the
        ''' designer, until the first paint or status change. Every toolbar setter checks it before
        ''' touching it. RefreshUI and the totals routine use it directly, and any exception they
        ''' raise is caught and logged.
        ''' </summary>
        Friend UsrViewTaskList As UsrViewTaskList = Nothing
        ' Automation - Hook Into The MessageBus - For Clearing Fields
        Friend Shared ACTHooks As New LocalACTHook
        ' Number of instances currently using the shared hook, and whether this instance is one.
        Private Shared ACTHooksUsers As Integer = 0
        ''' <summary>
        ''' True while this instance is counted in ACTHooksUsers. It stops repeated Addhandlers or
        ''' Removehandlers calls from counting the same instance twice. Because of it, the hook is
        ''' installed for the first user and uninstalled after the last one leaves.
        ''' </summary>
        Private _ACTHooksInUse As Boolean = False
        '' Item to add
        Private _BillIncements As Decimal
        ''' <summary>
        ''' Status filter chosen in the property grid. RefreshUI maps the three known strings to a
        ''' view mode. Any other string leaves the view's current mode unchanged.
        ''' </summary>
        Private _ACTActivityStatus As String = "All Activities"

        ''' <summary>
        ''' The type converter supplies the list of choices. In the designer, the setter also builds
        ''' the preview view, so a view appears as soon as a status is picked.
        ''' </summary>
        <TypeConverter(GetType(ActivityStatus)), _
            Browsable(True), _
            System.ComponentModel.Description("" & _
            "Display activities by completed status."), _
            Category("Custom")> _
        Public Overloads Property ACTUsersColumns() As String
            Get
                Return _ACTActivityStatus
            End Get
            Set(ByVal value As String)
                _ACTActivityStatus = value

                ' Outside the designer, AddUsrViewTaskList creates the view once the hosts are
                ' set, so only design mode builds it here.
                If Me.DesignMode = True Then
                    AddDesignerComponent()
                End If

            End Set
        End Property
        ''' <summary>
        ''' Whether the entity edit form that hosts this control counts as open. The close handler
        ''' clears it and the open handler sets it again. As a result, RefreshUI and Addhandlers run
        ''' once per reopen and not on every open event raised.
        ''' </summary>
        Private FormOpen As Boolean = True

        ' Define the EntityManagers
        ' Custom table access
        Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Managers for the extended activity table and the relation table. The properties below
        ''' fetch them on first use and then reuse them for the life of the control.
        ''' </summary>
        Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)


        ''' <summary>
        ''' Returns the cached manager and fetches it from HostFramework only on the first read. The
        ''' cache is not reset when HostFramework changes, so the framework in place at the first
        ''' read keeps serving all later calls.
        ''' </summary>
        Private ReadOnly Property EntityManagerExtended()
            Get
                If _EntityManagerExtended Is Nothing Then
                    _EntityManagerExtended = CustomSubEntity.GetEntityManager(Of CustomSubEntityGallanex)(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                End If
                Return _EntityManagerExtended
            End Get
        End Property

        ''' <summary>
        ''' Same lazy fetch as EntityManagerExtended, here for the relation table. Both are passed
        ''' together to every extended-field write and totals update.
        ''' </summary>
        Private ReadOnly Property EntityManagerRelation()
            Get
                If _EntityManagerRelation Is Nothing Then
                    _EntityManagerRelation = CustomSubEntity.GetEntityManager(Of CustomSubEntityGallanex)(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
                End If

                Return _EntityManagerRelation
            End Get
        End Property


        ''' <summary>
        ''' Unit passed to the totals routine on each recompute. Its default of zero is Minutes.
        ''' </summary>
        Private _CalculateIncrements As CalcIncrements
        ''' <summary>
        ''' Reads always return True and writes are ignored. Totals are recomputed on activity
        ''' events whatever this property holds.
        ''' </summary>
        <System.Obsolete("Please go to the tools menu and select IMPACT then go to the 'Activity' tab to set the calculated fields."), _
        Browsable(True), _
        Category("Custom"), _
        DefaultValue(False)> _
        Public Property CalculateTotals() As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
                ' Do Nothing
            End Set
        End Property
        <System.ComponentModel.DefaultValue(0), _
         Browsable(True), _
         System.ComponentModel.Category("Custom"), _
         Description("Calculate the attached activity totals.")> _
        Public Property CalculateIncrements() As CalcIncrements
            Get
                Return _CalculateIncrements
            End Get
            Set(ByVal value As CalcIncrements)
                _CalculateIncrements = value
            End Set
        End Property
        ''' <summary>
        ''' Caption for the schedule button. An empty string keeps the view's own caption. Non-empty
        ''' text goes to both the toolbar and the command bar, both here and again when the view is
        ''' created.
        ''' </summary>
        Private _NewButtonText As String = String.Empty
        <Category("Custom"), _
        Browsable(True), _
        System.ComponentModel.Description("Enter the text to display on the NEW button.")> _
        Public Property NewButtonText() As String
            Get
                Return _NewButtonText
            End Get
            Set(ByVal value As String)

                _NewButtonText = value
                If value <> String.Empty Then
                    If UsrViewTaskList IsNot Nothing Then
                        UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)
                        UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                    End If
                End If

            End Set
        End Property
        ''' <summary>
        ''' Each Show...Button property follows one pattern. The flag is stored, and if the view
        ''' already exists, the toolbar item with that key is shown or hidden at once. Flags set
        ''' before the view exists are applied by AddUsrViewTaskList when it creates the view. The
        ''' field initializer and the DefaultValue attribute must agree, because the designer writes
        ''' a value out only when it differs from that default.
        ''' </summary>
        Private _ShowNewButton As Boolean = True
        <System.ComponentModel.Description("Show/Hide the [New] buttons"), _
        System.ComponentModel.Category("Custom"), _
        Browsable(True), _
        DefaultValue(True)> _
        Public Property ShowNewButton() As Boolean
            Get
                Return _ShowNewButton
            End Get
            Set(ByVal value As Boolean)
                _ShowNewButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("ACT_Schedule", value)
                End If
            End Set
        End Property
        Private _ShowEditButton As Boolean = True
        <Category("Custom"), _
        Browsable(True), _
        DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Edit] buttons")> _
        Public Property ShowEditButton() As Boolean
            Get
                Return _ShowEditButton
            End Get
            Set(ByVal value As Boolean)
                _ShowEditButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuEdit", value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The Clear button is the toolbar item keyed mnuClose.
        ''' </summary>
        Private _ShowClearButton As Boolean = True
        <DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Clear] buttons"), _
         System.ComponentModel.Category("Custom"), _
         Browsable(True)> _
        Public Property ShowClearButton() As Boolean
            Get
                Return _ShowClearButton
            End Get
            Set(ByVal value As Boolean)
                _ShowClearButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuClose", value)
                End If
            End Set
        End Property
        Private _ShowDeleteButton As Boolean = True
        <Category("Custom"), _
        DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Delete] buttons"), _
         Browsable(True)> _
        Public Property ShowDeleteButton() As Boolean
            Get
                Return _ShowDeleteButton
            End Get
            Set(ByVal value As Boolean)
                _ShowDeleteButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuDelete", value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Unlike most buttons here, Color starts hidden, and its initializer and
        ''' DefaultValue(False) match.
        ''' </summary>
        Private _ShowColorButton As Boolean = False

        <Category("Custom"), _
        DefaultValue(False), _
        System.ComponentModel.Description("Show/Hide the [Color] buttons"), _
         Browsable(True)> _
        Public Property ShowColorButton() As Boolean
            Get
                Return _ShowColorButton
            End Get
            Set(ByVal value As Boolean)
                _ShowColorButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuColor", value)
                End If
            End Set
        End Property
        Private _ShowMapitButton As Boolean = True

        <Browsable(True), _
        Category("Custom"), _
        DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Map It] buttons")> _
        Public Property ShowMapitButton() As Boolean
            Get
                Return _ShowMapitButton
            End Get
            Set(ByVal value As Boolean)
                _ShowMapitButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuMapIt", value)
                End If

            End Set
        End Property
        Private _ShowDocumentsButton As Boolean = True
        <System.ComponentModel.Description("Show/Hide the [Document] buttons"), _
        DefaultValue(True), _
        Category("Custom"), _
        Browsable(True)> _
        Public Property ShowDocumentsButton() As Boolean
            Get
                Return _ShowDocumentsButton
            End Get
            Set(ByVal value As Boolean)
                _ShowDocumentsButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuDocuments", value)
                End If

            End Set
        End Property
        Private _ShowQueryButton As Boolean = True
        <DefaultValue(True), _
         Category("Custom"), _
         System.ComponentModel.Description("Show/Hide the [Query] buttons"), _
         Browsable(True)> _
        Public Property ShowQueryButton() As Boolean
            Get
                Return _ShowQueryButton
            End Get
            Set(ByVal value As Boolean)
                _ShowQueryButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuQuery", value)
                End If
            End Set
        End Property
        Private _ShowColumnsButton As Boolean = True
        <Browsable(True), _
        System.ComponentModel.DefaultValue(True), _
        Category("Custom"), _
        Description("Show/Hide the [COlumn] buttons")> _
        Public Property ShowColumnsButton() As Boolean
            Get
                Return _ShowColumnsButton
            End Get
            Set(ByVal value As Boolean)
                _ShowColumnsButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuColumns", value)
                End If
            End Set
        End Property
        Private _ShowSortButton As Boolean = True
        <DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Sort] buttons"), _
         Category("Custom"), _
         Browsable(True)> _
        Public Property ShowSortButton() As Boolean
            Get
                Return _ShowSortButton
            End Get
            Set(ByVal value As Boolean)
                _ShowSortButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("SORT", value)
                End If

            End Set
        End Property
        Private _ShowGroupByButton As Boolean = True
        <DefaultValue(True), _
         Category("Custom"), _
         System.ComponentModel.Description("Show/Hide the [Group by] buttons"), _
         Browsable(True)> _
        Public Property ShowGroupByButton() As Boolean
            Get
                Return _ShowGroupByButton
            End Get
            Set(ByVal value As Boolean)
                _ShowGroupByButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("GROUPBY", value)
                End If

            End Set
        End Property
        Private _ShowRefreshButton As Boolean = True
        <System.ComponentModel.Description("Show/Hide the [Refresh] buttons"), _
        DefaultValue(True), _
        Category("Custom"), _
        Browsable(True)> _
        Public Property ShowRefreshButton() As Boolean
            Get
                Return _ShowRefreshButton
            End Get
            Set(ByVal value As Boolean)
                _ShowRefreshButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("REFRESHTASKS", value)
                End If

            End Set
        End Property

        Private _ShowExportButton As Boolean = True
        <DefaultValue(True), _
         System.ComponentModel.Description("Show/Hide the [Export] buttons"), _
         Browsable(True), _
         Category("Custom")> _
        Public Property ShowExportButton() As Boolean
            Get
                Return _ShowExportButton
            End Get
            Set(ByVal value As Boolean)
                _ShowExportButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("EXPORT2EXCEL", value)
                End If

            End Set
        End Property
        Private _ShowOptionsButton As Boolean = True
        <Browsable(True), _
        DefaultValue(True), _
        System.ComponentModel.Description("Show/Hide the [New] buttons"), _
        Category("Custom")> _
        Public Property ShowOptionsButton() As Boolean
            Get
                Return _ShowOptionsButton
            End Get
            Set(ByVal value As Boolean)
                _ShowOptionsButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuOptions", value)
                End If
            End Set
        End Property
        Private _ShowPrintButton As Boolean = True
        <System.ComponentModel.Description("Show/Hide the [New] buttons"), _
        Browsable(True), _
        DefaultValue(True), _
        Category("Custom")> _
        Public Property ShowPrintButton() As Boolean
            Get
                Return _ShowPrintButton
            End Get
            Set(ByVal value As Boolean)
                _ShowPrintButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("PRINT", value)
                End If

            End Set
        End Property
        ''' <summary>
        ''' Help also starts hidden, matching its DefaultValue(False), so the designer records it
        ''' only when it is turned on.
        ''' </summary>
        Private _ShowHelpButton As Boolean = False
        <Category("Custom"), _
        Browsable(True), _
        DefaultValue(False), _
        System.ComponentModel.Description("Show/Hide the [New] buttons")> _
        Public Property ShowHelpButton() As Boolean
            Get
                Return _ShowHelpButton
            End Get
            Set(ByVal value As Boolean)
                _ShowHelpButton = value
                If UsrViewTaskList Is Nothing = False Then
                    UsrViewTaskList.SetToolbarItem("mnuHelp", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gives the control a starting size and keeps it out of the tab order. It then ties
        ''' removal of the shared Open subscription to disposal.
        ''' </summary>
        Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Try
                ' A failure while setting size or tab settings is logged, so construction still
                ' completes.
                Size = New System.Drawing.Size((600), (300))
                Me.TabIndex = 999
                Me.TabStop = False
            Catch ex As Exception
                LogError.Write(ex, "AttachedToActivity:New")
            End Try
            ' The shared Open handler, added back at each close, is let go with the control.
            AddHandler Me.Disposed, Sub() RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

        End Sub

        ''' <summary>
        ''' UI Paint on screen
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub me_Paint() Handles Me.Paint

            ' Runs on every repaint. In the designer it only makes sure the preview view exists.
            ' At run time it calls RefreshUI, so anything that repaints the control also retargets
            ' and reloads the list.
            If Me.DesignMode() = True Then
                AddDesignerComponent()
            Else
                RefreshUI(Nothing)
            End If

        End Sub

        ''' <summary>
        ''' Add component to view
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub AddDesignerComponent()

            ' Builds the view once, guarded by the Nothing check. Unlike AddUsrViewTaskList, it
            ' does not wait for the hosts to be set. It also turns the toolbar off and applies
            ' only the button caption, not the visibility flags.
            Try
                ' Has this all ready happened?
                If UsrViewTaskList Is Nothing Then
                    ' Add Components
                    UsrViewTaskList = New UsrViewTaskList(HostApplication, HostFramework, EntityViewMode.ViewContinuous, EntityTabMode.NOTABS, "\" & Me.Name & "\")
                    If NewButtonText <> String.Empty Then
                        UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)
                        UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                    End If
                    '' Dock it in the panel
                    UsrViewTaskList.Dock = DockStyle.Fill
                    UsrViewTaskList.SetToolbarEnabled(False)
                    ' Fill docking plus BringToFront makes the view cover the whole surface of the
                    ' control.
                    Me.Controls.Add(UsrViewTaskList)
                    UsrViewTaskList.Visible = True
                    UsrViewTaskList.BringToFront()
                    UsrViewTaskList.Focus()
                End If
            Catch ex As Exception
                LogError.Write(ex, "")
            End Try

        End Sub

#Region "UI Closing / Opening"
        ''' <summary>
        ''' Every entity edit form raises this through a shared event when it closes. The handler
        ''' acts only when this control sits on such a form.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexClose(ByVal sender As Object, ByVal e As EventArgs)

            ' Make sure this control is on the entity open
            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                ' The handlers are removed and FormOpen cleared only when the closing form edits
                ' the same entity as this control. The comparison ignores case.
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName().ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    ' Removehandlers detaches Open along with everything else, so Open must be
                    ' added afterwards. That leaves Open as the one live subscription while the
                    ' form is closed.
                    Removehandlers()
                    AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                    FormOpen = False
                End If
            End If

        End Sub
        ''' <summary>
        ''' Counterpart of the close handler, with the same form check and case-blind entity-name
        ''' check. The FormOpen flag makes it act once per close. It refreshes the view for the
        ''' current row, then reattaches every handler through Addhandlers. Addhandlers starts by
        ''' detaching, so nothing is subscribed twice.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As EventArgs)

            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName().ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    If FormOpen = False Then
                        FormOpen = True
                        RefreshUI(Nothing)
                        Addhandlers()
                    End If
                End If
            End If


        End Sub
#End Region

        ' Set the UI after data changes
        Private Sub RefreshUI(ByVal sender As Object)

            Try
                ' When the control is not on an entity edit form, it looks for the edit user
                ' control on the parent form. While that control's split container is in
                ' command-bar mode, the refresh is skipped entirely.
                If (TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex) = False Then
                    Dim usrSubEntityItemEditGallanex As usrSubEntityItemEditGallanex = CType(ACTAPPFunctions.FindControlByName("usrSubEntityItemEditGallanex", Me.ParentForm), usrSubEntityItemEditGallanex)
                    If usrSubEntityItemEditGallanex IsNot Nothing Then
                        If usrSubEntityItemEditGallanex.SplitContainerViewMode = SplitterMode.SplitCommandBar = True Then
                            Exit Sub
                        End If
                    End If
                End If


                ' There is nothing to show without a bound list and a current row. These two early
                ' exits are what make paints before data binding do nothing.
                If EntityBindingSource Is Nothing = True Then
                    Exit Sub
                End If

                If EntityBindingSource.Current Is Nothing = True Then
                    Exit Sub
                End If
                ' The user has been logged off
                If Me.Enabled = True Then


                    ' If the extended activity tables are missing, the user is asked to enable
                    ' tracking. Yes builds preferences from the Documents folder and the workgroup
                    ' path, runs the install overload and then continues with the refresh. A
                    ' failed install is logged, reported to the user and ends the refresh. No
                    ' disables the control, and every later refresh then exits at the Enabled
                    ' check, so the question is not asked again.
                    If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) = False Then
                        ' Yes - Open the prefrences then enable
                        If System.Windows.Forms.MessageBox.Show("Could not list activities because activity tracking is not enabled." & ControlChars.Cr & ControlChars.Cr & "Enable activity tracking now?", "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                            Try
                                Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                                CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, _
                                                              Nothing, _
                                                              cPreferences_Impact, _
                                                              Nothing, _
                                                              False, _
                                                             False)

                            Catch ex As Exception
                                LogError.Write(ex, "ExtendedCustomTablesInstalled")
                                System.Windows.Forms.MessageBox.Show("Activity tracking could not be enabled.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End Try
                        Else
                            Me.Enabled = False
                            Exit Sub
                        End If
                    End If
                Else
                    ' A disabled control never refreshes, whether it was turned off above or by
                    ' the host.
                    Exit Sub
                End If

                ' The manager supplies the parent entity name, so the view cannot be targeted
                ' without it.
                If EntityManager Is Nothing Then
                    ' Do Nothing
                    Exit Sub
                End If

                ' Refresh
                UsrViewTaskList.ParentEntityID = CType(EntityBindingSource.Current, Object).ID
                ' Together with the ID of the current row set just above, the entity name tells
                ' the view whose attached activities to list. Both must be set before the reload
                ' below.
                UsrViewTaskList.ParentEntityName = EntityManager.ManagedEntity.Name
                ' Maps the status string to a mode. For example, "Open Activities" gives
                ' ACTIVITY_OPEN. A string that matches none of the three cases leaves the mode the
                ' view already had.
                Select Case ACTUsersColumns
                    Case "All Activities"
                        UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.ACTIVITY_ALL
                    Case "Open Activities"
                        UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.ACTIVITY_OPEN
                    Case "Cleared Activities with History"
                        UsrViewTaskList.ActivityStatusMode = ActivityStatusMode.ACTIVITY_CLEARED
                End Select

                ' Reloads only the list. An exception from any step above is logged instead of
                ' being raised to the paint or event caller.
                UsrViewTaskList.RefreshTaskListOnly()

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI")
            End Try

        End Sub
        ''' <summary>
        ''' Handler for CurrentItemChanged on the binding source, so moving to another row retargets
        ''' the list.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        Private _HostApplication As Act.UI.ActApplication
        '''<summary>
        ''' Required for executing code in non-addin sections of ACTCE.
        '''</summary>
        ''' 
        <Browsable(False)> _
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                ' Setting either host tries to build the view. The view is created only once both
                ' hosts are set, so the order of assignment does not matter.
                _HostApplication = value
                ' Update
                AddUsrViewTaskList()
            End Set
        End Property

        Private _HostFramework As Act.Framework.ActFramework
        '''<summary>
        ''' Required for executing fraework level code in ACT! Modules.
        '''</summary>
        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
                ' Make sure when the custom entity manager is being set to nothing that all ready has happened.
                If value Is Nothing And (_EntityBindingSource Is Nothing = False) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                ' Update
                AddUsrViewTaskList()
            End Set
        End Property

        ''' <summary>
        ''' Creates and docks the run-time view, but only when both hosts are set and no view exists
        ''' yet. The view is given the control's name wrapped in backslashes. Later calls do
        ''' nothing, so reassigning a host does not replace the view.
        ''' </summary>
        Private Sub AddUsrViewTaskList()
            '' Add components
            Try
                If HostApplication Is Nothing = False And HostFramework Is Nothing = False Then
                    If UsrViewTaskList Is Nothing = True Then
                        UsrViewTaskList = New UsrViewTaskList(HostApplication, HostFramework, EntityViewMode.ViewContinuous, EntityTabMode.NOTABS, "\" & Me.Name & "\")
                        ' Caption first, then one SetToolbarItem call per Show property, replaying
                        ' the stored flags onto the new view. This is how values set before the
                        ' hosts were assigned take effect.
                        If NewButtonText <> String.Empty Then
                            UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)
                            UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                        End If
                        ' How to configure the task view.

                        UsrViewTaskList.SetToolbarItem("ACT_Schedule", ShowNewButton)
                        UsrViewTaskList.SetToolbarItem("mnuEdit", ShowEditButton)
                        UsrViewTaskList.SetToolbarItem("mnuClose", ShowClearButton)
                        UsrViewTaskList.SetToolbarItem("mnuDelete", ShowDeleteButton)
                        UsrViewTaskList.SetToolbarItem("mnuColor", ShowColorButton)
                        UsrViewTaskList.SetToolbarItem("mnuMapIt", ShowMapitButton)
                        UsrViewTaskList.SetToolbarItem("mnuDocuments", ShowDocumentsButton)
                        UsrViewTaskList.SetToolbarItem("mnuQuery", ShowQueryButton)
                        UsrViewTaskList.SetToolbarItem("mnuColumns", ShowColumnsButton)
                        UsrViewTaskList.SetToolbarItem("SORT", ShowSortButton)
                        UsrViewTaskList.SetToolbarItem("GROUPBY", ShowGroupByButton)
                        UsrViewTaskList.SetToolbarItem("REFRESHTASKS", ShowRefreshButton)
                        UsrViewTaskList.SetToolbarItem("EXPORT2EXCEL", ShowExportButton)
                        UsrViewTaskList.SetToolbarItem("mnuOptions", ShowOptionsButton)
                        UsrViewTaskList.SetToolbarItem("Print", ShowPrintButton)
                        UsrViewTaskList.SetToolbarItem("mnuHelp", ShowHelpButton)


                        '' Dock it in the panel
                        UsrViewTaskList.Dock = DockStyle.Fill
                        Me.Controls.Add(UsrViewTaskList)
                        UsrViewTaskList.Visible = True
                        UsrViewTaskList.BringToFront()
                        UsrViewTaskList.Focus()
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "AddUsrViewTaskList")
            End Try
        End Sub

        Private mEntityName As String = String.Empty
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity)), _
         Browsable(True), _
         Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return mEntityName
            End Get
            Set(ByVal Value As String)
                mEntityName = Value

            End Set
        End Property
        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Manager of the parent entity whose rows this control follows. The name of its
        ''' ManagedEntity keys the list, is compared against edit forms ignoring case, and is
        ''' upper-cased when activities are linked. Assigning a non-Nothing manager refreshes the
        ''' list at once.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' Binding Source
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Bound list whose current row is the parent record. Assigning it detaches every handler
        ''' first if an old source was set, then attaches the full set through Addhandlers for a new
        ''' one. The framework activity subscriptions therefore follow this assignment as well.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                If _EntityBindingSource Is Nothing = False Then Removehandlers()
                _EntityBindingSource = value
                If value Is Nothing = False Then
                    ' Add handles.
                    Addhandlers()
                ElseIf _EntityBindingSource Is Nothing = False Then
                    ' Remove Handles
                    Removehandlers()
                End If

            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property
        Private _EntityIcon As Drawing.Icon
        <Browsable(False)> _
        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Drawing.Bitmap
        <Browsable(False)> _
        Public Property EntityBitMap() As Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        ''' <summary>
        ''' Raised by the framework after an activity is created. It reloads the stored activity by
        ''' ID with the LAST instance restriction, writes the extended fields, links the activity to
        ''' the current parent row, and recomputes totals. If the activity cannot be found, nothing
        ''' is written. Any failure, including a missing current row, is logged.
        ''' </summary>
        Private Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)


            Try
                If HostFramework Is Nothing = True Then
                    Exit Sub
                End If

                Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                Dim bActivity As Act.Framework.Activities.Activity = Nothing
                bActivity = Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.LAST, True)

                If bActivity Is Nothing = False Then
                    UpdateActivityExtendedFields(HostApplication, _
                                        HostFramework, _
                                        Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Edit, _
                                        bActivity)


                    ' The link uses the ID of the current row and the upper-cased entity name. An
                    ' activity created while this control is live is therefore attached to
                    ' whatever record is current at that moment.
                    CustomSubEntityRelations.setActivityAttachedToProject(HostFramework, _
                                                                EntityDataMode.Edit, _
                                                                bActivity, _
                                                                EntityBindingSource.Current.ID, _
                                                                EntityManager.ManagedEntity.Name.ToUpper)

                    '' Update Totals.
                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)

                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:CreateActivityComplete")
            End Try

        End Sub
        ''' <summary>
        ''' The framework's update event goes straight to UpdateActivityComplete.
        ''' </summary>
        Private Sub ACTAPP_UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)

            UpdateActivityComplete(cActivity)

        End Sub
        ''' <summary>
        ''' Rewrites the extended fields from the pending increment, then recomputes totals. Nothing
        ''' is done without a framework. The clear and unclear handlers repeat the same two steps.
        ''' </summary>
        Private Sub UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)
            Try
                If HostFramework Is Nothing = True Then
                    Exit Sub
                End If

                ' Define the EntityManagers
                Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                UpdateActivityExtendedFields(HostApplication, _
                                                       HostFramework, _
                                                       Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Edit, _
                                                       cActivity)

                UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)

            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_UpdateActivityComplete")
            End Try

        End Sub
        ''' <summary>
        ''' A deleted activity has nothing left to write to, so this handler only recomputes totals.
        ''' </summary>
        Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As System.DateTime, ByVal endTime As System.DateTime, ByVal isRecurring As Boolean)

            Try
                '' Update Totals.
                UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)

            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_DeleteActivityComplete")
            End Try

        End Sub
        ''' <summary>
        ''' Clearing an activity rewrites its extended fields and then recomputes totals, but only
        ''' while a framework is set.
        ''' </summary>
        Private Sub ACTAPP_ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)
            ' Add the extended info
            Try
                If HostFramework Is Nothing = False Then
                    ' Define the EntityManagers
                    Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                    UpdateActivityExtendedFields(HostApplication, _
                                                           HostFramework, _
                                                           Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Edit, _
                                                           Activity)
                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)

                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityCleared")
            End Try

        End Sub
        ''' <summary>
        ''' Same two steps as the cleared handler, run when an activity is marked not cleared.
        ''' </summary>
        Private Sub ACTAPP_ActivityUnCleared(ByVal Activity As Act.Framework.Activities.IActivity)
            ' Add the extended info
            Try
                If HostFramework Is Nothing = False Then
                    ' Define the EntityManagers
                    Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                    UpdateActivityExtendedFields(HostApplication, _
                                                           HostFramework, _
                                                           Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.Edit, _
                                                           Activity)

                    '' Update Totals.
                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)

                End If

            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityUnCleared")
            End Try
        End Sub
        ''' <summary>
        ''' Each inserted activity goes through the single-create path. A batch of five activities
        ''' therefore writes five links and recomputes totals five times.
        ''' </summary>
        Private Sub ACTAPP_BatchActivityInsertComplete(ByVal activities() As Act.Framework.Activities.IActivity)
            For Each lActivity As IActivity In activities
                ACTAPP_CreateActivityComplete(lActivity)
            Next

        End Sub
        ''' <summary>
        ''' Batch reschedule and batch delete only refresh the list; neither recomputes totals.
        ''' </summary>
        Private Sub ACTAPP_BatchRescheduleComplete(ByVal instanceKeys() As System.Guid)
            Try
                '' Update Totals.
                RefreshUI(Me)
            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchRescheduleComplete")
            End Try

        End Sub
        Private Sub ACTAPP_BatchActivityDeleteComplete(ByVal instanceKeys() As System.Guid)
            Try
                '' Update Totals.
                RefreshUI(Me)
            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchActivityDeleteComplete")
            End Try

        End Sub
        ''' <summary>
        ''' Update the projects totals and team members
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:Avoid uncalled private code")> _
        Private Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, _
                                                      ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                      ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                      ByVal CalcIncrements As CalcIncrements) As Boolean
            ' The list is refreshed first because the totals routine reads the activities from the
            ' view's current list. Reversing these steps would total the list as it stood before
            ' the change. Preferences are rebuilt on each call from the Documents folder and the
            ' workgroup path of the framework.
            Try


                RefreshUI(Nothing)

                ' Define the EntityManagers
                Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                ' Passes the view's activity list, the current row, the parent manager, both
                ' extended managers and the chosen unit to the shared routine. The value it
                ' returns is not acted on.
                If CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, _
                                                                  EntityDataMode.Edit, _
                                                                  UsrViewTaskList.getActivityList, _
                                                                  EntityBindingSource.Current, _
                                                                  EntityManager, _
                                                                  cEntityManagerExtended, _
                                                                  cEntityManagerRelation, _
                                                                  CalcIncrements, _
                                                                  cPreferences_Impact) = Nothing Then

                End If


            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:UpdateActivitiesProjectTotals")
            End Try

        End Function
#Region "Activities - Set extended data"

        ''' <summary>
        ''' Set the extended fields of the activity
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
        Private Function UpdateActivityExtendedFields(ByRef HostApplication As Act.UI.ActApplication, _
                                                         ByVal HostFramework As Act.Framework.ActFramework, _
                                                         ByVal EntityDataMode As Utilities.GallanexEnumorators.EntityDataMode, _
                                                         ByVal Activity As Act.Framework.Activities.Activity) As Boolean
            Try


                ' Obtains the extended record for the activity. The increment write below uses
                ' that record, together with the cached managers.
                Dim bGallanexExtendedActivity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, _
                                                   HostFramework, _
                                                   EntityDataMode, _
                                                   Activity, _
                                                   EntityManagerExtended, _
                                                   EntityManagerRelation)

                ' Add the optional fields to the activity. I am not storing this as a variable because it the standard add button is for time. 
                ' We want to add money not time. Increments.
                If _BillIncements <> Nothing Then
                    ' This write happens only for a nonzero pending increment and stores it under
                    ' the fixed field name "Activity Billable Increment".
                    CustomSubEntityRelations.setActivityExtendedValue(Me.HostApplication, _
                                                                                    Me.HostFramework, _
                                                                                    EntityDataMode, _
                                                                                    "Activity Billable Increment", _
                                                                                    Activity, _
                                                                                    _BillIncements, _
                                                                                    bGallanexExtendedActivity, _
                                                                                    EntityManagerExtended, _
                                                                                    EntityManagerRelation)

                End If
            Catch ex As Exception
                LogError.Write(ex, "UpdateActivitiesExtendedFields")
            End Try
        End Function


#End Region

#Region " Set Activity Increments"
        ''' <summary>
        ''' Handler for the shared window hook. When the activity scheduling dialog becomes active,
        ''' it injects a labelled numeric box for the billing increment and wires change and
        ''' visibility handlers. For an existing activity, it also loads the stored increment into
        ''' the box. Other windows fall through every check unchanged.
        ''' </summary>
        Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As ACTEventArgs)
            Dim dsrActivity As Object
            Try
                Dim CurrentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

                ' this is important as how you handle the window being created is dependent on the state of things when you receive this
                dsrActivity = Control.FromHandle(e.Handle)


                ' check to see if we have a window
                If Not dsrActivity Is Nothing Then
                    ' The main application window is skipped by comparing the start of its string
                    ' form with the application type name.
                    If dsrActivity.ToString().Substring(0, 21) <> "Act.UI.ActApplication" Then
                        ' Is it a window
                        If TypeOf dsrActivity Is Form Then
                            ' Is it a compose Form?
                            Dim WindowName As String = CStr(dsrActivity.name)
                            Try

                                ' A form's ToString is its type name followed by ", Text: " and
                                ' its caption. The part before the first comma is therefore the
                                ' full type name, for example "Act.UI.SchedDialogOwnerEdit".
                                ' Without a comma, the form's Name is kept.
                                If dsrActivity.ToString().IndexOf(",") <> -1 Then
                                    WindowName = dsrActivity.ToString().Substring(0, dsrActivity.ToString().IndexOf(","))
                                End If
                            Catch
                            End Try
                            Select Case WindowName
                                Case "Act.UI.SchedDialogOwnerEdit"
                                    ' The style is fixed to ACT, so the inner case always runs for
                                    ' this dialog.
                                    Dim currentStyle1 As Activities.EditStyle = Activities.EditStyle.ACT
                                    currentStyle1 = Activities.EditStyle.ACT
                                    Select Case currentStyle1
                                        Case Activities.EditStyle.ACT
                                            Dim Field As Janus.Windows.GridEX.EditControls.NumericEditBox = Nothing
                                            ' The box is looked up by name first, so a dialog
                                            ' activated again reuses its box instead of receiving
                                            ' a second one.
                                            Field = ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", dsrActivity)
                                            If Field Is Nothing Then

                                                Field = New Janus.Windows.GridEX.EditControls.NumericEditBox()
                                                Field.Name = "Gallanex_txtBillIncements"

                                                Dim lblBillIncements As Label = New Label()
                                                lblBillIncements.AutoSize = True
                                                lblBillIncements.Text = "Billing Increments"
                                                lblBillIncements.Name = "Gallanex_lblBillIncements"
                                                ' The label and box go on the tpMain tab page when
                                                ' it exists. Otherwise they go on the form itself,
                                                ' with the box placed relative to the form's height.
                                                Dim cParent As TabPage = ACTAPPFunctions.FindControl("tpMain", dsrActivity)
                                                If cParent Is Nothing = False Then
                                                    lblBillIncements.Location = New System.Drawing.Point(8, 50)
                                                    cParent.Controls.Add(lblBillIncements)

                                                    Field.Location = New System.Drawing.Point(8, 66)
                                                    cParent.Controls.Add(Field)
                                                Else
                                                    lblBillIncements.Location = New System.Drawing.Point(8, 50)

                                                    dsrActivity.controls.add(lblBillIncements)
                                                    Field.Location = New System.Drawing.Point(20, dsrActivity.height - 20)

                                                    dsrActivity.controls.add(Field)
                                                End If
                                                lblBillIncements.Visible = True
                                                lblBillIncements.BringToFront()
                                                Field.Visible = True
                                                Field.BringToFront()
                                            End If
                                            ' Removing before adding keeps one subscription per
                                            ' box and per form, however many times the dialog is
                                            ' activated.
                                            RemoveHandler Field.ValueChanged, AddressOf Activity_txtBillIncements_ValueChanged
                                            AddHandler Field.ValueChanged, AddressOf Activity_txtBillIncements_ValueChanged
                                            Dim frm As Form = CType(dsrActivity, Form)

                                            RemoveHandler frm.VisibleChanged, AddressOf Activity_VisibleChanged
                                            AddHandler frm.VisibleChanged, AddressOf Activity_VisibleChanged

                                            ' Set Burn Rate
                                            Dim f As System.Reflection.FieldInfo
                                            ' Reads the dialog's non-public activity field by
                                            ' reflection. A template means a new activity with
                                            ' nothing stored yet, so only an existing activity has
                                            ' its increment loaded.
                                            f = GetType(SchedDialogOwnerEdit).GetField("activity", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetField Or System.Reflection.BindingFlags.Instance)
                                            If TypeOf (f.GetValue((CType(dsrActivity, Act.UI.SchedDialogOwnerEdit)))) Is ActivityTemplate = False Then

                                                Dim cActivity As Act.Framework.Activities.Activity = CType(f.GetValue(CType(dsrActivity, Act.UI.SchedDialogOwnerEdit)), Act.Framework.Activities.Activity)

                                                Dim cPreferences_Impact As New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\" & "Gallanex Impact V5\Gallanex.UI.Toolkit\" & "", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                                                Dim EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Of CustomSubEntityGallanex)(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                                                Dim EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Of CustomSubEntityGallanex)(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)


                                                ' Reads the stored billable increment for this
                                                ' activity from the extended tables and shows it in
                                                ' the box, using managers fetched just for this
                                                ' call.
                                                Field.Value = CustomSubEntityRelations.getActivityExtendedValue(HostFramework, _
                                                                             EntityDataMode.Edit, _
                                                                              "Activity Billable Increment", _
                                                                              cActivity, _
                                                                              EntityManagerExtended, _
                                                                              EntityManagerRelation)
                                            End If
                                    End Select
                            End Select
                        End If
                    End If
                End If
                dsrActivity = Nothing
            Catch ex As Exception
                LogError.Write(ex, "CalendarViewPlus:ACTWindowActivated")
            End Try
        End Sub
        ''' <summary>
        ''' Copies the box value into _BillIncements. The next create, update, clear or unclear
        ''' event writes it to the activity.
        ''' </summary>
        Private Sub Activity_txtBillIncements_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim FldField As Janus.Windows.GridEX.EditControls.NumericEditBox = Nothing
            ' The box is looked up from the sender's top-level control, the activity dialog, by
            ' the fixed name "Gallanex_txtBillIncements". The name must match the one given at 984.
            FldField = ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", CType(sender.toplevelControl, Windows.Forms.Control))
            If FldField Is Nothing = False Then
                ' A zero value is still held here, but the write step skips it because a zero
                ' Decimal equals Nothing.
                _BillIncements = CDec(FldField.Value)
            End If
        End Sub
        ''' <summary>
        ''' When the dialog hides, the box is cleared so the next showing of the same dialog starts
        ''' empty. _BillIncements itself is not reset here. Any exception is swallowed.
        ''' </summary>
        Private Sub Activity_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
            Try

                Dim frmActivity As Windows.Forms.Form = CType(sender, Windows.Forms.Form)
                If frmActivity.Visible = False Then
                    ' reset
                    Dim FldField As Janus.Windows.GridEX.EditControls.NumericEditBox = Nothing
                    FldField = ACTAPPFunctions.FindControl("Gallanex_txtBillIncements", CType(sender.toplevelControl, Windows.Forms.Control))
                    If FldField Is Nothing = False Then
                        FldField.Value = Nothing
                    End If

                End If
            Catch ex As Exception
            End Try
        End Sub
#End Region


#Region "Hooks"
        ''' <summary>
        ''' Removing a handler that is not attached is a no-op in VB. Starting with Removehandlers
        ''' therefore makes every call end with a single subscription of each kind, whatever was
        ''' attached before.
        ''' </summary>
        Private Sub Addhandlers()
            Removehandlers()

            Try
                ' Add Handles
                If _EntityBindingSource Is Nothing = False Then
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                ' Only the first counting instance installs the shared hook; later instances just
                ' join the count.
                If Not _ACTHooksInUse Then
                    _ACTHooksInUse = True
                    ACTHooksUsers += 1
                    If ACTHooksUsers = 1 Then
                        ACTHooks.Install()
                    End If
                End If

                ' Activity Add
                AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated

                ' Framework activity events are subscribed only while a user is logged on. Without
                ' a logged-on framework, only the binding, edit-form and hook subscriptions are
                ' made.
                If HostFramework Is Nothing = False Then
                    If HostFramework.IsLoggedOn = True Then

                        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
                        ' Add the extended info
                        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
                        ' Delete
                        AddHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
                        AddHandler HostFramework.Activities.ActivityCleared, AddressOf ACTAPP_ActivityCleared
                        AddHandler HostFramework.Activities.ActivityUncleared, AddressOf ACTAPP_ActivityUnCleared
                        AddHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ACTAPP_BatchActivityInsertComplete
                        AddHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ACTAPP_BatchActivityDeleteComplete
                        AddHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ACTAPP_BatchRescheduleComplete

                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:Addhandlers")
            End Try

        End Sub

        ''' <summary>
        ''' Mirrors Addhandlers. It detaches the row-change, hook, edit-form and framework activity
        ''' handlers, and releases this instance's share of the hook count. The framework events are
        ''' detached only under the same logged-on condition used when adding them.
        ''' </summary>
        Private Sub Removehandlers()
            Try
                If _EntityBindingSource Is Nothing = False Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                ' The shared hook is uninstalled only when no other instance still uses it.
                If _ACTHooksInUse Then
                    _ACTHooksInUse = False
                    ACTHooksUsers -= 1
                    If ACTHooksUsers = 0 Then
                        ACTHooks.Uninstall()
                    End If
                End If

                ' Activity Add
                RemoveHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated

                ' The Open subscription is added back on close, so a reopened form can restore the
                ' other handlers through frmSubEntityItemEditGallanexOpen.
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                If HostFramework Is Nothing = False Then
                    If HostFramework.IsLoggedOn = True Then

                        RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
                        ' Add the extended info
                        RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
                        ' Delete
                        RemoveHandler HostFramework.Activities.DeleteActivityComplete, AddressOf ACTAPP_DeleteActivityComplete
                        RemoveHandler HostFramework.Activities.ActivityCleared, AddressOf ACTAPP_ActivityCleared
                        RemoveHandler HostFramework.Activities.ActivityUncleared, AddressOf ACTAPP_ActivityUnCleared
                        RemoveHandler HostFramework.Activities.BatchActivityInsertComplete, AddressOf ACTAPP_BatchActivityInsertComplete
                        RemoveHandler HostFramework.Activities.BatchActivityDeleteComplete, AddressOf ACTAPP_BatchActivityDeleteComplete
                        RemoveHandler HostFramework.Activities.BatchRescheduleComplete, AddressOf ACTAPP_BatchRescheduleComplete

                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:Removehandlers")
            End Try

        End Sub

#End Region
        ''' <summary>
        ''' Units passed to the totals routine. Minutes is 0, which matches DefaultValue(0) on
        ''' CalculateIncrements.
        ''' </summary>
        Enum CalcIncrements
            Minutes = 0
            Hours = 1
            WorkDay = 2
            Days = 3
        End Enum

    End Class

End Namespace
