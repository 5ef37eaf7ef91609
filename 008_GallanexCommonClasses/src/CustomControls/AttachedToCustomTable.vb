' Partial class of a Windows Forms control that lists the sub-entity records of a custom table in
' a Janus GridEX grid and exposes designer properties for it. ChildEntityManager and HostFramework
' must be set before the descriptor, preference and column-key members are read, because each of
' these is built from the managed entity's name and the framework's workgroup and database.
' Assigning EntityManager calls RefreshUI. Assigning EntityBindingSource connects EntityChanged to
' the binding source's current-item changes and to the edit form's open and close events. The
' Show* properties map flags onto the visibility of commands in UiCommandBarAttach, and shared
' events announce new, save, edit, delete and command actions to subscribers.
#Region " Namespaces "
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Security.Cryptography
Imports Act.Framework.CustomEntities
#End Region

#Region "Custom Preferences"

Namespace CustomControls

<System.ComponentModel.Description("ACT! Custom Table Name "), _
System.ComponentModel.Browsable(True), _
System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DataGridView)), _
System.ComponentModel.Localizable(True), _
System.ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
System.ComponentModel.Category("Custom")> _
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

#Region " Declarations "

    ''' <summary>
    ''' Manager for the child sub-entity; its ManagedEntity.Name keys the descriptor, preference and
    ''' column-key lookups, so while it is unset the column keys and preferences throw and the
    ''' descriptors come back Nothing.
    ''' </summary>
    Private _ChildEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ChildEntityBindingSource As BindingSource
    Private _ChildEntityItem As CustomSubEntityGallanex
    Private _ChildEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _ChildEntityIcon As Icon
    Private _ChildEntityBitMap As Bitmap
    ''' <summary>
    ''' Binding source whose CurrentItemChanged event drives EntityChanged; the EntityBindingSource
    ''' setter attaches that handler and the HostFramework setter can detach it.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)


    ''' <summary>
    ''' Supplies the workgroup path and current database that both preference objects are built
    ''' from.
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Typed as Object, so any member used on it is resolved at run time.
    ''' </summary>
    Private _HostApplication As Object
    ''' <summary>
    ''' Cache filled on the first read of PreferencesNetwork and not rebuilt when HostFramework
    ''' changes afterwards.
    ''' </summary>
    Private _PreferencesNetwork As Preferences_Impact
    ''' <summary>
    ''' Cache filled on the first read of PreferencesEntity; it keeps the entity name that was
    ''' current at that moment.
    ''' </summary>
    Private _PreferencesEntity As Preferences_View
    Private _LayoutFileNameandPath As String

    ''' <summary>
    ''' WithEvents lets methods handle this data set's events with Handles clauses; GetDataSet
    ''' returns this same instance.
    ''' </summary>
    Public WithEvents oDSsubItems As DataSet
    Friend WithEvents subItems As DataTable
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents DataColumn3 As DataColumn

#Region "Event Before/After New/Save"

    ''' <summary>
    ''' Shared events: a handler attached once receives them from every instance of this control and
    ''' stays attached until it is removed, independent of any control's lifetime.
    ''' </summary>
    Public Shared Event EventBeforeNew As EventHandlerEntity
    Public Shared Event EventAfterNew As EventHandlerEntity
    Public Shared Event EventBeforeSave As EventHandlerEntity
    Public Shared Event EventAfterSave As EventHandlerEntity
    Public Shared Event EventBeforeEdit As EventHandlerEntity
    Public Shared Event EventAfterEdit As EventHandlerEntity
    Public Shared Event EventBeforeDelete As EventHandlerEntity
    Public Shared Event EventAfterDelete As EventHandlerEntity
    ''' <summary>
    ''' Uses EventHandlerCommand rather than EventHandlerEntity, so its handlers take a different
    ''' signature from the entity events above.
    ''' </summary>
    Public Shared Event EventCommandClick As EventHandlerCommand

