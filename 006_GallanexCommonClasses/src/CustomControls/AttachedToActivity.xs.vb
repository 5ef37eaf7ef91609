' Shows a task list of the activities attached to the record selected in a bound BindingSource,
' and keeps that record's activity totals up to date as activities change. Once both
' HostApplication and HostFramework are set, AddUsrViewTaskList builds the inner UsrViewTaskList
' and applies the toolbar settings held in the designer properties. Setting EntityBindingSource
' calls Addhandlers, which listens for record changes, for the edit form opening and closing, and,
' while logged on, for the framework's activity events. Record changes and repaints run RefreshUI
' to point the list at the current record. Activity events update the activity's extended fields
' and recompute totals through CustomSubEntityRelations.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities

Namespace CustomControls
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), _
 System.ComponentModel.Category("Custom"), _
 System.ComponentModel.Description("ACT! Table "), _
 System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
 System.ComponentModel.Localizable(True), _
 System.ComponentModel.Browsable(True)> _
    Partial Public Class AttachedToActivity
        Inherits System.Windows.Forms.UserControl
        ''' <summary>
        ''' The inner task-list view. It is created once, by AddUsrViewTaskList at run time or
        ''' AddDesignerComponent at design time. Every property setter checks it for Nothing, so
        ''' settings made before it exists are only stored and are applied when it is created.
        ''' </summary>
        Friend UsrViewTaskList
#Region "PROPERTIES"
        ''' <summary>
        ''' Billable increment that UpdateActivityExtendedFields writes onto an activity's extended
        ''' record. The write happens only when this value is nonzero.
        ''' </summary>
        Private _BillIncements As Decimal = 0
        ''' <summary>
        ''' Status filter text that RefreshUI matches against three exact strings. Any other value
        ''' leaves the list's ActivityStatusMode as it was.
        ''' </summary>
        Private _ACTActivityStatus As String = "All Activities"
        ''' <summary>
        ''' Despite its name, this property holds the activity status filter. The ActivityStatus
        ''' converter supplies the choices. In design mode, each assignment also makes sure the
        ''' preview list exists.
        ''' </summary>
        <System.ComponentModel.TypeConverter(GetType(ActivityStatus)), _
        System.ComponentModel.Category("Custom"), _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.Description("Display activities by completed status.")> _
        Public Property ACTUsersColumns() As String
            Get
                Return _ACTActivityStatus
            End Get
            Set(ByVal Value As String)
                _ACTActivityStatus = Value
                If Me.DesignMode Then
                    AddDesignerComponent()
                End If
            End Set
        End Property
