' A user control that lists the records of an ACT! custom sub-entity in a Janus GridEX grid and
' exposes them as a DataSet or as a list of data rows. Setting ACTCustomTable while HostFramework
' is present looks up the child entity manager and picks a grid mode from the kind of parent
' entity the table hangs off. The HostFramework setter reassigns ACTCustomTable, so the two can be
' set in either order. Assigning EntityBindingSource wires the control to the parent's
' current-item changes and to the edit form's open and close events. Assigning a non-null
' EntityManager refreshes the UI, and the preference objects are built lazily from the framework
' and entity on first use.
Imports System.Drawing
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports Act.Framework.CustomEntities
Imports DevComponents.DotNetBar.Controls
Imports Janus.Windows.GridEX
Imports Act.Shared
Imports Act.Framework
Imports Gallanex.UI
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Toolkit.Classes.CustomControls.FileManagerList

Namespace CustomControls
<Category("Custom")> _
<ToolboxBitmap(GetType(System.Windows.Forms.DataGridView))> _
<Browsable(True)> _
<Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(UITypeEditor))> _
<Description("ACT! Custom Table Name ")> _
<Localizable(True)> _
Partial Public Class AttachedToCustomTable
    Inherits usrAttachedToCustomTable

    ''' <summary>
    ''' Holds the sub-item table; GetDataSet returns this same DataSet reference, so callers read
    ''' and change its live contents.
    ''' </summary>
    Public WithEvents oDSsubItems As System.Data.DataSet
    Friend WithEvents subItems As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn

#Region " Public Declarations and Events "

    ''' <summary>
    ''' These events are Shared, so a handler added once hears the event from every instance of the
    ''' control, and any subscriber stays referenced until it removes its handler.
    ''' </summary>
    Public Shared Event EventBeforeNew As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventAfterNew As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventBeforeSave As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventAfterSave As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventBeforeEdit As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventAfterEdit As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventBeforeDelete As AttachedToCustomTable.EventHandlerEntity
    Public Shared Event EventAfterDelete As AttachedToCustomTable.EventHandlerEntity

#End Region