#End Region
#Region " Host "

    ''' <summary>
    ''' Hidden from the property grid, so it can only be set in code at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Nothing detaches the control from the binding source before ACTCustomTable is
    ''' reapplied.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)

            _HostFramework = value
            ' Both operands are plain Nothing tests, so the non-short-circuit And is harmless
            ' here; setting a non-Nothing framework does not reattach EntityChanged, which is left
            ' to the EntityBindingSource setter.
            If value Is Nothing And (Not _EntityBindingSource Is Nothing) Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            ' Assigns ACTCustomTable its own value; when ACTCustomTable is a property, this runs
            ' its setter again so it acts on the framework just stored.
            ACTCustomTable = ACTCustomTable
        End Set
    End Property

#End Region

#Region " Grid "

    ''' <summary>
    ''' Exposes the grid itself, so callers can change its layout, rows and events directly.
    ''' </summary>
    Public ReadOnly Property GetGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return GridEX_CustomTables
        End Get
    End Property

#End Region

#Region " Tables "

    ''' <summary>
    ''' Key of the colour column, for example "Project ColorInList" for an entity named Project; it
    ''' throws if ChildEntityManager is Nothing.
    ''' </summary>
    Private ReadOnly Property ColorInListColumnKey() As String
        Get
            ' Recomputed on every read and also stored in _ColorInListColumnKey, so that field
            ' holds the last key read.
            _ColorInListColumnKey = ChildEntityManager.ManagedEntity.Name & " ColorInList"
            Return _ColorInListColumnKey
        End Get
    End Property

    ''' <summary>
    ''' Key of the record-ID column, built from the entity name written twice, for example "Project
    ''' ProjectID"; assigning to the property name sets the value it returns.
    ''' </summary>
    Private ReadOnly Property RecordGUIDColumnKey() As String
        Get
            RecordGUIDColumnKey = ChildEntityManager.ManagedEntity.Name & " " & ChildEntityManager.ManagedEntity.Name & "ID"
        End Get
    End Property

    ''' <summary>
    ''' The setter only stores the manager; it does not refresh the grid or rebuild an already
    ''' cached PreferencesEntity.
    ''' </summary>
    Public Property ChildEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ChildEntityManager
        End Get

        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ChildEntityManager = value
        End Set
    End Property

#Region "ChildEntityDescriptor"

    ''' <summary>
    ''' Looks up the descriptor by framework and entity name on every read; any exception, including
    ''' one raised while ChildEntityManager or HostFramework is Nothing, yields Nothing instead.
    ''' </summary>
    ReadOnly Property ChildEntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Try
                ChildEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ChildEntityManager.ManagedEntity.Name)
            Catch ex As System.Exception
                ChildEntityDescriptor = Nothing
            End Try
        End Get
    End Property