#End Region
#Region "AttachedtoActivity PROPERTIES"
        ''' <summary>
        ''' Tracks whether the edit form for this control's entity is open. Close sets it False. The
        ''' next matching Open sees False, sets it back to True, refreshes and re-subscribes.
        ''' Because it starts True, an Open event before any Close does nothing.
        ''' </summary>
        Dim FormOpen As Boolean = True
        Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Lazily created manager for the extended-activity entity, fetched on first read from
        ''' whatever HostFramework is set at that moment and cached afterwards. HostFramework must
        ''' therefore be set before any activity event reaches this property.
        ''' </summary>
        Private ReadOnly Property EntityManagerExtended()
            Get
                If _EntityManagerExtended Is Nothing Then _EntityManagerExtended = CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_EXTENDED_ACTIVITY)
                Return _EntityManagerExtended
            End Get
        End Property
        Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Same lazy pattern as EntityManagerExtended, for the relation entity. Both managers are
        ''' passed together into the extended-field and totals calls.
        ''' </summary>
        Private ReadOnly Property EntityManagerRelation()
            Get
                If _EntityManagerRelation Is Nothing Then _EntityManagerRelation = CustomSubEntity.GetEntityManager(HostFramework, GALLANEX_RELATION_ENTITY_NAME)
                Return _EntityManagerRelation
            End Get
        End Property
        ''' <summary>
        ''' Reads always give True and assigned values are discarded. The Obsolete attribute steers
        ''' designers to the preference screen instead.
        ''' </summary>
        <
       System.ComponentModel.Browsable(True),
       System.ComponentModel.Category("Custom"),
       System.ComponentModel.DefaultValue(False)> _
        <System.Obsolete("Please go to the tools menu and select IMPACT then go to the 'Activity' tab to set the calculated fields.")> _
        Public Property CalculateTotals() As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property
        ''' <summary>
        ''' Unit that is passed unchanged into
        ''' CustomSubEntityRelations.UpdateActivitiesProjectTotals for the totals calculation.
        ''' Minutes is the first member, so its underlying value is 0.
        ''' </summary>
        Enum CalcIncrements
            Minutes
            Hours
            WorkDay
            Days
        End Enum
        ''' <summary>
        ''' Read on every totals recalculation rather than cached, so a change takes effect at the
        ''' next activity event.
        ''' </summary>
        <
               System.ComponentModel.Browsable(True) _
           , System.ComponentModel.Category("Custom") _
           , System.ComponentModel.Description("Calculate the attached activity totals.") _
           , System.ComponentModel.DefaultValue(CalcIncrements.Minutes)> Public Property CalculateIncrements() As CalcIncrements
            Get
                Return _CalculateIncrements
            End Get
            Set(ByVal Value As CalcIncrements)
                _CalculateIncrements = Value
            End Set
        End Property
        ''' <summary>
        ''' Has no initializer, so it starts at 0, which is Minutes. That matches the DefaultValue
        ''' attribute above.
        ''' </summary>
        Dim _CalculateIncrements As CalcIncrements
        ''' <summary>
        ''' Copied into the task list only inside RefreshUI, so a change shows on the next refresh.
        ''' </summary>
        <
               System.ComponentModel.Browsable(True) _
           , System.ComponentModel.Category("Custom") _
           , System.ComponentModel.Description("FALSE – creates activity and attaches the contacts attached to the current record. TRUE - attaches the current contact from the 'contact details' view.") _
           , System.ComponentModel.DefaultValue(False)> Public Property AttachedtoCurrentContact() As Boolean
            Get
                Return _AttachedtoCurrentContact
            End Get
            Set(ByVal Value As Boolean)
                _AttachedtoCurrentContact = Value
            End Set
        End Property
        Dim _NewButtonText As String = String.Empty
        Dim _NewButtonActivityType As String = String.Empty
        Dim _AttachedtoCurrentContact As Boolean = False
        ''' <summary>
        ''' The setter pushes only non-empty text. Assigning an empty string stores it but leaves
        ''' the current button label as it was.
        ''' </summary>
        <
          System.ComponentModel.Browsable(True) _
      , System.ComponentModel.Category("Custom") _
      , System.ComponentModel.Description("Enter the text to display on the NEW button.") _
       > Public Property NewButtonText() As String
            Get
                Return _NewButtonText
            End Get
            Set(ByVal Value As String)
                _NewButtonText = Value
                If Value <> String.Empty Then
                    If UsrViewTaskList IsNot Nothing Then
                        ' The same key, ACT_Schedule, labels both the toolbar button and the
                        ' command-bar entry. That key is also the one ShowNewButton toggles.
                        UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)
                        UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Each Show…Button property follows this pattern: store the flag, then push it to the list
        ''' if the list exists. AddUsrViewTaskList replays every stored flag when it creates the
        ''' list, so the order of assignment versus creation doesn't matter.
        ''' </summary>
        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [New] buttons") _
  > Public Property ShowNewButton() As Boolean
            Get
                Return _ShowNewButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowNewButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("ACT_Schedule", Value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Each backing field's initial value matches its DefaultValue attribute, so the designer
        ''' treats an untouched property as default.
        ''' </summary>
        Dim _ShowNewButton As Boolean = True
        <
      System.ComponentModel.Browsable(True) _
  , System.ComponentModel.Category("Custom") _
  , System.ComponentModel.DefaultValue(True) _
  , System.ComponentModel.Description("Show/Hide the [Edit] buttons") _
   > Public Property ShowEditButton() As Boolean
            Get
                Return _ShowEditButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowEditButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuEdit", Value)
                End If
            End Set
        End Property
        Dim _ShowEditButton As Boolean = True
        <
       System.ComponentModel.Browsable(True) _
   , System.ComponentModel.Category("Custom") _
   , System.ComponentModel.DefaultValue(True) _
   , System.ComponentModel.Description("Show/Hide the [Clear] buttons") _
    > Public Property ShowClearButton() As Boolean
            Get
                Return _ShowClearButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowClearButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuClose", Value)
                End If
            End Set
        End Property
        Dim _ShowClearButton As Boolean = True
        <
       System.ComponentModel.Browsable(True) _
   , System.ComponentModel.Category("Custom") _
   , System.ComponentModel.DefaultValue(True) _
   , System.ComponentModel.Description("Show/Hide the [Delete] buttons") _
    > Public Property ShowDeleteButton() As Boolean
            Get
                Return _ShowDeleteButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowDeleteButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuDelete", Value)
                End If
            End Set
        End Property
        Dim _ShowDeleteButton As Boolean = True
        ''' <summary>
        ''' The Color button starts hidden. Its default is False, unlike most other toolbar buttons
        ''' here.
        ''' </summary>
        <
      System.ComponentModel.Browsable(True) _
  , System.ComponentModel.Category("Custom") _
  , System.ComponentModel.DefaultValue(False) _
  , System.ComponentModel.Description("Show/Hide the [Color] buttons") _
   > Public Property ShowColorButton() As Boolean
            Get
                Return _ShowColorButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowColorButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuColor", Value)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Initialized to False to agree with the DefaultValue(False) attribute on ShowColorButton.
        ''' </summary>
        Dim _ShowColorButton As Boolean = False

        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [Map It] buttons") _
  > Public Property ShowMapitButton() As Boolean
            Get
                Return _ShowMapitButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowMapitButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuMapIt", Value)
                End If
            End Set
        End Property
        Dim _ShowMapitButton As Boolean = True
        <
    System.ComponentModel.Browsable(True) _