#Region " Private Declarations and Events "

    ''' <summary>
    ''' Public and Shared like the entity events above, even though it sits in the private region.
    ''' </summary>
    Public Shared Event EventCommandClick As AttachedToCustomTable.EventHandlerCommand

#End Region

#Region " Private My Properties "

    ''' <summary>
    ''' Filled by the ACTCustomTable setter from the table name; it is kept apart from
    ''' _EntityManager, which is assigned directly and drives RefreshUI and EntityName.
    ''' </summary>
    Private _ChildEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ChildEntityBindingSource As BindingSource
    Private _ChildEntityItem As CustomSubEntityGallanex
    Private _ChildEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _ChildEntityIcon As Icon
    Private _ChildEntityBitMap As Bitmap

    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _PreferencesNetwork As Preferences_Impact
    Private _PreferencesEntity As Preferences_View
    Private _LayoutFileNameandPath As String

#End Region

#Region " Public My Properites "

    <Browsable(False)> _
   Public Property HostApplication() As Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            ' Reassigning ACTCustomTable reruns its setter now that a framework exists. For
            ' example, a designer may set ACTCustomTable to "Orders" while HostFramework is
            ' Nothing, and only the name is stored; once the framework arrives, this line looks up
            ' the manager for "Orders".
            _HostFramework = Value

            ' Populate one if I held on

            Me.ACTCustomTable = Me.ACTCustomTable

        End Set
    End Property

    ''' <summary>
    ''' Hands out the grid control itself, so callers can change its layout, rows or binding
    ''' directly.
    ''' </summary>
    ReadOnly Property GetGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return Me.GridEX_CustomTables

        End Get
    End Property

#End Region

#Region " Private My Properites "

    ''' <summary>
    ''' Rebuilt on every read from the child entity's name, e.g. an entity named "Orders" gives
    ''' "Orders ColorInList"; ChildEntityManager must already be set or the read fails.
    ''' </summary>
    Private ReadOnly Property ColorInListColumnKey() As String
        Get
            _ColorInListColumnKey = Me.ChildEntityManager.ManagedEntity.Name & " ColorInList"
            Return _ColorInListColumnKey
        End Get
    End Property

    ''' <summary>
    ''' Defaults to "ID" on first read; VB string equality treats Nothing as equal to String.Empty,
    ''' so an unset field also gets the default.
    ''' </summary>
    Private ReadOnly Property RecordGUIDColumnKey() As String
        Get
            If _RecordGUIDColumnKey = String.Empty Then
                _RecordGUIDColumnKey = "ID"
            End If

            Return _RecordGUIDColumnKey
        End Get
    End Property

    Public Property ChildEntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ChildEntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ChildEntityManager = Value

        End Set
    End Property

    ''' <summary>
    ''' Any failure, including a missing framework or child manager, comes back as Nothing, so
    ''' callers must test the result.
    ''' </summary>
    Public ReadOnly Property ChildEntityDescriptor() As CustomEntityDescriptor
        Get
            Try
                Return CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ChildEntityManager.ManagedEntity.Name)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    Private Property ChildEntityItem() As CustomSubEntityGallanex
        Get
            Return _ChildEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _ChildEntityItem = Value

        End Set
    End Property

    Public Property ChildEntityIcon() As Icon
        Get
            Return _ChildEntityIcon
        End Get
        Set(ByVal Value As Icon)
            ' The icon is pushed to the three entity menu items; assigning Nothing clears the
            ' stored field but leaves the menus showing their previous icon.
            _ChildEntityIcon = Value
            If Value IsNot Nothing Then
                Me.mnuEntity.Icon = Value
                Me.mnuEntityNew1.Icon = Value
                Me.mnuEntityNew.Icon = Value
            End If

        End Set
    End Property

    Public Property ChildEntityBitMap() As Bitmap
        Get
            Return _ChildEntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            ' Same as ChildEntityIcon: a non-null image goes to all three menu items, and Nothing
            ' only clears the field.
            _ChildEntityBitMap = Value
            If Value IsNot Nothing Then
                Me.mnuEntity.Image = Value
                Me.mnuEntityNew1.Image = Value
                Me.mnuEntityNew.Image = Value
            End If

        End Set
    End Property

    Public Property ChildEntityBindingSource() As BindingSource
        Get
            Return _ChildEntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _ChildEntityBindingSource = Value
        End Set
    End Property

    Public Property ChildEntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _ChildEntityList
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _ChildEntityList = Value
        End Set
    End Property

    Public Property EntityGridMode() As GridMode
        Get
            Return _EntityGridMode
        End Get
        Set(ByVal Value As GridMode)
            _EntityGridMode = Value

        End Set
    End Property

    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value

            ' A non-null manager reloads the grid at once through RefreshUI; assigning Nothing
            ' only clears the field.
            If Value IsNot Nothing Then
                Me.RefreshUI(Nothing)
            End If
        End Set
    End Property

    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' The old source is kept so its handler can be detached. Each handler is removed
            ' before it is added, so assigning the same source twice does not subscribe twice
            ' (removing an absent handler does nothing). Assigning Nothing detaches from the
            ' previous source and the edit form events.
            Dim previousSource As BindingSource = _EntityBindingSource
            _EntityBindingSource = Value
            If Value IsNot Nothing Then
                If previousSource IsNot Nothing Then
                    RemoveHandler previousSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen

                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
            ElseIf previousSource IsNot Nothing Then
                RemoveHandler previousSource.CurrentItemChanged, AddressOf EntityChanged
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf frmSubEntityItemEditGallanexOpen
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the same descriptor as ChildEntityDescriptor, found through the child manager and not
    ''' through EntityManager, with the same Nothing-on-failure rule.
    ''' </summary>
    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Try
                Return CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ChildEntityManager.ManagedEntity.Name)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal value As CustomEntityDescriptor)
        End Set
    End Property

    Public Property EntityIcon() As Icon
        Get
            Return Nothing
        End Get

        Set(ByVal value As Icon)
        End Set
    End Property

    Public Property EntityBitMap() As Bitmap
        Get
            Return Nothing
        End Get

        Set(ByVal value As Bitmap)
        End Set
    End Property

    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Nothing
        End Get

        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
        End Set

    End Property

#End Region

#Region " My Properites "
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
   <Browsable(True)> _
   <Category("ACT!")> _
     Public ReadOnly Property EntityName() As String
        Get

            ' Comes from EntityManager, not the child manager, and is empty when none is set;
            ' PreferencesEntity captures this value the first time it is read.
            If Me.EntityManager IsNot Nothing Then
                Return Me.EntityManager.ManagedEntity.Name
            Else
                Return String.Empty
            End If

        End Get
    End Property

    ''' <summary>
    ''' Walks the rows returned by the grid's GetRows and collects the object behind each one; an
    ''' empty grid yields an empty list.
    ''' </summary>
    Public Function GetDataRows() As System.Collections.ArrayList
        Dim oRows As Janus.Windows.GridEX.GridEXRow()
        Dim row As Janus.Windows.GridEX.GridEXRow
        Dim arrReturn As New System.Collections.ArrayList


        oRows = GridEX_CustomTables.GetRows

        For Each row In oRows
            ' The .row member is bound at run time, so this works only when the bound object
            ' exposes a Row member, as a DataRowView does when the grid is bound to a DataTable.
            arrReturn.Add(row.DataRow.row)
        Next

        Return arrReturn
    End Function

    Public Function GetDataSet() As DataSet
        Return Me.oDSsubItems

    End Function

    ''' <summary>
    ''' Created once and cached. The first read needs HostFramework, because the shared folder comes
    ''' from the supplemental file manager's workgroup path; the local folder is under the user's
    ''' Documents folder.
    ''' </summary>
    Private ReadOnly Property PreferencesNetwork() As Preferences_Impact
        Get
            If _PreferencesNetwork Is Nothing Then

                _PreferencesNetwork = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\", Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

            End If
            Return _PreferencesNetwork
        End Get
    End Property

    ''' <summary>
    ''' Cached after the first read, so it keeps the database and EntityName current at that moment;
    ''' changing EntityManager later does not rebuild it.
    ''' </summary>
    Private ReadOnly Property PreferencesEntity() As Preferences_View
        Get
            If _PreferencesEntity Is Nothing Then

                ' Shared preferences are used only when the network setting is exactly "TRUE". IIf
                ' returns Object and evaluates both branches, hence the CBool.
                _PreferencesEntity = New Preferences_View(PreferencesNetwork.PreferenceFolder, PreferencesNetwork.PreferenceFolderShared, Me.HostFramework.CurrentDatabase, Me.EntityName, CBool(IIf(PreferencesNetwork.SharedPreferences = "TRUE", True, False)), String.Empty)

            End If
            Return _PreferencesEntity
        End Get
    End Property

