' Edits opportunity product records in a form whose controls come from a designer layout file
' rather than from fixed code. Construction stores the host objects and binding source, finds or
' creates the layout file and loads it through FormLayoutSync. It then walks the control tree:
' each control that exposes an ACTField property is matched to a product field descriptor by
' display name or alias, filled from the binding source's current item by SetValues, and written
' back by SaveValues when SaveChanges runs. The navigation bar found in the layout drives saving,
' moving between records, deleting, printing, opening the designer and switching layouts, and each
' of these saves the current record first except delete, cancel and the two print buttons. Math
' rows read from a MathFunctions.xml DataSet are recalculated on open, on close, on demand and
' after a formula or result field is validated, and their results are written back into the result
' controls.
Imports Gallanex
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing.Printing
Imports System.Data.dataview
Imports Gallanex.Common.DocEngine
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports System.Diagnostics

''' <summary>
''' Each instance edits the items of one caller-supplied binding source. The host objects, manager
''' and preferences are fixed at construction, while the layout path, the control tree and the
''' cached math table are replaced by LayoutChanged and OpenDesigner.
''' </summary>
Public Class frmSubEntityItemEditGallanexProducts
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Events"

    ''' <summary>
    ''' The events are Shared. A handler added once receives them from every open instance, and the
    ''' static event keeps the subscriber alive until the handler is removed. Of these, this class
    ''' raises only frmSubEntityItemEditGallanexOpen and frmSubEntityItemEditGallanexClose.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    ''' <summary>
    ''' The open event is raised by ShowEntity and ShowEntityDialog just before FormOpen math runs.
    ''' The close event is raised by the Closing handler after a successful save, and by FormClosing
    ''' after a confirmed cancel, in both cases before FormClose math.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler
    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler
    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler
    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

#End Region

    ''' <summary>
    ''' Fallback for EntityName and EntityDisplayName, used only when no product manager is set. The
    ''' EntityName setter writes here, but the getter still prefers the manager and then the host
    ''' table name, so an assigned value is read back only when neither applies.
    ''' </summary>
    Dim _EntityName As String = String.Empty
    Friend _HostFramework As ActFramework
    Friend _HostApplication As Object
    Friend HostTableName As ACTData.ACTTableName
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' One tooltip component shared by every hover handler that OnControlAdded attaches. Each hover
    ''' builds fresh SuperTipSettings and shows them through this component.
    ''' </summary>
    Dim janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip
    ''' <summary>
    ''' Declared WithEvents, so assigning a navigation bar in NavBarAdd hooks every Handles
    ''' usrPanelNavBar clause in this class. While it is Nothing the buttons have no handlers and
    ''' UpdateNavBar returns at once.
    ''' </summary>
    WithEvents usrPanelNavBar As usrPanelNavBarV2
    ''' <summary>
    ''' The same BindingSource object the caller passed in, so a Position change made here is seen
    ''' by anything else bound to it. WithEvents lets the CurrentChanged handler reload every bound
    ''' control when the current item changes.
    ''' </summary>
    Private WithEvents _EntityBindingSource As System.Windows.Forms.BindingSource
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.Master
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Detail
    Private _EntityManagerOpportunityProduct As CustomSubEntityManager(Of OpportunityProduct)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    ''' <summary>
    ''' Guard for SetBinding, so handlers and values are applied once per loaded layout.
    ''' LayoutChanged sets it back to False before repopulating; otherwise the new controls would
    ''' never be bound.
    ''' </summary>
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    Friend _isNew As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanexProducts
    ''' <summary>
    ''' Shared by every instance of the form, so setting Activity through one form changes it for
    ''' all of them.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity
    Private _RememberLastPosition As Boolean = True
    ''' <summary>
    ''' Math function table cached per form. FieldCalculationType or CalculateMathFunctions fills it
    ''' on first need, and OpenDesigner reloads it after the designer closes so edited formulas take
    ''' effect.
    ''' </summary>
    Private oDSMathFunctions As DataSet = Nothing
    ''' <summary>
    ''' Created at the end of the constructor. A failure there is logged and leaves the field
    ''' Nothing, without stopping construction.
    ''' </summary>
    Private Compiler As CompilerDynamicVB
    ''' <summary>
    ''' Full path of the layout now loaded. PopulateControls, UpdateNavBar and OpenDesigner read it,
    ''' and the window title is the part after its last backslash.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty
    ''' <summary>
    ''' Stored from the constructor. The math routines do not read it; they take the first
    ''' opportunity linked to the current product instead.
    ''' </summary>
    Private Opportunity As Act.Framework.Opportunities.Opportunity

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
            If _Activity IsNot Nothing Then
            End If
        End Set
    End Property

    ''' <summary>
    ''' When False, the Load handler leaves the form at its default size and position. The Closing
    ''' handler still records bounds either way.
    ''' </summary>
    Public Property RememberLastPosition As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Proper-cased name of the managed entity. Throws if no manager has been set, unlike the
    ''' EntityName property, which falls back to other sources.
    ''' </summary>
    Public Function GetEntityName() As String
        Return Strings.ProperCase(EntityManagerOpportunityProduct.ManagedEntity.Name)
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of OpportunityProduct)
        Return _EntityManagerOpportunityProduct
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' The binding source's current item, converted to OpportunityProduct on return.
    ''' BindingSource.Current is Nothing when the list is empty.
    ''' </summary>
    Public Function GetEntityItem() As OpportunityProduct
        Return EntityBindingSource.Current
    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return _ParentEntityItem
    End Function

    Public Function GetHostFramework() As Act.Framework.ActFramework
        Return HostFramework
    End Function

    ''' <summary>
    ''' Converts the Object-typed HostApplication to ActApplication on return, so a host object of
    ''' another type makes this call throw InvalidCastException.
    ''' </summary>
    Public Function GetHostApplication() As Act.UI.ActApplication
        Return HostApplication
    End Function

    ''' <summary>
    ''' Typed as Object so host members can be called late-bound, as the print handler does with
    ''' ApplicationState and RefreshView. ShowEntity and ShowEntityDialog cast it to Form to own the
    ''' window.
    ''' </summary>
    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property

    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' True only after ShowEntityDialog copied IsNew from the item it was given. ShowEntity never
    ''' sets it, so it stays at its default of False.
    ''' </summary>
    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function


    ''' <summary>
    ''' Setting the flag also pushes the value to usrPanelNavBarV2.isDirty. SaveChanges clears it
    ''' after a successful save.
    ''' </summary>
    Private Property IsDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
            usrPanelNavBarV2.isDirty = Value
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
    ''' Resolution order: the product manager's entity name when a manager is set, then a fixed
    ''' upper-case name for the four listed host tables, then whatever was last assigned. Preference
    ''' keys, the math file folder, the default preferences and the designer calls all use this
    ''' value, so changing the order moves where those are stored and read.
    ''' </summary>
    Property EntityName() As String
        Get

            If EntityManagerOpportunityProduct IsNot Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.Name
            End If

            Select Case HostTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Return "CONTACT"

                Case ACTData.ACTTableName.TBL_COMPANY
                    Return "COMPANY"

                Case ACTData.ACTTableName.TBL_GROUP
                    Return "GROUP"

                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Return "OPPORTUNITY"
            End Select
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Same priority as EntityName, but uses the manager's DisplayName and skips the host-table
    ''' names, going straight to the stored fallback.
    ''' </summary>
    Friend ReadOnly Property EntityDisplayName As String
        Get
            If EntityManagerOpportunityProduct IsNot Nothing Then
                Return EntityManagerOpportunityProduct.ManagedEntity.DisplayName
            End If
            Return _EntityName
        End Get
    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Friend Property EntityManagerOpportunityProduct() As CustomSubEntityManager(Of OpportunityProduct)
        Get
            Return _EntityManagerOpportunityProduct
        End Get
        Set(ByVal value As CustomSubEntityManager(Of OpportunityProduct))
            _EntityManagerOpportunityProduct = value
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

    Private Property ParentEntityManager() As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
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
    ''' Only records the path, and only when the file exists or can be created; a bad name leaves
    ''' the current layout in place. PopulateControls or LayoutChanged must run afterwards to
    ''' actually load it.
    ''' </summary>
    Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        If CurrentLayoutFileExists(CurrentLayoutFileName) Then
            Me.CurrentLayoutFileName = CurrentLayoutFileName
        End If
    End Sub

    ''' <summary>
    ''' Returns True at once if the layout exists. Otherwise it seeds the layout's folder with
    ''' template layouts and a MathFunctions.xml from the plugin's OpportunityTemplates folder under
    ''' the startup path. If the layout is still absent it constructs a DesignerShell for that path,
    ''' and finally reports whether the file exists now. Any exception is logged and gives False.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        Try
            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            End If

            Dim DefaultLayoutFileName As String = String.Empty
            ' The template set is chosen by whether the product entity has a field named Cost,
            ' looked up by alias first and then by display name. Without such a field, the
            ' templates whose names end in Int are copied under the same target names, so later
            ' code sees the same file names either way.
            Dim FieldDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias("Cost", EntityManagerOpportunityProduct)
            If FieldDescriptor Is Nothing Then
                FieldDescriptor = Products.GetFieldDescriptorByDisplayName("Cost", EntityManagerOpportunityProduct)
            End If

            If FieldDescriptor IsNot Nothing Then
                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products.dly"
                ' Each copy happens only when the template exists and the target does not, so
                ' layouts or math files already in the folder are never overwritten. Targets are
                ' built from JustPath of the requested layout path plus a fixed file name, which
                ' puts the templates beside the requested layout.
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLine.dly"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products Memo.dly"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products Memo.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctions.xml"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
                End If
            Else
                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\ProductsInt.dly"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MultiLineInt.dly"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products MultiLine.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\Products MemoInt.dly"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\Products Memo.dly") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\Products Memo.dly")
                End If

                DefaultLayoutFileName = Application.StartupPath & "\\Plugins\Gallanex Computing\OpportunityTemplates\PRODUCT_SERVICE.MathFunctionsInt.xml"
                If System.IO.File.Exists(DefaultLayoutFileName) And Not System.IO.File.Exists(JustPath(CurrentLayoutFileName) & "\MathFunctions.xml") Then
                    System.IO.File.Copy(DefaultLayoutFileName, JustPath(CurrentLayoutFileName) & "\MathFunctions.xml")
                End If
            End If

            ' Reached when neither the original file nor a seeded copy with the same name exists.
            ' The DesignerShell is constructed with the form, the entity name and its descriptor,
            ' and the check below decides the result from what is on disk afterwards.
            If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                Dim oDesigner As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, FindForm(), Me.EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName), True, True)
            End If

            If System.IO.File.Exists(CurrentLayoutFileName) Then
                Return True
            End If
            Return False

        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Hooks the hover tooltip for each control added to the form and, by recursing with a new
    ''' ControlEventArgs, for every control already nested inside it. The recursion also calls
    ''' MyBase.OnControlAdded for each nested control, so ControlAdded handlers on the form see
    ''' those controls too. Controls added later to an inner container raise that container's event,
    ''' not this one, and are not hooked.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)

        AddHandler e.Control.MouseHover, AddressOf Me.Tooltip_MouseHover

        If e.Control.HasChildren Then
            For Each cControl As Control In e.Control.Controls
                OnControlAdded(New ControlEventArgs(cControl))
            Next cControl
        End If

        MyBase.OnControlAdded(e)

    End Sub

    ''' <summary>
    ''' Reads tooltip and actfield late-bound from the hovered control, then from its parent, then
    ''' from its grandparent, taking the first lookup that does not throw, so a part inside a
    ''' composite control can show the composite's tip. The header falls back to the control's Name
    ''' when its own actfield is empty. Nothing is shown without tip text, and any other failure is
    ''' swallowed.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stip As New Janus.Windows.Common.SuperTipSettings
            Try
                stip.Text = sender.tooltip
            Catch ex As Exception
                Try
                    stip.Text = sender.parent.tooltip
                Catch ex2 As Exception
                    Try
                        stip.Text = sender.parent.parent.tooltip
                    Catch ex3 As Exception
                    End Try
                End Try
            End Try

            Try
                stip.HeaderText = sender.actfield
                If stip.HeaderText = String.Empty Then
                    Try
                        stip.HeaderText = sender.name
                    Catch ex1 As Exception
                    End Try
                End If
            Catch ex As Exception
                Try
                    stip.HeaderText = sender.parent.actfield
                Catch ex2 As Exception
                    Try
                        stip.HeaderText = sender.parent.parent.actfield
                    Catch ex3 As Exception
                    End Try
                End Try
            End Try

            If stip.Text <> String.Empty Then
                stip.WordWrap = True

                stip.ToolTipStyle = Janus.Windows.Common.ToolTipStyle.Office2003

                ' Shown at the current cursor position, where the mouse is hovering, for 5000
                ' milliseconds.
                janusSuperTip1.Show(stip, System.Windows.Forms.Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EntityBinding_AddingNew() Handles _EntityBindingSource.AddingNew
        Try
            Dim test As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_AddingNew")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes every bound control. SetValues descends into containers, so fields inside panels
    ''' are reloaded when the position changes.
    ''' </summary>
    Private Sub EntityBinding_CurrentChanged() Handles _EntityBindingSource.CurrentChanged
        Try
            For Each item As Control In Me.Controls
                SetValues(item)
            Next
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentChanged")
        End Try
    End Sub

    Private Sub EntityBinding_CurrentItemChanged() Handles _EntityBindingSource.CurrentItemChanged
        Try
            Dim test As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_CurrentItemChanged")
        End Try
    End Sub

    Private Sub EntityBinding_PositionChanged() Handles _EntityBindingSource.PositionChanged
        Try
            Dim test As String = ""
        Catch ex As Exception
            LogError.Write(ex, "EntityBinding_PositionChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the binding source and product manager are set before EntityDescriptor,
    ''' because EntityName reads the manager. A layout path that cannot be found or created is not
    ''' stored, and PopulateControls then warns about it. Errors in this setup block are rethrown to
    ''' the caller, while the compiler created at the end only logs its failure.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal HostTableName As ACTData.ACTTableName, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, _
                   ByVal cEntityManager As CustomSubEntityManager(Of OpportunityProduct), _
                   ByVal cBindingSource As BindingSource, _
                   ByVal OpportunityProduct As OpportunityProduct, _
                   ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, _
                   ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal CurrentLayoutFileName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.HostTableName = HostTableName
            Me.EntityBindingSource = cBindingSource
            Me.EntityManagerOpportunityProduct = cEntityManager
            Me.Opportunity = Opportunity
            ' Uses the manager-based EntityName, so it depends on cEntityManager having been
            ' assigned two lines above.
            Me.EntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Me.EntityName)
            Me.EntityGridEx = cEntityGridEx

            Me.ParentEntityManager = cParentEntityManager
            Me.ParentEntityItem = cParentEntityItem

            Me.Preferences_Entity = Preferences_Entity
            Me.PreferencesNetwork = Preferences
            Me.EntityViewMode = EntityViewMode
            Me.EntityTabMode = EntityTabMode
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then
                Me.CurrentLayoutFileName = CurrentLayoutFileName

            End If

            'Default for ACT entities
            If EntityBindingSource IsNot Nothing Then
                ' The error provider reads the same data source and member as the binding source,
                ' so errors reported through it line up with the bound item.
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' Fallback preference folders: a local one under My Documents and the ACT workgroup
            ' supplemental path as the shared one. New preference objects are built from these
            ' only when the caller passed Nothing.
            Dim strPreferenceLocal As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            Dim strPreferenceShare As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
            If PreferencesNetwork Is Nothing Then
                PreferencesNetwork = New Preferences_Impact(strPreferenceLocal, strPreferenceShare, HostFramework.CurrentDatabase)
            End If

            ' When the shared preference folder does not exist, it is pointed at a fixed subfolder
            ' of the workgroup path. This applies to preferences the caller supplied as well, and
            ' later layout and math-file paths are built from this value.
            If Not System.IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then
                PreferencesNetwork.PreferenceFolderShared = strPreferenceShare & "\Gallanex\Toolkit\"
            End If

            ' Created last because it needs the network preferences' SharedPreferences and the
            ' resolved EntityName.
            If Me.Preferences_Entity Is Nothing Then
                Me.Preferences_Entity = New Preferences_View(strPreferenceLocal, strPreferenceShare, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)
            End If

        Catch ex As Exception
            Throw
        End Try

        ' Layout is suspended while the designer controls, navigation bar and menu states are
        ' built, so the form lays itself out once on ResumeLayout.
        Me.SuspendLayout()
        PopulateControls()
        NavBarAdd()
        UpdateNavBar()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Me.ResumeLayout()

        Try
            Compiler = New CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm())
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

    End Sub

    ''' <summary>
    ''' Public entry that repopulates the form from CurrentLayoutFileName.
    ''' </summary>
    Public Sub PopulateControls(ByVal ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Loads the controls described by the layout file into this form through FormLayoutSync, then
    ''' binds and fills them once. Without a usable file it warns the user and leaves the form
    ''' without layout controls. The title becomes the text after the last backslash, for example
    ''' Products.dly from a path ending in \Layouts\Products.dly; with an empty path LastIndexOf
    ''' returns -1, Substring(0) is used and the title is empty.
    ''' </summary>
    Private Sub PopulateControls()
        Try
            If Me.CurrentLayoutFileName <> String.Empty AndAlso CurrentLayoutFileExists(Me.CurrentLayoutFileName) Then
                Dim objLayout As Gallanex.UI.Designer.FormLayoutSync
                ' The layout is applied by the constructor call itself; the reference is dropped
                ' at once.
                objLayout = New Gallanex.UI.Designer.FormLayoutSync(Me, CurrentLayoutFileName, True)
                objLayout = Nothing

                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                Me.AutoScroll = True
                Me.ControlBox = True
                ' SetBinding is skipped without a binding source, because every value copy reads
                ' EntityBindingSource.Current.
                If EntityBindingSource IsNot Nothing Then
                    SetBinding()
                    UpdateNavBar()
                End If
            Else
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." + ControlChars.Cr + ControlChars.Cr + "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " & Me.CurrentLayoutFileName & ControlChars.Cr + ControlChars.Cr + "Could not load the custom layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            Me.Text = CurrentLayoutFileName.Substring(CurrentLayoutFileName.LastIndexOf("\") + 1)
        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try
    End Sub

    ''' <summary>
    ''' Modeless show. The open event and FormOpen math run before the window appears, so calculated
    ''' fields are filled when it is first painted. On a FormatException while showing, the user can
    ''' reopen the form with every data binding cleared. Every path ends by returning
    ''' DialogResult.Cancel.
    ''' </summary>
    Public Function ShowEntity() As Object
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)

        CalculateMathFunctions(MathMode.FormOpen)

        Try
            If HostApplication IsNot Nothing Then
                ' HostApplication must be a Form here; any other type throws InvalidCastException,
                ' which the last Catch logs.
                Me.Show(CType(HostApplication, Form))
            Else
                Me.Show()
            End If
        Catch ex As FormatException
            If MessageBox.Show(ex.Message & ControlChars.Cr & ControlChars.Cr & "You can make changes in the designer to correct this issue." & ControlChars.Cr & ControlChars.Cr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each ctrControl As Control In Me.Controls
                    ClearDataBindings(ctrControl)
                Next
                Try
                    Me.Show()
                Catch exx As Exception
                    LogError.Write(exx, "ShowEntity:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch exoom As OutOfMemoryException
            MessageBox.Show(exoom.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try

        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Modal show positioned on SubEntityItem. The list is attached only when the binding source
    ''' has no data source yet, so an existing source is kept, and the item is located in
    ''' SubEntityList by its Id. A Nothing item shows the form at the current position, and a
    ''' Nothing list returns Abort without showing. Errors while positioning are logged and
    ''' reported, yet the dialog is still shown.
    ''' </summary>
    Public Function ShowEntityDialog(ByVal SubEntityItem As OpportunityProduct, ByVal SubEntityList As CustomEntityList(Of OpportunityProduct)) As System.Windows.Forms.DialogResult
        Try
            If SubEntityItem IsNot Nothing Then
                If SubEntityList IsNot Nothing Then
                    If EntityBindingSource.DataSource Is Nothing Then
                        EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    LogError.Write(New System.Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    Return DialogResult.Abort
                End If

                _isNew = SubEntityItem.IsNew
                ' IndexOfKey gives the item's index in SubEntityList. ResetCurrentItem then
                ' signals that the current item changed, so bound controls reread it even when the
                ' position value did not move.
                EntityBindingSource.Position = SubEntityList.IndexOfKey(CType(SubEntityItem, OpportunityProduct).Id)
                EntityBindingSource.ResetCurrentItem()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)

            CalculateMathFunctions(MathMode.FormOpen)

            If HostApplication IsNot Nothing Then
                ' The returned DialogResult is whatever the closing path set: OK from Save and
                ' Close, Cancel from a confirmed cancel.
                Return Me.ShowDialog(CType(HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As FormatException
            If MessageBox.Show(ex.Message & ControlChars.Cr & ControlChars.Cr & "You can make changes in the designer to correct this issue." & ControlChars.Cr & ControlChars.Cr & "Load the form without data?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each ctrControl As Control In Me.Controls
                    ClearDataBindings(ctrControl)
                Next
                Try
                    Me.ShowDialog()
                Catch exx As Exception
                    LogError.Write(exx, "ShowEntityDialog:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch exoom As OutOfMemoryException
            MessageBox.Show(exoom.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch Pdex As Act.Framework.PermissionDeniedException
            MessageBox.Show(Pdex.Message, "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return DialogResult.Cancel
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try


        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Restores the last saved bounds, keyed by form name plus entity name, for example
    ''' Name_Entity.X and Name_Entity.Maximized. A maximized flag of TRUE wins over the stored
    ''' rectangle. Otherwise the bounds are applied only when both X and Y are above zero, so a
    ''' window saved at the screen's left or top edge opens at its default place. Missing or
    ''' non-numeric values are swallowed by the empty Catch.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Me.RememberLastPosition Then
                'Check for Saved Size and Location
                Dim IRF As String = Me.Name & "_" & EntityName
                If Preferences_Entity.GetValue(IRF & ".X") <> String.Empty Then
                    If Preferences_Entity.GetValue(IRF & ".Maximized") = "TRUE" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        If CInt(Preferences_Entity.GetValue(IRF & ".X")) > 0 And CInt(Preferences_Entity.GetValue(IRF & ".Y")) > 0 Then
                            ' The string preference values convert implicitly to Integer for both
                            ' the rectangle and the point.
                            Me.DesktopBounds = New System.Drawing.Rectangle(Preferences_Entity.GetValue(IRF & ".X"), Preferences_Entity.GetValue(IRF & ".Y"), Preferences_Entity.GetValue(IRF & ".Width"), Preferences_Entity.GetValue(IRF & ".Height"))
                            Me.Location = New Point(Preferences_Entity.GetValue(IRF & ".X"), Preferences_Entity.GetValue(IRF & ".Y"))
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Abort comes from a declined cancel in the other Closing handler and keeps the form open. A
    ''' confirmed Cancel closes without saving; for a modal form the close box sets Cancel before
    ''' this runs. Any other result, such as None from a modeless close or OK from Save and Close,
    ''' saves first. The close event and FormClose math run only when that save succeeds, and a
    ''' failed save keeps the form open.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Me.DialogResult = DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            ElseIf Me.DialogResult = DialogResult.Cancel Then
                ' The close event is raised by FormClosing once the cancel is confirmed.
                e.Cancel = False
            ElseIf SaveChanges() Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        'Save Size and Location
        Try
            ' Skipped only for Abort (a declined cancel), which exits above.
            Dim strPrefixForDefaultName As String = Me.Name & "_" & EntityName
            ' Runs on every close attempt that reaches here, including one kept open by a failed
            ' save, so bounds are recorded even when the form does not close.
            Preferences_Entity.SetValue(strPrefixForDefaultName & ".X", Me.Location.X)
            Preferences_Entity.SetValue(strPrefixForDefaultName & ".Y", Me.Location.Y)

            ' With a designer toolbar on the form, 24 is taken off the stored height; for example,
            ' a form 600 pixels high is stored as 576.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Preferences_Entity.SetValue(strPrefixForDefaultName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(strPrefixForDefaultName & ".Height", Me.Size.Height)
            Else
                Preferences_Entity.SetValue(strPrefixForDefaultName & ".Width", Me.Size.Width)
                Preferences_Entity.SetValue(strPrefixForDefaultName & ".Height", Me.Size.Height - 24)
            End If
            ' IIf returns Object, so SetValue receives the string TRUE or FALSE, which the Load
            ' handler compares against TRUE.
            Preferences_Entity.SetValue(strPrefixForDefaultName & ".Maximized", IIf(Me.WindowState = FormWindowState.Maximized, "TRUE", "FALSE"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to a Cancel result. ConfirmCancel is written as FALSE the first time it reads
    ''' empty, so the prompt appears only after the preference is set to TRUE. Declining sets Abort,
    ''' which the other Closing handler turns into a form that stays open; Abort is cleared once this
    ''' close is over, so a later close is handled again.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        If Me.DialogResult = DialogResult.Cancel Then
            'Check for preferences on changed data cancel
            Dim changefound As DialogResult = Windows.Forms.DialogResult.Yes
            If PreferencesNetwork.GetValue("ConfirmCancel") = "" Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then
                changefound = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            If changefound = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                CalculateMathFunctions(MathMode.FormClose)
            Else
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                ' BeginInvoke queues ResetAbortResult until the current message has been handled,
                ' so the Abort is still visible to the other Closing handler during this close.
                ' BeginInvoke needs a window handle, hence the IsHandleCreated check.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only clears Abort, so a result that another path set in the meantime is left as it is.
    ''' </summary>
    Private Sub ResetAbortResult()
        If DialogResult = Windows.Forms.DialogResult.Abort Then DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' Called by LayoutChanged before the old controls are disposed. An error is logged and ends
    ''' the walk at that control.
    ''' </summary>
    Sub UnBindControls()
        Try
            For Each objControl As Control In Me.Controls
                UnBindControl(objControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

    ''' <summary>
    ''' Recursive, so bindings on nested controls are removed too. The show methods use it to retry
    ''' a form whose bindings failed to format.
    ''' </summary>
    Private Sub ClearDataBindings(ByVal ctrControl As Control)
        ctrControl.DataBindings.Clear()
        For Each ctrChild As Control In ctrControl.Controls
            ClearDataBindings(ctrChild)
        Next
    End Sub

    ''' <summary>
    ''' Runs once per layout. BindControl and the SetValues pass both recurse into containers.
    ''' </summary>
    Sub SetBinding()
        Try
            If BindingsControlsCompleted Then
                Exit Sub
            Else
                BindingsControlsCompleted = True
            End If
            ' Binding finishes a full pass over the tree before any value is loaded, so every
            ' control already has its host objects and handlers when SetValues assigns its value.
            For Each objControl As Control In Me.Controls
                BindControl(objControl)
            Next

            For Each objControl As Control In Me.Controls
                SetValues(objControl)
            Next

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Loads one control, and recursively its children, from the current item. The field is found
    ''' by display name, then by alias, and the target property comes from the control's
    ''' ACTPropertyName, defaulting to value, and is set late-bound. An error on one control is
    ''' logged and the walk still goes on to its children, because the child loop sits outside the
    ''' Try.
    ''' </summary>
    Private Sub SetValues(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim FieldName As String = String.Empty
                FieldName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If FieldName <> String.Empty Then
                    Dim cDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(FieldName, EntityManagerOpportunityProduct)
                    If cDescriptor Is Nothing Then
                        cDescriptor = Products.GetFieldDescriptorByAlias(FieldName, EntityManagerOpportunityProduct)
                    End If

                    If cDescriptor IsNot Nothing Then
                        Dim strMethod As String = ""
                        Dim strPropertyName As String = "value"
                        If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                            strPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
                        End If

                        ' Compared in upper case, so ACTPropertyName is case-insensitive: Value,
                        ' VALUE and value all take the same branch. Unlisted names fall to Case
                        ' Else, which writes the Text property.
                        Select Case strPropertyName.ToUpper()
                            Case "DATEVALUE"    'Isolate caps
                                CType(cControl, Object).DateValue = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case "VALUE"    'Isolate caps
                                ' A Nothing field value becomes an empty string for a ComboBox and
                                ' DBNull for any other control.
                                If cDescriptor.GetValue(EntityBindingSource.Current) IsNot Nothing Then
                                    CType(cControl, Object).value = cDescriptor.GetValue(EntityBindingSource.Current)
                                Else
                                    If TypeOf cControl Is ComboBox Then
                                        CType(cControl, Object).value = String.Empty
                                    Else
                                        CType(cControl, Object).value = DBNull.Value
                                    End If
                                End If

                            Case "SelectionStart".ToUpper() 'IsolateCaps
                                CType(cControl, Object).SelectionStart = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case "ValueInteger".ToUpper() 'IsolateCaps
                                CType(cControl, Object).ValueInteger = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case "Checked".ToUpper() 'IsolateCaps
                                CType(cControl, Object).Checked = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case "TEXTRTF".ToUpper() 'IsolateCaps
                                CType(cControl, Object).TEXTRTF = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case "ACTImage".ToUpper() 'IsolateCaps
                                CType(cControl, Object).Image = cDescriptor.GetValue(EntityBindingSource.Current)

                            Case Else
                                cControl.Text = cDescriptor.GetValue(EntityBindingSource.Current)
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "LoadValues")
        End Try

        If cControl.HasChildren Then
            For Each cChildControl As Control In cControl.Controls
                SetValues(cChildControl)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds the first control in the container tree whose ACTField equals the given name and
    ''' writes the value through its ACTPropertyName. Returns True once written, and False when no
    ''' control matches or an error is logged. UpdateMathFieldResults uses it to place computed
    ''' results.
    ''' </summary>
    Friend Function SetValue(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String, ByVal value As Object) As Boolean
        Try
            Dim ControlItem As Control
            For Each ControlItem In ctrContainer.Controls
                If TypeDescriptor.GetProperties(ControlItem)("ACTField") IsNot Nothing AndAlso ACTDataMemberField = TypeDescriptor.GetProperties(ControlItem)("ACTField").GetValue(ControlItem) Then
                    Dim strMethod As String = ""
                    Dim strPropertyName As String = "value"
                    If TypeDescriptor.GetProperties(ControlItem)("ACTPropertyName") IsNot Nothing Then
                        strPropertyName = TypeDescriptor.GetProperties(ControlItem)("ACTPropertyName").GetValue(ControlItem)
                    End If
                    Select Case strPropertyName.ToUpper()
                        Case "DATEVALUE"
                            CType(ControlItem, Object).datevalue = Convert.ToDateTime(value)
                        Case "VALUE"
                            CType(ControlItem, Object).value = Convert.ToDouble(value)
                        Case "SelectionStart".ToUpper()
                            CType(ControlItem, Object).SelectionStart = value
                        Case "ValueInteger".ToUpper()
                            CType(ControlItem, Object).ValueInteger = Convert.ToInt32(value)
                        Case "ACTImage".ToUpper()
                            CType(ControlItem, Object).Image = value
                        Case Else
                            ControlItem.Text = value
                    End Select
                    Return True
                ElseIf ControlItem.HasChildren Then
                    ' Depth-first search: a nested match ends the search with True, while a
                    ' container with no match lets the loop go on to its next sibling.
                    If SetValue(ControlItem, ACTDataMemberField, value) Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the same property that SetValue writes. Nothing from value or ValueInteger comes back
    ''' as 0, and Nothing text as an empty string.
    ''' </summary>
    Private Function GetValue(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Object

        Try
            Dim ControlItem As Control
            For Each ControlItem In ctrContainer.Controls
                If TypeDescriptor.GetProperties(ControlItem)("ACTField") IsNot Nothing AndAlso ACTDataMemberField = TypeDescriptor.GetProperties(ControlItem)("ACTField").GetValue(ControlItem) Then

                    Dim strPropertyName As String = "value"
                    If TypeDescriptor.GetProperties(ControlItem)("ACTPropertyName") IsNot Nothing Then
                        strPropertyName = TypeDescriptor.GetProperties(ControlItem)("ACTPropertyName").GetValue(ControlItem)
                    End If

                    Select Case strPropertyName.ToUpper()
                        Case "DATEVALUE"
                            Return CType(ControlItem, Object).datevalue
                        Case "VALUE"
                            If CType(ControlItem, Object).value IsNot Nothing Then
                                Return CType(ControlItem, Object).value
                            Else
                                Return 0
                            End If
                        Case "SelectionStart".ToUpper()
                            Return CType(ControlItem, Object).SelectionStart
                        Case "ValueInteger".ToUpper()
                            If CType(ControlItem, Object).ValueInteger IsNot Nothing Then
                                Return CType(ControlItem, Object).ValueInteger
                            Else
                                Return 0
                            End If
                        Case "ACTImage".ToUpper()
                            Return CType(ControlItem, Object).Image
                        Case Else
                            If ControlItem.Text IsNot Nothing Then
                                Return CType(ControlItem, Object).Text
                            Else
                                Return ""
                            End If
                    End Select
                ElseIf ControlItem.HasChildren Then
                    FindControlsByACTDField(ControlItem, ACTDataMemberField)
                End If
            Next
            Return Nothing
        Catch ex As Exception
            LogError.Write(ex, "GetValue")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first search returning the first control whose ACTField equals the name, or Nothing.
    ''' UpdateMathFieldResults uses it to require a result control before converting anything.
    ''' </summary>
    Private Function FindControlsByACTDField(ByVal ctrContainer As Control, ByVal ACTDataMemberField As String) As Control
        Try
            Dim ControlItem As Control
            For Each ControlItem In ctrContainer.Controls
                'Look up this controls datamemberfield until proven true
                If TypeDescriptor.GetProperties(ControlItem)("ACTField") IsNot Nothing AndAlso ACTDataMemberField = TypeDescriptor.GetProperties(ControlItem)("ACTField").GetValue(ControlItem) Then
                    Return ControlItem
                ElseIf ControlItem.HasChildren Then
                    Dim ChildItem As Control = FindControlsByACTDField(ControlItem, ACTDataMemberField)
                    If ChildItem IsNot Nothing Then
                        Return ChildItem
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "FindControlsByACTDField")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes a control's value, and those of the controls it contains, into the current item.
    ''' Errors are shown to the user but not rethrown, so SaveChanges still updates the item even
    ''' when one field failed.
    ''' </summary>
    Private Sub SaveValues(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim FieldName As String = String.Empty
                FieldName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If FieldName <> String.Empty Then
                    Dim cDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(FieldName, EntityManagerOpportunityProduct)
                    If cDescriptor Is Nothing Then
                        cDescriptor = Products.GetFieldDescriptorByAlias(FieldName, EntityManagerOpportunityProduct)
                    End If

                    If cDescriptor IsNot Nothing Then
                        ' A Discount field is stored from its text after Strings.StripNonNumeric.
                        ' Exit Sub returns before the type switch and before the child loop at the
                        ' end, so controls nested inside a Discount control are not saved.
                        If FieldName.ToUpper = "DISCOUNT" Then
                            cDescriptor.SetValue(EntityBindingSource.Current, Strings.StripNonNumeric(cControl.Text))
                            Exit Sub
                        End If

                        ' The field type number picks how the control is read: 10, 12 and 13 parse
                        ' the text as a date, 11 reads DateValue from a CalendarComboGallanex, 14
                        ' and 15 take an image, 0 a check state, 5 RTF text, and any other type
                        ' the plain text. The casts require the layout to have placed a matching
                        ' control on each field; a mismatch throws and is reported.
                        Select Case cDescriptor.ACTFieldType
                            Case 10, 12, 13
                                ' This is the text of a date mask with no digits entered, and it
                                ' is stored as no value. Any other text must parse as a date, or
                                ' the conversion throws and is reported.
                                If cControl.Text = "  /  / " Then
                                    cDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                                Else
                                    cDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDateTime(cControl.Text))
                                End If

                            Case 11
                                cDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, CalendarComboGallanex).DateValue)

                            Case 14, 15
                                cDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, PictureBoxGallanex).Image)

                            Case 0
                                cDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, CheckBoxGallanex).Checked)

                            Case 5
                                cDescriptor.SetValue(EntityBindingSource.Current, CType(cControl, RichTextBoxGallanex).TextRTF)

                            Case Else
                                cDescriptor.SetValue(EntityBindingSource.Current, Convert.ToString(cControl.Text))   'Will revert to the datatype of the origional data source value.

                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            ' The table name is removed from the message before it is shown. The walk then
            ' continues with this control's children.
            MessageBox.Show(ex.Message.Replace("TBL_PRODUCTSERVICE", ""), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        If cControl.HasChildren Then
            For Each cChildControl As Control In cControl.Controls
                SaveValues(cChildControl)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prepares one control and its children. It injects HostFramework, HostApplication and
    ''' EntityName through TypeDescriptor, so custom controls that declare those properties receive
    ''' them, attaches Validated handlers, colors calculation fields and disables read-only fields.
    ''' The descriptor lookup order differs by table: TBL_CUSTOM tries display name first,
    ''' TBL_PRODUCTS tries alias first.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Try
            'MUST be at the top for validated event
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If

            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                Dim FieldName As String = String.Empty
                FieldName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)

                If Not FieldName = String.Empty Then

                    'MUST be at the top for validated event
                    AddHandler cControl.Validated, AddressOf cControl_Validated

                    'Determine fields that are used in calculations
                    Select Case FieldCalculationType(FieldName)
                        ' FieldCalculationType also loads the math DataSet on first use, so the
                        ' table exists before any CalculateMathFunctions handler can fire. Both a
                        ' formula input and a result field recalculate when validated.
                        Case GallanexEnumorators.MathFunctionCalc.MathFormula
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' The background is replaced only when it is still plain white, so a
                            ' color chosen in the designer is kept. ToArgb compares by value,
                            ' because a named Color and an equal ARGB Color are not equal under
                            ' the = operator.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If

                        Case GallanexEnumorators.MathFunctionCalc.Resultfield
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If

                        Case GallanexEnumorators.MathFunctionCalc.NotACalculationField
                    End Select

                    ' ACTBindable matters only when no descriptor was found below; a True value
                    ' then disables the control.
                    Dim Bindable As String = False
                    If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                        Bindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
                    End If

                    Dim BindingProperty As String = "Text"
                    If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                        BindingProperty = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
                    End If

                    ' The three user-name fields are forced to not bindable, whatever ACTBindable
                    ' says.
                    If FieldName.ToUpper = "CREATEUSERNAME" Or FieldName.ToUpper = "EDITUSERNAME" Or FieldName.ToUpper = "MANAGERUSERNAME" Then
                        Bindable = False
                    End If

                    Dim ReadOnlyFound As Boolean = False
                    Dim cIsReadOnly As Boolean = False

                    ' Only TBL_CUSTOM, TBL_CONTACT and TBL_PRODUCTS are looked up. For any other
                    ' host table ReadOnlyFound stays False, and only ACTBindable decides.
                    Select Case HostTableName
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            Dim DES As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(FieldName, EntityManagerOpportunityProduct)
                            If DES Is Nothing Then
                                DES = Products.GetFieldDescriptorByAlias(FieldName, EntityManagerOpportunityProduct)
                            End If
                            If DES IsNot Nothing Then
                                ReadOnlyFound = True
                                cIsReadOnly = DES.IsReadOnly
                            End If

                        Case ACTData.ACTTableName.TBL_CONTACT
                            Dim DES As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByAlias(HostFramework, FieldName)
                            If DES IsNot Nothing Then
                                ReadOnlyFound = True
                                cIsReadOnly = DES.IsReadOnly
                            End If

                        Case ACTData.ACTTableName.TBL_PRODUCTS
                            Dim DES As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(FieldName, EntityManagerOpportunityProduct)
                            If DES Is Nothing Then
                                DES = Products.GetFieldDescriptorByDisplayName(FieldName, EntityManagerOpportunityProduct)
                            End If
                            If DES IsNot Nothing Then
                                ReadOnlyFound = True
                                cIsReadOnly = DES.IsReadOnly
                            End If

                            'Set attributes for Combobox
                            If TypeOf cControl Is ComboBoxGallanex Then
                                ' Combo boxes on product fields receive their list attributes from
                                ' the field descriptor found above.
                                CustomControls.SetAttributes.SetComboBox(HostFramework, cControl, DES, Nothing, Nothing)
                            End If

                    End Select

                    ' Controls are only disabled here, never re-enabled, so a control disabled in
                    ' the layout stays disabled.
                    If ReadOnlyFound Then
                        If cIsReadOnly Then
                            cControl.Enabled = False
                        End If
                    Else
                        If Bindable Then
                            cControl.Enabled = False
                        End If
                    End If
                End If
            End If

            If cControl.HasChildren Then
                Dim cChildControl As Control
                For Each cChildControl In cControl.Controls
                    BindControl(cChildControl)
                Next
            End If
        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' When the framework rejects field metadata, ReadOnly is cleared late-bound on the
            ' control. This control's children are not visited, because the child loop is inside
            ' the Try.
            CType(cControl, Object).ReadOnly = False
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of BindControl, run before controls are disposed. It clears every injected
    ''' property, including several that BindControl never sets, detaches the Validated handlers,
    ''' hides controls mapped to a product field and clears their data bindings. RemoveHandler with
    ''' AddressOf matches the earlier AddHandler by method and target, so the same delegates come
    ''' off.
    ''' </summary>
    Private Sub UnBindControl(ByVal cControl As Control)
        Try
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Nothing)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Nothing)
            End If

            Dim FieldName As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                FieldName = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If Not FieldName = String.Empty Then
                    RemoveHandler cControl.Validated, AddressOf cControl_Validated

                    Select Case FieldCalculationType(FieldName)
                        Case GallanexEnumorators.MathFunctionCalc.NotACalculationField
                            'Nothing needs to be done here at this time. Future use.
                        Case GallanexEnumorators.MathFunctionCalc.MathFormula
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case GallanexEnumorators.MathFunctionCalc.Resultfield
                            RemoveHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                    End Select
                End If
            End If

            Dim Bindable As String = False
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                Bindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If

            Dim BindingProperty As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                BindingProperty = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If

            If FieldName IsNot Nothing Then
                If FieldName.ToString.ToUpper = "CREATEUSERNAME" Or FieldName.ToString.ToUpper = "EDITUSERNAME" Or FieldName.ToString.ToUpper = "MANAGERUSERNAME" Then
                    Bindable = False
                End If
            End If

            If FieldName IsNot Nothing Then
                Dim DES As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByDisplayName(FieldName, EntityManagerOpportunityProduct)
                If DES Is Nothing Then
                    DES = Products.GetFieldDescriptorByAlias(FieldName, EntityManagerOpportunityProduct)
                End If

                If DES IsNot Nothing Then
                    ' A control mapped to a product field is hidden before LayoutChanged disposes
                    ' it.
                    cControl.Visible = False
                    If DES.IsReadOnly Then
                        cControl.Enabled = False
                    End If
                Else
                    If Not FieldName = String.Empty Then
                        If Bindable Then
                            cControl.Enabled = False
                        End If
                    End If
                End If

                If cControl.DataBindings.Count > 0 Then
                    cControl.DataBindings.Clear()
                End If

            End If

            If cControl.HasChildren Then
                Dim cChildControl As Control
                For Each cChildControl In cControl.Controls
                    UnBindControl(cChildControl)
                Next
            End If

        Catch ex As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            CType(cControl, Object).ReadOnly = False

        Catch ex As Exception
            LogError.Write(ex, "UnBindControl")
        End Try
    End Sub

    ''' <summary>
    ''' Classifies a field by scanning every math row. In active rows, a Formula containing a dot
    ''' followed by the name marks it MathFormula, and a ResultField containing the name in square
    ''' brackets marks it Resultfield; within a row the result check wins, and later rows overwrite
    ''' earlier ones. Inactive rows only set a value while nothing has matched yet. For example, an
    ''' active row with Formula containing .Qty and ResultField [Total] makes Qty a formula field
    ''' and Total a result field. With no match the result stays -1, which no Select case in
    ''' BindControl or UnBindControl handles.
    ''' </summary>
    Private Function FieldCalculationType(ByVal sFieldName As String) As Integer

        Try
            ' Loaded lazily from the entity's folder under the shared preference folder.
            ' CalculateMathFunctions loads by entity name instead, and whichever runs first fills
            ' the cache.
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & "\MathFunctions.xml")
            End If

            Dim result As Integer = -1
            Dim cRow As DataRow
            For Each cRow In oDSMathFunctions.Tables(0).Rows
                If cRow("Active") = True Then
                    If cRow("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                        result = GallanexEnumorators.MathFunctionCalc.MathFormula
                    End If
                    If cRow("resultfield").toupper.indexof("[" & sFieldName.ToUpper.Trim() & "]") <> -1 Then
                        result = GallanexEnumorators.MathFunctionCalc.Resultfield
                    End If
                ElseIf result = -1 Then
                    If cRow("Formula").ToUpper.indexof("." & sFieldName.ToUpper.Trim) <> -1 Then
                        result = GallanexEnumorators.MathFunctionCalc.MathFunctionDoesNotExist
                    End If
                    If cRow("ResultField").ToUpper.indexof(sFieldName.ToUpper.Trim) <> -1 Then
                        result = GallanexEnumorators.MathFunctionCalc.Validation
                    End If
                End If
            Next
            Return result
        Catch
            'Supress error
        End Try
        ' Any error, such as a missing file or column, classifies the field as not a calculation
        ' field.
        Return GallanexEnumorators.MathFunctionCalc.NotACalculationField
    End Function

#Region "Binding Complex Members"
    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError
        Dim test As String = "D"
    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged
        Dim test As String = "D"
    End Sub

    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentChanged

    End Sub

#End Region

    'Added to provide exit form methods the follow the extension pack..
    Public Sub cControl_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Public wrapper around the private save; the navigation Back button calls this overload.
    ''' </summary>
    Public Function SaveChanges(ByVal Save As Boolean) As Boolean
        Try
            Return SaveChanges()
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges:Boolean")
        End Try
    End Function

    ''' <summary>
    ''' Order: a current item is required; it must be linked to at least one contact, company, group
    ''' or opportunity; Me.Validate must pass, so the focused control's validation and any math
    ''' handler on it have run. Then every control's value is copied into the item, and Update
    ''' writes it unless the form's result is already Cancel. Returns True and clears the dirty flag
    ''' on success; every failure shows a message and returns False.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            ' Current is typed Object, so GetContacts, GetCompanies and Update below are
            ' late-bound calls on the item.
            If EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            'Call check to validate all related fields
            If EntityBindingSource.Current.GetContacts(Nothing) Is Nothing And EntityBindingSource.Current.GetCompanies(Nothing) Is Nothing And EntityBindingSource.Current.GetGroups(Nothing) Is Nothing And EntityBindingSource.Current.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Validate fires Validating and Validated on the focused control, which is how a field
            ' still being edited is committed and recalculated before values are copied.
            If Me.Validate() Then
                For Each ctrControl As Control In Me.Controls
                    SaveValues(ctrControl)
                Next
                If Preferences_Entity IsNot Nothing Then
                    ' A Cancel result still copies values into the in-memory item, but skips
                    ' Update.
                    If DialogResult <> Windows.Forms.DialogResult.Cancel Then
                        EntityBindingSource.Current.Update()
                    End If
                End If

                IsDirty(EntityBindingSource.Current) = False
                Return True
            End If

            MessageBox.Show("Could not save changes at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch oom As OutOfMemoryException
            MessageBox.Show(oom.Message & ControlChars.Cr & ControlChars.Cr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Dim strError As String = ex.Message
            If Not ex.InnerException Is Nothing Then
                strError = strError & ControlChars.Cr & ControlChars.Cr & "INNER: " & ex.InnerException.Message
            End If
            MessageBox.Show(strError, "Error Saving record", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            LogError.Write(ex, "SaveChanges")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Shared helper: sets the error message on every control whose binding member equals the given
    ''' property name. A name with no binding sets nothing.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As System.Windows.Forms.BindingManagerBase, ByVal pErrorProvider As System.Windows.Forms.ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            ' check bindings of form for binding that matches requested DataSource and 
            Dim objBinding As System.Windows.Forms.Binding
            For Each objBinding In pBindingBase.Bindings
                Dim objBindingMemberInfo As System.Windows.Forms.BindingMemberInfo
                objBindingMemberInfo = objBinding.BindingMemberInfo
                If objBindingMemberInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(objBinding.Control, pstrErrorMessage)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem raises the change notification for the current item, so controls bound to
    ''' the source refresh from it.
    ''' </summary>
    Public Sub RefreshUI()
        EntityBindingSource.ResetCurrentItem()
    End Sub

#Region "NavBar"

    ''' <summary>
    ''' Adopts the navigation bar the layout placed on the form. Assigning the WithEvents field
    ''' moves every Handles usrPanelNavBar handler to this bar, which is why LayoutChanged calls it
    ''' again after rebuilding. The bar is docked to the top with a fixed height of 35 and kept out
    ''' of the tab order.
    ''' </summary>
    Public Sub NavBarAdd()
        Try
            Me.usrPanelNavBar = FindNavBar()
            If Me.usrPanelNavBar IsNot Nothing Then
                Me.usrPanelNavBar.Dock = DockStyle.Top
                Me.usrPanelNavBar.Location = New System.Drawing.Point(0, 0)
                Me.usrPanelNavBar.Visible = True
                Me.usrPanelNavBar.Name = "PanelNavBar"
                Me.usrPanelNavBar.Size = New System.Drawing.Size(828, 35)
                Me.usrPanelNavBar.TabStop = False
                Me.usrPanelNavBar.TabIndex = 99999
                Me.Controls.Add(Me.usrPanelNavBar)
                Me.usrPanelNavBar.Visible = True
            End If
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
    ''' Only top-level controls are searched, and the first navigation bar of either type is
    ''' returned. Errors are rethrown as ACTCustomException, which NavBarAdd logs.
    ''' </summary>
    Private Function FindNavBar() As Control
        Try
            Dim cControl As Control
            For Each cControl In Me.Controls
                If TypeOf cControl Is usrPanelNavBarV2 Or TypeOf cControl Is usrPanelNavBar Then
                    Return cControl
                End If
            Next
        Catch ex As Exception
            Throw New ExceptionCustom.ACTCustomException("FindNavBar: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Saves first, so the designer never opens over unsaved edits. After the modal designer
    ''' closes, the math table is reloaded and LayoutChanged rebuilds the form from the same layout
    ''' file, picking up whatever the designer changed.
    ''' </summary>
    Private Sub OpenDesigner()
        Try
            If SaveChanges() Then
                NavBarRemove()
                Dim di As New Gallanex.UI.Designer.DesignerShell(Me.CurrentLayoutFileName, Me, Me.EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)

                Try
                    di.ShowDialog(CType(HostApplication, Form))
                Catch fex As System.IO.FileLoadException
                    ' Only the framework's assembly-load message is handled specially; other load
                    ' failures are logged with their own message as the tag.
                    If fex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                        ' The offered repair copies the assembly of the same name from the .NET
                        ' Framework folder named after the runtime version into the application's
                        ' Plugins folder. It asks first, and runs only when the framework copy
                        ' exists and no plugin copy does; the host must then be restarted.
                        Dim WinTempDll As String = "C:\Windows\Microsoft.NET\Framework\" & fex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(fex.FileName).Name & ".dll"
                        Dim ActDLL As String = Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(fex.FileName).Name & ".dll"
                        If System.IO.File.Exists(WinTempDll) Then
                            If Not System.IO.File.Exists(ActDLL) Then
                                If MessageBox.Show("ERROR: Could not load file or assembly: " & fex.FileName & vbCr & "Microsoft framework files access was denied." & ControlChars.Cr & ControlChars.Cr & "Do you want to correct this other plug-ins behavior?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    System.IO.File.Copy(WinTempDll, ActDLL)
                                    If System.IO.File.Exists(ActDLL) Then
                                        MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & ControlChars.Cr & ControlChars.Cr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        LogError.Write(fex, fex.Message)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "OpenDesigner")
                Finally
                    ' Disposed in every case, including after a load failure.
                    di.Dispose()
                End Try
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & "\MathFunctions.xml")
                LayoutChanged(Me.CurrentLayoutFileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDesigner")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the binding source, the shared preference folder and the current layout to the bar,
    ''' then sets menu states. Both ID strings stay empty, so the open-parent entries are disabled.
    ''' The designer entry is shown only to users who can modify the database, and errors are
    ''' swallowed.
    ''' </summary>
    Private Sub UpdateNavBar()
        Try
            If Me.usrPanelNavBar Is Nothing Then
                Exit Sub
            End If

            Me.usrPanelNavBar.UpdateNavBar(Me.EntityBindingSource, Preferences_Entity.PreferenceFolderShared, Me.CurrentLayoutFileName)
            Dim strID As String = String.Empty
            Dim strHistoryID As String = String.Empty

            If strID = String.Empty Or strHistoryID = String.Empty Then
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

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
    ''' Closes with OK only after a successful save; a failed save leaves the form open with its
    ''' message already shown.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() Then
                MessageBox.Show("This record was saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Every navigation button saves the current record first and moves only when that succeeds, so
    ''' a failed save keeps the user on the record with the problem.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try
            If SaveChanges() Then
                Me.EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnFirst_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same save-then-move rule as the other navigation buttons, but through the public SaveChanges
    ''' overload.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If SaveChanges(True) Then
                Me.EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnBack_Click")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() Then
                Me.EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNext_Click")
        End Try
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnLastClick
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
    ''' Removes the current item from the binding source after confirmation. If another item becomes
    ''' current, that item is updated and the list is flagged for refresh; with nothing left the
    ''' form closes. A PermissionDeniedException is shown rather than logged.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                EntityBindingSource.Remove(Me.EntityBindingSource.Current)
                If EntityBindingSource.Current IsNot Nothing Then
                    EntityBindingSource.Current.Update()
                    UpdateNavBar()
                    NeedToRefreshList = True
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Act.Framework.PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Records are not added from this form; the message appears only after the current record has
    ''' been saved.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As EventArgs) Handles usrPanelNavBar.btnNewClick
        Try
            If SaveChanges() Then
                MessageBox.Show("Not supported at this time. Please use the 'New' icon on the toolbar.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates every math row against the saved record. Validate runs here and again inside
    ''' SaveChanges.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            If Me.Validate() Then
                If SaveChanges() Then
                    CalculateMathFunctions(MathMode.All)
                    UpdateNavBar()
                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMath_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Sets Cancel before closing, so the Closing handler skips saving and FormClosing applies the
    ''' confirm-cancel preference.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            If MessageBox.Show("Are you sure you want to cancel all changes?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the visible client area to a print preview. Landscape defaults to TRUE on first use.
    ''' The navigation bar and any designer toolbar are hidden and the background set to white,
    ''' DoEvents lets the form repaint before PrintForm captures it, and the Finally block restores
    ''' both whether printing succeeds or not.
    ''' </summary>
    Private Sub BtnQuickPrintClick_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnQuickPrintClick
        Try
            Dim blnLandscape As Boolean = False
            Try
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = "" Then PreferencesNetwork.SetValue("QuickPrintLandscape", "TRUE")
                blnLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try

            ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side.
            Dim myMargin As New Printing.Margins(30, 30, 30, 30)
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins = myMargin
            PrintForm1.PrintAction = PrintAction.PrintToPreview
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = blnLandscape
            Dim bkColor As Color

            usrPanelNavBar.Visible = False
            Me.usrPanelNavBar.Visible = False

            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
            End If

            bkColor = BackColor

            BackColor = Color.White

            Try
                System.Windows.Forms.Application.DoEvents()
                PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
            Finally
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                End If

                Me.usrPanelNavBar.Visible = True
                BackColor = bkColor
            End Try
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the host's current opportunity rather than this product. It first updates that
    ''' opportunity and refreshes the host view, then calls the document engine with its own
    ''' preference folder. All host members are late-bound through the Object-typed HostApplication.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try
            HostApplication.ApplicationState.CurrentOpportunity.Update()
            HostApplication.RefreshView(CType(HostApplication, Object).CurrentViewName)

            Dim oPerfs As New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")
            Document.OpportunityPrint(HostApplication, HostFramework, CType(HostApplication, Object).ApplicationState.CurrentOpportunity, CType(HostApplication, Object).ApplicationState.CurrentOpportunity.Name, Preferences_Entity, oPerfs)
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try
    End Sub

    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick
    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' The drop-down supplies only a file name; the shared preference folder is prefixed to form
    ''' the full path.
    ''' </summary>
    Private Sub usrPanelNavBar_LayoutDropDownChanged(ByVal LayoutFileName As String) Handles usrPanelNavBar.LayoutDropDownChanged
        LayoutChanged(Preferences_Entity.PreferenceFolderShared & LayoutFileName)
    End Sub

    ''' <summary>
    ''' Rebuilds the form for another layout. The target is checked or created first, and nothing
    ''' changes when that fails. The current record is saved, the layout name stored as the
    ''' product's current layout, the old controls unbound and disposed, and a white panel placed
    ''' over the form while PopulateControls, NavBarAdd and UpdateNavBar build the new one.
    ''' </summary>
    Private Sub LayoutChanged(ByVal LayoutFileNameAndPath As String)
        Try
            If CurrentLayoutFileExists(LayoutFileNameAndPath) Then
                SaveChanges()
                Preferences_Entity.SetValue("Current.Product.LayoutFile", JustFileName(LayoutFileNameAndPath))
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Me.CurrentLayoutFileName = LayoutFileNameAndPath
                UnBindControls()

                ' Disposing a control removes it from Controls and shifts later indexes down, so
                ' walking from the last index to 0 keeps each index valid. With 3 controls it
                ' disposes index 2, then 1, then 0.
                For i As Integer = Me.Controls.Count - 1 To 0 Step -1
                    Me.Controls(i).Dispose()
                Next

                Me.Controls.Clear()
                Dim ctlcontainer As Panel = New Panel()
                ctlcontainer.BackColor = System.Drawing.Color.White
                Me.Controls.Add(ctlcontainer)
                ctlcontainer.Dock = DockStyle.Fill
                ctlcontainer.Visible = True
                ctlcontainer.BringToFront()

                ' Reset so that SetBinding runs again for the new controls.
                BindingsControlsCompleted = False

                PopulateControls()
                NavBarAdd()
                UpdateNavBar()

                ' The cover panel is removed and disposed once the new layout is in place.
                Me.Controls.Remove(ctlcontainer)
                ctlcontainer.Dispose()

                Windows.Forms.Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrPanelNavBar_LayoutDropDownChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Selects which calculation routine CalculateMathFunctions runs: FieldChanged is the per-field
    ''' path, FormOpen and FormClose the lifecycle paths, and All recalculates every row.
    ''' </summary>
    Public Enum MathMode
        FieldChanged = 0
        FormOpen = 1
        FormClose = 2
        All = 3
    End Enum

    ''' <summary>
    ''' Entry used on open, on close and by the math button. The current item is cast to
    ''' OpportunityProduct, and its first linked opportunity, if any, is passed along with the
    ''' product manager; the other entity slots are Nothing and the table is TBL_PRODUCTS in every
    ''' branch. An empty binding source leaves the item Nothing, so the late-bound call throws;
    ''' errors are logged, not rethrown.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal Mode As MathMode)
        Try
            If oDSMathFunctions Is Nothing Then
                oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(EntityName)
            End If

            Dim cSubEntityItem As OpportunityProduct = CType(EntityBindingSource.Current, OpportunityProduct)
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            If cSubEntityItem.GetOpportunities(Nothing) IsNot Nothing Then
                cOpportunity = cSubEntityItem.GetOpportunities(Nothing).Item(0)
            End If

            Select Case Mode
                Case MathMode.FieldChanged
                    Gallanex.Common.Classes.Math.CalculateValueChanged(HostApplication, _
                                    HostFramework, _
                                    oDSMathFunctions, _
                                    EntityBindingSource.Current, _
                                    Nothing, _
                                    Me.EntityManagerOpportunityProduct, _
                                    Nothing, _
                                    Nothing, _
                                    Nothing, _
                                    cOpportunity, _
                                    cSubEntityItem, _
                                    ACTData.ACTTableName.TBL_PRODUCTS, _
                                    Me)

                Case MathMode.FormClose
                    Math.CalcuateOnFormClose(HostApplication, _
                                         HostFramework, _
                                         oDSMathFunctions, _
                                         EntityBindingSource.Current, _
                                         Nothing, _
                                         Me.EntityManagerOpportunityProduct, _
                                         Nothing, _
                                         Nothing, _
                                         Nothing, _
                                         cOpportunity, _
                                         cSubEntityItem, _
                                         ACTData.ACTTableName.TBL_PRODUCTS, _
                                         Me)

                Case MathMode.FormOpen
                    Math.CalcuateOnFormOpen(HostApplication, _
                                         HostFramework, _
                                         oDSMathFunctions, _
                                         EntityBindingSource.Current, _
                                         Nothing, _
                                         Me.EntityManagerOpportunityProduct, _
                                         Nothing, _
                                         Nothing, _
                                         Nothing, _
                                         cOpportunity, _
                                         cSubEntityItem, _
                                         ACTData.ACTTableName.TBL_PRODUCTS, _
                                         Me)

                ' Every row is passed to CalculateMathRow in table order; no filter is applied
                ' here.
                Case MathMode.All
                    Dim cRow As DataRow
                    For Each cRow In oDSMathFunctions.Tables(0).Rows
                        Gallanex.Common.Classes.Math.CalculateMathRow(HostApplication, _
                                                    HostFramework, _
                                                    cRow, _
                                                    EntityBindingSource.Current, _
                                                    Nothing, _
                                                    Me.EntityManagerOpportunityProduct, _
                                                    Nothing, _
                                                    Nothing, _
                                                    Nothing, _
                                                    cOpportunity, _
                                                    cSubEntityItem, _
                                                    ACTData.ACTTableName.TBL_PRODUCTS, _
                                                    Me)
                    Next
            End Select
        Catch ex As Exception
            LogError.Write(ex.InnerException, "CalculateMathFunctions: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Validated handler attached by BindControl to formula and result fields. The sender's value
    ''' is copied into the record before calculating, so formulas see the new input. The field
    ''' descriptor comes from the framework's OpportunityProductManager, alias first, and the pass
    ''' starts with blnResultField False, which allows one follow-up pass on changed result fields.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Validate()
            SaveValues(sender)

            Dim cSubEntityItem As OpportunityProduct = CType(EntityBindingSource.Current, OpportunityProduct)
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
            If cSubEntityItem.GetOpportunities(Nothing) IsNot Nothing Then
                cOpportunity = cSubEntityItem.GetOpportunities(Nothing).Item(0)
            End If

            Dim cFieldDescriptor As CustomEntityFieldDescriptor
            ' ACTField is read late-bound from the sender control.
            cFieldDescriptor = Products.GetFieldDescriptorByAlias(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            If cFieldDescriptor Is Nothing Then
                cFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sender.ACTField, HostFramework.Products.OpportunityProductManager)
            End If

            CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, EntityManagerOpportunityProduct, Nothing, Nothing, Nothing, cOpportunity, cSubEntityItem, cFieldDescriptor, ACTData.ACTTableName.TBL_PRODUCTS, False)
        Catch ex As Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the math rows related to one field and writes their results. Rows are filtered with a
    ''' DataTable LIKE on the field's alias and display name, or all rows when no descriptor or
    ''' names are available, and sorted by OrderID. Only rows with ActiveFieldChanged set are
    ''' calculated. Each written result field triggers one further pass for rows using that field,
    ''' with blnResultField True so the chain stops there.
    ''' </summary>
    Function CalculateProductMathFunctions(ByVal HostApplication As Object, _
                                ByVal HostFramework As Act.Framework.ActFramework, _
                                ByVal oDSMathFunctions As DataSet, _
                                ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity, _
                                ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), _
                                ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct), _
                                ByVal CurrentContact As Act.Framework.Contacts.Contact, _
                                ByVal CurrentCompany As Act.Framework.Companies.Company, _
                                ByVal CurrentGroup As Act.Framework.Groups.Group, _
                                ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, _
                                ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct, _
                                ByVal fieldDescriptor As Object, _
                                ByVal HostTableName As ACTData.ACTTableName, _
                                ByVal blnResultField As Boolean) As Object

        Dim strValue As String = Nothing
        Dim strAlias As String = Nothing
        Dim cTable As New DataSet
        Dim cRow As DataRow() = Nothing
        Try
            ' cTable receives an empty copy of the schema; the selection below works on the
            ' original table.
            cTable.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            If fieldDescriptor Is Nothing Then
                cRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Else
                Try
                    strValue = fieldDescriptor.Alias
                Catch ex As Exception
                End Try
                Try
                    strAlias = fieldDescriptor.DisplayName
                Catch ex As Exception
                End Try
                If (strAlias Is Nothing) = False And (strValue Is Nothing) = False Then
                    ' Single quotes are doubled for the filter syntax. For alias Qty and display
                    ' name Quantity the filter is (Formula LIKE '%Qty%') OR (Formula LIKE
                    ' '%Quantity%'), sorted by OrderID.
                    cRow = oDSMathFunctions.Tables(0).Select("(Formula LIKE '%" & CStr(fieldDescriptor.alias).Replace("'", "''") & "%')" & _
                                                            "  OR (Formula LIKE '%" & CStr(fieldDescriptor.DisplayName).Replace("'", "''") & "%')", "OrderID")
                ElseIf Not strValue Is Nothing Then
                    cRow = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strValue.Replace("'", "''") & "%'", "OrderID")
                ElseIf Not strAlias Is Nothing Then
                    cRow = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & strAlias.Replace("'", "''") & "%'", "OrderID")
                Else
                    cRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                End If
            End If
            Dim RultFieldResults As Object
            Dim i As Integer
            Dim x As String = String.Empty
            Dim s As String = String.Empty
            Dim AfterResultField As String = String.Empty

            For i = 0 To cRow.Length - 1
                If cRow.GetValue(i).Item("ActiveFieldChanged") = True Then
                    RultFieldResults = Nothing
                    RultFieldResults = Gallanex.Common.Classes.Math.CalculateMathRow(HostApplication, HostFramework, cRow(i), EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, Me)
                    Dim cFieldDescriptor As CustomEntityFieldDescriptor = UpdateMathFieldResults(cRow(i), RultFieldResults, True)
                    ' Only the first level recurses: the nested call passes True, so the results
                    ' it computes are written but start no further pass.
                    If cFieldDescriptor IsNot Nothing And blnResultField = False Then
                        CalculateProductMathFunctions(Me.HostApplication, Me.HostFramework, Me.oDSMathFunctions, Nothing, Nothing, ProductManager, Nothing, Nothing, Nothing, CurrentOpportunity, CurrentOpportunityProduct, cFieldDescriptor, HostTableName, True)
                    End If
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes one row's result into its result field and returns that field's descriptor, so the
    ''' caller can recalculate dependent rows. The name is the text between the first [ and the
    ''' first ]: for [Total], IndexOf gives 0 and 6, so Substring(1, 5) yields Total. The descriptor
    ''' is found by display name, then by alias. Nothing is returned when the field is unknown, no
    ''' control shows it, or a conversion fails, which stops the follow-up pass.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As CustomEntityFieldDescriptor
        Dim cDescriptor As CustomEntityFieldDescriptor = Nothing

        Try
            Dim strResultField As String = cRow("ResultField")
            strResultField = strResultField.Substring(strResultField.IndexOf("[") + 1, strResultField.IndexOf("]") - strResultField.IndexOf("[") - 1)
            cDescriptor = Products.GetFieldDescriptorByDisplayName(strResultField, EntityManagerOpportunityProduct)
            If cDescriptor Is Nothing Then
                cDescriptor = Products.GetFieldDescriptorByAlias(strResultField, EntityManagerOpportunityProduct)
            End If
            Dim cControl As Control

            If cDescriptor IsNot Nothing Then
                cControl = FindControlsByACTDField(Me, strResultField)
                If cControl Is Nothing Then
                    Return Nothing
                End If

                If objResults IsNot Nothing Then
                    ' NaN, Infinity and -Infinity results are replaced with "0" before conversion.
                    If objResults.ToString.ToUpper = "NaN".ToUpper Or objResults.ToString.ToUpper = "Infinity".ToUpper Or objResults.ToString.ToUpper = "-Infinity".ToUpper Then
                        objResults = "0"
                    End If
                End If

                ' The field type number selects the conversion, under the code's own labels Text,
                ' Date, Currency/decimal, Integer and Yes/No. Each branch writes through SetValue,
                ' so the converted value must also survive the conversion SetValue applies for the
                ' control's ACTPropertyName.
                Select Case cDescriptor.ACTFieldType
                    Case 1, 2, 3, 4, 5, 6, 16, 17 'Text
                        Try
                            Dim sTest As String = Nothing
                            ' Only a missing result clears the control; a result of 0 is written
                            ' as "0". CalculateProductMathFunctions always passes True for
                            ' isTxtExpressionGood.
                            If isTxtExpressionGood And objResults IsNot Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    sTest = objResults.ToString()
                                Else
                                    sTest = CStr(objResults)
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                SetValue(Me, strResultField, Nothing)
                            End If
                        Catch eStr As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:      " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    ' When there is no result, the date control's text is cleared directly instead
                    ' of going through SetValue.
                    Case 10, 11, 12, 13 'Date
                        Try
                            Dim sTest As DateTime
                            If isTxtExpressionGood And objResults <> Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    sTest = Convert.ToDateTime(objResults.ToString())
                                ElseIf objResults.GetType.ToString = "System.DateTime" Then
                                    sTest = CDate(objResults)
                                Else
                                    sTest = Convert.ToDateTime(objResults.ToString)
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                cControl.Text = ""
                            End If
                        Catch eDate As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:      " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToString = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    ' A missing result writes 0 for the decimal types, unlike the text branch,
                    ' which clears the control.
                    Case 8 'Currency, decimal
                        Try
                            Dim sTest As Decimal
                            If isTxtExpressionGood And objResults <> Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    sTest = Convert.ToDecimal(objResults.ToString())
                                ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                    sTest = CDec(objResults)
                                Else
                                    sTest = Convert.ToDecimal(objResults.ToString)
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                SetValue(Me, strResultField, 0D)
                            End If
                        Catch eDec As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:      " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    Case 9 'Currency, float, decimal
                        Try
                            Dim sTest As Decimal = Nothing
                            If isTxtExpressionGood And objResults <> Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    sTest = Convert.ToDecimal(objResults.ToString())
                                ElseIf objResults.GetType.ToString = "System.Decimal" Then
                                    sTest = CDec(objResults)
                                Else
                                    sTest = Convert.ToDecimal(objResults.ToString)
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                SetValue(Me, strResultField, 0D)
                            End If
                        Catch eDecimal As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:      " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      objResults.ToDecimal = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    Case 7 'Integer
                        Try
                            Dim sTest As Integer = Nothing
                            If isTxtExpressionGood And objResults <> Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    ' Math.Round on Decimal rounds halves to even, so a string
                                    ' result of 6.5 gives 6 and 7.5 gives 8.
                                    sTest = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults.ToString)).ToString)
                                ElseIf objResults.GetType.ToString = "System.Int32" Then
                                    sTest = CInt(objResults)
                                ElseIf TypeOf objResults Is Double OrElse TypeOf objResults Is Single OrElse TypeOf objResults Is Decimal Then
                                    ' Rounded the same way as a string result.
                                    sTest = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                                Else
                                    ' Other results are cut at the decimal point, not rounded:
                                    ' "7.9" as any other type gives 7.
                                    If objResults.ToString.IndexOf(".") <> -1 Then
                                        sTest = CInt(objResults.ToString.Substring(0, objResults.ToString.IndexOf(".")))
                                    Else
                                        sTest = Convert.ToInt32(objResults.ToString)
                                    End If
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                SetValue(Me, strResultField, 0)
                            End If
                        Catch eInt As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:       " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToInt32 = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    ' Boolean text must read True or False in any letter case; other text such as
                    ' 1 or Yes throws and is reported.
                    Case 0 'Yes/No
                        Try
                            Dim sTest As Boolean = Nothing
                            If isTxtExpressionGood And objResults <> Nothing Then
                                If objResults.GetType.ToString = "System.String" Then
                                    sTest = Convert.ToBoolean(objResults.ToString)
                                ElseIf objResults.GetType.ToString = "System.Boolean" Then
                                    sTest = CBool(objResults)
                                Else
                                    sTest = Convert.ToBoolean(objResults.ToString)
                                End If
                                SetValue(Me, strResultField, sTest)
                            Else
                                SetValue(Me, strResultField, False)
                            End If
                        Catch eBool As Exception
                            MessageBox.Show("Error SetValue: Could not update the results field." & ControlChars.Cr & ControlChars.Cr & "ACT Field Alias:     " & IIf(cDescriptor.Alias = Nothing, cDescriptor.ColumnName, cDescriptor.Alias) & vbCr & "ACT Field Type:       " & cDescriptor.ACTFieldType.ToString() & vbCr & "SQL Field Name:      " & cDescriptor.Name & vbCr & vbCr & "SetValue Type :      Value.ToBoolean = " + objResults.GetType.ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return Nothing
                        End Try
                    ' These two types are not written, and Nothing is returned, so no follow-up
                    ' pass starts.
                    Case 15
                        MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    Case 14
                        'Datatype is not supported at this time. Could be if needed.
                        Return Nothing
                End Select
            End If

            Return cDescriptor
        Catch ex As Exception
            LogError.Write(ex, "UpdateMathFieldResults")
        End Try

        Return cDescriptor      'Returned here to prevent the check for a resultfield from calculating another resultfield, preventing duplicate calculations.

    End Function

#End Region

End Class