, System.ComponentModel.Category("Custom") _
, System.ComponentModel.DefaultValue(True) _
, System.ComponentModel.Description("Show/Hide the [Document] buttons") _
 > Public Property ShowDocumentsButton() As Boolean
            Get
                Return _ShowDocumentsButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowDocumentsButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuDocuments", Value)
                End If
            End Set
        End Property
        Dim _ShowDocumentsButton As Boolean = True
        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [Query] buttons") _
  > Public Property ShowQueryButton() As Boolean
            Get
                Return _ShowQueryButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowQueryButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuQuery", Value)
                End If
            End Set
        End Property
        Dim _ShowQueryButton As Boolean = True
        <
    System.ComponentModel.Browsable(True) _
, System.ComponentModel.Category("Custom") _
, System.ComponentModel.DefaultValue(True) _
, System.ComponentModel.Description("Show/Hide the [COlumn] buttons") _
 > Public Property ShowColumnsButton() As Boolean
            Get
                Return _ShowColumnsButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowColumnsButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuColumns", Value)
                End If
            End Set
        End Property
        Dim _ShowColumnsButton As Boolean = True
        ''' <summary>
        ''' Sort and Group By use upper-case toolbar keys, unlike the mnu-prefixed keys of the menu
        ''' buttons. Each key must match the inner list's toolbar item name exactly.
        ''' </summary>
        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [Sort] buttons") _
  > Public Property ShowSortButton() As Boolean
            Get
                Return _ShowSortButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowSortButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("SORT", Value)
                End If
            End Set
        End Property
        Dim _ShowSortButton As Boolean = True
        <
       System.ComponentModel.Browsable(True) _
   , System.ComponentModel.Category("Custom") _
   , System.ComponentModel.DefaultValue(True) _
   , System.ComponentModel.Description("Show/Hide the [Group by] buttons") _
    > Public Property ShowGroupByButton() As Boolean
            Get
                Return _ShowGroupByButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowGroupByButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("GROUPBY", Value)
                End If
            End Set
        End Property
        Dim _ShowGroupByButton As Boolean = True
        <
   System.ComponentModel.Browsable(True) _
, System.ComponentModel.Category("Custom") _
, System.ComponentModel.DefaultValue(True) _
, System.ComponentModel.Description("Show/Hide the [Refresh] buttons") _
 > Public Property ShowRefreshButton() As Boolean
            Get
                Return _ShowRefreshButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowRefreshButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("REFRESHTASKS", Value)
                End If
            End Set
        End Property
        Dim _ShowRefreshButton As Boolean = True
        <
  System.ComponentModel.Browsable(True) _