#End Region

    Private Property ChildEntityItem() As CustomSubEntityGallanex
        Get
            Return _ChildEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _ChildEntityItem = Value
        End Set

    End Property

    ''' <summary>
    ''' Storing a non-Nothing icon also puts it on the entity menu and both New menu items.
    ''' </summary>
    Property ChildEntityIcon() As Icon
        Get
            Return _ChildEntityIcon
        End Get
        Set(ByVal Value As Icon)
            _ChildEntityIcon = Value
            ' A Nothing value clears the field but leaves the menus showing the previous icon.
            If Not Value Is Nothing Then
                mnuEntity.Icon = Value
                mnuEntityNew1.Icon = Value
                mnuEntityNew.Icon = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works like ChildEntityIcon, but sets the menu images instead of the icons; Nothing likewise
    ''' leaves the old images in place.
    ''' </summary>
    Property ChildEntityBitMap() As Bitmap
        Get
            Return _ChildEntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _ChildEntityBitMap = Value
            If Not Value Is Nothing Then
                mnuEntity.Image = Value
                mnuEntityNew1.Image = Value
                mnuEntityNew.Image = Value
            End If
        End Set
    End Property

    Public Property ChildEntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _ChildEntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            _ChildEntityBindingSource = value
        End Set
    End Property

    Public Property ChildEntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _ChildEntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _ChildEntityList = value
        End Set
    End Property

    Public Property EntityGridMode() As GridMode
        Get
            Return _EntityGridMode
        End Get
        Set(ByVal Value As GridMode)

            Me._EntityGridMode = Value

        End Set
    End Property

    ''' <summary>
    ''' Assigning a non-Nothing manager calls RefreshUI(Nothing) right away, so anything RefreshUI
    ''' reads must already be set; assigning Nothing stores it without a refresh.
    ''' </summary>
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value

            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If

        End Set
    End Property


    ''' <summary>
    ''' Keeps exactly one subscription per handler when it is assigned repeatedly, by removing each
    ''' handler before adding it again.
    ''' </summary>
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            ' The previous source is captured first so that its handler can be detached after the
            ' field is overwritten.
            Dim oldSource As System.Windows.Forms.BindingSource = _EntityBindingSource
            _EntityBindingSource = value
            If Not value Is Nothing Then
                If Not oldSource Is Nothing Then RemoveHandler oldSource.CurrentItemChanged, AddressOf EntityChanged
                ' Removing a handler that was never added has no effect in VB, so this is harmless
                ' on the first assignment and prevents a double subscription when the same source
                ' is assigned again.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                ' The edit form's open and close events are reached through the form's type name
                ' rather than an instance, so these subscriptions are not tied to any single form
                ' object.
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
            Else
                ' Setting Nothing detaches everything from the old source and the edit form; when
                ' there was no old source, nothing is removed.
                If Not oldSource Is Nothing Then
                    RemoveHandler oldSource.CurrentItemChanged, AddressOf EntityChanged
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the same descriptor as ChildEntityDescriptor, resolved from ChildEntityManager rather
    ''' than EntityManager; assigned values are discarded.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    Public Property EntityDescriptor() As CustomEntityDescriptor

        Get
            Try
                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ChildEntityManager.ManagedEntity.Name)
            Catch ex As System.Exception
                EntityDescriptor = Nothing
            End Try
        End Get


        Set(ByVal Value As CustomEntityDescriptor)
        End Set
    End Property

    ''' <summary>
    ''' Always reads as Nothing and discards assigned values; EntityBitMap and EntityList behave the
    ''' same way.
    ''' </summary>
    Property EntityIcon() As Icon
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Icon)

        End Set
    End Property

    Property EntityBitMap() As Bitmap
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Bitmap)

        End Set
    End Property

    Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Nothing
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))

        End Set
    End Property

    ''' <summary>
    ''' Returns one entry per row that the grid's GetRows yields, holding each row's underlying data
    ''' row; an empty grid gives an empty list, never Nothing.
    ''' </summary>
    Function GetDataRows() As ArrayList
        Dim oList As New ArrayList
        Dim r As Janus.Windows.GridEX.GridEXRow
        For Each r In Me.GridEX_CustomTables.GetRows
            ' DataRow is read late-bound through its row member, so the item bound to each grid
            ' row must expose such a member or this call fails at run time.
            oList.Add(r.DataRow.row)
        Next
        GetDataRows = oList
    End Function

    ''' <summary>
    ''' Returns the shared instance, not a copy, so changes made by the caller show up in the
    ''' control's data.
    ''' </summary>
    Public Function GetDataSet() As DataSet
        Return oDSsubItems
    End Function

#End Region