#End Region

#Region " Public My Properites "

    <Browsable(False)> _
    Public Property LayoutFileNameandPath() As String
        Get
            Return _LayoutFileNameandPath
        End Get
        Set(ByVal Value As String)
            _LayoutFileNameandPath = Value
        End Set
    End Property

    <Browsable(True)> _
    <Description("Verify the contact before adding the record. If FALSE then the Current Contact is used.")> _
    <Category("Custom")> _
    Public Property ACTVerifyContactWhenAdding() As Boolean
        Get
            Return _ACTVerifyContactWhenAdding
        End Get
        Set(ByVal Value As Boolean)
            _ACTVerifyContactWhenAdding = Value
        End Set
    End Property

    <Browsable(True)> _
   <Description("Custom Activities Only: Only attach contacts when adding a new record. This option skips users.")> _
   <Category("Custom")> _
     Public Property OnlyAttachContacts() As Boolean
        Get
            Return _OnlyAttachContacts
        End Get
        Set(ByVal Value As Boolean)
            _OnlyAttachContacts = Value
        End Set
    End Property

    <Browsable(True)> _
    <Description("Apply color rules from the list view when attached to the form.")> _
    <Category("Custom")> _
   Public Property ApplyColorRules() As Boolean
        Get
            Return _ApplyColorRules
        End Get
        Set(ByVal Value As Boolean)
            _ApplyColorRules = Value
        End Set
    End Property

    <Browsable(True)> _
    <Description("Use the current Contact, Group and/or Company when adding a child record. If FALSE use the parent's Contacts, Groups and/or Companies attached.")> _
    <Category("Custom")> _
   Public Property ACTUseCurrentContacGroupCompany() As Boolean
        Get
            Return _ACTUseCurrentContacGroupCompany
        End Get
        Set(ByVal Value As Boolean)
            _ACTUseCurrentContacGroupCompany = Value
        End Set
    End Property


    <Browsable(True)> _
   <Description("Set the ACT! Custom Table name ")> _
   <Category("Custom")> _
    Public Property ACTCustomTable() As String
        Get

            Return _CustomTable
        End Get
        Set(ByVal Value As String)
            _CustomTable = Value
            ' The name is always stored, but the manager lookup runs only when both the name and
            ' the framework are present.
            If Value IsNot Nothing And Me.HostFramework IsNot Nothing Then
                Me.ChildEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Value)

                If Me.ChildEntityManager IsNot Nothing Then
                    ' The parent entity picks the grid mode. Contacts, groups with contacts,
                    ' history and schedule give Contact; companies and opportunities give Company;
                    ' groups give Group. Any other parent leaves EntityGridMode at its previous
                    ' value. For example, a table attached to opportunities shows in Company mode.
                    Select Case CType(Me.ChildEntityManager.ManagedEntity.ParentEntity, AttachedToEntity)

                        Case AttachedToEntity.ACT_CONTACTS
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Contact

                        Case AttachedToEntity.ACT_COMPANIES
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Company

                        Case AttachedToEntity.ACT_GROUPS

                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Group

                        Case AttachedToEntity.ACT_GROUPWITHCONTACTS
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Contact

                        Case AttachedToEntity.ACT_HISTORY
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Contact

                        Case AttachedToEntity.ACT_OPPORTUNITIES
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Company

                        Case AttachedToEntity.ACT_SCHEDULE
                            Me.EntityGridMode = AttachedToCustomTable.GridMode.Contact

                        Case Else

                            ' FACT table etc...
                    End Select
                End If
            End If
        End Set
    End Property


#End Region


End Class
End Namespace