, System.ComponentModel.Category("Custom") _
, System.ComponentModel.DefaultValue(True) _
, System.ComponentModel.Description("Show/Hide the [Export] buttons") _
> Public Property ShowExportButton() As Boolean
            Get
                Return _ShowExportButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowExportButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("EXPORT2EXCEL", Value)
                End If
            End Set
        End Property
        Dim _ShowExportButton As Boolean = True
        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [New] buttons") _
  > Public Property ShowOptionsButton() As Boolean
            Get
                Return _ShowOptionsButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowOptionsButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuOptions", Value)
                End If
            End Set
        End Property
        Dim _ShowOptionsButton As Boolean = True
        <
     System.ComponentModel.Browsable(True) _
 , System.ComponentModel.Category("Custom") _
 , System.ComponentModel.DefaultValue(True) _
 , System.ComponentModel.Description("Show/Hide the [New] buttons") _
  > Public Property ShowPrintButton() As Boolean
            Get
                Return _ShowPrintButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowPrintButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("PRINT", Value)
                End If
            End Set
        End Property
        Dim _ShowPrintButton As Boolean = True
        ''' <summary>
        ''' The Help button, like Color, starts hidden through a False default.
        ''' </summary>
        <
    System.ComponentModel.Browsable(True) _
, System.ComponentModel.Category("Custom") _
, System.ComponentModel.DefaultValue(False) _
, System.ComponentModel.Description("Show/Hide the [New] buttons") _
 > Public Property ShowHelpButton() As Boolean
            Get
                Return _ShowHelpButton
            End Get
            Set(ByVal Value As Boolean)
                _ShowHelpButton = Value
                If UsrViewTaskList IsNot Nothing Then
                    UsrViewTaskList.SetToolbarItem("mnuHelp", Value)
                End If
            End Set
        End Property
        Dim _ShowHelpButton As Boolean = False
#End Region

#Region "EntityViewBases PROPERTIES"
        ''' <summary>
        ''' State supplied by the hosting screen. The refresh logic reads the manager, binding
        ''' source and framework. The name, descriptor, list, icon and bitmap are only stored and
        ''' handed back.
        ''' </summary>
        Dim _EntityName As String = String.Empty
        Dim _EntityDescriptor As CustomEntityDescriptor : Dim _EntityBindingSource As BindingSource
        Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) : Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Dim _EntityIcon As System.Drawing.Icon : Dim _EntityBitMap As System.Drawing.Bitmap
        Dim _HostFramework As Act.Framework.ActFramework : Dim _HostApplication As Act.UI.ActApplication