#Region " Current Preferences "

    ''' <summary>
    ''' Built on the first read from the My Documents folder, the workgroup path and the current
    ''' database; HostFramework must already be set or the first read throws.
    ''' </summary>
    Private ReadOnly Property PreferencesNetwork() As Preferences_Impact
        Get

            If _PreferencesNetwork Is Nothing Then
                _PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase)
            End If
            PreferencesNetwork = _PreferencesNetwork
        End Get
    End Property


    ''' <summary>
    ''' Built on the first read from the network preferences folder, workgroup, database and child
    ''' entity name; it is shared only when PreferencesNetwork.SharedPreferences equals the text
    ''' "TRUE".
    ''' </summary>
    Private ReadOnly Property PreferencesEntity() As Preferences_View
        Get
            If _PreferencesEntity Is Nothing Then
                ' Reading PreferencesNetwork here creates that cache as well when it is still
                ' empty.
                _PreferencesEntity = New Preferences_View(Me.PreferencesNetwork.PreferenceFolder, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString, Me.HostFramework.CurrentDatabase, ChildEntityManager.ManagedEntity.Name, IIf(Me.PreferencesNetwork.SharedPreferences = "TRUE", True, False), String.Empty)
            End If
            Return _PreferencesEntity
        End Get
    End Property


#End Region

#Region " Show Buttons and Menu Options "

    ''' <summary>
    ''' Each Show* property stores its flag and sets the Visible state of the matching command,
    ''' looked up by the menu item's Key; an unknown key makes the lookup fail.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [New] buttons")> _
    Public Property ShowNewButton() As Boolean
        Get
            Return _ShowNewButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowNewButton = Value
            ' Boolean True maps to InheritableBoolean.True and False to InheritableBoolean.False;
            ' the Default state is never set here.
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuEntityNew.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuEntityNew.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as ShowNewButton, applied to the Edit command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Edit] buttons")> _
    Public Property ShowEditButton() As Boolean
        Get
            Return _ShowEditButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowEditButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuEntityEdit.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuEntityEdit.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Remove command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Remove] buttons")> _
    Public Property ShowRemoveButton() As Boolean
        Get
            Return _ShowRemoveButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowRemoveButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuEntityRemove.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuEntityRemove.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Delete command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Delete] buttons")> _
    Public Property ShowDeleteButton() As Boolean
        Get
            Return _ShowDeleteButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowDeleteButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuEntityDelete.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuEntityDelete.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Customize Columns command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Columns] buttons")> _
    Public Property ShowColumnsButton() As Boolean
        Get
            Return _ShowColumnsButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowColumnsButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuCustomizeColumns.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuCustomizeColumns.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Filter Row command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Filter] buttons")> _
    Public Property ShowFilterButton() As Boolean
        Get
            Return _ShowFilterButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowFilterButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuFilterRow.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuFilterRow.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Math Sums command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
System.ComponentModel.DefaultValue(True), _
System.ComponentModel.Category("Custom"), _
System.ComponentModel.Description("Show/Hide the [Math] buttons")> _
    Public Property ShowMathButton() As Boolean
        Get
            Return _ShowMathButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowMathButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuMathSums.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuMathSums.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Sort command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Sort] buttons")> _
    Public Property ShowSortButton() As Boolean
        Get
            Return _ShowSortButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowSortButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuSort.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuSort.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Group By command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Group By] buttons")> _
    Public Property ShowGroupByButton() As Boolean
        Get
            Return _ShowGroupByButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowGroupByButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuGroupBy.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuGroupBy.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Export to Excel command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Export] buttons")> _
    Public Property ShowExportButton() As Boolean
        Get
            Return _ShowExportButton
        End Get
        Set(ByVal Value As Boolean)
            _ShowExportButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuExportToExcel.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuExportToExcel.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern, applied to the Print command.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Show/Hide the [Print] buttons")> _
    Public Property ShowPrintButton() As Boolean
        Get
            Return _ShowPrintButton
        End Get

        Set(ByVal Value As Boolean)
            _ShowPrintButton = Value
            If Value = True Then
                Me.UiCommandBarAttach.Commands(mnuPrint.Key).Visible = Janus.Windows.UI.InheritableBoolean.True
            Else
                Me.UiCommandBarAttach.Commands(mnuPrint.Key).Visible = Janus.Windows.UI.InheritableBoolean.False
            End If
        End Set
    End Property