#End Region

        ''' <summary>
        ''' Sets a default size and takes the control out of the tab order with TabIndex 999 and
        ''' TabStop False. Any failure is logged rather than thrown, so construction still
        ''' completes.
        ''' </summary>
        Sub New()
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            Try
                Me.Size = New Size(600, 300)
                Me.TabIndex = 999
                Me.TabStop = False

            Catch ex As Exception

                LogError.Write(ex, "AttachedToActivity:New")
            End Try
            ' The shared Open handler, added back at each close, is let go with the control.
            AddHandler Me.Disposed, Sub() RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

        End Sub
        ''' <summary>
        ''' Painting doubles as the refresh trigger. In design mode it only ensures the preview list
        ''' exists. At run time every repaint calls RefreshUI, whose early exits stop the reload
        ''' when there is no current record, the control is disabled or the host is in list mode.
        ''' </summary>
        Private Sub me_Paint() Handles Me.Paint
            If Me.DesignMode Then
                AddDesignerComponent()
                Exit Sub
            End If
            RefreshUI(Nothing)
        End Sub

        ''' <summary>
        ''' Builds the design-time preview with the same constructor arguments as the run-time list.
        ''' It applies the New button text but none of the Show flags, and it disables the toolbar
        ''' so the preview can't be operated.
        ''' </summary>
        Private Sub AddDesignerComponent()
            Try
                If UsrViewTaskList IsNot Nothing Then
                Else
                    ' The path argument wraps the control name in backslashes. A control named
                    ' AttachedToActivity1 passes "\AttachedToActivity1\", so each instance on a
                    ' layout passes its own name.
                    UsrViewTaskList = New Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.Normal, GallanexEnumorators.EntityTabMode.CDTorSDT, "\" & Me.Name & "\", GallanexEnumorators.ApplicationMode.Relationship)
                    If NewButtonText <> String.Empty Then
                        UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)

                        UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                    End If

                    UsrViewTaskList.Dock = DockStyle.Fill
                    ' Only the design-time list gets a disabled toolbar. AddUsrViewTaskList leaves
                    ' the run-time toolbar enabled.
                    UsrViewTaskList.SetToolbarEnabled(False)
                    Me.Controls.Add(UsrViewTaskList)
                    UsrViewTaskList.Visible = True
                    UsrViewTaskList.BringToFront()
                    UsrViewTaskList.Focus()
                End If
            Catch ex As Exception

                LogError.Write(ex, "")
            End Try
        End Sub
        ''' <summary>
        ''' Handler for a shared event raised by the edit form class, so it runs for any edit form
        ''' that closes, not just this control's own. Only a close of this control's own parent form
        ''' unsubscribes it.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexClose(sender As Object, e As System.EventArgs)

            ' The host form closing means this control closes with it, so the subscriptions that
            ' Removehandlers handles are dropped here rather than left on the framework's activity
            ' events. The Open handler is added back, so a reopened form re-subscribes.
            If Me.ParentForm Is sender Then Removehandlers()
            If Me.ParentForm Is sender Then AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
            ' FormOpen is cleared only when the closing form edits the same entity this control
            ' manages. Names are compared after ToUpper, so "Project" and "PROJECT" match.
            ' EntityManager must be set for this comparison to run.
            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    FormOpen = False
                End If
            End If
        End Sub
        ''' <summary>
        ''' Counterpart of the Close handler. A form opening for the same entity,
        ''' case-insensitively, after a Close has cleared FormOpen, brings the control back: the
        ''' flag is set, the list is refreshed, and all subscriptions are restored.
        ''' </summary>
        Private Sub frmSubEntityItemEditGallanexOpen(sender As Object, e As System.EventArgs)
            If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
                If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                    If FormOpen = False Then
                        ' The flag is set before RefreshUI and Addhandlers, so a second Open
                        ' raised during the refresh finds it True and does not repeat the work.
                        FormOpen = True
                        RefreshUI(Nothing)
                        Addhandlers()
                    End If

                End If
            End If

        End Sub
        ''' <summary>
        ''' Points the task list at the current record and reloads it. The checks run in order.
        ''' List-mode hosting, a missing binding source or current item, a disabled control, a
        ''' declined table install or a missing entity manager each end the method before anything
        ''' is pushed to the list. The sender argument is not read.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try
                ' Outside the edit form, the host's item-edit control is looked up by name on the
                ' parent form. If that control shows only its list pane, there is no single record
                ' to show activities for, so the refresh stops.
                If Not (TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex) Then
                    Dim usrSubEntityItemEdit As usrSubEntityItemEditGallanex = FindControlByName("usrSubEntityItemEditGallanex", Me.ParentForm)
                    If usrSubEntityItemEdit IsNot Nothing Then
                        If usrSubEntityItemEdit.SplitContainerViewMode = GallanexEnumorators.SplitterMode.List Then
                            Exit Sub
                        End If
                    End If
                End If
                If EntityBindingSource Is Nothing Then

                    Exit Sub
                End If
                If EntityBindingSource.Current Is Nothing Then
                    Exit Sub
                End If

                ' Enabled doubles as a remembered "don't ask again" state. Once the user declines
                ' the table install below, the control is disabled, and every later paint leaves
                ' at this check instead of prompting again.
                If Me.Enabled = True Then
                    ' When the extended tables are missing, Yes installs them and the method
                    ' carries on to the refresh. An install failure is logged and reported, and
                    ' the refresh is skipped.
                    If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) = False Then

                        If MessageBox.Show("Could not list activities because activity tracking is not enabled." & ControlChars.Cr & ControlChars.Cr & _
                                                            "Enable activity tracking now?", "Gallanex.UI.Impact.v12", MessageBoxButtons.YesNo, MessageBoxIcon.Hand) = DialogResult.Yes Then
                            Try

                                ' Preferences are built from the preference root plus the support
                                ' folder and toolkit subfolder, the workgroup path, and the
                                ' current database. The overload below uses them to install the
                                ' extended tables.
                                Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                                CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, Nothing, PreferenceImport, Nothing, False, False)
                            Catch ex As Exception

                                LogError.Write(ex, "ExtendedCustomTablesInstalled")
                                MessageBox.Show("Activity tracking could not be enabled.", "Gallanex.UI.Impact.v12", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                Exit Sub
                            End Try
                        Else
                            ' The user answered No. Disabling the control makes every later
                            ' RefreshUI exit early, so the prompt isn't shown on each repaint.
                            Me.Enabled = False
                            Exit Sub
                        End If

                    End If
                Else

                    Exit Sub
                End If

                If EntityManager Is Nothing Then
                    Exit Sub
                End If

                ' Current is typed Object, so ID is resolved late-bound on whatever item the
                ' binding source holds.
                UsrViewTaskList.ParentEntityID = EntityBindingSource.Current.ID
                UsrViewTaskList.ParentEntityName = EntityManager.ManagedEntity.Name
                UsrViewTaskList.AttachedtoCurrentContact = AttachedtoCurrentContact
                ' Maps the three recognized status strings to list modes. For example, "Open
                ' Activities" selects UnCompleted. Unrecognized text keeps the mode already set on
                ' the list.
                Select Case ACTUsersColumns

                    Case "All Activities"
                        UsrViewTaskList.ActivityStatusMode = GallanexEnumorators.ActivityStatusMode.All
                    Case "Open Activities"
                        UsrViewTaskList.ActivityStatusMode = GallanexEnumorators.ActivityStatusMode.UnCompleted
                    Case "Cleared Activities with History"
                        UsrViewTaskList.ActivityStatusMode = GallanexEnumorators.ActivityStatusMode.CompletedWithHistory
                End Select

                UsrViewTaskList.RefreshTaskListOnly()
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI")
            End Try
        End Sub
        ''' <summary>
        ''' CurrentItemChanged handler added by Addhandlers. Moving to another record reloads the
        ''' list for that record.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            RefreshUI(sender)
        End Sub

        <Browsable(False)> _
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                ' The list can only be built once both hosts are set, so whichever of
                ' HostApplication or HostFramework is assigned second creates it.
                _HostApplication = value
                AddUsrViewTaskList()
            End Set
        End Property


        <Browsable(False)> _
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As Act.Framework.ActFramework)

                _HostFramework = Value
                ' Clearing the framework detaches the record-change handler, so a source that
                ' outlives the framework no longer drives refreshes. The framework activity
                ' handlers are not touched here.
                If Value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                AddUsrViewTaskList()
            End Set
        End Property
        ''' <summary>
        ''' Creates the run-time list once. Later calls find it already set and do nothing. After
        ''' creating it, the method applies the button text and every Show flag, then docks the list
        ''' to fill the control and brings it to the front.
        ''' </summary>
        Private Sub AddUsrViewTaskList()
            Try

                ' "Is Nothing = False" reads as IsNot Nothing. Both hosts must be present before
                ' the list is constructed.
                If HostApplication Is Nothing = False And HostFramework Is Nothing = False Then
                    If UsrViewTaskList IsNot Nothing Then
                    Else
                        UsrViewTaskList = New Views.UsrViewTaskList(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.Normal, GallanexEnumorators.EntityTabMode.CDTorSDT, "\" & Me.Name & "\", GallanexEnumorators.ApplicationMode.Relationship)

                        If NewButtonText <> String.Empty Then

                            UsrViewTaskList.SetToolbarText("ACT_Schedule", NewButtonText)
                            UsrViewTaskList.SetCommandbarText("ACT_Schedule", NewButtonText)
                        End If
                        UsrViewTaskList.SetToolbarItem("ACT_Schedule", Me.ShowNewButton)
                        UsrViewTaskList.SetToolbarItem("mnuEdit", Me.ShowEditButton)
                        UsrViewTaskList.SetToolbarItem("mnuClose", Me.ShowClearButton)
                        UsrViewTaskList.SetToolbarItem("mnuDelete", Me.ShowDeleteButton)
                        UsrViewTaskList.SetToolbarItem("mnuColor", Me.ShowColorButton)
                        UsrViewTaskList.SetToolbarItem("mnuMapIt", Me.ShowMapitButton)
                        UsrViewTaskList.SetToolbarItem("mnuDocuments", Me.ShowDocumentsButton)
                        UsrViewTaskList.SetToolbarItem("mnuQuery", Me.ShowQueryButton)
                        UsrViewTaskList.SetToolbarItem("mnuColumns", Me.ShowColumnsButton)
                        UsrViewTaskList.SetToolbarItem("SORT", Me.ShowSortButton)
                        UsrViewTaskList.SetToolbarItem("GROUPBY", Me.ShowGroupByButton)
                        UsrViewTaskList.SetToolbarItem("REFRESHTASKS", Me.ShowRefreshButton)
                        UsrViewTaskList.SetToolbarItem("EXPORT2EXCEL", Me.ShowExportButton)
                        UsrViewTaskList.SetToolbarItem("mnuOptions", Me.ShowOptionsButton)
                        UsrViewTaskList.SetToolbarItem("Print", Me.ShowPrintButton)
                        UsrViewTaskList.SetToolbarItem("mnuHelp", Me.ShowHelpButton)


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
        ''' <summary>
        ''' Only stored. The refresh and event code use EntityManager.ManagedEntity.Name as the
        ''' entity name, not this value.
        ''' </summary>
        <Browsable(True),
        Category("ACT!"),
        TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)

                _EntityName = Value
            End Set
        End Property
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)

                _EntityDescriptor = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                _EntityManager = Value

                ' Assigning a non-null manager refreshes at once, because RefreshUI exits early
                ' while the manager is Nothing.
                If Value IsNot Nothing Then RefreshUI(Nothing)


            End Set
        End Property
        <Browsable(False)> _
     Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)

                ' Detaching from the old source before the swap keeps it from firing EntityChanged
                ' after it has been replaced. Addhandlers then subscribes to the new source along
                ' with the form and framework events.
                If _EntityBindingSource IsNot Nothing Then Removehandlers()
                _EntityBindingSource = Value
                If Value IsNot Nothing Then
                    Addhandlers()

                Else
                    If _EntityBindingSource IsNot Nothing Then
                        Removehandlers()

                    End If
                End If
            End Set
        End Property
        <Browsable(False)> _
  Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))

                _EntityList = Value
            End Set
        End Property
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' EntityDescriptor must be set before this is read.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)> _
  Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)

                _EntityIcon = Value

            End Set
        End Property
        <Browsable(False)> _
Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value

            End Set
        End Property


#Region "ACT! EVENTS"


        ''' <summary>
        ''' Runs for every activity created in the framework while this control is subscribed. It
        ''' works only while the control is visible, so a hidden instance does not attach new
        ''' activities to its record. The full activity is reloaded by id. Its extended fields are
        ''' set, it is linked to the current record under the upper-cased entity name, and the
        ''' totals are recomputed.
        ''' </summary>
        Private Sub ACTAPP_CreateActivityComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
            Try
                If HostFramework Is Nothing Then
                    Exit Sub
                End If
                If Me.Visible = False Then Exit Sub
                Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                Dim Activity As Act.Framework.Activities.Activity = Nothing

                Activity = Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, CType(2, Act.Framework.Activities.FirstInstanceRestriction), True)
                If Activity IsNot Nothing Then

                    UpdateActivityExtendedFields(HostApplication, HostFramework, EntityDataMode.Synchronous, Activity)

                    ' Needs a current item on the binding source and a set EntityManager. If
                    ' either is missing, the exception is caught and logged below.
                    CustomSubEntityRelations.setActivityAttachedToProject(HostFramework, EntityDataMode.Synchronous, Activity, EntityBindingSource.Current.ID, EntityManager.ManagedEntity.Name.ToUpper)
                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)
                End If
            Catch ex As Exception

                LogError.Write(ex, "AttachedtoActivity:CreateActivityComplete")
            End Try

        End Sub
        ''' <summary>
        ''' Framework event entry point that forwards to UpdateActivityComplete.
        ''' </summary>
        Private Sub ACTAPP_UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)
            UpdateActivityComplete(cActivity)
        End Sub
        ''' <summary>
        ''' Unlike the create path, there is no visibility check and no link to the current record.
        ''' Only the activity's extended fields are refreshed and the totals recomputed.
        ''' </summary>
        Private Sub UpdateActivityComplete(ByVal cActivity As Act.Framework.Activities.IActivity)
            Try
                If HostFramework Is Nothing Then
                    Exit Sub
                End If
                Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                UpdateActivityExtendedFields(HostApplication, HostFramework, EntityDataMode.Synchronous, cActivity)

                UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)
            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_UpdateActivityComplete")
            End Try
        End Sub
        ''' <summary>
        ''' The activity no longer exists, so there are no extended fields to update. Only the
        ''' totals are recomputed.
        ''' </summary>
        Private Sub ACTAPP_DeleteActivityComplete(ByVal activityKey As System.Guid, ByVal startTime As System.DateTime, ByVal endTime As System.DateTime, ByVal isRecurring As Boolean)
            Try

                UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)
            Catch ex As Exception

                LogError.Write(ex, "AttachedtoActivity:ACTAPP_DeleteActivityComplete")
            End Try
        End Sub
        ''' <summary>
        ''' Clearing changes an activity's completed state, so its extended fields are refreshed and
        ''' the totals recomputed, as for an update.
        ''' </summary>
        Private Sub ACTAPP_ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)
            Try
                If HostFramework IsNot Nothing Then
                    Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    UpdateActivityExtendedFields(HostApplication, HostFramework, EntityDataMode.Synchronous, Activity)

                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)
                End If
            Catch ex As Exception

                LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityCleared")
            End Try
        End Sub
        ''' <summary>
        ''' Mirror of the cleared handler for an activity marked not cleared again.
        ''' </summary>
        Private Sub ACTAPP_ActivityUnCleared(ByVal Activity As Act.Framework.Activities.IActivity)
            Try
                If HostFramework IsNot Nothing Then
                    Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    UpdateActivityExtendedFields(HostApplication, HostFramework, EntityDataMode.Synchronous, Activity)

                    UpdateActivitiesProjectTotals(HostFramework, EntityManagerExtended, EntityManagerRelation, CalculateIncrements)
                End If
            Catch ex As Exception

                LogError.Write(ex, "AttachedtoActivity:ACTAPP_ActivityUnCleared")
            End Try
        End Sub
        ''' <summary>
        ''' Feeds each inserted activity through the single-create path. Three inserted activities
        ''' therefore mean three extended-field updates and three totals recalculations, each of
        ''' which also runs RefreshUI.
        ''' </summary>
        Private Sub ACTAPP_BatchActivityInsertComplete(ByVal insertedActivities() As Act.Framework.Activities.IActivity)

            For Each activity In insertedActivities
                ACTAPP_CreateActivityComplete(activity)
            Next
        End Sub
        ''' <summary>
        ''' A batch reschedule only reloads the list. Totals are not recomputed here.
        ''' </summary>
        Private Sub ACTAPP_BatchRescheduleComplete(ByVal instanceKeys() As System.Guid)
            Try

                RefreshUI(Me)
            Catch ex As Exception

                LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchRescheduleComplete")
            End Try
        End Sub
        ''' <summary>
        ''' A batch delete likewise only reloads the list, unlike the single delete handler, which
        ''' also recomputes totals.
        ''' </summary>
        Private Sub ACTAPP_BatchActivityDeleteComplete(ByVal instanceKeys() As System.Guid)
            Try
                RefreshUI(Me)
            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:ACTAPP_BatchActivityDeleteComplete")
            End Try
        End Sub

        ''' <summary>
        ''' RefreshUI runs first so that the task list holds the current record's activities. The
        ''' totals are then computed from UsrViewTaskList.getActivityList, so skipping the refresh
        ''' would total a stale list. The shared call's result is ignored, and True is returned even
        ''' after a logged failure.
        ''' </summary>
        Private Function UpdateActivitiesProjectTotals(ByVal HostFramework As Act.Framework.ActFramework, _
                                 ByVal cEntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                    ByVal cEntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CalcIncrements As AttachedToActivity.CalcIncrements) As Boolean

            Try
                RefreshUI(Nothing)
                ' The HostFramework parameter shadows the property. The workgroup path comes from
                ' Me.HostFramework and the database from the parameter. Every call here passes the
                ' property, so both refer to the same framework.
                Dim PreferenceImport As Preferences_Impact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                If CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, EntityDataMode.Synchronous, UsrViewTaskList.getActivityList,
                                                                          EntityBindingSource.Current, EntityManager, cEntityManagerExtended, cEntityManagerRelation, CalcIncrements, PreferenceImport) Then

                End If
            Catch ex As Exception
                LogError.Write(ex, "AttachedtoActivity:UpdateActivitiesProjectTotals")
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Creates or fetches the extended entity that goes with the activity, then writes the
        ''' billable increment onto it when _BillIncements is nonzero. Failures are logged and True
        ''' is returned in every case.
        ''' </summary>
        Private Function UpdateActivityExtendedFields(ByRef HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityDataMode As GallanexEnumorators.EntityDataMode,
                  ByVal Activity As Act.Framework.Activities.Activity) As Boolean
            Try
                Dim ProjectEntity As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerExtended, EntityManagerRelation)

                If _BillIncements <> 0 Then
                    CustomSubEntityRelations.setActivityExtendedValue(Me.HostApplication, Me.HostFramework, EntityDataMode, "Activity Billable Increment", Activity, _BillIncements, ProjectEntity, EntityManagerExtended, EntityManagerRelation)
                End If
            Catch ex As Exception
                LogError.Write(ex, "UpdateActivitiesExtendedFields")
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Removehandlers runs first because AddHandler adds a delegate again even when it is
        ''' already present. Without it, a second Addhandlers call would make each activity event
        ''' run its handler twice.
        ''' </summary>
        Private Sub Addhandlers()

            Removehandlers()
            Try
                If _EntityBindingSource IsNot Nothing Then
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose

                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                ' Framework activity events are wired only when a framework is set and logged on.
                ' Otherwise only the binding-source and edit-form events are hooked.
                If Me.HostFramework Is Nothing = False Then

                    If Me.HostFramework.IsLoggedOn = True Then

                        AddHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete

                        AddHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete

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
        ''' Mirror of Addhandlers. RemoveHandler does nothing for a delegate that isn't subscribed,
        ''' so this can run before anything was added. The framework events are detached only while
        ''' the framework is set and logged on.
        ''' </summary>
        Private Sub Removehandlers()
            Try
                If _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                If Me.HostFramework Is Nothing = False Then
                    If Me.HostFramework.IsLoggedOn = True Then
                        RemoveHandler HostFramework.Activities.CreateActivityComplete, AddressOf ACTAPP_CreateActivityComplete
                        RemoveHandler HostFramework.Activities.UpdateActivityComplete, AddressOf ACTAPP_UpdateActivityComplete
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


    End Class
End Namespace