#End Region

#Region " Layouts "

    ''' <summary>
    ''' Hidden from the property grid; this property only stores the path, and reading or writing
    ''' the layout file happens in other members.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property LayoutFileNameandPath() As String
        Get
            Return _LayoutFileNameandPath
        End Get
        Set(ByVal Value As String)
            _LayoutFileNameandPath = Value
        End Set
    End Property
#End Region

#End Region

#Region " Add Contact Prompt "

    ''' <summary>
    ''' The four OnNew_* properties only store the chosen mode; their DefaultValue attributes decide
    ''' when the designer treats a value as unchanged and leaves it out of the generated code.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(Janus.Windows.UI.InheritableBoolean.True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("What contacts are attached when adding a new record.")> _
    Public Property OnNew_Contacts() As ContactAddMode
        Get
            Return _OnNew_AttachContacts
        End Get
        Set(ByVal Value As ContactAddMode)
            _OnNew_AttachContacts = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(CompanyAddMode.PromptForCompanyIfNotAttached), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("What companies are attached when adding a new record.")> _
    Public Property OnNew_Company() As CompanyAddMode
        Get
            Return _OnNew_AttachCompany
        End Get
        Set(ByVal Value As CompanyAddMode)
            _OnNew_AttachCompany = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(GroupAddMode.PromptForGroup), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("What groups are attached when adding a new record.")> _
    Public Property OnNew_Group() As GroupAddMode
        Get
            Return _OnNew_AttachGroup
        End Get
        Set(ByVal Value As GroupAddMode)
            _OnNew_AttachGroup = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.DefaultValue(OpportunityAddMode.PromptForGroup), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("What opportunities are attached when adding a new record.")> _
    Public Property OnNew_Opportunity() As OpportunityAddMode
        Get
            Return _OnNew_AttachOpportunity
        End Get
        Set(ByVal Value As OpportunityAddMode)
            _OnNew_AttachOpportunity = Value
        End Set
    End Property

    ''' <summary>
    ''' Always reads False and ignores assigned values; the Obsolete attribute makes the compiler
    ''' warn callers that still use it.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.Obsolete("ACTUseCurrentContacGroupCompany are deprecated.  Instead, please use the new OnNew_AttachContacts property."), _
    System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("Verify the contact before adding the record. If FALSE then the Current Contact is used.")> _
    Public Property ACTVerifyContactWhenAdding() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property


    ''' <summary>
    ''' Only stores the flag; the description limits its use to custom activities.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Custom Activities Only: Only attach contacts when adding a new record. This option skips users.")> _
    Public Property OnlyAttachContacts() As Boolean
        Get
            Return _OnlyAttachContacts
        End Get
        Set(ByVal Value As Boolean)
            _OnlyAttachContacts = Value
        End Set
    End Property

#End Region

#Region " TextBox - New "

    ''' <summary>
    ''' Only stores the text; assigning it does not update the button caption here.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom"), _
    System.ComponentModel.Description("Enter the text to display on the NEW button.")> _
    Public Property NewButtonText() As String
        Get
            Return _NewButtonText
        End Get
        Set(ByVal Value As String)
            _NewButtonText = Value
        End Set
    End Property

#End Region

#Region " Color By List "

    ''' <summary>
    ''' Only stores the flag; the colour rules themselves are applied in other members of the
    ''' control.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Category("Custom"), _
   System.ComponentModel.Description("Apply color rules from the list view when attached to the form.")> _
   Public Property ApplyColorRules() As Boolean
        Get
            Return _ApplyColorRules
        End Get
        Set(ByVal Value As Boolean)

            _ApplyColorRules = Value
        End Set
    End Property

#End Region

End Class

End Namespace

#End Region
